Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports Splat

''' <summary>
''' The program as it runs with \SIM: its services, the in-process simulated controller and the
''' connection that reads the controller's parameters.
''' </summary>
Public Class SimulatedProgram

    Private Shared _answerer As Timer

    ''' <summary>The texts of the program's message boxes, each answered with its first button.</summary>
    Public Shared ReadOnly Messages As New Concurrent.ConcurrentQueue(Of String)

    Public Shared Sub ClearMessages()
        Dim text As String = Nothing
        While Messages.TryDequeue(text)
        End While
    End Sub

    ''' <summary>Entries for the program's keypad window, typed one per showing.</summary>
    Public Shared ReadOnly KeypadEntries As New Concurrent.ConcurrentQueue(Of String)
    Private Shared _keypadAnsweredAt As Date

    ''' <summary>Types on a keypad and presses its OK key.</summary>
    Public Shared Sub Enter(keypad As KeyPad, text As String)
        keypad.txtDisplay.Text = text
        Part(Of Button)(keypad, "btYes").PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub _Answer(state As Object)
        Try
            Dim entry As String = Nothing
            Dim keypadWindow = Application.OpenForms.OfType(Of KeyPadForm).FirstOrDefault(Function(f) f.Visible)
            If keypadWindow IsNot Nothing AndAlso Date.Now > _keypadAnsweredAt.AddSeconds(1) AndAlso
               Not Application.OpenForms.OfType(Of RALBETO.Framework.Core.UI.MessageBox).Any AndAlso KeypadEntries.TryDequeue(entry) Then
                _keypadAnsweredAt = Date.Now
                keypadWindow.BeginInvoke(Sub() Enter(ControlsHelpers.GetChildren(keypadWindow).OfType(Of KeyPad).First, entry))
            End If
            For Each box In Application.OpenForms.OfType(Of RALBETO.Framework.Core.UI.MessageBox).ToList
                If box.IsHandleCreated AndAlso box.Tag Is Nothing Then
                    box.Tag = "answered"
                    box.BeginInvoke(Sub()
                                        Messages.Enqueue(String.Join(" ", ControlsHelpers.GetChildren(box).OfType(Of Label).Select(Function(l) l.Text)))
                                        box.AcceptButton.PerformClick()
                                    End Sub)
                End If
            Next
        Catch ex As InvalidOperationException ' the open forms changed meanwhile
        End Try
    End Sub

    ''' <summary>Starts answering the program's message boxes and keypads (SimulatorStart runs the program).</summary>
    Public Shared Sub Start()
        _answerer = New Timer(AddressOf _Answer, Nothing, 200, 200)
    End Sub

    Public Shared Sub [Stop]()
        _answerer.Dispose()
        ClearMessages()
    End Sub

    ''' <summary>Runs a connection or recipe reload and waits until it has read the controller.</summary>
    Public Shared Function Reload(Optional start As Action = Nothing) As Boolean
        Dim finished As New ManualResetEvent(False)
        Dim handler As EventHandler = Sub(s, e) finished.Set()
        AddHandler ConnectionMgr.Current.ConnectionFinished, handler
        Try
            If start Is Nothing Then ConnectionMgr.Current.StartReloadRecipe() Else start()
            Return Until(Function() finished.WaitOne(0), 60) AndAlso ConnectionMgr.Current.IsConnected
        Finally
            RemoveHandler ConnectionMgr.Current.ConnectionFinished, handler
        End Try
    End Function

    ''' <summary>Keeps the user interface going until the condition holds, for at most the given seconds.</summary>
    Public Shared Function Until(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do
            If condition() Then Return True
            Application.DoEvents()
            Thread.Sleep(50)
        Loop While Date.Now < deadline
        Return condition()
    End Function

    ''' <summary>The controller's value of a variable, asked over the connection.</summary>
    Public Shared Function Read(name As String) As Double
        Return ConnectionMgr.Current.DeviceServer.GetValue({name})(0)
    End Function

    ''' <summary>Waits for the controller to hold the value.</summary>
    Public Shared Function Holds(name As String, value As Double) As Boolean
        Return Until(Function() Math.Abs(Read(name) - value) < 0.0001)
    End Function

    ''' <summary>Shows a panel the way the workspace does, on a form of its own.</summary>
    Public Shared Function Show(Of T As Control)(panel As T) As T
        Dim host As New Form With {.Width = 1920, .Height = 1000}
        host.Controls.Add(panel)
        host.Show()
        Application.DoEvents()
        Return panel
    End Function

    ''' <summary>Closes the panel the way the workspace does: KillMe, then its form.</summary>
    Public Shared Sub Close(panel As Control)
        Dim host = panel.FindForm
        Dim killMe = panel.GetType.GetMethod("KillMe")
        If killMe IsNot Nothing Then killMe.Invoke(panel, Nothing)
        If host IsNot Nothing Then host.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>A control of the panel by its designer name.</summary>
    Public Shared Function Part(Of T)(panel As Control, name As String) As T
        Return CType(panel.GetType.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(panel), T)
    End Function

    ''' <summary>The handlers on an event of the owner's type, read from the event's field (Shared events without an instance).</summary>
    Public Shared Function Handlers(owner As Type, eventName As String, Optional instance As Object = Nothing) As [Delegate]()
        Dim field = owner.GetField(eventName & "Event", BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic)
        Return If(CType(field.GetValue(instance), [Delegate])?.GetInvocationList(), {})
    End Function

    ''' <summary>Types a value on the program's keypad for the input, as a user would.</summary>
    Public Shared Sub Type(input As ucSTDNumericInput, value As String)
        KeyPadForm.Simulate(input, value, 10, 10)
        Application.DoEvents()
    End Sub

    ''' <summary>True when the input's limits refuse the value (the keypad then says so).</summary>
    Public Shared Function Refuses(input As ucSTDNumericInput, value As Double) As Boolean
        Dim message As String = Nothing
        Return Not NumericValidator.Validate(input, value, message) AndAlso Not String.IsNullOrEmpty(message)
    End Function
End Class

''' <summary>
''' The system-settings tile, the system setup wizard and the AI calibration wizard, on the
''' simulated controller.
''' </summary>
<Collection("Program")>
Public Class SettingsTests
    Implements IDisposable

    ' The simulated machine's E-stop and gate, put back after each test for the classes that follow.
    Private ReadOnly _machine As obroRa.Networking.Models.Imm = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
    Private ReadOnly _eStop As obroRa.Networking.Models.Imm.EStopCondition = _machine.EStop
    Private ReadOnly _gate As obroRa.Networking.Models.Imm.SafetyGateCondition = _machine.SafetyGate
    ' Panels a failed test left open are closed, so they don't take part in the next test.
    Private ReadOnly _forms As Form() = Application.OpenForms.Cast(Of Form).ToArray()

    Public Sub New()
        SimulatedProgram.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SimulatedProgram.Stop()
        For Each leftOpen In Application.OpenForms.Cast(Of Form).Except(_forms).ToList()
            leftOpen.Close()
        Next
        _machine.EStop = _eStop
        _machine.SafetyGate = _gate
    End Sub

    <Fact>
    Public Sub CycleDataReachesTheControllerAndTheFileCountsAreKept()
        Dim panel = SimulatedProgram.Show(New ucSetupSettingsSysOpsCycleData)
        Dim extend = SimulatedProgram.Part(Of ucSTDNumericInput)(panel, "sngExtendDataCollection")
        Dim activeFiles = SimulatedProgram.Part(Of ucSTDNumericInput)(panel, "iMaxActiveFiles")
        Assert.True(SimulatedProgram.Refuses(activeFiles, 5))
        SimulatedProgram.Type(extend, "1.5")
        SimulatedProgram.Type(activeFiles, "40")
        SimulatedProgram.Close(panel)

        Assert.True(SimulatedProgram.Holds("p663", 1.5))
        ' The simulated machine cools one second longer than the extended collection.
        Assert.Equal(2500UI, CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm.CoolingDuration)
        Assert.Equal(40, obroRa.My.MySettings.Default.iMaxActiveFiles)
        Assert.True(SimulatedProgram.Reload())
        Assert.Equal(1.5F, Globals.Controller._ExtendDataCollection.IoValue)
    End Sub

    <Fact>
    Public Sub ScrewConfigurationIsKeptInTheSettings()
        Dim panel = SimulatedProgram.Show(New ucSetupScrewConfiguration)
        Dim shotSize = SimulatedProgram.Part(Of ucSTDNumericInput)(panel, "tboxShotSize")
        Assert.True(SimulatedProgram.Refuses(shotSize, 150))
        SimulatedProgram.Type(shotSize, "42")
        SimulatedProgram.Type(SimulatedProgram.Part(Of ucSTDNumericInput)(panel, "tboxPackTime"), "3.5")
        SimulatedProgram.Close(panel)

        obroRa.My.MySettings.Default.Reload()
        Assert.Equal(42.0F, obroRa.My.MySettings.Default.ShotSize)
        Dim reopened = SimulatedProgram.Show(New ucSetupScrewConfiguration)
        Assert.Equal("3.5", SimulatedProgram.Part(Of ucSTDNumericInput)(reopened, "tboxPackTime").sValue)
        SimulatedProgram.Close(reopened)
    End Sub

    <Fact>
    Public Sub ExtraInputsShowTheControllerSignals()
        ' The machine's E-stop released and its gate closed, so the simulated controller updates
        ' its analog inputs; digital inputs 1 and 3 on.
        Dim simulator = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator
        simulator.Imm.EStop = obroRa.Networking.Models.Imm.EStopCondition.NotPressed
        simulator.Imm.SafetyGate = obroRa.Networking.Models.Imm.SafetyGateCondition.Closed
        simulator.Controller.ECAT(0).IO(Globals._a_xdi).Data = 5

        Dim analog = SimulatedProgram.Show(New ucInterfaceSignalsExtraAnalogInputs)
        Dim digital = SimulatedProgram.Show(New ucInterfaceSignalsExtraDigitalInputs)
        Dim analogRows = ControlsHelpers.GetChildren(analog).OfType(Of CardRow).Where(Function(r) TypeOf r.Parent Is FlowLayoutPanel).Select(Function(r) r.Info).ToList
        Dim digitalRows = ControlsHelpers.GetChildren(digital).OfType(Of CardRow).Where(Function(r) TypeOf r.Parent Is FlowLayoutPanel).Select(Function(r) r.Info).ToList

        Assert.Equal(Globals._max_xai, analogRows.Count)
        ' Each analog row shows the controller's count over 1500 counts per volt.
        Dim counts = ConnectionMgr.Current.DeviceServer.GetExtraAi(Enumerable.Range(1, Globals._max_xai))
        Assert.True(SimulatedProgram.Until(Function() analogRows.Select(Function(r) r.Counts).SequenceEqual(counts.Select(Function(c) CInt(c))) AndAlso analogRows.All(Function(r) Math.Abs(r.Measurement - r.Counts / 1500) < 0.0001)))
        ' 5 = inputs 1 and 3 on.
        Assert.True(SimulatedProgram.Until(Function() digitalRows(0).Measurement = 1 AndAlso digitalRows(1).Measurement = 0 AndAlso digitalRows(2).Measurement = 1))
        analog.FindForm.Close()
        digital.FindForm.Close()
    End Sub

    <Fact>
    Public Sub ControllerSettingsReachTheControllerAndSurviveAReload()
        Dim panel = SimulatedProgram.Show(New ucSetupSettingsSysOpsController)
        Dim velocity = SimulatedProgram.Part(Of ucSTDNumericInput)(panel, "sngOpenCloseVel")
        Assert.True(SimulatedProgram.Refuses(velocity, 99))
        SimulatedProgram.Type(velocity, "25")
        SimulatedProgram.Part(Of OptionButton)(panel, "obYes").Checked = True
        SimulatedProgram.Close(panel)

        Assert.True(SimulatedProgram.Holds("p1127", 25))
        Assert.True(SimulatedProgram.Reload())
        Assert.Equal(25.0F, Globals.Controller._open_close_speed.IoValue)
        Assert.True(Globals.Controller.closePinsWhenGateOpen.IoValue)
    End Sub

    <Fact>
    Public Sub ErrorDetectionReachesTheControllerAndSurvivesAReload()
        Dim panel = SimulatedProgram.Show(New ucSetupSettingsSysOpsErrDetection)
        Dim sequenceCheck = SimulatedProgram.Part(Of RALBETO.Framework.Core.UI.CheckBox)(panel, "chkSsNotDoneEnabled")
        If Not sequenceCheck.IsSelected Then sequenceCheck.PerformClick()
        Dim delay = SimulatedProgram.Part(Of ucSTDNumericInput)(panel, "sngCheckSSErrorDelay")
        Assert.True(SimulatedProgram.Refuses(delay, 150))
        SimulatedProgram.Type(delay, "3")
        SimulatedProgram.Close(panel)

        Assert.True(SimulatedProgram.Holds("p645", 3))
        ' The recipe save the commit asked for (4 s later) has been taken, so the reload reads it.
        Assert.True(SimulatedProgram.Until(Function() Not SetupUpdater.TheUpdater.HasPendingOutputs))
        Assert.True(SimulatedProgram.Reload())
        ' Checked at the end of injection (the default choice once enabled).
        Assert.True(Globals.Controller.ss_notdone_on_EOI.IoValue)
        Assert.Equal(3.0F, Globals.Controller._set_SS_delay.IoValue)
    End Sub

    <Fact>
    Public Sub PressureUnitsSwitchTheValuesAndRemoteSupportJoinsAListedWiFi()
        ' The Wi-Fi plug-in, loaded as the program loads it; its adapter is there while the networks file is.
        Dim wiFi = TryCast(Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RALBETO.Framework.WiFi.dll")).CreateInstance("RALBETO.Framework.WiFi.WiFi"), IwiFi)
        Locator.CurrentMutable.RegisterConstant(wiFi)
        Dim panel = SimulatedProgram.Show(New ucSetupSettingsSysOpsObroraOps)
        SimulatedProgram.Part(Of OptionButton)(panel, "opPsi").PerformClick()
        Dim span As New AiObject.AiSpanVar
        span.Initialize(1450.377F)
        Assert.InRange(span.UserValue, 1449.5F, 1450.5F)
        SimulatedProgram.Part(Of OptionButton)(panel, "opBar").PerformClick()
        Assert.Equal(CInt(Globals.PressureUnitsType.BAR), obroRa.My.MySettings.Default.PressureUnits)
        span.ChangeUnits(Globals.PressureUnitsType.BAR)
        Assert.InRange(span.UserValue, 99.9F, 100.1F)
        span.Disengage()
        SimulatedProgram.Part(Of OptionButton)(panel, "opPsi").PerformClick()
        ' No Wi-Fi adapter: no remote session to start from here.
        Assert.False(SimulatedProgram.Part(Of Control)(panel, "RequestRemoteSupportButton").Visible)
        SimulatedProgram.Close(panel)

        Dim networks = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WiFiNetworks.txt")
        File.WriteAllLines(networks, {"Plant floor=floor-2026", "Service bench=bench-pass"})
        Try
            panel = SimulatedProgram.Show(New ucSetupSettingsSysOpsObroraOps)
            Dim remote = SimulatedProgram.Part(Of Button)(panel, "RequestRemoteSupportButton")
            Assert.True(SimulatedProgram.Until(Function() remote.Visible))
            ' The request wizard lists the networks; a wrong password is refused, the listed one joins.
            Dim request As New frmWizRequestRemoteSupport
            request.Show()
            Application.DoEvents()
            Dim nextButton = SimulatedProgram.Part(Of Button)(request, "btnNext")
            nextButton.PerformClick()
            Dim shown = Function() ControlsHelpers.GetChildren(request)
            Assert.True(SimulatedProgram.Until(Function() shown().OfType(Of ListBox).Any(Function(l) l.Items.Count = 2)))
            shown().OfType(Of ListBox).Single.SelectedItem = "Service bench"
            shown().OfType(Of TextBox).Single.Text = "wrong"
            nextButton.PerformClick()
            Assert.True(SimulatedProgram.Until(Function() shown().OfType(Of Label).Any(Function(l) l.Text = LanguageI18N.I18N_ConnectionFailed)))
            shown().OfType(Of TextBox).Single.Text = "bench-pass"
            nextButton.PerformClick()
            Assert.True(SimulatedProgram.Until(Function() shown().OfType(Of ucWizRequestRemoteSupportStep3).Any))
            Assert.Contains("Service bench", String.Join(" ", shown().OfType(Of Label).Select(Function(l) l.Text)))
            request.Close()

            ' Ending the remote session from the settings leaves the network.
            Assert.True(SimulatedProgram.Until(Function() remote.Text = LanguageI18N.I18N_EndRemoteSession))
            remote.PerformClick()
            Assert.True(SimulatedProgram.Until(Function() Not wiFi.IsConnected() AndAlso remote.Text = LanguageI18N.I18N_RequestRemoteSupport))
            SimulatedProgram.Close(panel)
        Finally
            File.Delete(networks)
        End Try
    End Sub

    <Fact>
    Public Sub ANewPasswordIsRequiredAtLoginAndTheOldOneRefused()
        Dim settings = obroRa.My.MySettings.Default
        Dim users = SimulatedProgram.Show(New ucSetupSettingsUsersGlobal)
        SimulatedProgram.Part(Of OptionButton)(users, "btnPasswordYes").Checked = True
        users.FindForm.Close()
        Assert.True(settings.PasswordRequired)

        Dim oldPassword = settings.ProductionPwd
        Dim newPassword = If(oldPassword = "4321", "4322", "4321")
        Dim passwords = SimulatedProgram.Show(New ucPwdManager)
        Dim masterPrompt = ControlsHelpers.GetChildren(passwords).OfType(Of KeyPad).First
        SimulatedProgram.Enter(masterPrompt, settings.MasterPwd & "9")
        Assert.True(SimulatedProgram.Until(Function() SimulatedProgram.Messages.Contains(LanguageI18N.I18N_WrongPwd)))
        Assert.False(SimulatedProgram.Part(Of Control)(passwords, "tblSimSettings").Visible)
        SimulatedProgram.Enter(masterPrompt, settings.MasterPwd)
        SimulatedProgram.Type(SimulatedProgram.Part(Of ucSTDNumericInput)(passwords, "intProductionPwd"), newPassword)
        SimulatedProgram.Close(passwords)
        Assert.Equal(newPassword, settings.ProductionPwd)

        ' Login as production user: the old password is refused, the new one accepted.
        SimulatedProgram.ClearMessages()
        SimulatedProgram.KeypadEntries.Enqueue(oldPassword)
        SimulatedProgram.KeypadEntries.Enqueue(newPassword)
        Dim anchor = SimulatedProgram.Show(New Panel)
        Dim passwordInput As New ucSTDNumericInput
        anchor.Controls.Add(passwordInput)
        Assert.True(Globals.ValidateUserPassword(CoreEnum.UserTypeEnum.ProductionUser, anchor, passwordInput))
        Assert.Contains(LanguageI18N.I18N_WrongPwd, SimulatedProgram.Messages)
        Assert.Equal(CoreEnum.UserTypeEnum.ProductionUser, Globals.gActiveUserGroup)
        anchor.FindForm.Close()
        settings.PasswordRequired = False
    End Sub

    <Fact>
    Public Sub TheChosenLanguageIsAppliedAndRemembered()
        Dim panel = SimulatedProgram.Show(New ucSettingsLanguage)
        Dim choices = ControlsHelpers.GetChildren(panel).OfType(Of OptionButton).ToList
        Dim german = choices.First(Function(b) b.Text = LanguageObject.GetLanguageObject(LangIndex.German).Name)
        Dim apply = SimulatedProgram.Part(Of Button)(panel, "ApplyButton")
        Dim englishText = apply.Text
        Try
            german.Checked = True
            apply.PerformClick()
            Assert.Equal(LangIndex.German, Language.ActiveLanguage)
            Assert.NotEqual(englishText, apply.Text) ' the texts are German now
            Assert.Equal(CInt(LangIndex.German), obroRa.My.MySettings.Default.Language)
            Assert.Equal(german.Text, SimulatedProgram.Part(Of Label)(panel, "CurrentLanguage").Text)
        Finally
            Language.ActiveLanguage = LangIndex.English
            panel.FindForm.Close()
        End Try
        Assert.Equal(CInt(LangIndex.English), obroRa.My.MySettings.Default.Language)
    End Sub

    ' A switch whose screen was closed is no longer relabelled at a change of language.
    <Fact>
    Public Sub AClosedSwitchIsNotRelabelled()
        Dim switch = SimulatedProgram.Show(New ucSwitch With {.Type = ucSwitch.SwitchType.OnOff})
        Dim onLabel = SimulatedProgram.Part(Of Label)(switch, "onLabel")
        Dim english = onLabel.Text
        switch.FindForm.Close()
        Try
            Language.ActiveLanguage = LangIndex.German
            Assert.NotEqual(english, LanguageI18N.I18N_On)
            Assert.Equal(english, onLabel.Text)
        Finally
            Language.ActiveLanguage = LangIndex.English
        End Try
    End Sub

    ' Screens with texts of their own leave the language event once closed (a table lets go at the next
    ' change): the pin types, the report popup and its viewer, the recipe management, the simulator
    ' panel's recipe list, the file filter, a wizard.
    <Fact>
    Public Sub ClosedScreensLeaveTheLanguageEvent()
        Dim screens As Func(Of Control)() = {Function() New ucSetPinType(), Function() New ucSetupRecipesReports(), Function() New ucSetupRecipesManagement2(),
                                             Function() New ucSimulator(), Function() New FileOpenFilterSettings(), Function() New frmWizRequestRemoteSupport()}
        Dim parts As New List(Of Control)
        For Each make In screens
            Dim screen = make()
            If TypeOf screen Is Form Then CType(screen, Form).Show() Else SimulatedProgram.Show(screen)
            Application.DoEvents()
            parts.AddRange(ControlsHelpers.GetChildren(screen).Append(screen))
            If TypeOf screen Is Form Then CType(screen, Form).Close() Else SimulatedProgram.Close(screen)
        Next
        Try
            Language.ActiveLanguage = LangIndex.German
        Finally
            Language.ActiveLanguage = LangIndex.English
        End Try
        Dim held = SimulatedProgram.Handlers(GetType(Language), "LanguageChanged").Select(Function(d) TryCast(d.Target, Control)).Where(Function(c) parts.Contains(c)).Select(Function(c) c.GetType.Name)
        Assert.True(Not held.Any, String.Join(", ", held))
    End Sub

    <Fact>
    Public Sub TheServiceOptionsStayClosedBehindAWrongCode()
        Globals.JaldenexLogin = False
        Dim panel = SimulatedProgram.Show(New ucJaldenexOption)
        Dim codePrompt = ControlsHelpers.GetChildren(panel).OfType(Of KeyPad).First
        SimulatedProgram.ClearMessages()
        SimulatedProgram.Enter(codePrompt, "12345")
        Assert.True(SimulatedProgram.Until(Function() SimulatedProgram.Messages.Contains(LanguageI18N.I18N_WrongPwd)))
        Assert.False(Globals.JaldenexLogin)
        Assert.False(SimulatedProgram.Part(Of Control)(panel, "tlpMain").Visible)
        SimulatedProgram.Close(panel)
    End Sub

    <Fact>
    Public Sub TheSimulatorPanelDrivesTheMachineAndTheProgramReacts()
        Dim imm = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
        imm.SafetyGate = obroRa.Networking.Models.Imm.SafetyGateCondition.Closed
        imm.EStop = obroRa.Networking.Models.Imm.EStopCondition.NotPressed
        Dim simulator As New ucSimulator
        ' Its recipe list is filled at once, before the panel has a window: no worker thread builds the
        ' rows (libgdiplus fonts made there beside this thread's corrupt each other).
        Assert.NotEmpty(SimulatedProgram.Part(Of RecipeManagementFileList)(simulator, "RecipeList").Items)
        Dim panel = SimulatedProgram.Show(simulator)
        Dim estop = SimulatedProgram.Part(Of ucSwitch)(panel, "switchEstop")
        Dim click = GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)

        estop.Checked = False
        click.Invoke(estop, {EventArgs.Empty})
        Assert.Equal(obroRa.Networking.Models.Imm.EStopCondition.Pressed, imm.EStop)
        Assert.True(SimulatedProgram.Until(Function() Not Globals.Controller.eStopOK.IoValue))
        ' Manual moves are refused while the E-stop is pressed.
        SimulatedProgram.ClearMessages()
        Assert.True(Globals.Controller.IseStopOrSafetyGateOrTemperature())
        Assert.NotEmpty(SimulatedProgram.Messages)

        estop.Checked = True
        click.Invoke(estop, {EventArgs.Empty})
        Assert.True(SimulatedProgram.Until(Function() Globals.Controller.eStopOK.IoValue))
        panel.FindForm.Close()
    End Sub

    ' The simulator panel's Show Default Recipes lists the recipes built into the program: none.
    <Fact>
    Public Sub TheSimulatorPanelShowsItsDefaultRecipes()
        Dim panel = SimulatedProgram.Show(New ucSimulator)
        SimulatedProgram.Part(Of RadioButton)(panel, "obRecipeDefaults").Checked = True
        Assert.Empty(SimulatedProgram.Part(Of RecipeManagementFileList)(panel, "RecipeList").FileSystem.GetItems())
        panel.FindForm.Close()
    End Sub

    ' A screw position sampling run again, as when its calibration step is shown a second time,
    ' averages the new readings only.
    <Fact>
    Public Sub ASecondSamplingRunAveragesItsOwnReadings()
        Dim sampler As New clsWaitTimer With {.SamplesToTake = 2, .SampleInterval = 100}
        Dim done = 0
        AddHandler sampler.SamplingDone, Sub() done += 1
        sampler.StartSampling(Function() 100)
        Assert.True(SimulatedProgram.Until(Function() done = 1))
        sampler.StartSampling(Function() 300)
        Assert.True(SimulatedProgram.Until(Function() done = 2))
        Assert.Equal(300, sampler.Average)
        sampler.Dispose()
    End Sub

    <Fact>
    Public Sub AppliedAnalogInputsGoOnToTheCalibrationWizard()
        Dim panel = SimulatedProgram.Show(New ucAISetup)
        panel.UpdateLanguage()
        Dim inputs = SimulatedProgram.Part(Of DataGridView)(panel, "dgvInputs")
        ' The type comes back from the cell's combo as its text.
        Dim typeCell = inputs.Rows(0).Cells(2)
        typeCell.Value = typeCell.ParseFormattedValue(AiObject.GetTypeText(AiObject.AiType.Pressure), typeCell.InheritedStyle, Nothing, Nothing)
        inputs.Rows(0).Cells(3).Value = 0.0F
        Assert.NotNull(panel.ValidateValues(False))
        inputs.Rows(0).Cells(3).Value = 43500.0F
        Assert.Null(panel.ValidateValues(False))

        ' The calibration wizard opens on its message step; a test host cannot sample (its steps
        ' take a host without an entry assembly for the designer), so it is left there.
        Dim wizardShown = False
        Dim leave As New Timer(Sub()
                                   Dim wizard = Application.OpenForms.OfType(Of frmWizAICalibration).FirstOrDefault
                                   If wizard IsNot Nothing AndAlso wizard.IsHandleCreated AndAlso Not wizardShown Then
                                       wizardShown = True
                                       wizard.BeginInvoke(Sub() SimulatedProgram.Part(Of Button)(wizard, "btnCancel").PerformClick())
                                   End If
                               End Sub, Nothing, 500, 500)
        Dim calibrated = False
        AddHandler panel.CalibrationDone, Sub() calibrated = True
        SimulatedProgram.Part(Of Button)(panel, "btnApply").PerformClick()
        leave.Dispose()

        Assert.True(wizardShown)
        Assert.True(calibrated)
        Assert.True(SimulatedProgram.Holds(Globals.GlobalAiObj._type(0).ProcessName, AiObject.AiType.Pressure))
        panel.FindForm.Close()
    End Sub

    <Fact>
    Public Sub SystemSetupWizardLinksItsStepsAndWantsARecipeName()
        SimulatedProgram.ClearMessages()
        Dim wizard As New frmMainWizard
        wizard.Show()
        Application.DoEvents()
        Dim nextButton = SimulatedProgram.Part(Of Button)(wizard, "btnNext")
        Dim shows = Function(stepType As Type) ControlsHelpers.GetChildren(wizard).Any(Function(c) c.GetType Is stepType)
        Try
            ' The step network (steps this controller lacks included) links without a complaint.
            Assert.Empty(SimulatedProgram.Messages)
            Assert.True(shows(GetType(ucWizSettingsLanguage)))
            For Each stepType In {GetType(ucWizSystemConfigurationUsePassword), GetType(ucWizSystemConfigurationStartupScreen), GetType(ucWizSystemConfigurationProductionAllowEdit), GetType(ucWizNewRecipeName)}
                nextButton.PerformClick()
                Application.DoEvents()
                Assert.True(shows(stepType), stepType.Name)
            Next

            ' Without a recipe name the wizard says so and stays.
            nextButton.PerformClick()
            Assert.True(SimulatedProgram.Until(Function() Not SimulatedProgram.Messages.IsEmpty))
            Assert.True(shows(GetType(ucWizNewRecipeName)))

            ' A new recipe, then Cancel (its recall answered Yes): the recipe active before the wizard
            ' comes back, the new one is gone.
            Dim before = Globals.gActiveSetup.Name
            File.Delete(Path.Combine(Globals.sSoftwareSetupPath, "A34.xml"))
            _machine.InjectionInhibit = True
            Assert.True(SimulatedProgram.Until(Function() Not Globals._pmac.InCycle, 30))
            SimulatedProgram.Part(Of TextBox)(ControlsHelpers.GetChildren(wizard).OfType(Of ucSetupRecipesNew).First, "tboxRecipeName").Text = "A34"
            nextButton.PerformClick()
            Assert.True(SimulatedProgram.Until(Function() shows(GetType(ucWizSystemConfigurationSelectUnit))))
            SimulatedProgram.Stop()
            Using yes As New Windows.Forms.Timer With {.Interval = 200}
                AddHandler yes.Tick, Sub() Application.OpenForms.OfType(Of UI.MessageBox).ToList.ForEach(Sub(box) box.DialogResult = DialogResult.Yes)
                yes.Start()
                SimulatedProgram.Part(Of Button)(wizard, "btnCancel").PerformClick()
            End Using
            Assert.Equal(before, Globals.gActiveSetup.Name)
            Assert.True(Setup.Exists(before))
            Assert.False(Setup.Exists("A34"))
        Finally
            _machine.InjectionInhibit = False
            wizard.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SystemSetupWizardLinksItsStepsOnAMotorDrivenController()
        ' The simulator started again on a SeGate setup (README), which senses no current.
        Dim settings = obroRa.My.MySettings.Default, previous = settings.SimulatorRecipe
        File.WriteAllText(Path.Combine(Globals.sSoftwareSetupPath, "A34SeGate.xml"),
                          File.ReadAllText(Path.Combine("Setups", "_DefaultSimulation.xml")).Replace("ControllerType=""2""", "ControllerType=""0"""))
        Dim restart = Sub(name As String)
                          settings.SimulatorRecipe = name
                          Assert.True(SimulatedProgram.Reload(Sub()
                                                                  ConnectionMgr.Current.Disconnect()
                                                                  ConnectionMgr.Current.StartConnection(name, False)
                                                              End Sub))
                      End Sub
        Dim wizard As frmMainWizard = Nothing
        Try
            restart("A34SeGate")
            Assert.Equal(ControllerCapabilities.ActuatorType.Motor, Globals.Controller.Capabilities.SupportedActuatorType(ValueSelector.LiveValue))
            SimulatedProgram.ClearMessages()
            wizard = New frmMainWizard
            wizard.Show()
            Application.DoEvents()
            Assert.Empty(SimulatedProgram.Messages)
        Finally
            If wizard IsNot Nothing Then wizard.Close()
            restart(previous)
            File.Delete(Path.Combine(Globals.sSoftwareSetupPath, "A34SeGate.xml"))
        End Try
    End Sub

End Class
