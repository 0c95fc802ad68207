' A settings panel for three groups of controller error-detection options: SS not-done detection,
' FE detection, and motion-start detection. On Load it discards uncommitted edits, translates
' captions, copies pending values from Globals.Controller into the controls, and works out from
' those values whether each group is enabled. The click handlers switch groups on and off and seed
' default values. While the panel is open, keypad edits to the two delay inputs go straight into
' pending values through the shared KeyPadForm event. KillMe writes every control back, commits,
' and saves settings, and is the only path in this panel that commits.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports gCursor
Imports Microsoft.VisualBasic
Imports RALBETO.Framework.Threading

Public Class ucSetupSettingsSysOpsErrDetection

#Region " Event Handlers "

    ''' <summary>
    ''' Unsubscribes first so the shared keypad stops calling into this control, then saves and
    ''' disposes. Any exception is reported through MessageBox.WillContinue and swallowed. A failure
    ''' in SaveValues therefore skips both My.Settings.Save and Dispose.
    ''' </summary>
    Public Sub KillMe()
        Try
            RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged
            SaveValues()
            My.Settings.Save()
            MyBase.Dispose()
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each control into its controller PendingUserValue, then commits them all in one
    ''' CommittableVarBase.Commit call. When a group is switched off, its flags are forced to False
    ''' or zero instead of being read from controls.
    ''' </summary>
    Private Sub SaveValues()

        If chkSsNotDoneEnabled.IsSelected Then
            Globals.Controller.ss_notdone_on_EOI.PendingUserValue = optSsErrorEOI.IsSelected
            Globals.Controller.ss_notdone_on_MO.PendingUserValue = optSsErrorMO.IsSelected
            Globals.Controller.set_notready_ss_notdone.PendingUserValue = chkSsErrorInjInhibit.IsSelected
            Globals.Controller.set_error_ss_notdone.PendingUserValue = chkSsErrorSignal.IsSelected
            Globals.Controller.close_pins_on_SS_notdone.PendingUserValue = chkClosePinsOnSSError.IsSelected
            ' Single.Parse throws on non-numeric text. The exception propagates to KillMe, and
            ' nothing in this call is committed.
            Globals.Controller._set_SS_delay.PendingUserValue = Single.Parse(sngCheckSSErrorDelay.sValue)
        Else
            ' The SS delay is not written in this branch, so it keeps whatever pending value it
            ' already had.
            Globals.Controller.ss_notdone_on_EOI.PendingUserValue = False
            Globals.Controller.ss_notdone_on_MO.PendingUserValue = False
            Globals.Controller.set_notready_ss_notdone.PendingUserValue = False
            Globals.Controller.set_error_ss_notdone.PendingUserValue = False
            Globals.Controller.close_pins_on_SS_notdone.PendingUserValue = False
        End If

        Globals.Controller.FE_Auto_Recovery_Enabled.PendingUserValue = chkEnableFEAutoRecover.IsSelected

        'Saves the FE error signal
        If optFeSignalImmediatly.IsSelected Then
            Globals.Controller._SetFESignalTrigger.PendingUserValue = eFESignalTrigger.IMMEDIATE
        ElseIf optFeSignalEOI.IsSelected Then
            Globals.Controller._SetFESignalTrigger.PendingUserValue = eFESignalTrigger.EOI
        ElseIf optFeSignalMO.IsSelected Then
            Globals.Controller._SetFESignalTrigger.PendingUserValue = eFESignalTrigger.MOLD_OPEN
        Else
            Globals.Controller._SetFESignalTrigger.PendingUserValue = eFESignalTrigger.DISABLED
        End If

        ' The delay is forced to zero for IMMEDIATE and parsed otherwise. For example, IMMEDIATE
        ' with "3.00" in the box stores 0.0, while EOI with "1.50" stores 1.5.
        Globals.Controller._SetFEdelay.PendingUserValue = If(Globals.Controller._SetFESignalTrigger.PendingUserValue = eFESignalTrigger.IMMEDIATE, 0.0F, Single.Parse(sngCheckFEErrorDelay.sValue))
        ' These flags are saved even when FE is off. clearFeVariable has already unchecked them,
        ' so they are stored as False.
        Globals.Controller.SetNotReadyOnFE.PendingUserValue = chkSetNotReadyOnFE.IsSelected
        Globals.Controller.SetErrorOnFE.PendingUserValue = chkSetErrorOnFE.IsSelected
        Globals.Controller.close_pins_on_FE.PendingUserValue = chkClosePinsOnFE.IsSelected

        ' Motion detection has no flag of its own. Load treats it as on only when
        ' _move_started_delay is nonzero, so saving it enabled with a zero delay reloads it as
        ' disabled.
        If chkMotionEnabled.IsSelected Then
            Globals.Controller._move_started_band.PendingUserValue = Single.Parse(sngCheckMotionDelayDistance.sValue)
            Globals.Controller._move_started_delay.PendingUserValue = Single.Parse(sngMaxDelayToOpenFirstPinNumericInputSec.sValue)
        Else
            ' Zeros in both values are what represent motion detection being off.
            Globals.Controller._move_started_delay.PendingUserValue = 0.0F
            Globals.Controller._move_started_band.PendingUserValue = 0.0F
        End If

        'Saves the changes.
        CommittableVarBase.Commit()

    End Sub

    ''' <summary>
    ''' Enabling the group selects EOI and sets the delay to "2", overwriting whatever was in the
    ''' box. Disabling clears the options but leaves the delay text, which SaveValues ignores while
    ''' the group is off.
    ''' </summary>
    Private Sub chkSsNotDoneEnabled_Click(sender As Object, e As EventArgs) Handles chkSsNotDoneEnabled.Click

        'Enable the SS NotDone Delay
        If chkSsNotDoneEnabled.IsSelected Then
            gbSsError.Enabled = True
            optSsErrorEOI.IsSelected = True
            sngCheckSSErrorDelay.sValue = "2"
        Else
            gbSsError.Enabled = False
            optSsErrorEOI.IsSelected = False
            optSsErrorMO.IsSelected = False
            chkSsErrorInjInhibit.IsSelected = False
            chkSsErrorSignal.IsSelected = False
            chkClosePinsOnSSError.IsSelected = False
        End If


    End Sub

    'Enaes the FE group box.
    Private Sub chkFEEnabled_Click(sender As Object, e As EventArgs) Handles chkFEEnabled.Click


        ' Enabling defaults the trigger to Immediately. Disabling goes through the same reset that
        ' Load uses.
        If chkFEEnabled.IsSelected Then
            gbFFE.Enabled = True
            optFeSignalImmediatly.IsSelected = True
        Else
            clearFeVariable()
        End If

    End Sub
    ''' <summary>
    ''' Also unchecks chkFEEnabled itself and every trigger option, so SaveValues resolves the
    ''' trigger to DISABLED.
    ''' </summary>
    Private Sub clearFeVariable()

        gbFFE.Enabled = False
        chkFEEnabled.IsSelected = False
        optFeSignalImmediatly.IsSelected = False
        optFeSignalMO.IsSelected = False
        optFeSignalEOI.IsSelected = False
        chkEnableFEAutoRecover.IsSelected = False
        chkSetErrorOnFE.IsSelected = False
        chkSetNotReadyOnFE.IsSelected = False
        chkClosePinsOnFE.IsSelected = False

    End Sub
#End Region

#Region " Form Events "

    ''' <summary>
    ''' Raised by the shared keypad for any numeric input. The source is matched by reference, and
    ''' only the two delay inputs update pending values here. The motion inputs are read only when
    ''' SaveValues runs. Parse errors are reported rather than thrown.
    ''' </summary>
    Private Sub KeyPadValueChanged(ByRef ucSource As INumericInput)

        Try
            If ucSource Is sngCheckSSErrorDelay Then
                Globals.Controller._set_SS_delay.PendingUserValue = Single.Parse(ucSource.Text)
            ElseIf ucSource Is sngCheckFEErrorDelay Then
                Globals.Controller._SetFEdelay.PendingUserValue = Single.Parse(ucSource.Text)
            End If
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try

    End Sub

    Private Sub ucSetupSettingsSysOpsErrDetection_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' Paired with the RemoveHandler in KillMe. Without it, the keypad would keep a
            ' reference to this control after it is disposed.
            AddHandler KeyPadForm.KeyPadValueChanged, AddressOf KeyPadValueChanged

            'Resets the Values of all Committable Values.
            CommittableVarBase.ResetPendingUserValues()

            'Translate the form
            chkSsNotDoneEnabled.Text = LanguageI18N.I18N_EnableVGED
            gbChkError1.Text = LanguageI18N.I18N_CheckForError
            optSsErrorEOI.Text = LanguageI18N.I18N_EOI
            optSsErrorMO.Text = LanguageI18N.I18N_gssMoldOpened
            lblSSDelay.Text = LanguageI18N.I18N_DelayToCheckSeqFinish
            chkSsErrorInjInhibit.Text = LanguageI18N.I18N_SetInjectionInhibit
            chkSsErrorSignal.Text = LanguageI18N.I18N_SetErrorSignal
            chkClosePinsOnSSError.Text = LanguageI18N.I18N_EnableClosingAllPins

            chkFEEnabled.Text = LanguageI18N.I18N_EnableMotorFeDetection
            gbChkError2.Text = LanguageI18N.I18N_ReportErrorOnSignal
            optFeSignalImmediatly.Text = LanguageI18N.I18N_zImmediately
            optFeSignalEOI.Text = LanguageI18N.I18N_EOI
            optFeSignalMO.Text = LanguageI18N.I18N_gssMoldOpened
            lbleGateDelay.Text = LanguageI18N.I18N_gsseGateDelay
            chkEnableFEAutoRecover.Text = LanguageI18N.I18N_EnableFeDetection
            chkSetNotReadyOnFE.Text = LanguageI18N.I18N_SetInjectionInhibit
            chkSetErrorOnFE.Text = LanguageI18N.I18N_SetErrorSignal
            chkClosePinsOnFE.Text = LanguageI18N.I18N_EnableClosingAllPins

            chkMotionEnabled.Text = LanguageI18N.I18N_EnableMotionErrorDetection
            lblsngCheckMotionDelayDistance.Text = LanguageI18N.I18N_DistanceToTravel
            lblMaxDelayToOpenFirstPin.Text = LanguageI18N.I18N_MaxDelayToFirstPin

            'Setup the Check Motion Stroke
            chkEnableFEAutoRecover.IsSelected = Globals.Controller.FE_Auto_Recovery_Enabled.PendingUserValue
            ' Pending values are shown with two decimals, so 2 appears as "2.00".
            sngCheckSSErrorDelay.sValue = Format(Globals.Controller._set_SS_delay.PendingUserValue, "0.00")
            sngCheckSSErrorDelay.iUnits = CoreEnum.StdUnitsEnum.Time
            sngCheckFEErrorDelay.sValue = Format(Globals.Controller._SetFEdelay.PendingUserValue, "0.00")
            sngCheckFEErrorDelay.iUnits = CoreEnum.StdUnitsEnum.Time
            sngCheckMotionDelayDistance.sValue = Format(Globals.Controller._move_started_band.PendingUserValue, "0.00")
            sngCheckMotionDelayDistance.iUnits = CoreEnum.StdUnitsEnum.MinorLength
            sngCheckMotionDelayDistance.DecimalPlaces = 2
            sngMaxDelayToOpenFirstPinNumericInputSec.sValue = Format(Globals.Controller._move_started_delay.PendingUserValue, "0.00")
            sngMaxDelayToOpenFirstPinNumericInputSec.iUnits = CoreEnum.StdUnitsEnum.Time
            sngMaxDelayToOpenFirstPinNumericInputSec.DecimalPlaces = 2

            ' The SS group counts as enabled when either trigger flag is set. The
            ' injection-inhibit, error-signal and close-pins flags alone do not turn it on.
            If (Globals.Controller.ss_notdone_on_MO.PendingUserValue Or Globals.Controller.ss_notdone_on_EOI.PendingUserValue) Then

                gbSsError.Enabled = True
                chkSsNotDoneEnabled.IsSelected = True
                optSsErrorMO.IsSelected = Globals.Controller.ss_notdone_on_MO.PendingUserValue
                optSsErrorEOI.IsSelected = Globals.Controller.ss_notdone_on_EOI.PendingUserValue
                chkSsErrorInjInhibit.IsSelected = Globals.Controller.set_notready_ss_notdone.PendingUserValue
                chkSsErrorSignal.IsSelected = Globals.Controller.set_error_ss_notdone.PendingUserValue
                chkClosePinsOnSSError.IsSelected = Globals.Controller.close_pins_on_SS_notdone.PendingUserValue

            Else

                gbSsError.Enabled = False
                chkSsNotDoneEnabled.IsSelected = False
                optSsErrorMO.IsSelected = False
                optSsErrorEOI.IsSelected = False
                chkSsErrorInjInhibit.IsSelected = False
                chkSsErrorSignal.IsSelected = False
                chkClosePinsOnSSError.IsSelected = False

            End If

            ' FE counts as enabled whenever the stored trigger is anything other than DISABLED.
            If Globals.Controller._SetFESignalTrigger.PendingUserValue <> eFESignalTrigger.DISABLED Then

                gbFFE.Enabled = True
                chkFEEnabled.IsSelected = True

                ' There is no Case Else. A trigger value outside these three leaves every option
                ' unselected, and SaveValues would then store DISABLED.
                Select Case Globals.Controller._SetFESignalTrigger.PendingUserValue
                    Case eFESignalTrigger.IMMEDIATE
                        optFeSignalImmediatly.IsSelected = True
                    Case eFESignalTrigger.EOI
                        optFeSignalEOI.IsSelected = True
                    Case eFESignalTrigger.MOLD_OPEN
                        optFeSignalMO.IsSelected = True
                End Select

                chkEnableFEAutoRecover.IsSelected = Globals.Controller.FE_Auto_Recovery_Enabled.PendingUserValue
                chkSetErrorOnFE.IsSelected = Globals.Controller.SetErrorOnFE.PendingUserValue
                chkSetNotReadyOnFE.IsSelected = Globals.Controller.SetNotReadyOnFE.PendingUserValue
                chkClosePinsOnFE.IsSelected = Globals.Controller.close_pins_on_FE.PendingUserValue

            Else
                clearFeVariable()
            End If


            'Hide the fe button if the fe feature is disabled
            If Globals.Controller.Capabilities.SupportsFollowingErrorRecovery(ValueSelector.PendingValue) Then
                chkFEEnabled.Enabled = True
                ' Recomputes the group's enabled state from the checkbox set above, so the group
                ' stays consistent on controllers that support the feature.
                gbFFE.Enabled = chkFEEnabled.IsSelected
                SplitContainer1.Panel2Collapsed = False
            Else
                ' On controllers without support, the FE half of the split is collapsed and
                ' locked. Options restored above still stay selected and are written back by
                ' SaveValues.
                chkFEEnabled.Enabled = False
                gbFFE.Enabled = False
                SplitContainer1.Panel2Collapsed = True
            End If

            ' Only the delay decides the motion state. A nonzero band with a zero delay loads as
            ' disabled, and both boxes are then shown as 0.00.
            If Globals.Controller._move_started_delay.PendingUserValue <> 0 Then
                gbMotionEnabled.Enabled = True
                chkMotionEnabled.IsSelected = True
            Else
                chkMotionEnabled.IsSelected = False
                sngCheckMotionDelayDistance.sValue = Format(0, "0.00")
                sngMaxDelayToOpenFirstPinNumericInputSec.sValue = Format(0, "0.00")
                gbMotionEnabled.Enabled = False
            End If

            ' Runs after the values are loaded, so the limits are set up against controls that
            ' already hold their values.
            _SetupValidation()
            Helper.CenterInParent(Me)
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Tags each numeric input with the name of the controller variable it edits, then passes all
    ''' child controls to NumericLimitsExtensions.SetupNumericLimits.
    ''' </summary>
    Private Sub _SetupValidation()

        sngCheckSSErrorDelay.Tag = "_set_SS_delay"
        sngCheckFEErrorDelay.Tag = "_SetFEdelay"
        sngCheckMotionDelayDistance.Tag = "_move_started_band"
        sngMaxDelayToOpenFirstPinNumericInputSec.Tag = "_move_started_delay"
        NumericLimitsExtensions.SetupNumericLimits(ControlsHelpers.GetChildren(Me))

    End Sub

    ''' <summary>
    ''' Enabling seeds a 2.00 distance and a 0.50 s delay. Disabling writes 0.00 to both, matching
    ''' how SaveValues stores the off state.
    ''' </summary>
    Private Sub chkMotionEnabled_Click(sender As Object, e As EventArgs) Handles chkMotionEnabled.Click
        gbMotionEnabled.Enabled = chkMotionEnabled.Checked
        If gbMotionEnabled.Enabled Then
            sngCheckMotionDelayDistance.sValue = Format(2, "0.00")
            sngMaxDelayToOpenFirstPinNumericInputSec.sValue = Format(0.5, "0.00")
        Else
            sngCheckMotionDelayDistance.sValue = Format(0, "0.00")
            sngMaxDelayToOpenFirstPinNumericInputSec.sValue = Format(0, "0.00")
        End If
    End Sub

#End Region


End Class
