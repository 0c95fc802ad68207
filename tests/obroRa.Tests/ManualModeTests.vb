Imports System.Threading
Imports Xunit

''' <summary>
''' The main program's manual mode, one test a job, through the classes the manual-mode
''' screens call, against the in-process simulated controller on 127.0.0.1. The simulated machine
''' is kept from injecting, as the purge wizards do, so no cycle refuses a pin move.
''' </summary>
<Collection("Program")>
Public Class ManualModeTests
    Implements IDisposable

    Private ReadOnly _server As NetworkDeviceServer

    Public Sub New(start As SimulatorStart)
        If Not ConnectionMgr.Current.IsConnected Then Assert.True(start.Connect())
        _server = DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer)
        _server.Simulator.Imm.InjectionInhibit = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Simulator.Imm.InjectionInhibit = False
    End Sub

    ''' <summary>A variable of the simulated controller, read back over gpascii.</summary>
    Private Function Read(name As String) As Double
        Return _server.GetValue(name)(0)
    End Function

    ''' <summary>Waits up to 20 s for the condition while window messages run, as the screens wait for polls.</summary>
    Private Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        For i = 1 To 200
            If condition() Then Return True
            Thread.Sleep(100)
            Application.DoEvents()
        Next
        Return condition()
    End Function

    Private Function PinMm(motor As Integer) As Double
        Return (Read($"Motor[{motor}].ActPos") - Read($"Motor[{motor}].HomePos")) / Read($"p{6600 + motor - 1}")
    End Function

    <Fact>
    Public Sub PinCheckMovesOnlyTheSelectedPins()
        Dim c = Globals.Controller
        c.SelectAllNozzles(True)
        c.CloseGate()
        Assert.True(WaitFor(Function() Enumerable.Range(1, 4).All(Function(m) Math.Abs(PinMm(m) - 10) < 0.5)))

        ' No pin selected: an open request moves nothing.
        c.SelectAllNozzles(False)
        Assert.True(WaitFor(Function() Read("p24") = 0))
        c.OpenGate()
        Thread.Sleep(1500)
        Assert.True(Math.Abs(PinMm(2) - 10) < 0.5)

        ' Pin 2 selected (as a PinCheckNozzle click does): only it opens, and the live map sees it.
        c(1) = True
        Assert.True(WaitFor(Function() Read("p24") = 2))
        c.OpenGate()
        Assert.True(WaitFor(Function() PinMm(2) < 0.5))
        Assert.True(Math.Abs(PinMm(1) - 10) < 0.5)
        Assert.True(WaitFor(Function() Globals._pmac.PinPositionsMmFromClosed(1) < -c._stroke(1).IoValue + c._LED_Tol.IoValue))
    End Sub

    <Fact>
    Public Sub PurgeBarrelWizardTurnsMotorControlOffAndBackOn()
        Dim start As New wizPurgeBarrelStart()
        start.PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
        Assert.True(WaitFor(Function() Read("p117") = 0 AndAlso Globals.Controller.HmiChanged.IoValue = 0))

        Dim process As New wizPurgeBarrelProcess()
        process.PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.Finish))
        Assert.True(WaitFor(Function() Read("p117") = (1 << 24) - 1))
    End Sub

    <Fact>
    Public Sub PurgeNozzleWizardOpensTheSelectedPinAndClosesAllAtTheEnd()
        Dim c = Globals.Controller
        c.SelectAllNozzles(True)
        c.CloseGate()
        Assert.True(WaitFor(Function() Enumerable.Range(1, 4).All(Function(m) Math.Abs(PinMm(m) - 10) < 0.5)))
        c.SelectAllNozzles(False)
        c(2) = True
        Assert.True(WaitFor(Function() Read("p24") = 4))

        Dim start As New wizPurgeNozzleStart()
        start.PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
        Assert.True(WaitFor(Function() PinMm(3) < 0.5 AndAlso Read("p117") = 0))
        Assert.True(Math.Abs(PinMm(1) - 10) < 0.5)

        Dim process As New wizPurgeNozzleProcess()
        process.PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.Finish))
        Assert.True(WaitFor(Function() Read("p24") = 15 AndAlso Math.Abs(PinMm(3) - 10) < 0.5 AndAlso Read("p117") <> 0))
    End Sub

    <Fact>
    Public Sub ActuatorCalibrationCalibratesEveryPinAndScrewStepsRunInOrder()
        ' Without an HPU the hydraulic run goes from max travel to the calibration, then the summary.
        Globals.Controller.HPU_available.PendingUserValue = False
        CommittableVarBase.Commit()
        Dim run = CalibrationHelper.CreateHydraulicWizardSteps()
        Assert.IsType(Of ucWizardhGateCalibrationSummary)(run.LastStep.StepControl)

        ' The calibration button's request, answered by the controller when it is done.
        Globals.Controller.SelectAllNozzles(True)
        Assert.True(WaitFor(Function() Read("p24") = 15))
        Globals.Controller.HmiChanged.PendingIoValue = 10
        CommittableVarBase.Commit()
        Thread.Sleep(1000)
        Assert.True(WaitFor(Function() Read("p609") = 0 AndAlso Globals.Controller.HmiChanged.PendingIoValue = 0))
        Globals.Controller.ReadnuGateCalibration()
        For i = 0 To 3
            Assert.Equal(CInt(EnumCalibrationStatus.usSUCCESS), Globals.Controller._calibration_status(i).IoValue)
            Assert.True(Globals.Controller._nuGate_Closed_Counts(i).IoValue - Globals.Controller._nuGate_Opened_Counts(i).IoValue >= 200)
        Next

        ' Screw position calibration: retract, enter, sample, extend, enter, sample, finish, summary.
        Dim screw As New ScrewCalibrationWizardSteps(0)
        Dim types As New List(Of Type)
        Dim s = screw.Run.FirstStep
        While s IsNot Nothing
            types.Add(s.StepControl.GetType())
            s = s.NextStep
        End While
        Assert.Equal({GetType(wizSPCalRetract), GetType(wizSPCalEnterRetracted), GetType(wizSPCalSampleRetracted), GetType(wizSPCalExtend),
                      GetType(wizSPCalEnterExtended), GetType(wizSPCalSampleExtended), GetType(wizSPCalFinished), GetType(wizSPCalibrationSummary)}, types)
    End Sub

    <Fact>
    Public Sub ClosePositionAndStrokeReachTheController()
        Dim c = Globals.Controller
        Dim closed = c._closed_pos(0).IoValue, stroke = c._stroke(0).IoValue
        Try
            c._closed_pos(0).PendingUserValue = 9.5F
            c._stroke(0).PendingUserValue = 5.5F
            CommittableVarBase.Commit()
            Assert.True(WaitFor(Function() Read("p6864") = 9.5 AndAlso Read("p6840") = 5.5))
        Finally
            c._closed_pos(0).PendingUserValue = closed
            c._stroke(0).PendingUserValue = stroke
            CommittableVarBase.Commit()
        End Try
        Assert.True(WaitFor(Function() Read("p6864") = closed))
    End Sub

    <Fact>
    Public Sub HpuSwitchRunsThePumpAndTheMotorAlarmFollows()
        Dim c = Globals.Controller
        c.HPU_available.PendingUserValue = True
        CommittableVarBase.Commit()
        Try
            c.HPU_control.PendingIoValue = True
            Assert.True(WaitFor(Function() Read("ecat[0].IO[3].data") = 1))
            Assert.True(WaitFor(Function() Globals.HPU.MotorRunning))

            c.HPU_control.PendingIoValue = False
            Assert.True(WaitFor(Function() Read("ecat[0].IO[3].data") = 0))
            Assert.True(WaitFor(Function() Not Globals.HPU.MotorRunning))
        Finally
            c.HPU_available.PendingUserValue = False
            CommittableVarBase.Commit()
        End Try
    End Sub

    <Fact>
    Public Sub HpuSwitchTakesAnOnRightAfterAnOffAndTheFilterSignalRaisesOnlyItsAlarm()
        Dim c = Globals.Controller
        Dim hpu = _server.Simulator.Controller.HPU
        c.HPU_available.PendingUserValue = True
        c.HPU_oil_filter_enabled.PendingUserValue = True ' the only HPU signal on
        CommittableVarBase.Commit()
        c.HPU_control.PendingIoValue = True
        Dim panel As ucHpuMotorSwitch = Nothing
        Try
            ' Until the polls carry the HPU no alarm tells a stopped motor, so the motor is seen running
            ' again after a few polls; a switch shown before would read it stopped and send Off.
            Assert.True(WaitFor(Function() Globals.HPU.MotorRunning))
            SimulatedProgram.Until(Function() False, 2)
            Assert.True(WaitFor(Function() Globals.HPU.MotorRunning))
            panel = SimulatedProgram.Show(New ucHpuMotorSwitch)
            Dim switch = SimulatedProgram.Part(Of ucSwitch)(panel, "motorSwitch")
            Dim click = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Assert.True(switch.Checked)
            ' The controller has done starting the pump, as it has after the 20 s an On keeps the switch locked.
            Assert.True(WaitFor(Function() Read("p609") = 0))

            ' Off, and once the motor has stopped, On again: the switch takes it and the motor runs.
            switch.Checked = False
            click.Invoke(switch, {EventArgs.Empty})
            Assert.True(SimulatedProgram.Until(Function() Not Globals.HPU.MotorRunning AndAlso panel.Enabled))
            switch.Checked = True
            click.Invoke(switch, {EventArgs.Empty})
            Assert.True(SimulatedProgram.Until(Function() Globals.HPU.MotorRunning))
            Assert.True(Globals.HPU.FilterOK) ' read in the same poll as the motor's state

            hpu.FilterClogged = True
            Assert.True(WaitFor(Function() Not Globals.HPU.FilterOK))
            Assert.True(Globals.HPU.OilTemperatureOK AndAlso Globals.HPU.OilLevelOK AndAlso Globals.HPU.AccumulatorCharged)
        Finally
            hpu.FilterClogged = False
            If panel IsNot Nothing Then
                Dim host = panel.FindForm
                host.Controls.Remove(panel) ' as the workspace clears its tab, which detaches the switch's alarm handler
                host.Close()
            End If
            c.HPU_control.PendingIoValue = False
            c.HPU_oil_filter_enabled.PendingUserValue = False
            c.HPU_available.PendingUserValue = False
            CommittableVarBase.Commit()
        End Try
    End Sub

    ''' <summary>A wizard of the HPU step alone.</summary>
    Private Class HpuOnWizard
        Inherits WizardForm

        Protected Overrides Function GetWizardSteps() As WizardStep
            Return New WizardStep(Of ucWizCheckHPUon)
        End Function
    End Class

    ' The HPU step, shown for the first time, has its instructions above its on/off switch.
    <Fact>
    Public Sub HpuStepShowsItsInstructionsAboveTheSwitch()
        Using wizard As New HpuOnWizard With {.StartPosition = FormStartPosition.Manual} ' placed so, it moves no later test's window along
            wizard.Show()
            Application.DoEvents()
            Dim stepControl = wizard.Controls.Find("ucWizCheckHPUon", True).Single()
            Dim label = SimulatedProgram.Part(Of Label)(stepControl, "lblInstructions"), switch = SimulatedProgram.Part(Of ucHPUOnOff)(stepControl, "HPUonOff")
            ' The step's motor switch, reading no HPU alarm, switched the HPU on: taken off its parent (which
            ' detaches its alarm handler) and the HPU off again, it leaves the later tests the HPU as they expect.
            Dim motor = SimulatedProgram.Part(Of ucHpuMotorSwitch)(switch, "HPUSwitch")
            motor.Parent.Controls.Remove(motor)
            Globals.Controller.HPU_control.PendingIoValue = False
            Assert.InRange(label.Top, 0, switch.Top - label.Height)
        End Using
    End Sub

    ' A switch closed with its screen (disposed with its form, not taken off it) leaves the alarm manager, which outlives it.
    <Fact>
    Public Sub AClosedHpuSwitchLeavesTheAlarmManager()
        Dim control = Globals.Controller.HPU_control.PendingIoValue
        Dim panel As New ucHpuMotorSwitch
        Dim host As New Form With {.StartPosition = FormStartPosition.Manual} ' placed: later tests' forms keep their default places
        host.Controls.Add(panel)
        host.Show()
        Try
            host.Close()
            Assert.DoesNotContain(SimulatedProgram.Handlers(GetType(HardwareAlarmManager), "AlarmsChanged", HardwareAlarmManager.Current), Function(d) d.Target Is panel)
        Finally
            Globals.Controller.HPU_control.PendingIoValue = control ' as it was before the switch sent its state
            CommittableVarBase.Commit()
        End Try
    End Sub

    ' The minus key on the pin settings keypad, pressed after the display was cleared, leaves it empty.
    <Fact>
    Public Sub TheMinusKeyOnAnEmptyDisplayLeavesItEmpty()
        Dim panel = SimulatedProgram.Show(New ucCloseAndStrokePosition)
        Try
            Dim display = SimulatedProgram.Part(Of TextBox)(panel, "txtDisplay")
            display.Text = String.Empty
            Dim click = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            click.Invoke(SimulatedProgram.Part(Of Button)(panel, "btnMinus"), {EventArgs.Empty})
            Assert.Equal(String.Empty, display.Text)
        Finally
            SimulatedProgram.Close(panel)
        End Try
    End Sub
End Class

''' <summary>Preload on a motor-driven controller: the simulator is started again on a SeGate setup (README).</summary>
<Collection("Program")>
Public Class PreloadTests
    ''' <summary>Writes the SeGate setup A10.xml; restart then starts the simulator again on a setup.</summary>
    Private Shared Function SeGate() As Action(Of String)
        IO.File.WriteAllText(IO.Path.Combine(Globals.sSoftwareSetupPath, "A10.xml"),
                             IO.File.ReadAllText(IO.Path.Combine("Setups", "_DefaultSimulation.xml")).Replace("ControllerType=""2""", "ControllerType=""0"""))
        Return Sub(name As String)
                   obroRa.My.MySettings.Default.SimulatorRecipe = name
                   Assert.True(SimulatedProgram.Reload(Sub()
                                                           ConnectionMgr.Current.Disconnect()
                                                           ConnectionMgr.Current.StartConnection(name, False)
                                                       End Sub))
               End Sub
    End Function

    ''' <summary>Sets every pin to tapered through the pin type popup.</summary>
    Private Shared Sub SetAllPinsTapered()
        Dim popup = SimulatedProgram.Show(New ucSetPinType())
        Dim types = popup.Controls.OfType(Of ucSetZoneTypeAssignmentsHelper)().Single()
        SimulatedProgram.Part(Of Button)(types, "btnSelectAllPins").PerformClick()
        SimulatedProgram.Part(Of RadioButton)(types, "opt2").Checked = True
        SimulatedProgram.Part(Of Button)(types, "btnApply").PerformClick()
        SimulatedProgram.Close(popup)
    End Sub

    ''' <summary>Homes every pin; each tapered pin is pushed onto its seat, whose closed position is read back.</summary>
    Private Shared Sub HomeAllPinsOntoTheSeat()
        Dim c = Globals.Controller
        c.SelectAllNozzles(True)
        c.HmiChanged.PendingIoValue = 10
        CommittableVarBase.Commit()
        Assert.True(SimulatedProgram.Until(Function() SimulatedProgram.Read("p503") = 2), "homing")
        Assert.True(SimulatedProgram.Until(Function() SimulatedProgram.Read("p609") = 0 AndAlso SimulatedProgram.Read("p503") <> 2, 60))
        c.ReadClosePosForEnabledTaperedPin()
        Assert.InRange(c._closed_pos(0).IoValue, 9.4F, 9.6F) ' the seat, 0.5 mm before 10 as the pin homes 0.5 mm in
    End Sub

    ' A pin set to tapered in the pin type popup shows preload; the preload wizard sends the value
    ' with its homing request, and the value reaches the controller and the recipe; the calibration then
    ' pushes the pin onto its seat, whose closed position the program reads back.
    <Fact>
    Public Sub TaperedPinIsPreloadedOnAMotorDrivenController()
        Dim settings = obroRa.My.MySettings.Default, previous = settings.SimulatorRecipe
        Dim restart = SeGate()
        SimulatedProgram.Start()
        Try
            restart("A10")
            Dim c = Globals.Controller
            Assert.Equal(ControllerCapabilities.ActuatorType.Motor, c.Capabilities.SupportedActuatorType(ValueSelector.LiveValue))

            SetAllPinsTapered()
            Assert.True(SimulatedProgram.Holds("p1157", PMAC_Commands.PinType.k_Tapered), "pin type")
            Dim row = SimulatedProgram.Show(New ucCloseAndStrokeValue(0))
            Assert.True(SimulatedProgram.Part(Of Control)(row, "stdPreLoad").Visible, "preload shown")
            SimulatedProgram.Close(row)

            c.SelectAllNozzles(False)
            c(0) = True
            Assert.True(SimulatedProgram.Until(Function() c(0)), "pin selected")
            frmWizPreLoad.value = 0.4F
            SimulatedProgram.Show(New ucWizPreLoadMessageBox()).PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
            Assert.True(SimulatedProgram.Holds("p6961", 0.4), "controller " & SimulatedProgram.Read("p6961"))
            Dim recipe = IO.Path.Combine(Globals.sSoftwareSetupPath, "A10.xml")
            Assert.True(SimulatedProgram.Until(Function() IO.File.ReadAllText(recipe).Contains("<_pre_load PAddress=""p6961"">0.4<")))

            HomeAllPinsOntoTheSeat()

            ' Once homed, the wizard's homing request preloads the selected pin again: from a closed position
            ' set short of the seat, the pin is pushed back onto it.
            Assert.True(SimulatedProgram.Until(Function() Globals._pmac.SystemState <> PMAC_Commands.ActiveState.waiting_to_home), "program sees the pins homed")
            c._closed_pos(0).PendingUserValue = 9.0F
            CommittableVarBase.Commit()
            Assert.True(SimulatedProgram.Holds("p6864", 9.0), "closed position set")
            SimulatedProgram.Show(New ucWizPreLoadMessageBox()).PerformAction(New WizardForm.CompletedEventArgs(WizardForm.Action.NextStep))
            Assert.True(SimulatedProgram.Until(Function() SimulatedProgram.Read("p609") = 0 AndAlso SimulatedProgram.Read("p503") <> 2 AndAlso
                                                         Math.Abs(SimulatedProgram.Read("p6864") - 9.5) <= 0.1, 60), "homed again onto the seat")
        Finally
            SimulatedProgram.Stop()
            restart(previous)
        End Try
    End Sub

    ' Once homed, the map reads a tapered pin from its seat as it reads a straight pin: 0 closed, minus its stroke open.
    <Fact>
    Public Sub TaperedPinReadsFromItsSeatInTheMap()
        Dim previous = obroRa.My.MySettings.Default.SimulatorRecipe
        Dim restart = SeGate()
        SimulatedProgram.Start()
        Try
            restart("A10")
            Dim c = Globals.Controller
            SetAllPinsTapered()
            HomeAllPinsOntoTheSeat()
            Dim pin = Function() Globals._pmac.PinPositionsMmFromClosed(0)

            Assert.True(SimulatedProgram.Until(Function() Math.Abs(pin()) < 0.1), "closed " & pin())
            c.OpenGate()
            CommittableVarBase.Commit()
            Assert.True(SimulatedProgram.Until(Function() Math.Abs(pin() + c._stroke(0).IoValue) < 0.1), "open " & pin())
        Finally
            SimulatedProgram.Stop()
            restart(previous)
        End Try
    End Sub
End Class
