''' <summary>
''' Shows a read-only summary of the screw position calibration for the screw SPID, and fills it
''' each time the control is given a parent. It reads pending values from Globals.Imm._ScrewData at
''' index SPID - 1, so SPID is 1-based. The maximum position is stroke plus minimum. The status is
''' red with a reverse-direction message when the back count is below the forward count, and red
''' with an invalid-range message when back minus forward is under 200. For example, 1000 and 900
''' differ by 100 and fail, while 1300 and 900 show OK in green. Removing the parent leaves the
''' labels unchanged.
''' </summary>
Public Class wizSPCalibrationSummary

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return String.Format("({0}) ", SPID) & LanguageI18N.I18N_ScrewPosition & LanguageI18N.I18N_CalibrationSummary
        End Get
    End Property

    Private Sub UpdateLanguage()
        Me.lblextendedLabel.Text = LanguageI18N.I18N_SPRetractedPosition
        Me.lblForwordLabel.Text = LanguageI18N.I18N_SPforwardPosition
        Me.lblStrokeLabel.Text = LanguageI18N.I18N_Stroke
        Me.lblStatusLabel.Text = LanguageI18N.I18N_Status
    End Sub


    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)

        If Me.Parent IsNot Nothing Then
            UpdateLanguage()
            With Globals.Imm._ScrewData(SPID - 1)

                Dim lengthmax As Single = (.AnalogInputSPstroke.PendingUserValue + .AnalogInputSPMin.PendingUserValue)
                Me.lblSpMax.Text = lengthmax.ToString()
                Me.lblCountBack.Text = .AnalogInputSpBackCnts.PendingUserValue.ToString
                Me.lblSPmin.Text = .AnalogInputSPMin.PendingUserValue.ToString
                Me.lblCountForword.Text = .AnalogInputSpFwdCnts.PendingUserValue.ToString
                Me.lblStroke.Text = .AnalogInputSPstroke.PendingUserValue.ToString

                Dim error_message As String = Nothing

                Me.lblStatus.Text = LanguageI18N.I18N_OK
                If (.AnalogInputSpBackCnts.PendingUserValue < .AnalogInputSpFwdCnts.PendingUserValue) Then
                    error_message = LanguageI18N.I18N_reversedirection
                ElseIf (.AnalogInputSpBackCnts.PendingUserValue - .AnalogInputSpFwdCnts.PendingUserValue) < 200 Then
                    error_message = LanguageI18N.I18N_dlgIMMInvalidRange
                End If

                If error_message Is Nothing Then
                    Me.lblStatus.Text = LanguageI18N.I18N_OK
                    Me.lblStatus.BackColor = Color.Green
                Else
                    Me.lblStatus.Text = error_message
                    Me.lblStatus.BackColor = Color.Red
                End If
            End With

            RALBETO.Framework.Core.UI.Helper.CenterInParent(Me.TableSummary)

        End If

    End Sub

End Class
