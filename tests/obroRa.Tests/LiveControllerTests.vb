Imports System.IO
Imports System.Threading
Imports ControllerSsh
Imports Splat
Imports Xunit

''' <summary>
''' The main program's live controller link (PowerPMacDeviceServer over SSH) against the
''' controller stand-in on 127.0.0.1:22, with the controller address set to 127.0.0.1.
''' </summary>
Public Class LiveControllerTests

    <Fact>
    Public Sub ConnectsReadsGathersOverSshAndRefusesAWrongPassword()
        Dim root = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        Globals.SetPaths(root)
        Directory.CreateDirectory(Globals.sTracePath)
        Dim runMode = Globals.TheRunMode
        Globals.TheRunMode = Globals.RunMode.LiveController
        Dim settings = CType(GetType(AppBootstrapper).Assembly.GetType("obroRa.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        settings("IPAddress") = "127.0.0.1"
        If Locator.Current.GetService(Of RALBETO.Framework.Core.ILoggingSvc)() Is Nothing Then
            Locator.CurrentMutable.RegisterConstant(Of RALBETO.Framework.Core.ILoggingSvc)(New RALBETO.Framework.Core.LoggingSvc(New WrappingFullLogger(New DebugLogger()), New RALBETO.Framework.Core.User("test")))
        End If

        Dim files As New ControllerFiles(Path.Combine(Path.GetTempPath(), "controller-" & Guid.NewGuid().ToString("N")))
        Environment.CurrentDirectory = root
        Dim controller As New SimulatedController(0, False)
        Dim server As New PowerPMacDeviceServer()
        Try
            ' The controller's password is not the one the program sends: the login is refused.
            Using endpoint As New SshEndpoint(controller, files, "root", "not the program's")
                endpoint.Listen(22)
                Assert.Equal(PMacDeviceServer.ConnectionResult.NotConnected, server.Connect())
            End Using

            Using endpoint As New SshEndpoint(controller, files, ConnectionSvc.Current.Connection.UserName, ConnectionSvc.Current.Connection.Password)
                endpoint.Listen(22)
                Assert.Equal(PMacDeviceServer.ConnectionResult.Connected, server.Connect())

                ' A controller value through gpascii: the firmware version the controller holds.
                Dim version As Integer
                Assert.True(server.GetValue(Of Integer)("p454", version))
                Assert.Equal(controller.GpAscii("p454").Split("="c)(1).Trim(), version.ToString())

                ' A cycle's gather set up through gpascii at the program's 0.05 s (in servo periods of
                ' Sys.ServoPeriod ms), run for 1 s, by gather_csv and fetched by SFTP.
                Dim period = CInt(50 / server.GetValue("Sys.ServoPeriod")(0))
                For Each gpascii As String In {"Gather.Addr[0]=Motor[1].ActPos.a", "Gather.Addr[1]=sys.Ddata[12].a", "Gather.Items=2", "Gather.MaxSamples=1000", $"Gather.Period={period}", "Gather.Enable=2"}
                    server.SendCommand(gpascii, 1000)
                Next
                Thread.Sleep(1000)
                ' Collected once stopped, as the controller's own gather is (a running one grows while it is read).
                server.SendCommand("Gather.Enable=0", 1000)
                Dim sample = CType(server.CollectGatherData(), PowerPMacGatherDataSample)
                Assert.True(sample.Success)
                Assert.InRange(sample.Samples, 5, 25) ' about 20 (a loaded machine ticks the simulator slower); one a second when ticks were taken for servo cycles
                Assert.All(sample.DataCache, Sub(row) Assert.Equal(2, row.Length))

                ' The mold manager's settings file on the controller (Mode=1).
                Assert.Equal(Globals.FeatureState.Enabled, server.GetMoldMgrState())
            End Using
        Finally
            server.Close()
            controller.Stop()
            ' The other tests run the program in simulator mode, where the controller's files stay
            ' beside the program only while no controller session has been opened.
            Globals.TheRunMode = runMode
            GetType(PowerPMacDeviceServer).GetField("_sshConncetionInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
            Directory.Delete(files.Root, True)
        End Try
    End Sub
End Class
