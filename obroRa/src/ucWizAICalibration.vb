' A wizard step that takes five readings from each active pressure input and shows them in a grid,
' one row per input and one column per reading. OnLoad sizes the grid and _tally to the active
' input count, disables navigation and starts the timer. Each tick adds one reading per input to
' _tally and writes it into the next column. After the fifth column the timer stops and the step
' finishes. SampleAverages then divides each total by five.
Imports RALBETO.Framework.Core.UI

Public Class ucWizAICalibration
    Inherits WizardForm.WizardStepControl

    Private columnSample As Integer = 0
    Const RowHeight As Integer = 45

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_Pressure & " " & LanguageI18N.I18N_Calibration
        End Get
    End Property

    Public ReadOnly Property SampleAverages As Single()
        Get
            ' Must be read after OnLoad, which makes RowCount equal to _tally's length. Example:
            ' readings 100, 102, 98, 101 and 99 total 500, which averages to 100.
            Dim maxRowCount = tlpSamples.RowCount - 1
            Dim averages(0 To maxRowCount) As Single

            For rCounter = 0 To maxRowCount
                averages(rCounter) = _tally(rCounter) / 5.0
            Next

            Return averages
        End Get
    End Property

    Private Sub UpdateLanguage()
        lblMessage.Text = LanguageI18N.I18N_ComputeAvg
    End Sub

    Private _tally As Double() = Nothing

    Private Sub tmrAi_Tick(sender As Object, e As System.EventArgs) Handles tmrAi.Tick
        Try
            ' While disconnected the tick returns without sampling, so the timer keeps running and
            ' the step waits.
            If Not ConnectionMgr.Current.IsConnected Then
                Return
            End If

            ' columnSample counts the ticks that took samples; ticks 0 to 4 fill columns 0 to 4,
            ' and the next tick ends the step instead of sampling.
            If columnSample < 5 Then

                Dim adcVal = ConnectionMgr.Current.DeviceServer.GetPressure(Globals.GlobalAiObj.GetActiveIDs(ValueSelector.LiveValue))
                ' Bounded by the shorter of the returned array and the row count, so extra values
                ' are ignored and missing ones leave their cells blank and their totals unchanged.
                For rCounter = 0 To Math.Min(adcVal.Length, tlpSamples.RowCount) - 1
                    _tally(rCounter) += adcVal(rCounter)

                    tlpSamples.GetControlFromPosition(columnSample, rCounter).Text = adcVal(rCounter).ToString
                Next
                columnSample += 1
            Else
                tmrAi.Enabled = False
                DirectCast(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.SkipButton Or WizardForm.ButtonFlags.BackButton)
                PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.Finish))
            End If
        Catch ex As Exception
            ' If the read throws, the error is only logged and columnSample is not advanced, so
            ' the same column is tried again on the next tick.
            Globals.DebugItNow(ex.Message)
        End Try
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        If MainModule.IsInDesignMode() Then
            Return
        End If

        lblMessage.Text = LanguageI18N.I18N_ComputeAvg
        lblMessage.Dock = DockStyle.Top

        Dim count = Globals.GlobalAiObj.ActiveAiCount(ValueSelector.LiveValue)
        ' Holds one running total per active input; a count of 0 gives an empty array.
        ReDim _tally(0 To count - 1)

        ' One row's height is kept beyond the data rows; 3 inputs give 4 * 45 = 180 pixels.
        tlpSamples.Height = (count + 1) * RowHeight

        tlpSamples.Controls.Clear()
        tlpSamples.RowStyles().Clear()
        tlpSamples.RowCount = count
        Dim rCounter = 0

        For rCounter = 0 To count - 1
            tlpSamples.RowStyles.Add(New RowStyle(SizeType.Absolute, RowHeight))
        Next

        For rCounter = 0 To count - 1
            ' Five label columns, one per sample; tmrAi_Tick finds each label by column and row
            ' through GetControlFromPosition.
            For cCounter = 0 To 4
                Dim l As New Label
                l.Font = tlpSamples.Font
                l.Dock = DockStyle.Fill
                l.Height = RowHeight
                l.Visible = True
                l.Text = String.Empty
                l.TextAlign = ContentAlignment.MiddleCenter
                tlpSamples.Controls.Add(l, cCounter, rCounter)
            Next
        Next

        Helper.CenterInParent(tlpSamples)
        tlpSamples.Top = lblMessage.Top + lblMessage.Height + 10

        DirectCast(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or
                                                                  WizardForm.ButtonFlags.SkipButton Or
                                                                  WizardForm.ButtonFlags.BackButton)
        tmrAi.Enabled = True
    End Sub

    Private Sub ucWizAICalibration_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' The message text is refreshed each time the step is given a parent.
        If Parent Is Nothing Then
            Return
        End If

        UpdateLanguage()
    End Sub
End Class
