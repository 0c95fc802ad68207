Imports System.IO
Imports System.Text.RegularExpressions
Imports RALBETO.Framework.Core
Imports Renci.SshNet

''' <summary>
''' Installs the ralbeto package (a tar) on the controller over SSH: uploads it to the controller's
''' ftp folder, unpacks it there and runs its update script. The package version is the value the
''' package's initialization PLC gives p454, the controller's firmware version.
''' </summary>
Public Class UpdateManager
    Implements IUpdateManager

    Private ReadOnly _logger As ILoggingSvc
    Private ReadOnly _packagePath As String
    Private _ssh As SshClient
    Private _port As Integer = 22

    Public Event StateChanged As UpdaterEventHandler Implements IUpdateManager.StateChanged
    Public Event Finished As UpdaterEventHandler Implements IUpdateManager.Finished

    ''' <summary>
    ''' The package bytes are written to storageDir first.
    ''' </summary>
    Public Sub New(packageBytes As Byte(), logger As ILoggingSvc, storageDir As String)
        Me.New(_WritePackage(packageBytes, storageDir), logger, storageDir)
    End Sub

    ''' <summary>
    ''' Unpacks the package into the Update folder of storageDir and reads its version there.
    ''' </summary>
    Public Sub New(packagePath As String, logger As ILoggingSvc, storageDir As String)
        _logger = logger
        _packagePath = packagePath
        LogDirectory = storageDir
        Dim packageDirectory = Path.Combine(storageDir, UpdaterGlobal.PackageRootDirectory)
        PackageManager.ExtractPackage(packagePath, packageDirectory)
        Dim plc = PackageManager.GetContent(Path.Combine(packageDirectory, UpdaterGlobal.PLC5Path.Replace("\"c, Path.DirectorySeparatorChar)))
        ' p454=$010607 (hex, as the controller writes it) or p454=67079 both give 1.6.7.
        Dim version = Regex.Match(plc, "p454\s*=\s*(\$?)([0-9a-f]+)", RegexOptions.IgnoreCase)
        PackageVersion = Convert.ToInt32(version.Groups(2).Value, If(version.Groups(1).Value = "$", 16, 10))
    End Sub

    Private Shared Function _WritePackage(packageBytes As Byte(), storageDir As String) As String
        Directory.CreateDirectory(storageDir)
        Dim packagePath = Path.Combine(storageDir, UpdaterGlobal.PackageName)
        File.WriteAllBytes(packagePath, packageBytes)
        Return packagePath
    End Function

    Public ReadOnly Property PackageVersion As Integer Implements IUpdateManager.PackageVersion

    Public ReadOnly Property PackageVersionString As String Implements IUpdateManager.PackageVersionString
        Get
            Return PackageVersion.StringValue()
        End Get
    End Property

    ''' <summary>
    ''' Where the controller's answers during an update are written (ralbeto.updater.log).
    ''' </summary>
    Public Property LogDirectory As String Implements IUpdateManager.LogDirectory

    ''' <summary>
    ''' When set, the controller's answers go to the log file only, not to StateChanged.
    ''' </summary>
    Public Property SuppressControllerMessages As Boolean Implements IUpdateManager.SuppressControllerMessages

    ''' <summary>
    ''' A FirmwareUpdateStatus: the outcome of the last run.
    ''' </summary>
    Public Property Status As Integer Implements IUpdateManager.Status

    Public Property SelectedPackage As String Implements IUpdateManager.SelectedPackage

    ''' <summary>
    ''' A failed connection is logged, not thrown: Connected tells.
    ''' </summary>
    Public Sub Connect(host As String, port As Integer, username As String, password As String) Implements IUpdateManager.Connect
        _port = port
        _ssh = New SshClient(host, port, username, password)
        Try
            _ssh.Connect()
        Catch ex As Exception
            _logger.LogErrorException(LanguageI18N.I18N_UpdaterSshConnectionError, ex)
        End Try
    End Sub

    Public ReadOnly Property Connected As Boolean Implements IUpdateManager.Connected
        Get
            Return _ssh IsNot Nothing AndAlso _ssh.IsConnected
        End Get
    End Property

    ''' <summary>
    ''' The controller answers when its SSH port (the one given to Connect) takes a connection
    ''' within a second.
    ''' </summary>
    Public Function Ping(host As String) As Boolean Implements IUpdateManager.Ping
        Using client As New Net.Sockets.TcpClient()
            Try
                Return client.ConnectAsync(host, _port).Wait(1000) AndAlso client.Connected
            Catch ex As AggregateException
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Runs the update in the background: StateChanged reports each step done, Finished the end,
    ''' with Status set to Pass or Fail first. scriptArgs go to the package's update script.
    ''' </summary>
    Public Sub Run(scriptArgs As String) Implements IUpdateManager.Run
        Task.Run(Sub() _Run(scriptArgs))
    End Sub

    Private Sub _Run(scriptArgs As String)
        Dim message = LanguageI18N.I18N_UpdaterUpdateFailed
        Status = FirmwareUpdateStatus.Fail
        Try
            Using sftp As New SftpClient(_ssh.ConnectionInfo), package = File.OpenRead(_packagePath)
                sftp.Connect()
                sftp.UploadFile(package, UpdaterGlobal.ControllerFtpPath & UpdaterGlobal.PackageName, True)
            End Using
            RaiseEvent StateChanged(Me, New UpdateEventArgs(LanguageI18N.I18N_UpdaterUploadedPackageToController))

            If _Execute($"cd {UpdaterGlobal.ControllerFtpPath} && tar -xf {UpdaterGlobal.PackageName}") Then
                RaiseEvent StateChanged(Me, New UpdateEventArgs(LanguageI18N.I18N_UpdaterExtractedPackageOnController))
                If _Execute($"cd {UpdaterGlobal.ControllerFtpPath} && sh {UpdaterGlobal.UpdateScriptName} {scriptArgs}") Then
                    RaiseEvent StateChanged(Me, New UpdateEventArgs(LanguageI18N.I18N_UpdaterExecutedUpdateScriptOnController))
                    Status = FirmwareUpdateStatus.Pass
                    message = LanguageI18N.I18N_Finished
                End If
            End If
        Catch ex As Exception
            _logger.LogErrorException(message, ex)
            message = $"{message} {ex.Message}"
        End Try
        RaiseEvent Finished(Me, New UpdateEventArgs(message))
    End Sub

    ''' <summary>
    ''' True when the command exits with 0. Its answer goes to the log file and, unless suppressed,
    ''' line by line to StateChanged.
    ''' </summary>
    Private Function _Execute(commandText As String) As Boolean
        Using command = _ssh.RunCommand(commandText)
            Dim answer = command.Result & command.Error
            File.AppendAllText(Path.Combine(LogDirectory, UpdaterGlobal.LogFileName), $"{commandText}{vbLf}{answer}")
            If Not SuppressControllerMessages Then
                For Each line In answer.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    RaiseEvent StateChanged(Me, New UpdateEventArgs(line, line))
                Next
            End If
            Return command.ExitStatus = 0
        End Using
    End Function

    ' Building packages, snapshots and package lists belong to the package tool; nothing in this
    ' program calls them.
    Public ReadOnly Property CompilationErrors As IEnumerable(Of String) Implements IUpdateManager.CompilationErrors

    Public Function Create(updaterProjectPath As String, resourceFilesPaths As IEnumerable(Of Tuple(Of String, String)), outputFilePath As String) As Boolean Implements IUpdateManager.Create
        Throw New NotSupportedException()
    End Function

    Public Sub Snapshot(name As String) Implements IUpdateManager.Snapshot
        Throw New NotSupportedException()
    End Sub

    Public Function GetMode(mode As String) As IEnumerable(Of String) Implements IUpdateManager.GetMode
        Throw New NotSupportedException()
    End Function

    Public Function GetPackages() As IEnumerable(Of String) Implements IUpdateManager.GetPackages
        Throw New NotSupportedException()
    End Function
End Class
