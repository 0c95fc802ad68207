Imports System.Threading
Imports System.Xml.Linq
Imports RALBETO.Framework.Core
Imports Splat
Imports Xunit

''' <summary>
''' The main program's automatic mode, one test a job, on the simulated controller
''' the start connects to. The machine cycles once the system is homed, which the first test that
''' needs it does.
''' </summary>
<Collection("Program")>
Public Class AutoModeTests

    Private ReadOnly _start As SimulatorStart

    Public Sub New(start As SimulatorStart)
        _start = start
    End Sub

    Private Shared Function WaitFor(condition As Func(Of Boolean), seconds As Integer) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        While Not condition()
            If Date.Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(50)
        End While
        Return True
    End Function

    Private Shared Function ControllerValue(variable As String) As Double
        Return ConnectionMgr.Current.DeviceServer.GetValue(variable)(0)
    End Function

    ''' <summary>Homes as the start does (every nozzle selected, then the calibration wizard's request).</summary>
    Private Shared Sub HomeAndWaitForCycle()
        If Globals._pmac.SystemInitialized <> PMAC_Commands.SystemInitialization.system_initialized Then
            Globals.Controller.SelectAllNozzles(True)
            Assert.True(WaitFor(Function() ControllerValue("p24") = (1 << CInt(Globals.giNumMotors)) - 1, 5))
            Globals.Controller.HmiChanged.PendingIoValue = 10
            CommittableVarBase.Commit()
            Assert.True(WaitFor(Function() ControllerValue("p504") = PMAC_Commands.SystemInitialization.system_initialized, 90))
        End If
    End Sub

    ' A recipe loaded from the list is committed to the controller, which then holds its values.
    <Fact>
    Public Sub LoadedRecipeReachesTheController()
        Dim recipe = XDocument.Load(IO.Path.Combine(Globals.sSoftwareSetupPath, "_DefaultSimulation.xml"))
        recipe.Root.Descendants("SetupOption").Single().Element("_open_close_speed").Value = "7.5" ' as shipped or as the program saves it
        Dim file = IO.Path.Combine(Globals.sSoftwareSetupPath, "A12 recipe.xml")
        recipe.Save(file)
        Try
            Assert.True(Setup.RecallAndCommit("A12 recipe", True))

            Dim speed = Globals.Controller._open_close_speed
            Assert.Equal("A12 recipe", Globals.gActiveSetup.Name)
            Assert.Equal(7.5F, speed.UserValue)
            Assert.True(WaitFor(Function() ControllerValue(speed.ProcessName) = speed.IoValue, 5))
        Finally
            Assert.True(Setup.RecallAndCommit("_DefaultSimulation", True))
            IO.File.Delete(file)
        End Try
    End Sub

    ' Once homed the simulated machine cycles and the poll that feeds the I/O view sees each
    ' start of injection.
    <Fact>
    Public Sub HomedMachineCyclesAndThePollSeesItsInjections()
        HomeAndWaitForCycle()
        Dim injections As New List(Of Globals.InjectionState)
        Dim handler As PMAC.StartOfInjectionOccurredEventHandler = Sub(inj) injections.Add(inj)
        AddHandler PMAC.StartOfInjectionOccurred, handler
        Try
            Assert.True(WaitFor(Function() injections.Count >= 2, 40))
        Finally
            RemoveHandler PMAC.StartOfInjectionOccurred, handler
        End Try

        Assert.All(injections, Sub(inj) Assert.True(inj.HasFlag(Globals.InjectionState.Inj1)))
        Assert.Equal(PMAC_Commands.ActiveState.automatic, Globals._pmac.SystemState)
    End Sub

    ' Each gathered cycle is written by the trace storage as a run-data file that the run-data
    ' model reads back, one zone per pin with its position trace.
    <Fact>
    Public Sub EachGatheredCycleIsWrittenAsARunDataFile()
        Dim motors = CInt(Globals.giNumMotors)
        Dim data As New PMAC.GatheredData With {.iNumSamples = 3, .CycleNumber = 4242, .InjectionSignals = Globals.InjectionState.Inj1}
        data.SOI1.AddRange({0, 1, 1})
        For motor = 0 To motors - 1
            For sample = 0 To 2
                data.ActualPosition.Item(motor, sample) = Globals.Controller._closed_pos(motor).UserValue - sample
                data.ActualVelocity.Item(motor, sample) = 0
                data.FollowingError.Item(motor, sample) = 0
            Next
        Next
        Globals._pmac.LastGatheredData = data
        Dim pattern = $"*.{Globals.gCurrentRecipe}.4242.json"
        For Each old In IO.Directory.GetFiles(Globals.sTracePath, pattern)
            IO.File.Delete(old)
        Next

        ' The gather's end as the poll reports it to its listeners.
        Dim finished = CType(GetType(PMAC).GetField("DataGatheringFinishedEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), [Delegate])
        finished.DynamicInvoke()

        Dim file = IO.Directory.GetFiles(Globals.sTracePath, pattern).Single()
        Dim capture = PlottingCaptureExt.ReadPlottingCaptureFromFile(file)
        Assert.Equal(("4242", 3), (capture.Cycle, capture.NumberOfSamples))
        Assert.Equal({0.0, 1.0, 1.0}, capture(0)("Start of Injection 1 (0)").Values)
        For zone = 1 To motors
            Assert.Equal({0.0, -1.0, -2.0}, capture(zone)($"Position ({zone})").Values)
        Next
        IO.File.Delete(file)
    End Sub

    ' The plot configuration keeps at least one zone and one signal on and saves the choices.
    <Fact>
    Public Sub PlotConfigurationKeepsAZoneAndASignal()
        Dim settings = obroRa.My.MySettings.Default
        Using form As New Form(), config As New ucProductionRunModePlotConfig()
            form.Controls.Add(config)
            form.Show()
            Dim zones = config.Controls.Find("zonePanel", True).Single().Controls
            For Each name In {"chkPosition", "chkVelocity", "chkFollowingError", "chkSP", "chkPressure"}
                Dim signal As Object = config.Controls.Find(name, True).Single()
                signal.Checked = False
            Next
            For Each zone As Object In zones
                zone.Checked = False
            Next

            config.KillMe()
        End Using

        Assert.Equal(New String("1"c, CInt(Globals.giNumMotors)), settings.sSelectedMotors.Substring(0, CInt(Globals.giNumMotors)))
        Assert.True(settings.bPltActualPosition)
        Assert.False(settings.bPltActualVelocity)
    End Sub

    ' An alarm the controller raises shows among the active alarms, in the status bar's error
    ' bar and in the error log, and goes when the controller clears it.
    <Fact>
    Public Sub ControllerAlarmIsShownLoggedAndCleared()
        Dim alarms = HardwareAlarmManager.Current
        Dim log = Locator.Current.GetService(Of ErrorLoggingSvc)()
        Dim logged = log.GetErrorLog().Count()
        Using bar As New ucStatusBar()
            ConnectionMgr.Current.DeviceServer.SendCommand("p18=2", 1000)
            Assert.True(WaitFor(Function() alarms.IsInAlarm(HardwareAlarm.AlarmType.NozzleIncompleteSequence, 1), 5))
            Assert.Equal(logged + 1, log.GetErrorLog().Count())
            Assert.True(WaitFor(Function() bar.Controls(0).Text = alarms.GetAlarms().Last().Text, 5)) ' the error bar shows it

            ' Clear errors with the fault still active: the list is emptied and reloaded with it, and keeps its columns.
            Dim list = SimulatedProgram.Show(New ErrorViewerErrors)
            list.LoadAlarms(alarms.GetActiveAlarms())
            list.Clear()
            list.LoadAlarms(alarms.GetActiveAlarms())
            Assert.Equal(3, SimulatedProgram.Part(Of ListView)(list, "ErrorViewer").Columns.Count)
            Assert.Contains(list.Items, Function(a) a.Text = alarms.GetAlarms().Last().Text)
            list.FindForm.Close()

            ConnectionMgr.Current.DeviceServer.SendCommand("p18=0", 1000)
            Assert.True(WaitFor(Function() Not alarms.IsInAlarm(HardwareAlarm.AlarmType.NozzleIncompleteSequence, 1), 5))
        End Using
    End Sub

    ' Clear errors after a viewer opened from the main menu's error bar was closed: the closed
    ' viewer no longer reacts to the alarms, and the open one's list is cleared.
    <Fact>
    Public Sub ClearErrorsAfterAClosedViewer()
        Dim alarms = HardwareAlarmManager.Current
        Using menu As New Form With {.StartPosition = FormStartPosition.Manual}, bar As New ucStatusBar()
            menu.Controls.Add(bar)
            menu.Show()
            AddHandler bar.ErrorBarClicked, Sub(s, e) e.FullScreen = True ' as the main menu does
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(SimulatedProgram.Part(Of Control)(bar, "lblMessage"), {EventArgs.Empty})
            Application.DoEvents()
            SimulatedProgram.Part(Of Button)(menu.OwnedForms.Single().Controls.OfType(Of ErrorViewerActiveErrors).Single(), "CloseButton").PerformClick()
            Application.DoEvents()

            ConnectionMgr.Current.DeviceServer.SendCommand("p18=2", 1000)
            Assert.True(WaitFor(Function() alarms.IsInAlarm(HardwareAlarm.AlarmType.NozzleIncompleteSequence, 1), 5))
            Dim viewer As New ErrorViewerActiveErrors With {.AllowClear = True}
            menu.Controls.Add(viewer)
            Dim list = SimulatedProgram.Part(Of ErrorViewerErrors)(viewer, "ErrorViewer")
            Assert.True(WaitFor(Function() list.Items.Any(), 5))
            ' The machine may be injecting (earlier tests leave it cycling): the refusal is answered and the clear tried again.
            Assert.True(WaitFor(Function()
                                    RecipeStart.AnswerMessages(Sub() SimulatedProgram.Part(Of Button)(viewer, "ClearErrorsButton").PerformClick())
                                    Return Not list.Items.Any()
                                End Function, 30))

            ConnectionMgr.Current.DeviceServer.SendCommand("p18=0", 1000)
            Assert.True(WaitFor(Function() Not alarms.IsInAlarm(HardwareAlarm.AlarmType.NozzleIncompleteSequence, 1), 5))
        End Using
    End Sub
End Class
