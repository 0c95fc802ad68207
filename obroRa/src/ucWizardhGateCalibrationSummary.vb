' Shows the result of gate calibration or motor homing as a read-only grid, one row per motor,
' under a heading label. Whenever the page gets a parent, ParentChanged sets the heading and
' replaces the grid. It then calls BuildGrid to lay out columns and empty rows, and
' EnableShowUpdateControls to stack the label and a scroll panel holding the grid inside a centred
' panel. Initialize fills the cells through UpdateGrid, which reads the column index fields that
' BuildGrid sets. Hydraulic controllers get two extra count columns.
Imports RALBETO.Framework.Core.UI

Public Class ucWizardhGateCalibrationSummary

    Public Overrides Sub Initialize()

        MyBase.Initialize()

        ' Back is disabled as soon as the summary opens. The cast assumes the page sits in a
        ' WizardForm.
        DirectCast(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)

        ' If the grid has not been built yet, dgHes is Nothing and UpdateGrid leaves the page
        ' unfilled.
        UpdateGrid()

    End Sub

    Public Overrides ReadOnly Property Title As String
        Get

            ' Only the Hydraulic and Motor actuator types have a title. Any other type reported by
            ' the controller throws.
            Select Case Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue)

                Case ControllerCapabilities.ActuatorType.Hydraulic

                    Return LanguageI18N.I18N_CalibrationSummary

                Case ControllerCapabilities.ActuatorType.Motor

                    Return LanguageI18N.I18N_TabHomeMotors

                Case Else

                    Throw New NotImplementedException

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Column positions set by BuildGrid and read by UpdateGrid. On a hydraulic controller they are
    ''' stroke 1, counts 2 (closed counts at 3), resolution 4 and status 5. Otherwise they are
    ''' stroke 1, counts -1, resolution 2 and status 3.
    ''' </summary>
    Dim _strokeIndex, _countIndex, _resolutionIndex, _statusIndex As Integer
    ''' <summary>
    ''' Rebuilds the columns and rows of dgHes from scratch. Each row holds only its 1-based motor
    ''' number, e.g. giNumMotorsMinusOne = 3 gives rows numbered 1 to 4. A layout error is reported
    ''' through MessageBox.WillContinue.
    ''' </summary>
    Private Sub BuildGrid()

        Try

            With dgHes

                .Columns.Clear()

                .Columns.Add("colGateNumber", "#")

                ' Each index is read from the column count just before its Add, so it matches the
                ' real position whichever optional columns came earlier.
                _strokeIndex = .Columns.Count
                .Columns.Add("colMaxStroke", AppendUnitsText(I18N_Maximum & " " & I18N_Stroke, EnumUnitsType.UnitsTypePosition, False))

                If Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Hydraulic Then
                    _countIndex = .Columns.Count
                    .Columns.Add("colOpenedCounts", I18N_CountsWhenOpened)
                    .Columns.Add("colClosedCounts", I18N_CountsWhenClosed)
                Else
                    ' -1 marks the count pair as absent. Both BuildGrid and UpdateGrid test for it
                    ' before touching those columns.
                    _countIndex = -1
                End If

                _resolutionIndex = .Columns.Count
                .Columns.Add("colResolution", I18N_Resolution & " " & I18N_cntspermm)

                _statusIndex = .Columns.Count
                .Columns.Add("colStatus", I18N_Status)

                For i As Integer = 0 To .Columns.Count - 1
                    .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                    .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    .Columns(i).ReadOnly = True
                Next

                .Columns(1).ValueType = GetType(Single)
                If _countIndex <> -1 Then
                    .Columns(_countIndex).ValueType = GetType(Integer)
                    .Columns(_countIndex + 1).ValueType = GetType(Integer)
                End If
                .Columns(_resolutionIndex).ValueType = GetType(Single)

                ' n3 shows three decimals, e.g. 12.5 displays as 12.500.
                .Columns(_strokeIndex).DefaultCellStyle.Format = "n3"
                .Columns(_resolutionIndex).DefaultCellStyle.Format = "n3"

                .Rows.Clear()

                ' giNumMotorsMinusOne is the last index, so one row is added per motor. UpdateGrid
                ' writes to these rows by the same index.
                For i As Integer = 0 To Globals.giNumMotorsMinusOne
                    .Rows.Add(New Object() {(i + 1).ToString()})
                Next

                ' A styling failure is only logged through DebugItNow and leaves the grid in use.
                Try
                    .Columns(0).Width = 40
                    .ColumnHeadersDefaultCellStyle.Font = New Font("Source Sans Pro", 20, FontStyle.Regular, GraphicsUnit.Pixel, CType(1, Byte))
                    .AutoResizeColumnHeadersHeight()
                    ' Mono fits the header to the bare font height, which leaves no room to draw its text.
                    .ColumnHeadersHeight = Math.Max(.ColumnHeadersHeight, .ColumnHeadersDefaultCellStyle.Font.Height + 10)
                    .AutoResizeRows()
                    .AutoSize = True

                Catch ex As Exception
                    DebugItNow(ex.Message)
                End Try

            End With

        Catch ex As Exception
            MessageBox.WillContinue(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Copies controller values into the rows made by BuildGrid: pending maximum travel, the opened
    ''' and closed counts when that pair exists, counts per mm, and a status cell. Any exception,
    ''' including one for an unknown status, is caught and dropped, so rows filled before it stay as
    ''' they are.
    ''' </summary>
    Private Sub UpdateGrid()

        Try

            If Not IsNothing(dgHes) Then

                With dgHes

                    For intRow As Integer = 0 To Globals.giNumMotorsMinusOne

                        ' Stroke shows PendingUserValue, while the other columns use UserValue.
                        .Rows(intRow).Cells(_strokeIndex).Value = Globals.Controller._max_travel(intRow).PendingUserValue

                        If _countIndex <> -1 Then
                            .Rows(intRow).Cells(_countIndex).Value = Globals.Controller._nuGate_Opened_Counts(intRow).UserValue.ToString("f3")
                            .Rows(intRow).Cells(_countIndex + 1).Value = Globals.Controller._nuGate_Closed_Counts(intRow).UserValue.ToString("f3")
                        End If

                        .Rows(intRow).Cells(_resolutionIndex).Value = Globals.Controller._cnts_per_mm(intRow).UserValue

                        ' A disabled zone gets a grey disabled status and skips the calibration
                        ' check, so its status code is never read.
                        If Not Globals.Controller._enabled(intRow).UserValue Then
                            .Rows(intRow).Cells(_statusIndex).Value = I18N_ZoneDisabled
                            .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.LightGray
                            .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.Black
                            Continue For
                        End If

                        ' Success is green and the open-loop warning is yellow. Every other listed
                        ' failure is red with white text. An unlisted value throws, and the outer
                        ' Catch swallows it, so later rows stay unfilled.
                        Select Case Globals.Controller._calibration_status(intRow).UserValue
                            Case EnumCalibrationStatus.usSUCCESS
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_OK
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Green
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.Black
                            Case EnumCalibrationStatus.usUNCALIBRATED
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_NotCalibrated
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usMOTOR_NO_RESPONSE
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_NotResponding
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usINVALID_RANGE
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_dlgIMMInvalidRange
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usREVERSED_HOSE
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_ReversedHose
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usEND_OF_TRAVEL_SWITCH_NOT_HIT
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_CannotFindLimit
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usOPEN_LOOP_WARNING
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_CannotCloseNozzle
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Yellow
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usSTUCK_ON_LIMIT
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_StuckOnLimit
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usMOTOR_DID_NOT_MOVE
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_MotorDidNotMove
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case EnumCalibrationStatus.usHOME_NOT_FOUND
                                .Rows(intRow).Cells(_statusIndex).Value = I18N_MsgHomeFaildidNotReachHomeCurrent
                                .Rows(intRow).Cells(_statusIndex).Style.BackColor = Color.Red
                                .Rows(intRow).Cells(_statusIndex).Style.ForeColor = Color.White
                            Case Else
                                Throw New NotImplementedException(String.Format("Unknown calibration status {0}", Globals.Controller._calibration_status(intRow).UserValue))
                        End Select

                    Next

                    ' Selects the stroke cell of the first gate, which needs at least one row.
                    .CurrentCell = dgHes.Item(1, 0)
                    .Refresh()

                End With

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lays out a 1200-wide pale panel with a 230-high message label docked at its top. If the grid
    ''' is visible, a scroll panel holding the grid is docked at the bottom, and the panel height
    ''' becomes the scroll panel height plus 230.
    ''' </summary>
    Private Sub EnableShowUpdateControls()

        stepPanel.BorderStyle = BorderStyle.None
        stepPanel.BackColor = UiStyles.PaleBackgroundColor
        stepPanel.Width = 1200
        ' Integer division centres the panel, e.g. a 1920-wide page gives Left = (1920 - 1200) / 2
        ' = 360.
        stepPanel.Top = (Me.Height - stepPanel.Height) \ 2
        stepPanel.Left = (Me.Width - stepPanel.Width) \ 2
        Me.Controls.Add(stepPanel)

        lblmessage.Height = 230
        lblmessage.Width = stepPanel.Width
        lblmessage.Dock = System.Windows.Forms.DockStyle.Top
        lblmessage.BackColor = UiStyles.PaleBackgroundColor
        lblmessage.ForeColor = System.Drawing.Color.Black
        lblmessage.Font = New Font("Source Sans Pro", 20)
        lblmessage.TextAlign = ContentAlignment.MiddleCenter
        stepPanel.Controls.Add(lblmessage)


        If IsNothing(dgHes) OrElse dgHes.Visible = False Then
            Exit Sub
        End If

        ScrollPanel.Width = dgHes.Width + 45
        ' Allows one row more than the grid holds, plus the header. For example, 8 rows of 30
        ' pixels and a 40-pixel header give 9 * 30 + 40 = 310. Rows(0) must exist.
        ScrollPanel.Height = (dgHes.RowCount + 1) * dgHes.Rows(0).Height + dgHes.ColumnHeadersHeight

        ' Capped at 850 pixels. For example, 30 rows of 30 pixels plus the header would pass it.
        If ScrollPanel.Height > 850 Then ScrollPanel.Height = 850

        ScrollPanel.Controls.Add(dgHes)
        dgHes.Dock = DockStyle.Fill

        stepPanel.Controls.Add(ScrollPanel)
        ScrollPanel.Dock = DockStyle.Bottom
        ' The panel height is only final here, after the cap. The earlier Top, computed from the
        ' old height, is corrected by the centring below.
        stepPanel.Height = ScrollPanel.Height + lblmessage.Height

        Helper.CenterInParent(stepPanel)
        Helper.CenterInParent(ScrollPanel)
        Helper.CenterInParent(lblmessage)

    End Sub

    ''' <summary>
    ''' Rebuilds the page on each attach. The heading follows the actuator type, and the old grid is
    ''' taken out of the scroll panel and disposed. A new 1000 by 800 grid is created with single
    ''' full-row selection and no user changes to rows or sizes, then passed to BuildGrid and
    ''' EnableShowUpdateControls.
    ''' </summary>
    Private Sub ucWizardhGateCalibrationSummary_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged

        If Me.Parent Is Nothing Then
            ' the control is being invisible
            Exit Sub
        End If

        If Me.DesignMode Then Exit Sub

        If Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Hydraulic Then
            lblmessage.Text = I18N_ZoneCalibrationComplete
        Else
            lblmessage.Text = I18N_msgHomeCompleted
        End If

        If dgHes IsNot Nothing Then
            ScrollPanel.Controls.Remove(dgHes)
            dgHes.Dispose()
        End If

        dgHes = New Windows.Forms.DataGridView
        dgHes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgHes.Font = New Font("Source Sans Pro", 20, FontStyle.Regular, GraphicsUnit.Pixel, CType(1, Byte))
        dgHes.Height = 800
        dgHes.MultiSelect = False
        dgHes.RowHeadersVisible = False
        dgHes.Visible = True
        dgHes.Width = 1000
        dgHes.AllowUserToAddRows = False
        dgHes.AllowUserToDeleteRows = False
        dgHes.AllowUserToResizeColumns = False
        dgHes.AllowUserToResizeRows = False

        BuildGrid()

        EnableShowUpdateControls()

        Me.Controls.Add(stepPanel)

    End Sub

    ''' <summary>
    ''' The panels and the label are created once with the page and reused on every showing. Only
    ''' the grid is replaced.
    ''' </summary>
    Private stepPanel As New Panel
    Private lblmessage As New Label
    Private dgHes As DataGridView = Nothing
    Private ScrollPanel As New RALBETO.Framework.Core.UI.VerticalScrollPanel
End Class
