Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports RALBETO.Framework.Core
Imports RALBETO.Updater
Imports Xunit

Public Class UpdateManagerTests

    ''' <summary>
    ''' A logger without a user, shared by all tests.
    ''' </summary>
    Private Shared ReadOnly _logger As ILoggingSvc = New LoggingSvc(New Splat.WrappingFullLogger(New Splat.DebugLogger()), Nothing)
    Private Shared ReadOnly _shippedPackage As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, UpdaterGlobal.PackageName)
    ''' <summary>
    ''' A new storage path per test, since xUnit creates a class instance for each test.
    ''' </summary>
    Private ReadOnly _storage As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    <Fact>
    Public Sub PackageVersionIsReadFromTheShippedPackage()
        ' As the main program hands it over: the package bytes.
        Dim updater As New UpdateManager(File.ReadAllBytes(_shippedPackage), _logger, _storage)

        Assert.Equal("1.6.7", updater.PackageVersionString)
        ' PackageVersion packs 1.6.7 one byte per part: (1 << 16) + (6 << 8) + 7 = &H10607.
        Assert.Equal(&H10607, updater.PackageVersion)
    End Sub

    <Fact>
    Public Sub RunWithoutAnAnsweringControllerReportsItsFailure()
        Dim updater As New UpdateManager(_shippedPackage, _logger, _storage)
        ' Nothing listens on the port, so Connect fails, yet Run must still end with a Finished
        ' event reporting the failure.
        updater.Connect("127.0.0.1", _UnusedPort(), "root", "deltatau")
        Assert.False(updater.Connected)

        Dim finished = _RunToEnd(updater, New List(Of String))

        Assert.Equal(FirmwareUpdateStatus.Fail, CType(updater.Status, FirmwareUpdateStatus))
        ' The message starts with the failed text and may carry more after it.
        Assert.StartsWith(LanguageI18N.I18N_UpdaterUpdateFailed, finished.Message)
    End Sub

    <Fact>
    Public Sub PingTellsWhetherTheControllerAnswersAgain()
        Dim updater As New UpdateManager(_shippedPackage, _logger, _storage)
        Dim port = _UnusedPort()
        ' Ping takes only the address, yet its result follows a listener on the port given to
        ' Connect: false before the listener starts, true while it runs, false after it stops.
        updater.Connect("127.0.0.1", port, "root", "deltatau")
        Assert.False(updater.Ping("127.0.0.1"))

        Dim controller As New TcpListener(IPAddress.Loopback, port)
        controller.Start()
        Assert.True(updater.Ping("127.0.0.1"))
        controller.Stop()
        Assert.False(updater.Ping("127.0.0.1"))
    End Sub

    ''' <summary>
    ''' Records the StateChanged messages into states and returns Finished's arguments. The test
    ''' fails if Finished doesn't come within 60 s.
    ''' </summary>
    Private Shared Function _RunToEnd(updater As UpdateManager, states As List(Of String)) As UpdateEventArgs
        Dim finished As UpdateEventArgs = Nothing
        Dim done As New ManualResetEventSlim()
        AddHandler updater.StateChanged, Sub(s, e) states.Add(e.Message)
        AddHandler updater.Finished, Sub(s, e)
                                         finished = e
                                         done.Set()
                                     End Sub
        updater.Run("run load default")
        Assert.True(done.Wait(TimeSpan.FromSeconds(60)))
        Return finished
    End Function

    Private Shared Function _UnusedPort() As Integer
        ' Port 0 lets the system pick a free port, which is read and then released. It is free
        ' just afterwards but not reserved.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function
End Class
