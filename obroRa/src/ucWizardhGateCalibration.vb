' A wizard step that starts actuator homing, shows live pin positions while it runs, and moves the
' wizard on once the controller reports it is finished. ParentChanged builds up to three pin
' tables once. The button click requests homing and subscribes OnPollCompleted to PMAC polls. Each
' poll refreshes the position labels, and when the request value reads back as zero, StopHoming
' reloads calibration data and starts DelayTimer. DelayTimer's tick unsubscribes and advances to
' the next step. The _homing flag, isLoaded and a zone index that runs continuously across the
' three tables are shared between these handlers.
Imports RALBETO.Framework.Core


Public Class ucWizardhGateCalibration
    Inherits WizardForm.WizardStepControl

    ''' <summary>
    ''' Set once the tables have been built, because ParentChanged can fire more than once and the
    ''' columns and labels must not be added twice.
    ''' </summary>
    Private isLoaded As Boolean = False
    Private Const FontNozzleName As String = "Source Sans Pro"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.      
    End Sub

    Public Overrides Sub Initialize()
        ' Next and Back start disabled, so the user cannot leave this step before homing has been
        ' done.
        MyBase.Initialize()

        '' disable NEXT and BACK buttons
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)
    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_ActuatorCalibration
        End Get
    End Property

    Private Sub UpdateLanguage()
        ' The button caption depends on the live actuator type reported by the controller: motors
        ' get a home-motors caption, any other type gets a calibrate caption.
        If (Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Motor) Then
            btnHomeMotors.Text = LanguageI18N.I18N_TabHomeMotors
        Else
            btnHomeMotors.Text = LanguageI18N.I18N_calibrateactuator
        End If
        lblMessage.Text = LanguageI18N.I18N_HomeMotorInstructions
        lblPin.Text = LanguageI18N.I18N_Pin
        lblPosition.Text = LanguageI18N.I18N_Position

        Dim iZone As Integer = 0
        ' The second and third tables copy their row captions in column 0 from lblPin and
        ' lblPosition, which were just translated; the first table is left untouched.
        For Each tlpPinPosition As DoubleBufferedTableLayoutPanel In New DoubleBufferedTableLayoutPanel() {tlpPinPosition1, tlpPinPosition2, tlpPinPosition3}
            If tlpPinPosition Is tlpPinPosition1 Then
                Continue For
            Else
                tlpPinPosition.GetControlFromPosition(0, 0).Text = lblPin.Text
                tlpPinPosition.GetControlFromPosition(0, 1).Text = lblPosition.Text
            End If
        Next
    End Sub

    Public Sub KillMe()
        ' Detaches the handler added in btHomeMotors_Click so polls stop updating this control;
        ' DelayTimer_Tick calls this before leaving the step.
        RemoveHandler PMAC.PollCompleted, AddressOf OnPollCompleted
    End Sub

    ''' <summary>
    ''' Reload the calibration and the closed positions the preload of tapered pins found, drop
    ''' pending user edits, commit, then wait one timer interval before moving to the next step.
    ''' </summary>
    Private Sub StopHoming()
        Globals.Controller.ReadnuGateCalibration()
        Globals.Controller.ReadClosePosForEnabledTaperedPin()
        CommittableVarBase.ResetPendingUserValues()
        CommittableVarBase.Commit()
        DelayTimer.Start()
    End Sub

    Private Function CreatePinHeaderLabel(ByVal zoneID As Integer) As Label
        Dim label As Label = CreatePinLabel(zoneID)
        ' Header text is the 1-based zone number, so zone 0 shows "1".
        label.Text = (zoneID + 1).ToString
        Return label
    End Function

    Private Function CreatePinPositionLabel(ByVal zoneID As Integer) As Label
        Dim label As Label = CreatePinLabel(zoneID)
        label.Font = New Font(FontNozzleName, 30, FontStyle.Regular, GraphicsUnit.Pixel, 0)

        ' CreatePinLabel marks disabled zones with LightGray, and that colour is the test here;
        ' such labels show the disabled text in a 10 px font that keeps the family, style and unit
        ' of the 30 px font.
        If label.BackColor = Color.LightGray Then ' disabled zones don't get highlighted in lightgreen
            label.Text = LanguageI18N.I18N_ZoneDisabled
            label.Font = New Font(label.Font.FontFamily, 10, label.Font.Style, label.Font.Unit, label.Font.GdiCharSet, label.Font.GdiVerticalFont)
        End If

        Return label
    End Function

    Private Function CreatePinLabel(ByVal zoneID As Integer) As Label
        Dim label As New Label()
        label.Dock = DockStyle.Fill
        label.TextAlign = ContentAlignment.MiddleCenter

        ' A zone counts as disabled when the pending user value of its enabled flag is false.
        If Not Globals.Controller._enabled(zoneID).PendingUserValue Then
            label.BackColor = Color.LightGray
        End If

        Return label
    End Function

    Private Sub btHomeMotors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHomeMotors.Click
        btnHomeMotors.Text = LanguageI18N.I18N_SystemStateCalibrating
        btnHomeMotors.Enabled = False
        btnHomeMotors.BackColor = Color.White


        ' The flag is set before subscribing, so the first poll already sees homing in progress.
        _homing = True
        AddHandler PMAC.PollCompleted, AddressOf OnPollCompleted
        ' Writing 10 to the pending I/O value and committing sends the homing request;
        ' OnPollCompleted treats this value returning to 0 as completion.
        Globals.Controller.HmiChanged.PendingIoValue = 10
        CommittableVarBase.Commit()

        ' While homing runs, Cancel is disabled as well as Next, Skip and Back.
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or _
                                                          WizardForm.ButtonFlags.SkipButton Or _
                                                          WizardForm.ButtonFlags.BackButton Or _
                                                          WizardForm.ButtonFlags.CancelButton)

    End Sub

    Private _homing As Boolean
    Private Sub OnPollCompleted(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Polls may be raised off the UI thread, so the call is re-posted to the UI thread and
        ' this invocation returns without touching controls.
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub() OnPollCompleted(sender, e))
            Exit Sub
        End If

        If Not Me.IsHandleCreated Then Exit Sub
        If Globals._pmac Is Nothing Then Exit Sub

        If _homing Then
            ' Completion is detected only while _homing is set, so StopHoming runs once per homing
            ' request.
            If Globals.Controller.HmiChanged.PendingIoValue = 0 Then
                'flag = OFF; done bottoming out

                'set the "homing: flag to false
                _homing = False
                lblMessage.Text = LanguageI18N.I18N_msgCalibrationCompleted
                btnHomeMotors.Visible = False

                StopHoming()

            End If
        End If

        Dim iZone As Integer = 0
        ' iZone is not reset per table, so zone numbers continue from one table to the next; a
        ' hidden table has ColumnCount 1, so its loop runs zero times.
        Dim fPositionsMm() As Double = Globals._pmac.PinPositionsMm

        For Each tlpPinPosition As DoubleBufferedTableLayoutPanel In New DoubleBufferedTableLayoutPanel() {tlpPinPosition1, tlpPinPosition2, tlpPinPosition3}
            For iCol As Integer = 1 To tlpPinPosition.ColumnCount - 1
                ' Disabled zones keep their disabled label, but iZone still advances so the
                ' following zones stay aligned.
                If Globals.Controller._enabled(iZone).PendingUserValue Then
                    Dim lblPosition As Control = tlpPinPosition.GetControlFromPosition(iCol, 1)
                    If Double.IsNaN(fPositionsMm(iZone)) Then
                        lblPosition.Text = "?"
                    Else
                        ' The label is rewritten and turned green when it is empty or "?", or when
                        ' it differs from the shown value by more than the LED tolerance;
                        ' otherwise its highlight is cleared. With "12.30" shown and a tolerance
                        ' of 0.05, a reading of 12.34 only clears the colour, while 12.40 shows
                        ' "12.40" in green.
                        If Not (lblPosition.Text <> "?" AndAlso lblPosition.Text <> "") OrElse Math.Abs(Double.Parse(lblPosition.Text) - CDbl(fPositionsMm(iZone))) > Globals.Controller._LED_Tol.UserValue Then
                            lblPosition.Text = FormatNumber(fPositionsMm(iZone), 2, TriState.True)
                            lblPosition.BackColor = Color.LightGreen
                        Else
                            lblPosition.BackColor = Me.BackColor
                        End If
                    End If
                End If
                iZone += 1
            Next
        Next

    End Sub

    Private Sub DelayTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayTimer.Tick
        ' Stopping first makes the tick run only once, so the wizard advances a single step.
        DelayTimer.Stop()
        KillMe()
        CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton Or WizardForm.ButtonFlags.CancelButton)
        MyBase.PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
    End Sub

    Private Sub ucWizardhGateCalibration_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        ' ParentChanged serves as the load hook; when the control is removed from its parent there
        ' is nothing to set up.
        If Parent Is Nothing Then
            Exit Sub
        End If

        If Not Me.DesignMode Then
            If Not isLoaded Then

                UpdateLanguage()
                tlpPinPosition1.Visible = True

                Me.DoubleBuffered = True

                '' create the headers and PINs for ALL of the motors
                '' Each table can have a MAXimum of 9 columns, one column for the header and 8 containing the PIN.
                If Globals.giNumMotors <= 8 Then
                    tlpPinPosition1.ColumnCount = Globals.giNumMotors + 1
                ElseIf Globals.giNumMotors <= 16 Then
                    tlpPinPosition1.ColumnCount = 9
                    tlpPinPosition2.ColumnCount = Globals.giNumMotors - 8 + 1
                Else
                    tlpPinPosition1.ColumnCount = 9
                    tlpPinPosition2.ColumnCount = 9
                    tlpPinPosition3.ColumnCount = Globals.giNumMotors - 16 + 1
                End If

                Dim iZone As Integer = 0
                For Each tlpPinPosition As DoubleBufferedTableLayoutPanel In New DoubleBufferedTableLayoutPanel() {tlpPinPosition1, tlpPinPosition2, tlpPinPosition3}
                    ' A table that has only its caption column is hidden and skipped.
                    tlpPinPosition.Visible = tlpPinPosition.ColumnCount > 1
                    If Not tlpPinPosition.Visible Then
                        Continue For
                    End If
                    For iCol As Integer = 1 To tlpPinPosition.ColumnCount - 1
                        tlpPinPosition.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 150))
                    Next

                    For iCol As Integer = 1 To tlpPinPosition.ColumnCount - 1
                        ' Row 0 gets the zone number and row 1 gets the position label that
                        ' OnPollCompleted later updates at the same column.
                        tlpPinPosition.Controls.Add(CreatePinHeaderLabel(iZone), iCol, 0)
                        tlpPinPosition.Controls.Add(CreatePinPositionLabel(iZone), iCol, 1)
                        iZone += 1
                    Next
                Next

            End If

            '' check for the condition, where the "reload" of the button is finished, just waiting for the watchdog etc. to come back on
            '' if so, disable all buttons, except CANCEL
            If Globals._pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home Then
                ' This is an exact type comparison, so Cancel stays enabled only when the
                ' top-level form is exactly frmWizMotorCalibration and not a derived form.
                If Me.TopLevelControl.GetType().Equals(GetType(frmWizMotorCalibration)) Then
                    CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or _
                                                                  WizardForm.ButtonFlags.SkipButton Or _
                                                                  WizardForm.ButtonFlags.BackButton)
                Else
                    CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or _
                                                                  WizardForm.ButtonFlags.SkipButton Or _
                                                                  WizardForm.ButtonFlags.BackButton Or _
                                                                  WizardForm.ButtonFlags.CancelButton)
                End If
            Else
                ''disable the next and back buttons
                CType(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton)
            End If

            ' The button states above are applied on every parent change, but the tables are built
            ' only on the first one.
            isLoaded = True
        End If
    End Sub

End Class
