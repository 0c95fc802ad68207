' Builds the linked step graphs for calibration wizards: a screw-position run, hydraulic and motor
' gate calibration runs, and a four-step JB run. Each builder creates WizardForm.WizardStep
' objects and links them. It uses either a fixed NextStep, or a NextSteps array plus a
' GetNextStepFunction that returns an index into it. When skip steps are given, it adds a
' SkipSteps array with a GetSkipStepFunction. The entry and summary steps are then packed into a
' WizardStepRun. Alarms, HPU state and the homing state are read once, at build time, to shape the
' graph and choose the entry step. IsNotSafe is also called again whenever the e-stop step picks
' its successor.
Imports obroRa.Networking
Imports RALBETO.Framework.Core

''' <summary>
''' Pairs a run's entry and final steps. LinkNextStep points the first step's SkipStep and the last
''' step's NextStep at the same step, so skipping the run and finishing it both continue there. It
''' changes the step objects, not the structure, so it also works on a copy.
''' </summary>
Public Structure WizardStepRun
    Public ReadOnly FirstStep As WizardForm.WizardStep
    Public ReadOnly LastStep As WizardForm.WizardStep
    Public Sub New(firstStep As WizardForm.WizardStep, lastStep As WizardForm.WizardStep)
        Me.FirstStep = firstStep
        Me.LastStep = lastStep
    End Sub
    ''' <summary>
    ''' Takes the first and last elements, so a one-step sequence gives the same step for both.
    ''' </summary>
    Public Sub New(steps As IEnumerable(Of WizardForm.WizardStep))
        Me.FirstStep = steps(0)
        Me.LastStep = steps(steps.Count - 1)
    End Sub
    Public Sub LinkNextStep(nextStep As WizardForm.WizardStep)
        Me.FirstStep.SkipStep = nextStep
        Me.LastStep.NextStep = nextStep
    End Sub
End Structure

Public Class ScrewCalibrationWizardSteps
    Public ReadOnly Property MaxScrewPosition As Single
        Get
            ' Relies on the step order built in the constructor: the step after the first must
            ' hold a wizSPCalEnterRetracted control. Reordering the steps would make this
            ' conversion fail.
            Dim wizEnterRetracted As wizSPCalEnterRetracted = Me.Run.FirstStep.NextStep.StepControl
            Return wizEnterRetracted.MaxPosition
        End Get
    End Property
    Private _run As WizardStepRun
    Public Property Run As WizardStepRun
        Get
            Return _run
        End Get
        Private Set(value As WizardStepRun)
            _run = value
        End Set
    End Property

    ''' <summary>
    ''' Builds eight steps in a fixed order: retract, enter, sample, extend, enter, sample,
    ''' finished, summary.
    ''' </summary>
    Public Sub New(iScrew As Integer)
        Dim steps As New List(Of WizardForm.WizardStep)
        steps.Add(New WizardForm.WizardStep(Of wizSPCalRetract))
        Dim enterRetractedStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of wizSPCalEnterRetracted)
        steps.Add(enterRetractedStep)
        steps.Add(New WizardForm.WizardStep(Of wizSPCalSampleRetracted))
        steps.Add(New WizardForm.WizardStep(Of wizSPCalExtend))
        Dim enterExtendedStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of wizSPCalEnterExtended)
        steps.Add(enterExtendedStep)
        steps.Add(New WizardForm.WizardStep(Of wizSPCalSampleExtended))
        steps.Add(New WizardForm.WizardStep(Of wizSPCalFinished))
        steps.Add(New WizardForm.WizardStep(Of wizSPCalibrationSummary))

        Dim wizEnterExtended As wizSPCalEnterExtended = enterExtendedStep.StepControl
        ' Gives the extended-entry control a reference to the retracted-entry control of the same
        ' run.
        wizEnterExtended.EnterRetracted = enterRetractedStep.StepControl

        LinkSequentialSteps(steps)

        For Each s In steps
            ' SPID is one-based: screw index 0 becomes SPID 1.
            s.SPID = iScrew + 1
        Next

        Me.Run = New WizardStepRun(steps)
    End Sub
End Class

Public Module CalibrationHelper
    ''' <summary>
    ''' True if any of three alarms is active: IMM e-stop, safety gate open, or waiting for the
    ''' temperature setpoint.
    ''' </summary>
    Private Function IsNotSafe() As Boolean
        Return (HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.ImmEStop) OrElse _
                HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.ImmSafetyGateOpen)) OrElse _
                HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.ImmWaitingForTemperatureSP)
    End Function

    Public Function CreateHydraulicWizardSteps(Optional SkipSteps As WizardForm.WizardStep() = Nothing) As WizardStepRun
        Dim result As WizardStepRun
        Dim estopStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizMessageBox)
        Dim safetyGateStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizCheckEstopSafetyGate)
        Dim mGateCalibrationMaxTravel As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizardhGateCalibrationMaxTravel)
        Dim hpuOnStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizCheckHPUon)
        Dim GateCalibrationStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizardhGateCalibration)
        'The last step can be any step that calibration does not continue to.
        GateCalibrationStep.NextStep = New WizardForm.WizardStep(Of ucWizardhGateCalibrationSummary)

        ' HPU availability is read once here and fixes the graph's shape; later changes only take
        ' effect in a new run.
        If Globals.Controller.HPU_available.PendingUserValue Then
            hpuOnStep.NextStep = mGateCalibrationMaxTravel
            estopStep.NextSteps = {safetyGateStep, hpuOnStep, mGateCalibrationMaxTravel}
            ' The returned index selects from NextSteps: unsafe gives 0 (safety gate), safe with
            ' the motor stopped gives 1 (HPU on), and safe with the motor running gives 2 (max
            ' travel).
            estopStep.GetNextStepFunction = Function()
                                                If Not IsNotSafe() Then
                                                    If Not Globals.HPU.MotorRunning Then
                                                        Return 1 'go to hpu on step
                                                    Else
                                                        Return 2 'go to calibrate max travel step
                                                    End If
                                                End If
                                                Return 0 'Blocker
                                            End Function
            safetyGateStep.NextSteps = {hpuOnStep, mGateCalibrationMaxTravel}
            ' The gate step is already past, so only the motor state is checked: stopped gives 0
            ' (HPU on), running gives 1 (max travel).
            safetyGateStep.GetNextStepFunction = Function()
                                                     If Not Globals.HPU.MotorRunning Then
                                                         Return 0 'go to hpu on step
                                                     Else
                                                         Return 1 'go to calibrate max travel step
                                                     End If
                                                 End Function
        Else
            ' Without an HPU there are only two targets: unsafe gives 0 (safety gate) and safe
            ' gives 1 (max travel).
            estopStep.NextSteps = {safetyGateStep, mGateCalibrationMaxTravel}
            estopStep.GetNextStepFunction = Function()
                                                If Not IsNotSafe() Then
                                                    Return 1 'go to calibrate max travel step
                                                End If
                                                Return 0 'Blocker
                                            End Function
            safetyGateStep.NextStep = mGateCalibrationMaxTravel
        End If
        'max travel screen to calibration screen
        mGateCalibrationMaxTravel.NextStep = GateCalibrationStep

        ' When the controller is not waiting to home, the run always starts at the e-stop step and
        ' may offer skipping.
        If Not Globals._pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home Then
            If Not IsNothing(SkipSteps) Then
                estopStep.SkipSteps = SkipSteps
                estopStep.GetSkipStepFunction = Function()
                                                    ' The skip index comes from the screws' analog
                                                    ' inputs: 0 if screw 0 has one installed, else 1 if
                                                    ' screw 1 has one, else 2. SkipSteps must therefore
                                                    ' have three entries for the last case. The same
                                                    ' function is attached to each step below.
                                                    If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                        Return 0
                                                    ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                        Return 1
                                                    Else
                                                        Return 2
                                                    End If
                                                End Function
                ' Same skip choice as the e-stop step, so skipping from any step in the run
                ' reaches the same target.
                safetyGateStep.SkipSteps = SkipSteps
                safetyGateStep.GetSkipStepFunction = Function()
                                                         If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                             Return 0
                                                         ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                             Return 1
                                                         Else
                                                             Return 2
                                                         End If
                                                     End Function
                mGateCalibrationMaxTravel.SkipSteps = SkipSteps
                mGateCalibrationMaxTravel.GetSkipStepFunction = Function()
                                                                    If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                                        Return 0
                                                                    ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                                        Return 1
                                                                    Else
                                                                        Return 2
                                                                    End If
                                                                End Function
                GateCalibrationStep.SkipSteps = SkipSteps
                GateCalibrationStep.GetSkipStepFunction = Function()
                                                              If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                                  Return 0
                                                              ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                                  Return 1
                                                              Else
                                                                  Return 2
                                                              End If
                                                          End Function
                ' hpuOnStep gets the skip choice even when it is not linked into the graph because
                ' no HPU is available.
                hpuOnStep.SkipSteps = SkipSteps
                hpuOnStep.GetSkipStepFunction = Function()
                                                    If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                        Return 0
                                                    ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                        Return 1
                                                    Else
                                                        Return 2
                                                    End If
                                                End Function
            End If
            ' Starts the run at the e-stop step, which decides its successor at run time.
            result = New WizardStepRun(estopStep, GateCalibrationStep.NextStep)
        Else

            ' While waiting to home, the run starts at the first step still needed, and no skip
            ' steps are attached. For example, if no alarm is active, an HPU is available and its
            ' motor is stopped, the run starts at hpuOnStep.
            If IsNotSafe() Then
                result = New WizardStepRun(safetyGateStep, GateCalibrationStep.NextStep)
            ElseIf Globals.Controller.HPU_available.PendingUserValue Then
                If Globals.HPU.MotorRunning Then
                    result = New WizardStepRun(mGateCalibrationMaxTravel, GateCalibrationStep.NextStep)
                Else
                    result = New WizardStepRun(hpuOnStep, GateCalibrationStep.NextStep)
                End If
            Else
                result = New WizardStepRun(mGateCalibrationMaxTravel, GateCalibrationStep.NextStep)
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Same layout as the hydraulic run, but with no HPU or max-travel steps: the e-stop step leads
    ''' either to the safety gate or straight to gate calibration.
    ''' </summary>
    Public Function CreateMotorWizardSteps(Optional SkipSteps As WizardForm.WizardStep() = Nothing) As WizardStepRun
        Dim estopStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizMessageBox)
        Dim safetyGateStep As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizCheckEstopSafetyGate)
        Dim homeGate As WizardForm.WizardStep = New WizardForm.WizardStep(Of ucWizardhGateCalibration)

        estopStep.NextSteps = {safetyGateStep, homeGate}
        ' Unsafe gives 0 (safety gate); safe gives 1 (gate calibration).
        estopStep.GetNextStepFunction = Function()
                                            If Not IsNotSafe() Then
                                                Return 1 'go to home gate step
                                            End If
                                            Return 0 'Blocker
                                        End Function
        safetyGateStep.NextStep = homeGate
        homeGate.NextStep = New WizardForm.WizardStep(Of ucWizardhGateCalibrationSummary)

        Dim result As WizardStepRun
        If Not Globals._pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home Then
            If Not IsNothing(SkipSteps) Then
                estopStep.SkipSteps = SkipSteps
                estopStep.GetSkipStepFunction = Function()
                                                    If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                        Return 0
                                                    ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                        Return 1
                                                    Else
                                                        Return 2
                                                    End If
                                                End Function
                safetyGateStep.SkipSteps = SkipSteps
                safetyGateStep.GetSkipStepFunction = Function()
                                                         If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                             Return 0
                                                         ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                             Return 1
                                                         Else
                                                             Return 2
                                                         End If
                                                     End Function
                homeGate.SkipSteps = SkipSteps
                ' Same skip index rule as in the hydraulic run: 0, 1 or 2 depending on which screw
                ' has an analog input installed.
                homeGate.GetSkipStepFunction = Function()
                                                   If Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue = True Then
                                                       Return 0
                                                   ElseIf Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue = True Then
                                                       Return 1
                                                   Else
                                                       Return 2
                                                   End If
                                               End Function
            End If
            result = New WizardStepRun(estopStep, homeGate.NextStep)
        Else
            ' While waiting to home, starts at the safety gate if an alarm is active, otherwise
            ' directly at gate calibration.
            If IsNotSafe() Then
                result = New WizardStepRun(safetyGateStep, homeGate.NextStep)
            Else
                result = New WizardStepRun(homeGate, homeGate.NextStep)
            End If

        End If

        Return result
    End Function

    Public Function CreateJBCalibrationSteps() As WizardStepRun
        ' The shared currentStep is set to 1 before the four ucWizJBCalibration steps are created.
        ucWizJBCalibration.currentStep = 1
        Dim steps As New List(Of WizardForm.WizardStep)
        steps.Add(New WizardForm.WizardStep(Of ucWizJBCalibration))
        steps.Add(New WizardForm.WizardStep(Of ucWizJBCalibration))
        steps.Add(New WizardForm.WizardStep(Of ucWizJBCalibration))
        steps.Add(New WizardForm.WizardStep(Of ucWizJBCalibration))

        LinkSequentialSteps(steps)

        Dim run As New WizardStepRun(steps)
        Return run
    End Function

    ''' <summary>
    ''' Points each step's NextStep at the following step and leaves the last one unchanged. For
    ''' example, three steps link 0→1 and 1→2. Zero or one steps link nothing.
    ''' </summary>
    Public Sub LinkSequentialSteps(steps As IEnumerable(Of WizardForm.WizardStep))
        Dim i = 0
        While i < steps.Count - 1
            steps(i).NextStep = steps(i + 1)
            i = i + 1
        End While
    End Sub

End Module
