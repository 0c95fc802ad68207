' Runs the setup wizard: it sets system options, creates a new recipe, places the mold pins, then
' goes through junction-box, gate and per-screw calibration, and ends on a save step. The
' constructor saves the active setup and records its name and the pressure units, so
' RollbackChanges can restore both. These fields and PicSource are Shared, so a second instance
' would overwrite them. GetWizardSteps builds a step graph. Each step has either a fixed NextStep,
' or a NextSteps array with a lambda that returns an index chosen from controller and screw
' pending user values. Load subscribes to the shared numeric-field click event and OnClosing
' unsubscribes.
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Core

Public Class frmMainWizard
    Inherits WizardForm

    ''' <summary>
    ''' Name of the setup as saved by the constructor, which RollbackChanges recalls. It is Shared,
    ''' so it holds the value from the most recently constructed wizard.
    ''' </summary>
    Public Shared backupSetupname As String
    ''' <summary>
    ''' Pressure units read from My.Settings when the wizard was built. RollbackChanges writes them
    ''' back, so a unit chosen in the wizard is undone.
    ''' </summary>
    Public Shared SystemUnit As Globals.EnumUnitsType

    ''' <summary>
    ''' Undoes the wizard's changes once the user has acknowledged the message; uc is used only to
    ''' give the message box a parent form. The backup setup is recalled and committed. Only if that
    ''' succeeds is the setup that was active on entry deleted, so a failed recall never removes the
    ''' setup being worked on.
    ''' </summary>
    Public Shared Sub RollbackChanges(uc As UserControl)
        UI.MessageBox.Show(LanguageI18N.I18N_RollbackChanges, MessageBoxButtons.OK, uc.ParentForm)
        ' Read before the recall so that the delete targets the setup in use when rollback
        ' started, not the recalled one.
        Dim setupName = Globals.gActiveSetup.Name
        If Setup.RecallAndCommit(backupSetupname) Then
            Setup.Delete(setupName, True)
        End If

        ' This runs whether or not the recall succeeded, so the units always go back to the value
        ' captured in the constructor.
        My.Settings.PressureUnits = SystemUnit
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Detaches the handler added in frmMainWizard_Load. The event is reached through the type, so
    ''' without this the closed form would still answer numeric-field clicks raised anywhere.
    ''' </summary>
    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        RemoveHandler RALBETO.Framework.Core.UI.ucSTDNumericInput.STDNumericFieldClicked, AddressOf GetSTDNumericValue
    End Sub
    ''' <summary>
    ''' Handles the shared numeric-field click by opening the keypad for the clicked field. Any
    ''' exception is reported through WillContinue instead of escaping into the control that raised
    ''' the event.
    ''' </summary>
    Private Sub GetSTDNumericValue(ByRef ucSource As RALBETO.Framework.Core.UI.ucSTDNumericInput)
        Try
            EditStdNumericInput(ucSource)
        Catch ex As Exception
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the clicked control to the keypad in both argument positions.
    ''' </summary>
    Protected Sub EditStdNumericInput(input As RALBETO.Framework.Core.UI.ucSTDNumericInput)

        KeyPadForm.ShowKeypad(input, input)
    End Sub
    ''' <summary>
    ''' Saves the active setup before any wizard step can change it, then records its name and the
    ''' current pressure units; RollbackChanges depends on both.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Globals.gActiveSetup.Save()
        backupSetupname = Globals.gActiveSetup.Name
        SystemUnit = CType(My.Settings.PressureUnits, Globals.EnumUnitsType)
    End Sub
    ''' <summary>
    ''' Source of the mold picture, read by the branch lambdas of selectPic and selectPic1.
    ''' </summary>
    Enum PicSourceType
        Camera = 1
        FromFile = 2
        Blank = 3
    End Enum
    ''' <summary>
    ''' Shared and defaulting to Camera. It is not reset in GetWizardSteps, so a later wizard starts
    ''' with the choice an earlier one left.
    ''' </summary>
    Public Shared PicSource As PicSourceType = PicSourceType.Camera

    ''' <summary>
    ''' Creates every step first, then links them. Later blocks overwrite links set by earlier ones
    ''' (pinLoc is relinked several times), so the order of the blocks decides the final path.
    ''' </summary>
    Protected Overrides Function GetWizardSteps() As WizardForm.WizardStep

        'build wizard steps
        ucWizJBCalibration.currentStep = 1
        Dim SettingsLanguage = New WizardForm.WizardStep(Of ucWizSettingsLanguage)
        Dim useCode = New WizardForm.WizardStep(Of ucWizSystemConfigurationUsePassword)
        Dim startScreen = New WizardForm.WizardStep(Of ucWizSystemConfigurationStartupScreen)
        Dim selectProdEdit = New WizardForm.WizardStep(Of ucWizSystemConfigurationProductionAllowEdit)
        Dim newRecipeName = New WizardForm.WizardStep(Of ucWizNewRecipeName)
        Dim selectUnit = New WizardForm.WizardStep(Of ucWizSystemConfigurationSelectUnit)
        ' Created only for a motor controller with current capability. Otherwise it stays Nothing,
        ' and the AI branching below tests for that.
        Dim selectPinType As WizardForm.WizardStep = Nothing
        Dim chooseIMM = New WizardForm.WizardStep(Of ucWizMainIMMopt)
        Dim changePinCount = New WizardForm.WizardStep(Of ucWizChangePinCount)
        Dim selectPic = New WizardForm.WizardStep(Of ucWizMoldPicture)
        Dim selectPic1 = New WizardForm.WizardStep(Of ucWizMoldPicture2)
        Dim takePic = New WizardForm.WizardStep(Of ucWizMoldPicture3)
        Dim pinLoc = New WizardForm.WizardStep(Of ucWizChangePinLocation)
        ' Save step reached after pin placement. It is separate from savePreCal, which is the
        ' closing step after screw calibration.
        Dim savePreCalRecipe = New WizardForm.WizardStep(Of ucWizSavingNewRecipe)

        'Screw Zeroing build steps
        Dim nozzles = New List(Of ScrewCalibrationWizardSteps)
        ' Builds one calibration sequence per screw entry. Indexes 0 and 1 are used directly
        ' below, so at least two screw entries are required.
        For i = 0 To Globals.Imm._ScrewData.Length - 1
            nozzles.Add(New ScrewCalibrationWizardSteps(i))
        Next
        'create the precal recipe save step
        Dim savePreCal As WizardForm.WizardStep
        ' Final step of the wizard, with its timer off and the finish title. The second screw's
        ' sequence and the calibration branches end here.
        savePreCal = New WizardForm.WizardStep(Of ucWizSavingNewRecipe)
        With CType(savePreCal.StepControl, ucWizSavingNewRecipe)
            .EnableTimer = False
            .MessageTitle = LanguageI18N.I18N_frmWizFinish
        End With

        ' Default entry and summary steps. They are kept as they are when the actuator is neither
        ' hydraulic nor motor; otherwise both are replaced by the ends of the calibration chain
        ' built below.
        Dim SkipScrewMove As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizMessageBox)
        Dim gateSummary As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizardhGateCalibrationSummary)
        If Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Hydraulic Then
            ' The chain receives its three possible exits (first screw, second screw, finish). Its
            ' first step becomes the entry after the recipe save, and its last step becomes the
            ' summary, whose branch is set at the end.
            Dim steps = CalibrationHelper.CreateHydraulicWizardSteps(New WizardForm.WizardStep() {nozzles(0).Run.FirstStep, nozzles(1).Run.FirstStep, savePreCal})
            SkipScrewMove = steps.FirstStep
            gateSummary = steps.LastStep
        ElseIf Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Motor Then
            Dim steps = CalibrationHelper.CreateMotorWizardSteps(New WizardForm.WizardStep() {nozzles(0).Run.FirstStep, nozzles(1).Run.FirstStep, savePreCal})
            SkipScrewMove = steps.FirstStep
            gateSummary = steps.LastStep
        Else
        End If

        'link wizard steps
        SettingsLanguage.NextStep = useCode
        useCode.NextStep = startScreen
        startScreen.NextStep = selectProdEdit
        selectProdEdit.NextStep = newRecipeName

        ' The first three configuration steps can skip straight to naming the recipe;
        ' selectProdEdit has no skip link.
        SettingsLanguage.SkipStep = newRecipeName
        useCode.SkipStep = newRecipeName
        startScreen.SkipStep = newRecipeName
        newRecipeName.NextStep = selectUnit
        selectUnit.NextStep = chooseIMM
        chooseIMM.NextStep = changePinCount
        changePinCount.NextStep = selectPic
        ' Both picture steps choose by index into NextSteps. Example: FromFile gives 0 at
        ' selectPic (go to selectPic1), then 1 at selectPic1 (go to pinLoc), so the camera step is
        ' passed over. Blank jumps from selectPic straight to pinLoc.
        selectPic.NextSteps = {selectPic1, pinLoc}

        selectPic.GetNextStepFunction = Function()
                                            If PicSource = PicSourceType.Blank Then
                                                Return 1
                                            Else
                                                Return 0
                                            End If
                                        End Function
        selectPic1.NextSteps = {takePic, pinLoc}

        selectPic1.GetNextStepFunction = Function()
                                             If PicSource = PicSourceType.Camera Then
                                                 Return 0
                                             Else
                                                 Return 1
                                             End If
                                         End Function

        takePic.NextStep = pinLoc

        pinLoc.NextStep = savePreCalRecipe

        ' The second screw's sequence always ends on the finish step.
        nozzles(1).Run.LinkNextStep(savePreCal)

        ' Skipping the first screw goes to the second screw (index 0) only when screw 1 has an
        ' analog input pending; otherwise it goes straight to the finish (index 1). Completing the
        ' first screw branches the same way.
        nozzles(0).Run.FirstStep.SkipSteps = {nozzles(1).Run.FirstStep, savePreCal}

        nozzles(0).Run.FirstStep.GetSkipStepFunction = Function()
                                                           If (Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue) Then
                                                               Return 0
                                                           End If

                                                           Return 1
                                                       End Function

        nozzles(0).Run.LastStep.NextSteps = {nozzles(1).Run.FirstStep, savePreCal}
        nozzles(0).Run.LastStep.GetNextStepFunction = Function()
                                                          If (Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue) Then
                                                              Return 0
                                                          End If
                                                          Return 1
                                                      End Function

        ' Extra injection step, entered only when a branch lambda finds inj_2_enabled pending.
        Dim selectExtInj As WizardForm.WizardStep
        selectExtInj = New WizardForm.WizardStep(Of ucWizSystemConfigurationSelectInj)

        Dim SetScrewSpeed As WizardForm.WizardStep = Nothing
        ' Motor controllers get a screw speed step after pin placement. pinLoc goes to
        ' selectExtInj (index 0) when a second injection is enabled, otherwise to SetScrewSpeed,
        ' and selectExtInj itself also leads to SetScrewSpeed.
        If Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue) = ControllerCapabilities.ActuatorType.Motor Then
            SetScrewSpeed = New WizardForm.WizardStep(Of ucWizMainStrokeClosePosition)

            pinLoc.NextSteps = {selectExtInj, SetScrewSpeed}
            pinLoc.GetNextStepFunction = Function()
                                             If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                 Return 0
                                             Else
                                                 Return 1
                                             End If
                                         End Function

            selectExtInj.NextStep = SetScrewSpeed
            SetScrewSpeed.NextStep = savePreCalRecipe
            ' With current capability, a pin type step is inserted after pinLoc. The branch list
            ' set above is cleared so that only the single link remains, and the pin type step
            ' takes over the same two-way choice.
            If (Globals.Controller.Capabilities.HasCurrent) Then
                selectPinType = New WizardForm.WizardStep(Of ucWizSystemConfigurationSelectPinType)
                pinLoc.NextSteps = Nothing
                pinLoc.NextStep = selectPinType
                selectPinType.NextSteps = {selectExtInj, SetScrewSpeed}
                selectPinType.GetNextStepFunction = Function()
                                                        If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                            Return 0
                                                        Else
                                                            Return 1
                                                        End If
                                                    End Function

            End If
        End If

        Dim selectAi As WizardForm.WizardStep = Nothing
        ' With analog input support, an AI configuration step follows pinLoc, and its exits depend
        ' on which optional steps exist. If neither exists, it branches to selectExtInj or
        ' savePreCalRecipe. If only pin type exists, it goes to pin type. If only screw speed
        ' exists, it branches to selectExtInj or SetScrewSpeed. If both exist, it goes to pin
        ' type. Skip links mirror the next links, so skipping the AI step lands in the same place.
        If (Globals.Controller.Capabilities.SupportsAnalogInput(ValueSelector.PendingValue)) Then

            selectAi = New WizardForm.WizardStep(Of ucWizAIConfig)
            ' The motor block's branch list moves to the AI steps, as the pin-type step takes it above.
            pinLoc.NextSteps = Nothing
            pinLoc.NextStep = selectAi
            If IsNothing(selectPinType) And IsNothing(SetScrewSpeed) Then
                selectAi.NextSteps = {selectExtInj, savePreCalRecipe}
                selectAi.GetNextStepFunction = Function()
                                                   If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                       Return 0
                                                   Else
                                                       Return 1
                                                   End If
                                               End Function

                selectAi.SkipSteps = {selectExtInj, savePreCalRecipe}
                selectAi.GetSkipStepFunction = Function()
                                                   If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                       Return 0
                                                   Else
                                                       Return 1
                                                   End If
                                               End Function
            ElseIf IsNothing(SetScrewSpeed) Then
                selectAi.NextStep = selectPinType
                selectAi.SkipStep = selectPinType
            ElseIf IsNothing(selectPinType) Then
                selectAi.NextSteps = {selectExtInj, SetScrewSpeed}
                selectAi.GetNextStepFunction = Function()
                                                   If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                       Return 0
                                                   Else
                                                       Return 1
                                                   End If
                                               End Function

                selectAi.SkipSteps = {selectExtInj, SetScrewSpeed}
                selectAi.GetSkipStepFunction = Function()
                                                   If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                       Return 0
                                                   Else
                                                       Return 1
                                                   End If
                                               End Function

            Else
                selectAi.NextStep = selectPinType
                selectAi.SkipStep = selectPinType
            End If

            ' Without motor analog input, the user first chooses whether to use AI. useAi replaces
            ' pinLoc's link, and when AI is declined it must reach the step that the AI step would
            ' have led to.
            If Not Globals.Controller.Capabilities.HasMotorAnalogInput(ValueSelector.PendingValue) Then
                Dim useAi = New WizardForm.WizardStep(Of ucWizSystemConfigurationUseAi)
                pinLoc.NextStep = useAi
                useAi.NextSteps = {selectAi, selectPinType, selectExtInj, SetScrewSpeed, savePreCalRecipe}

                ' Returns an index into {selectAi, selectPinType, selectExtInj, SetScrewSpeed,
                ' savePreCalRecipe}. Example: UseAi is false on a motor controller without
                ' current, and inj_2 is false. selectPinType is Nothing and SetScrewSpeed is set,
                ' so the result is 3 (SetScrewSpeed). No path returns the index of an entry that
                ' is Nothing.
                useAi.GetNextStepFunction = Function()
                                                If Globals.Controller.UseAi.PendingUserValue Then
                                                    Return 0
                                                Else
                                                    If (IsNothing(selectPinType) And IsNothing(SetScrewSpeed)) Then
                                                        If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                            Return 2
                                                        Else
                                                            Return 4
                                                        End If
                                                    ElseIf IsNothing(SetScrewSpeed) Then
                                                        Return 1
                                                    ElseIf IsNothing(selectPinType) Then
                                                        If Globals.Controller.inj_2_enabled.PendingUserValue Then
                                                            Return 2
                                                        Else
                                                            Return 3
                                                        End If
                                                    Else
                                                        Return 1
                                                    End If
                                                End If
                                            End Function

            End If
        End If


        ' The recipe save step has one exit but picks it through a lambda, so every nozzle is
        ' selected each time the lambda is evaluated. Index 0 is skipScrewMove, or the
        ' junction-box chain when one exists.
        savePreCalRecipe.NextSteps = {skipScrewMove}
        savePreCalRecipe.GetNextStepFunction = Function()

                                                   Globals.Controller.SelectAllNozzles(True)

                                                   'go to first screw if necessary
                                                   Return 0

                                               End Function

        ' With a junction box, its calibration chain is inserted between the recipe save and
        ' skipScrewMove. The lambda above still returns 0, which now means the chain's first step.
        If (Globals.Controller.Capabilities.HasJunctionBox(ValueSelector.PendingValue)) Then
            Dim jbCalibration = CalibrationHelper.CreateJBCalibrationSteps()
            savePreCalRecipe.NextSteps = {jbCalibration.FirstStep}
            jbCalibration.LinkNextStep(skipScrewMove)
        End If

        ' Skipping the calibration entry goes to the first screw with an analog input pending,
        ' then the second, otherwise to the finish. Example: screw 0 without and screw 1 with an
        ' analog input returns 1.
        skipScrewMove.SkipSteps = {nozzles(0).Run.FirstStep, nozzles(1).Run.FirstStep, savePreCal}

        'go to first screw if necessary
        skipScrewMove.GetSkipStepFunction = Function()

                                                'skip if the first screw is not using gate control
                                                If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue Then
                                                    Return 0
                                                ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue Then
                                                    Return 1
                                                Else
                                                    'proceed to next screw
                                                    Return 2
                                                End If
                                            End Function

        ' The summary leaves by the same rule as skipping the entry, so both paths reach the same
        ' screw or the finish.
        gateSummary.NextSteps = {nozzles(0).Run.FirstStep, nozzles(1).Run.FirstStep, savePreCal}

        'go to first screw if necessary
        gateSummary.GetNextStepFunction = Function()

                                              'skip if the first screw is not using gate control
                                              If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue Then
                                                  Return 0
                                              ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue Then
                                                  Return 1
                                              Else
                                                  'proceed to next screw
                                                  Return 2
                                              End If
                                          End Function

        Return SettingsLanguage
    End Function

    ''' <summary>
    ''' Subscribed here and removed in OnClosing, so this form answers numeric-field clicks only
    ''' while it is open.
    ''' </summary>
    Private Sub frmMainWizard_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        AddHandler RALBETO.Framework.Core.UI.ucSTDNumericInput.STDNumericFieldClicked, AddressOf GetSTDNumericValue
    End Sub

    Protected Overrides Sub LocalizeControls()

    End Sub
End Class
