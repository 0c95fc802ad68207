Imports System.IO
Imports RALBETO.Framework.Core.UI

''' <summary>
''' A1 and A2: the program's start, the menu file it ships, and the connection wizard's address
''' check.
''' </summary>
Public Class StartTests

    Private Shared ReadOnly ProgramFolder As String = AppDomain.CurrentDomain.BaseDirectory

    ' A1: started in simulator mode (the switch in single quotes, which Mono's argument parsing keeps
    ' whole), the program runs the application framework start
    ' (AppBootstrapper, then the splash screen, which reads the command line) and logs it.
    <Fact>
    Public Sub Program_StartsInSimulatorMode()
        Dim logFile = Path.Combine(ProgramFolder, "Logs", Date.Now.ToString("yyyy-MM-dd") & ".log")
        Dim logStart = If(File.Exists(logFile), New FileInfo(logFile).Length, 0)
        Dim start As New ProcessStartInfo("mono", $"""{Path.Combine(ProgramFolder, "obroRa.exe")}"" '\SIM'") With {
            .UseShellExecute = False, .WorkingDirectory = ProgramFolder}
        start.EnvironmentVariables("MONO_IOMAP") = "all"

        Dim started = False
        Using program = Process.Start(start)
            Try
                Dim deadline = Date.Now.AddSeconds(60)
                Do While Not started AndAlso Date.Now < deadline AndAlso Not program.HasExited
                    Threading.Thread.Sleep(500)
                    If File.Exists(logFile) Then
                        Using reader As New StreamReader(New FileStream(logFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                            reader.BaseStream.Seek(logStart, SeekOrigin.Begin)
                            started = reader.ReadToEnd().Contains("Starting obroRa in simulator mode")
                        End Using
                    End If
                Loop
            Finally
                If Not program.HasExited Then program.Kill()
            End Try
        End Using

        Assert.True(started)
    End Sub

    ' A1: every tab of every main menu in the shipped menu file is a control class of the program
    ' that the workspace can create, and each menu has a default tab.
    <Fact>
    Public Sub MenuFile_TabsNameControlsOfTheProgram()
        Dim menuFile = XDocument.Load(Path.Combine(ProgramFolder, "User", "Users", "UserFunction.xml"))
        Dim program = GetType(obroRa.frmWorkspace).Assembly

        For Each menu In menuFile.Descendants("MainMenu")
            Assert.Contains(menu.Elements("Tab"), Function(t) CStr(t.Attribute("Default")) = "true")
            For Each tab In menu.Descendants("Tab")
                Dim name = CStr(tab.Attribute("UIElement"))
                Dim tabType = program.GetTypes().SingleOrDefault(Function(t) t.Name = name)
                Assert.True(tabType IsNot Nothing AndAlso GetType(Control).IsAssignableFrom(tabType), name)
                Assert.NotNull(tabType.GetConstructor(Type.EmptyTypes))
            Next
        Next
    End Sub

    ' A2: the wizard accepts this machine's address and refuses an octet over 255.
    <Theory>
    <InlineData("127.0.0.1", True)>
    <InlineData("127.0.0.256", False)>
    Public Sub ConnectionWizardAddress_ChecksEachOctet(address As String, valid As Boolean)
        Dim inputs = Enumerable.Range(0, 4).Select(Function(i) New ucSTDNumericInput()).ToArray()

        Dim ip As New obroRa.IPAddress(address, inputs)

        Assert.Equal(valid, ip.validateIP())
        Assert.Equal(address, ip.ToString())
    End Sub
End Class
