Imports System.IO
Imports System.Threading
Imports ControllerSsh
Imports RALBETO.Framework.Core
Imports RSG
Imports Xunit

''' <summary>
''' The controller stand-in (stubs/ControllerSsh) on 127.0.0.1:22 with the login the program sends,
''' in front of 002's simulated controller.
''' </summary>
Public NotInheritable Class ControllerStandInFixture
    Implements IDisposable

    Public Const User As String = "root"
    Public Const Password As String = "<PASSWORD>"
    Public ReadOnly Files As ControllerFiles
    Public ReadOnly Controller As SimulatedController

    Public Sub New()
        Files = New ControllerFiles(Path.Combine(Path.GetTempPath(), "controller-" & Guid.NewGuid().ToString("N")))
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Controller = New SimulatedController(0, False)
        Dim listening = New SshEndpoint(Controller, Files, User, Password).Listen(22)
        Thread.Sleep(500)
        Assert.False(listening.IsFaulted)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Controller.Stop()
        Directory.Delete(Files.Root, True)
    End Sub
End Class

Public Class ControllerStandInTests
    Implements IClassFixture(Of ControllerStandInFixture)

    Private ReadOnly _fixture As ControllerStandInFixture
    Private ReadOnly _logger As New LoggingSvc(New Splat.WrappingFullLogger(New Splat.DebugLogger()), New User("test"))

    Public Sub New(fixture As ControllerStandInFixture)
        _fixture = fixture
    End Sub

    ''' <summary>The answer of a remote command, or Nothing when it was rejected or took over 10 s.</summary>
    Private Shared Function Answer(promise As IPromise(Of UpdateEventArgs)) As String
        Dim result As String = Nothing
        Dim done As New ManualResetEventSlim()
        promise.Then(Sub(e) result = e.ControllerMessage).Finally(Sub() done.Set())
        done.Wait(10000)
        Return result
    End Function

    ' ucIMMSimulation's commands start, find and stop the controller-side machine simulation.
    <Fact>
    Public Sub MachineSimulationRunsOnTheControllerThroughRemoteCommand()
        Using command As New RemoteCommand(_logger, "127.0.0.1", ControllerStandInFixture.User, ControllerStandInFixture.Password)
            Assert.Equal("", Answer(command.ExecuteRemoteCommandAsync("(nohup '/var/ftp/usrflash/Project/C Language/Background Programs/synsim.out' &> /dev/null &)", "")))
            Assert.Matches("^\d+$", Answer(command.ExecuteRemoteCommandAsync("echo $(pgrep synsim.out)", "")))
            Assert.Equal("", Answer(command.ExecuteRemoteCommandAsync("killall synsim.out", "")))
            Assert.Equal("", Answer(command.ExecuteRemoteCommandAsync("echo $(pgrep synsim.out)", "")))
            ' Nothing left to stop: killall exits with 1 and the promise is rejected.
            Assert.Null(Answer(command.ExecuteRemoteCommandAsync("killall synsim.out", "")))
        End Using
        Using command As New RemoteCommand(_logger, "127.0.0.1", ControllerStandInFixture.User, "wrong")
            Assert.Null(Answer(command.ExecuteRemoteCommandAsync("echo $(pgrep synsim.out)", "")))
        End Using
    End Sub

    ' The shipped package is uploaded, unpacked and its script run on the controller, step by step.
    <Fact>
    Public Sub PackageUpdateRunsOnTheController()
        Dim storage = _Storage()
        Dim updater As New RALBETO.Updater.UpdateManager(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ralbeto.package.tar"), _logger, storage)
        updater.Connect("127.0.0.1", 22, ControllerStandInFixture.User, "wrong")
        Assert.False(updater.Connected)

        Dim states = _Run(updater)

        Assert.Equal(CInt(FirmwareUpdateStatus.Pass), updater.Status)
        Assert.Equal({LanguageI18N.I18N_UpdaterUploadedPackageToController, LanguageI18N.I18N_UpdaterExtractedPackageOnController,
                      LanguageI18N.I18N_UpdaterExecutedUpdateScriptOnController, LanguageI18N.I18N_Finished}, states)
        Assert.True(File.Exists(_fixture.Files.Local("/var/ftp/" & UpdaterGlobal.PLC5Path.Replace("\"c, "/"c))))
        ' Restarted, the controller runs the installed package: it reports the package's version (1.6.7).
        Assert.Equal(CStr((1 << 16) + (6 << 8) + 7), _fixture.Controller.GpAscii("p454").Split("="c)(1).Trim())
        Directory.Delete(storage, True)
    End Sub

    ' A package whose files don't match its checksums fails on the controller, and says so.
    <Fact>
    Public Sub DamagedPackageUpdateFails()
        Dim storage = _Storage()
        Dim updater = _DamagedPackageUpdater(storage)

        Dim states = _Run(updater)

        Assert.Equal(CInt(FirmwareUpdateStatus.Fail), updater.Status)
        Assert.Equal({LanguageI18N.I18N_UpdaterUploadedPackageToController, LanguageI18N.I18N_UpdaterExtractedPackageOnController,
                      LanguageI18N.I18N_UpdaterUpdateFailed}, states)
        Assert.Contains("FAILED", File.ReadAllText(Path.Combine(storage, UpdaterGlobal.LogFileName)))
        Directory.Delete(storage, True)
    End Sub

    ' The updater's window shows a damaged package's update as failed: once the controller answers
    ' again, OK is offered without a word of a new version running or a completed update.
    <Fact>
    Public Sub UpdaterWindowReportsAFailedUpdateAsFailed()
        Dim storage = _Storage()
        Dim updater = _DamagedPackageUpdater(storage)
        updater.SuppressControllerMessages = True
        updater.Connect("127.0.0.1", 22, ControllerStandInFixture.User, ControllerStandInFixture.Password)
        ' The window as its start leaves it, connected to the controller.
        Dim window As New RALBETO.obroRa.Updater.MainForm()
        Dim fields = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(RALBETO.obroRa.Updater.MainForm).GetProperty("_updater", fields).SetValue(window, updater)
        GetType(RALBETO.obroRa.Updater.MainForm).GetField("_loggingSvc", fields).SetValue(window, _logger)
        GetType(RALBETO.obroRa.Updater.MainForm).GetField("_controllerIPAddress", fields).SetValue(window, "127.0.0.1")
        Dim handle = window.Handle
        Dim yes As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler yes.Tick, Sub()
                                 Dim box = Windows.Forms.Application.OpenForms.OfType(Of UI.MessageBox)().FirstOrDefault()
                                 If box Is Nothing Then Return
                                 yes.Dispose()
                                 box.DialogResult = Windows.Forms.DialogResult.Yes
                             End Sub
        yes.Start()

        GetType(RALBETO.obroRa.Updater.MainForm).GetMethod("ProceedToUpdateButton_Click", fields).Invoke(window, {Nothing, EventArgs.Empty})
        Dim ok = window.Controls.Find("OkButton", True).Single(), waited = Stopwatch.StartNew()
        Do Until ok.Enabled OrElse waited.Elapsed.TotalSeconds > 60
            Windows.Forms.Application.DoEvents()
            Thread.Sleep(50)
        Loop

        Dim output = CType(window.Controls.Find("OutputTextBox", True).Single(), Windows.Forms.ListBox).Items.Cast(Of String)().ToList()
        Assert.True(ok.Enabled)
        Assert.Contains(String.Format(LanguageI18N.I18N_FirmwareUpdatePassFail, LanguageI18N.I18N_Failed), output)
        Assert.DoesNotContain(LanguageI18N.I18N_UpdateCompleted, output)
        Assert.DoesNotContain(LanguageI18N.I18N_RestartingNewVersion, output)
        window.Dispose()
        Directory.Delete(storage, True)
    End Sub

    ''' <summary>An update of a copy of the package whose PLC file no longer matches its checksum.</summary>
    Private Function _DamagedPackageUpdater(storage As String) As RALBETO.Updater.UpdateManager
        Dim source = Path.Combine(storage, "source")
        PackageManager.ExtractPackage(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ralbeto.package.tar"), source)
        File.AppendAllText(Path.Combine(source, UpdaterGlobal.PLC5Path.Replace("\"c, Path.DirectorySeparatorChar)), "p455=1")
        Return New RALBETO.Updater.UpdateManager(PackageManager.CreatePackage(source, storage, UpdaterGlobal.PackageName), _logger, storage)
    End Function

    Private Function _Storage() As String
        Return Path.Combine(Path.GetDirectoryName(_fixture.Files.Root), Path.GetFileName(_fixture.Files.Root) & "-updater-" & Guid.NewGuid().ToString("N"))
    End Function

    ''' <summary>Connects as the updater does and runs the update: the states it reports, the last one Finished's.</summary>
    Private Function _Run(updater As RALBETO.Updater.UpdateManager) As List(Of String)
        Dim states As New List(Of String)
        Dim finished As New ManualResetEventSlim()
        updater.SuppressControllerMessages = True
        updater.Connect("127.0.0.1", 22, ControllerStandInFixture.User, ControllerStandInFixture.Password)
        Assert.True(updater.Connected)
        AddHandler updater.StateChanged, Sub(s, e) states.Add(e.Message)
        AddHandler updater.Finished, Sub(s, e)
                                         states.Add(e.Message)
                                         finished.Set()
                                     End Sub
        updater.Run("run load default")
        Assert.True(finished.Wait(30000))
        Return states
    End Function
End Class
