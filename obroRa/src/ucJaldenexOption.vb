' Presents controller tuning options behind a code prompt: homing, following-error tolerances,
' filter times, max travel, preload and mold manager. Until a correct code is entered, the content
' stays hidden under a keypad. After that, LoadValue fills the inputs from the controller. Each
' numeric edit reaches _HandleValue through the shared KeyPadForm.KeyPadClosed event, which sets
' the matching pending value and commits it at once. Checkbox settings and the jog speed are
' written only in KillMe, which the owner must call on leaving, and only if the content was shown.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports obroRa.Networking
Imports RALBETO.Framework.Plotting

Public Class ucJaldenexOption

    ''' <summary>
    ''' Runs hidden from the constructor and shown after login, and reloads the values both times.
    ''' Setting _valueUpdated here means KillMe saves nothing unless the content was actually shown.
    ''' The Ix69 row is offered only when the pending actuator type is hydraulic.
    ''' </summary>
    Private Sub ShowContent(show As Boolean)
        tlpMain.Visible = show
        _valueUpdated = show
        LoadValue()
        ShowIx69(Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.PendingValue) = ControllerCapabilities.ActuatorType.Hydraulic)
    End Sub

    Private Sub ShowIx69(Show As Boolean)
        lblIx69.Visible = Show
        intIx69.Visible = Show
    End Sub

    ''' <summary>
    ''' Finds the target by reference identity of the input, not by its Tag. The text is parsed with
    ''' Single.Parse under the current culture. Invalid text throws before Commit, so nothing from
    ''' that edit is committed. An input that matches no branch, such as the jog speed, still
    ''' reaches Commit with nothing newly set.
    ''' </summary>
    Private Sub _HandleValue(ByRef ucSource As INumericInput)
        Try
            Dim value = Single.Parse(ucSource.Text)
            ' One value is copied to every motor from 0 to giNumMotorsMinusOne. On hydraulic
            ' actuators, closed position and stroke are set to the same number, so all three stay
            ' equal.
            If (ucSource Is sngMaxTravel) Then
                For n = 0 To Globals.giNumMotorsMinusOne
                    Globals.Controller._max_travel(n).PendingUserValue = value
                    If (Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.PendingValue) = ControllerCapabilities.ActuatorType.Hydraulic) Then
                        Globals.Controller._closed_pos(n).PendingUserValue = value
                        Globals.Controller._stroke(n).PendingUserValue = value
                    End If
                Next
            ElseIf (ucSource Is sngFull_Flow_Position) Then
                Globals.Controller._Full_Flow_Position.PendingUserValue = value
            ElseIf (ucSource Is sngPID_time) Then
                Globals.Controller._PID_time.PendingUserValue = value
            ElseIf (ucSource Is sngLED_Tol) Then
                Globals.Controller._LED_Tol.PendingUserValue = value
            ElseIf (ucSource Is intHomeSearchVel) Then
                ' The input allows two decimals, so CInt rounds half to even: "7.5" becomes 8 and
                ' "6.5" becomes 6.
                Globals.Controller._home_search_vel.PendingUserValue = CInt(Single.Parse(ucSource.Text))
            ElseIf (ucSource Is intHomeClosingVel) Then
                Globals.Controller._home_closing_vel.PendingUserValue = CInt(Single.Parse(ucSource.Text))
            ElseIf (ucSource Is sngHomeMaxAccel) Then
                Globals.Controller._max_home_accel.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is intHomeAccelTime) Then
                Globals.Controller._home_accel_time.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is sngHomeCurrent) Then
                Globals.Controller._Home_Current.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is sngInPosTol) Then
                Globals.Controller._in_position_band.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is sngWarningFE) Then
                Globals.Controller._wfe.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is sngFatalFE) Then
                Globals.Controller._ffe.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is intIx69) Then
                ' Text with a decimal point, such as "12.5", is accepted because LoadValue allows
                ' three decimal places on this input; CInt rounds it half to even.
                Globals.Controller._Ix69.PendingUserValue = CInt(Single.Parse(ucSource.Text))
            ElseIf (ucSource Is sngDebounceTime) Then
                Globals.Controller._Debounce_time.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is sngSPFilterTime) Then
                Globals.Controller._sp_filter_time.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is sngCurrentFilterTime) Then
                Globals.Controller._current_filter_time.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf (ucSource Is sngAIFilterTime) Then
                Globals.Controller._ai_filter_time.PendingUserValue = Single.Parse(ucSource.Text)
            End If
            ' Runs after whichever branch matched; it is called on the base class rather than on
            ' the variable just set.
            CommittableVarBase.Commit()
        Catch ex As Exception
            ' Errors are reported here and not rethrown, so the edit is dropped and the control
            ' keeps running.
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tags are assigned before SetupNumericLimits is applied to all child controls, so they must
    ''' stay ahead of that call. The debounce input and the three filter-time inputs carry the same
    ''' tag.
    ''' </summary>
    Private Sub _SetupValidation()
        intHomeSearchVel.Tag = "_home_search_vel"
        intHomeClosingVel.Tag = "_home_closing_vel"
        sngFull_Flow_Position.Tag = "_Full_Flow_Position"
        sngPID_time.Tag = "_PID_time"
        sngPID_Jog_Speed.Tag = "_max_pgm_vel_Ix16"
        sngHomeMaxAccel.Tag = "_max_home_accel"
        intHomeAccelTime.Tag = "_home_accel_time"
        sngHomeCurrent.Tag = "_Home_Current"
        sngInPosTol.Tag = "_in_position_band"
        sngWarningFE.Tag = "_wfe"
        sngFatalFE.Tag = "_ffe"
        intIx69.Tag = "_Ix69"
        sngDebounceTime.Tag = "_Debounce_time"
        sngSPFilterTime.Tag = "_Debounce_time"
        sngCurrentFilterTime.Tag = "_Debounce_time"
        sngAIFilterTime.Tag = "_Debounce_time"
        sngLED_Tol.Tag = "_LED_Tol"
        sngMaxTravel.Tag = "_max_travel"

        ControlsHelpers.GetChildren(Me).SetupNumericLimits()
    End Sub

    ''' <summary>
    ''' Handler for a shared KeyPadForm event: Load attaches it and KillMe detaches it.
    ''' </summary>
    Private Sub _KeyPadClosed(ByRef ucSource As INumericInput)
        Try
            _HandleValue(ucSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Teardown that the owner calls before discarding this control. The pending writes are
    ''' committed once, after the per-motor loop. The menu refresh comes last, after the keypad and
    ''' event handler are released.
    ''' </summary>
    Public Sub KillMe()
        Dim giCounter As Integer
        Dim giMaxCounter As Integer

        If (_valueUpdated) Then
            My.Settings.ExtendPreloadLimit = cbExtendPreloadLimit.Checked
            My.Settings.Save()

            Globals.Controller.AutoPreloadOnClose.PendingUserValue = cbAutoPreloadOnClose.Checked
            giCounter = 0
            giMaxCounter = Globals.giNumMotorsMinusOne
            Do Until giCounter > giMaxCounter
                ' With the extended limit off, each motor's pending preload is clamped to the
                ' Max_Preload_Value maximum. For example, with a maximum of 50, 62 becomes 50 and
                ' 40 stays 40. The maximum is converted to Single through its string form.
                If (cbExtendPreloadLimit.Checked = False) Then
                    If (Globals.Controller._pre_load(giCounter).PendingUserValue > NumericLimitsExtensions._GetLimitsByName(NumericLimitsExtensions.Max_Preload_Value).MaxValue) Then
                        Globals.Controller._pre_load(giCounter).PendingUserValue = Single.Parse(NumericLimitsExtensions._GetLimitsByName(NumericLimitsExtensions.Max_Preload_Value).MaxValue.ToString)
                    End If
                End If

                ' The jog speed input has no branch in _HandleValue, so its value reaches the
                ' controller only here. The same text is parsed and written for every motor.
                If Globals.Controller.Capabilities.SupportsPressureProfiling(ValueSelector.PendingValue) Then
                    Globals.Controller._SynPID_Jog_speed(giCounter).PendingUserValue = Single.Parse(sngPID_Jog_Speed.sValue)
                End If

                giCounter = giCounter + 1
            Loop

            ' One commit covers the auto-preload flag, any preload clamps and the jog speeds set
            ' above.
            CommittableVarBase.Commit()

            ' A NotPresent state is never overwritten, so the checkbox can only switch between
            ' Enabled and Disabled.
            If _pmac.MoldMgrState <> Globals.FeatureState.NotPresent Then
                _pmac.MoldMgrState = If(cbUseMoldMgr.Checked, Globals.FeatureState.Enabled, Globals.FeatureState.Disabled)
            End If

            My.Settings.CameraAvailable = cbCameraAvailable.Checked
            My.Settings.Save()
        End If

        ' Runs even when the content was never shown, matching the AddHandler that Load always
        ' performs.
        RemoveHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed

        ' The keypad is still on the control here only when KillMe runs before a correct code was
        ' entered.
        Me.Controls.Remove(_keypad)
        _keypad = Nothing

        BaseWorkspaceForm.UpdateMenu()
    End Sub

    ''' <summary>
    ''' Code-entry keypad; it is set to Nothing once the correct code is accepted or the control is
    ''' torn down.
    ''' </summary>
    Private WithEvents _keypad As KeyPad = Nothing
    ''' <summary>
    ''' True only while the content is shown; KillMe uses it to decide whether to write settings
    ''' back.
    ''' </summary>
    Private _valueUpdated As Boolean = False
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Hides the content and clears _valueUpdated, but still loads every value into the inputs.
        ShowContent(False)

        ' The code prompt appears only until a correct entry sets JaldenexLogin, so later openings
        ' go straight to the content.
        If Not Globals.JaldenexLogin Then
            _keypad = New KeyPad(12, "", 0)
            _keypad.BorderStyle = BorderStyle.FixedSingle
            _keypad.BackColor = Color.LightGray
            Me.Controls.Add(_keypad)
            _keypad.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Per-motor values are read from motor 0 only. The first few inputs show UserValue, while the
    ''' homing, tolerance and filter inputs show PendingUserValue. The labels are re-translated on
    ''' every call.
    ''' </summary>
    Private Sub LoadValue()
        Dim mtr As Integer = 0

        sngFull_Flow_Position.sValue = Globals.Controller._Full_Flow_Position.UserValue.ToString
        sngMaxTravel.sValue = Globals.Controller._max_travel(mtr).UserValue.ToString
        sngPID_time.sValue = Globals.Controller._PID_time.UserValue.ToString


        sngPID_Jog_Speed.sValue = Globals.Controller._SynPID_Jog_speed(mtr).UserValue.ToString

        sngLED_Tol.sValue = Globals.Controller._LED_Tol.UserValue.ToString

        lblMaxTravel.Text = I18N_MaxTravel
        lblExtendDataCollection.Text = I18N_FullFlowPosition
        lblPIDTime.Text = I18N_PIDfrequency
        lblPID_Jog_Speed.Text = I18N_PIDJogSpeed
        lblHomeMoves.Text = I18N_HomeMoves
        lblHomeSearchVel.Text = I18N_HomeSearchVel
        lblHomeClosingVel.Text = I18N_HomeClosingVel
        lblHomeMaxAccel.Text = I18N_lblHomeMaxAccel & " (Ix21)"
        lblHomeAccelTime.Text = I18N_lblHomeAccelTime & " (counts/msec**2)(Ix19)"
        lblAdvancedSettings.Text = I18N_gbAdvancedSettings
        lblInPosTol.Text = I18N_InPosTol
        lblWarningFE.Text = I18N_WarFolErr
        lblFatalFE.Text = I18N_FatalFolErr
        lblIx69.Text = I18N_lblIx69 & " (Ix69)"
        lblExtendPreloadlimit.Text = I18N_ExtendPreloadLimit
        lblUseMoldMgr.Text = I18N_UseMoldMgr
        btnImmSim.Text = I18N_IMMSIM
        lblDebounceTime.Text = I18N_DebounceTime
        lblTol.Text = I18N_LEDTol
        lblHasCamera.Text = I18N_Tablethascamera


        cbExtendPreloadLimit.Checked = My.Settings.ExtendPreloadLimit

        ' Homing values
        intHomeSearchVel.sValue = Format(Globals.Controller._home_search_vel.PendingUserValue, "0.##")
        intHomeSearchVel.iUnits = 3
        intHomeSearchVel.DecimalPlaces = 2

        intHomeClosingVel.sValue = Format(Globals.Controller._home_closing_vel.PendingUserValue, "0.##")
        intHomeClosingVel.iUnits = 3
        intHomeClosingVel.DecimalPlaces = 2

        sngHomeMaxAccel.sValue = Format(Globals.Controller._max_home_accel.PendingUserValue, "0.##")
        sngHomeMaxAccel.iUnits = 0
        sngHomeMaxAccel.DecimalPlaces = 2

        ' The "####" format turns a zero value into an empty string.
        intHomeAccelTime.sValue = Format(Globals.Controller._home_accel_time.PendingUserValue, "####")
        intHomeAccelTime.iUnits = 10
        intHomeAccelTime.DecimalPlaces = 0

        sngHomeCurrent.sValue = Format(Globals.Controller._Home_Current.PendingUserValue, "0.#")

        ' For hydraulic actuators, the three tolerance inputs show "0" and are disabled, and the
        ' controller values are not read.
        If Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.PendingValue) = ControllerCapabilities.ActuatorType.Hydraulic Then
            For Each ni In {sngInPosTol, sngWarningFE, sngFatalFE}
                ni.sValue = "0"
                ni.Enabled = False
            Next
        Else
            For Each ni In {sngInPosTol, sngWarningFE, sngFatalFE}
                ni.iUnits = 1
                ni.DecimalPlaces = 3
            Next

            sngInPosTol.sValue = Format(Globals.Controller._in_position_band.PendingUserValue, "0.###")
            sngWarningFE.sValue = Format(Globals.Controller._wfe.PendingUserValue, "0.###")
            sngFatalFE.sValue = Format(Globals.Controller._ffe.PendingUserValue, "0.###")
        End If

        intIx69.sValue = Format(Globals.Controller._Ix69.PendingUserValue, "0.###")
        intIx69.iUnits = 0
        intIx69.DecimalPlaces = 3

        sngDebounceTime.sValue = Format(Globals.Controller._Debounce_time.PendingUserValue, "0.###")
        sngDebounceTime.iUnits = 2
        sngDebounceTime.DecimalPlaces = 3

        sngSPFilterTime.sValue = Format(Globals.Controller._sp_filter_time.PendingUserValue, "0.###")
        sngSPFilterTime.iUnits = 2
        sngSPFilterTime.DecimalPlaces = 3

        sngCurrentFilterTime.sValue = Format(Globals.Controller._current_filter_time.PendingUserValue, "0.###")
        sngCurrentFilterTime.iUnits = 2
        sngCurrentFilterTime.DecimalPlaces = 3

        sngAIFilterTime.sValue = Format(Globals.Controller._ai_filter_time.PendingUserValue, "0.###")
        sngAIFilterTime.iUnits = 2
        sngAIFilterTime.DecimalPlaces = 3

        lblPID_Jog_Speed.Visible = Globals.Controller.Capabilities.SupportsPressureProfiling(ValueSelector.PendingValue)
        sngPID_Jog_Speed.Visible = Globals.Controller.Capabilities.SupportsPressureProfiling(ValueSelector.PendingValue)

        ' The mold manager row appears only when the feature is present, and the checkbox then
        ' mirrors whether it is Enabled.
        lblUseMoldMgr.Visible = _pmac.MoldMgrState <> Globals.FeatureState.NotPresent
        cbUseMoldMgr.Visible = lblUseMoldMgr.Visible

        If lblUseMoldMgr.Visible Then
            cbUseMoldMgr.Checked = (_pmac.MoldMgrState = Globals.FeatureState.Enabled)
        Else
            cbUseMoldMgr.Visible = False
        End If

        cbCameraAvailable.Checked = My.Settings.CameraAvailable
        ' The checkbox is hidden in Load, but it is still loaded here, so KillMe writes back the
        ' same value it read.
        cbAutoPreloadOnClose.Checked = Globals.Controller.AutoPreloadOnClose.PendingUserValue
    End Sub

    ''' <summary>
    ''' Without a prior login, the keypad is centred and wired to accept or reject the code.
    ''' Otherwise the content is shown at once. Both paths then subscribe to the keypad-closed event
    ''' and set up the limits.
    ''' </summary>
    Private Sub ucJaldenexOption_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not Globals.JaldenexLogin Then

            Helper.CenterInParent(_keypad)

            AddHandler _keypad.KeyPadValueChanged, Sub(aa As String)
                                                       ' Any entry other than the fixed code clears the
                                                       ' display and leaves the content hidden.
                                                       If (aa <> "<SERVICE_PASSWORD>") Then
                                                           MessageBox.Show(I18N_WrongPwd, MessageBoxButtons.OK, Me)
                                                           _keypad.Display = ""
                                                       Else
                                                           ' The keypad is dropped before ShowContent(True),
                                                           ' and the global flag is set last, so later
                                                           ' instances skip the prompt.
                                                           Me.Controls.Remove(_keypad)
                                                           _keypad = Nothing

                                                           ShowContent(True)
                                                           Globals.JaldenexLogin = True
                                                       End If
                                                   End Sub

            AddHandler _keypad.KeyPadCancel, Sub()
                                                 ' Cancelling navigates to another workspace tab by
                                                 ' name and does not show the content.
                                                 BaseWorkspaceForm.LoadTab("ucSetupSettingsSysOpsCycleData")
                                             End Sub
        Else
            ShowContent(True)
        End If

        AddHandler KeyPadForm.KeyPadClosed, AddressOf _KeyPadClosed
        _SetupValidation()

        ' The simulation button is offered only in live-controller run mode.
        btnImmSim.Visible = TheRunMode = RunMode.LiveController
        Label5.Visible = False
        cbAutoPreloadOnClose.Visible = False
        ' The preload-limit option is shown only when the controller reports current capability.
        lblExtendPreloadlimit.Visible = Globals.Controller.Capabilities.HasCurrent
        cbExtendPreloadLimit.Visible = Globals.Controller.Capabilities.HasCurrent
    End Sub

    ''' <summary>
    ''' Each click adds a new simulation control the size of this one and places it on top, centred.
    ''' </summary>
    Private Sub btnImmSim_Click(sender As Object, e As EventArgs) Handles btnImmSim.Click

        Dim simulation As New ucIMMSimulation
        simulation.Width = Me.Width
        simulation.Height = Me.Height
        Me.Controls.Add(simulation)
        Helper.CenterInParent(simulation)
        simulation.BringToFront()
    End Sub

End Class
