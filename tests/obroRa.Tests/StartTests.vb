Imports System.Threading
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports Splat
Imports Xunit

''' <summary>
''' The start in simulator mode as the program joins it: paths beside the program, the services
''' AppBootstrapper registers, the \SIM run mode and a committed connection setup, then the splash
''' screen's connection to the simulated controller on 127.0.0.1 (App.config HostAddress).
''' AppBootstrapper itself logs the entry assembly, which a test host's domain has not, so its
''' registrations are made here. One start serves every test class of the "Program" collection;
''' it begins from the program as built: no User files or settings of an earlier run.
''' </summary>
Public Class SimulatorStart
    Implements IDisposable

    Public ReadOnly Settings As ISettingsSvc
    Public ReadOnly Finished As New AutoResetEvent(False)
    Public ReadOnly Lost As New AutoResetEvent(False)

    Public Sub New()
        Dim root = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
        Environment.CurrentDirectory = root
        Globals.SetPaths(root)
        ' Recipes, traces and the simulated controller's files of earlier runs go; the shipped menu file stays.
        For Each folder In IO.Directory.GetDirectories(Globals.sUserPath).Where(Function(f) f <> Globals.sUserFunction).
                           Concat({IO.Path.Combine(root, "Simulator", "Controller", "var", "ftp", "User")}).Where(AddressOf IO.Directory.Exists).ToList()
            IO.Directory.Delete(folder, True)
        Next
        For Each folder In {sSoftwareSetupPath, sMoldSetupPath, sConnectionSetup, sTracePath, sSystemActiveReports, sLogPath}
            IO.Directory.CreateDirectory(folder)
        Next
        Dim mySettings = obroRa.My.MySettings.Default
        mySettings.Reset()
        mySettings("IPAddress") = "127.0.0.1"
        Dim logManager As New NLogLogManager()
        Locator.CurrentMutable.RegisterConstant(Of ILogManager)(logManager)
        Dim logger As IFullLogger = logManager.GetLogger(Of NLogLogger)()
        Locator.CurrentMutable.RegisterConstant(logger)
        Locator.CurrentMutable.RegisterConstant(Of ILoggingSvc)(New LoggingSvc(logger, New User(Globals.gActiveUserName)))
        Settings = New SettingsSvc(True, mySettings, Nothing)
        Locator.CurrentMutable.RegisterConstant(Settings)
        Locator.CurrentMutable.RegisterConstant(Of IStandardActuatorDefinitionsSvc)(New StandardActuatorDefinitionsSvc(IO.Path.Combine(Globals.sSystem, "StandardActuatorDefinitions")))
        Locator.CurrentMutable.RegisterConstant(New UsbDetect())
        Dim recipeSvc As New RecipeSvc()
        Locator.CurrentMutable.RegisterConstant(Of IRecipeSvc2)(recipeSvc)
        Locator.CurrentMutable.RegisterConstant(Of IRecipeFileSchema)(recipeSvc)
        Locator.CurrentMutable.RegisterConstant(Of IAppEnv)(New AppEnv() With {.ReportsPath = Globals.sSystemActiveReports, .TracesPath = Globals.sTracePath})
        Locator.CurrentMutable.RegisterConstant(New ErrorLoggingSvc())
        Dim rm As New Resources.ResourceManager("obroRa.Resources", GetType(AppBootstrapper).Assembly)
        Locator.CurrentMutable.RegisterConstant(Of IUpdateManager)(New RALBETO.Updater.UpdateManager(DirectCast(rm.GetObject("ralbeto_package"), Byte()), Locator.Current.GetService(Of ILoggingSvc)(), sUserPath) With {.LogDirectory = sLogPath})
        Globals.TheRunMode = Globals.RunMode.NewSimulator
        ' The menu file is read beside the running exe, here the test host's: its error box is answered.
        Using New StartTests.DialogAnswers(StartTests.ClickButton(DialogResult.OK))
            UserFunction.UseNewRecipeManager = False
        End Using
        ConnectionMgr.Current.CommitSetup()
        AddHandler ConnectionMgr.Current.ConnectionFinished, Sub() Finished.Set()
        AddHandler ConnectionMgr.Current.Disconnected, Sub() Lost.Set()
        Connect()
    End Sub

    Public Function Connect() As Boolean
        Finished.Reset()
        Return ConnectionMgr.Current.StartConnection(Nothing, False) AndAlso WaitPumping(Finished) AndAlso ConnectionMgr.Current.IsConnected
    End Function

    ''' <summary>Waits up to a minute while this thread's window messages run, as the UI thread's do.</summary>
    Public Shared Function WaitPumping(signal As WaitHandle) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do Until signal.WaitOne(20)
            If watch.ElapsedMilliseconds > 60000 Then Return False
            Application.DoEvents()
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ConnectionMgr.Current.Disconnect()
    End Sub
End Class

''' <summary>The test classes that run the program share its one start.</summary>
<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of SimulatorStart)
End Class

''' <summary>The main program's start, login, lost connection and exit, one test a job.</summary>
<Collection("Program")>
Public Class StartTests
    Implements IClassFixture(Of StartTests.JustStarted)

    ''' <summary>The start jobs look at a program just started: the connection is made again for them.</summary>
    Public Class JustStarted
        Public Sub New(start As SimulatorStart)
            ConnectionMgr.Current.Disconnect()
            start.Connect()
            ' The program's poll takes in the restarted controller's state (it held the one before).
            Dim watch = Stopwatch.StartNew()
            Do Until CInt(Globals._pmac.SystemInitialized) = CInt(ConnectionMgr.Current.DeviceServer.GetValue("p504")(0)) OrElse watch.ElapsedMilliseconds > 10000
                Thread.Sleep(50)
                Application.DoEvents()
            Loop
        End Sub
    End Class

    Private ReadOnly _start As SimulatorStart

    Public Sub New(start As SimulatorStart)
        _start = start
    End Sub

    <Fact>
    Public Sub ConnectsToSimulatedControllerThatIsReadyWithMotors()
        Dim mgr = ConnectionMgr.Current
        Assert.True(mgr.IsConnected)
        Assert.False(mgr.SevereFailure)
        Assert.Equal("_DefaultSimulation", mgr.SetupName)
        Assert.Equal(1.0, mgr.DeviceServer.GetValue("p8161")(0)) ' controller ready, as CheckControllerReady asks
        Assert.Equal(4, CInt(Globals.giNumMotors))
        Assert.True(CheckControllerReady.CheckMotors(Nothing, Nothing)) ' motors found: no reboot prompt
        ' Waiting to home after the start; homed already where another class calibrated first.
        Assert.Contains(Globals._pmac.SystemInitialized, {PMAC_Commands.SystemInitialization.waiting_to_home, PMAC_Commands.SystemInitialization.system_initialized})
    End Sub

    ' The main menu's tiles take their texts from the language files shipped beside the program.
    ' The tiles are the menu's shared controls; no menu form is made.
    <Fact>
    Public Sub MainMenuTilesShowTextsOfTheLanguageFiles()
        Dim folder = Language.LanguagePath
        Language.LanguagePath = AppDomain.CurrentDomain.BaseDirectory
        Try
            Dim texts = IO.Directory.GetFiles(Language.LanguagePath, "*.Language.txt").SelectMany(AddressOf IO.File.ReadAllLines).
                        Select(Function(l) l.Split(ControlChars.Tab).ElementAtOrDefault(4)).ToList() ' the English column
            Dim menus = CType(GetType(frmMainMenu).GetField("_menus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), IDictionary)
            For Each tile As WorkStartUserControl In CType(menus(CoreEnum.UserTypeEnum.Production), IEnumerable)
                tile.GetType().GetMethod("Localize").Invoke(tile, Nothing)
                Assert.Contains(tile.Title, texts)
                Assert.All(tile.Description.Split({Environment.NewLine}, StringSplitOptions.None), Sub(line) Assert.Contains(line.Substring(2), texts))
            Next
        Finally
            Language.LanguagePath = folder
        End Try
    End Sub

    <Fact>
    Public Sub AddressCheckAcceptsLoopbackAndRefusesAnOctetOver255()
        Dim octets = Enumerable.Range(0, 4).Select(Function(i) New ucSTDNumericInput()).ToArray()
        Dim address As New IPAddress("127.0.0.1", octets)
        Assert.True(address.validateIP())
        Assert.Equal("127.0.0.1", address.ToString())
        octets(3).sValue = "256"
        Assert.False(address.validateIP())
    End Sub

    <Fact>
    Public Sub LoginChecksThePasswordWhenRequired()
        Dim anchor As New Button, password As New ucSTDNumericInput With {.iUnits = CoreEnum.StdUnitsEnum.Password}
        Dim login As New Form ' the login screen's password input, as frmLogin holds it
        login.Controls.AddRange({anchor, password})
        login.Show()
        _start.Settings("PasswordRequired") = False
        Assert.True(Globals.ValidateUserPassword(CoreEnum.UserTypeEnum.SetupUser, anchor, password))
        Assert.Equal(CoreEnum.UserTypeEnum.Setup, Globals.gActiveUserGroup)

        _start.Settings("PasswordRequired") = True
        _start.Settings("ProductionPwd") = "2468"
        Try
            ' A wrong password is refused with a message, the right one logs in.
            Using answers As New DialogAnswers(EnterOnKeypad("4711"), ClickButton(DialogResult.OK), EnterOnKeypad("2468"))
                Assert.True(Globals.ValidateUserPassword(CoreEnum.UserTypeEnum.ProductionUser, anchor, password))
                Assert.True(answers.Done)
            End Using
            Assert.Equal(CoreEnum.UserTypeEnum.Production, Globals.gActiveUserGroup)
        Finally
            _start.Settings("PasswordRequired") = False
        End Try
    End Sub

    <Fact>
    Public Sub LostConnectionIsReportedAndReconnects()
        ' A Log Out first: the menu's version header goes with its closed form.
        Using menu As New Form
            menu.Controls.Add(New ucProductInfo)
            menu.Show()
        End Using
        Dim server = DirectCast(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer)
        _start.Lost.Reset()
        server.Simulator.Stop(-1)
        Assert.True(SimulatorStart.WaitPumping(_start.Lost))
        Assert.False(ConnectionMgr.Current.IsConnected)
        Assert.True(_start.Connect())
        Assert.Equal(1.0, ConnectionMgr.Current.DeviceServer.GetValue("p8161")(0))
    End Sub

    <Fact>
    Public Sub ExitAsksFirstThenClosesTheFormToTheDesktop()
        Using form As New Form
            Dim helper As New StandardFormHelper(form, False)
            form.Show()
            Using answers As New DialogAnswers(ClickButton(DialogResult.Cancel))
                Assert.False(helper.PromptOnExit())
                Assert.True(answers.Done)
            End Using
            Assert.False(form.IsDisposed)
            Using answers As New DialogAnswers(ClickButton(DialogResult.OK))
                Assert.True(helper.PromptOnExit())
                Assert.True(answers.Done)
            End Using
            Assert.Equal(DialogResult.Abort, form.DialogResult)
            Assert.Equal(frmSplashScreen.ExitType.Desktop, frmSplashScreen.ExitMode)
        End Using
    End Sub

    ''' <summary>Types the text into the open keypad and presses its OK button.</summary>
    Private Shared Function EnterOnKeypad(text As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "KeyPadForm" Then Return False
                   Dim display = Find(Of TextBox)(f)
                   display.Text = text
                   If display.Text <> text Then Return False ' the keypad is still setting itself up
                   Find(Of Button)(f, "btYes").PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Presses the button with the given result on the open message box.</summary>
    Friend Shared Function ClickButton(result As DialogResult) As Func(Of Form, Boolean)
        Return Function(f)
                   If TypeOf f IsNot UI.MessageBox Then Return False
                   Descendants(f).OfType(Of Button)().First(Function(b) b.DialogResult = result).PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Function Find(Of T As Control)(parent As Control, Optional name As String = Nothing) As T
        Return Descendants(parent).OfType(Of T)().First(Function(c) name Is Nothing OrElse c.Name = name)
    End Function

    Private Shared Iterator Function Descendants(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d In Descendants(c)
                Yield d
            Next
        Next
    End Function

    ''' <summary>
    ''' Answers the modal dialogs the code opens, in order: a timer on the test thread ticks inside
    ''' their message loop and offers the visible forms, newest first, to the next answer.
    ''' </summary>
    Friend NotInheritable Class DialogAnswers
        Implements IDisposable

        Private ReadOnly _answers As Queue(Of Func(Of Form, Boolean))
        Private WithEvents _timer As New Windows.Forms.Timer With {.Interval = 200}

        Public Sub New(ParamArray answers() As Func(Of Form, Boolean))
            _answers = New Queue(Of Func(Of Form, Boolean))(answers)
            _timer.Start()
        End Sub

        Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
            Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).Reverse().ToArray()
            If _answers.Count > 0 AndAlso open.Any(Function(f) _answers.Peek()(f)) Then _answers.Dequeue()
        End Sub

        Public ReadOnly Property Done As Boolean
            Get
                Return _answers.Count = 0
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Dispose()
        End Sub
    End Class
End Class
