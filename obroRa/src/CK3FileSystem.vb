Imports System.IO
Imports Renci.SshNet

''' <summary>
''' Files on the controller (CK3), reached over SFTP with the SSH connection of the controller
''' session (PowerPMacDeviceServer.SshConnectionInfo). Paths are relative to the controller's file
''' root and use "/". In simulator mode, with no controller session, the controller's files are a
''' folder beside the program (Simulator/Controller, controller paths below it).
''' </summary>
Public NotInheritable Class CK3FileSystem
    ''' <summary>
    ''' Relative paths are placed under this root, e.g. "User/a.ini" becomes "/var/ftp/User/a.ini".
    ''' Paths already starting with "/" are used as they are.
    ''' </summary>
    Public Const Root As String = "/var/ftp/"

    ''' <summary>
    ''' Each operation that touches _client takes this lock, so the one shared SFTP client is not
    ''' used by two threads at once.
    ''' </summary>
    Private Shared ReadOnly _lock As New Object
    ''' <summary>
    ''' Created on first use and replaced whenever it is missing or no longer connected. It is
    ''' shared by every caller.
    ''' </summary>
    Private Shared _client As SftpClient

    ''' <summary>
    ''' Only shared members exist, so no instance is ever made.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Reuses the open client. Otherwise it drops the old one and connects a new one from the
    ''' controller session's connection info. Callers hold _lock around this.
    ''' </summary>
    Private Shared Function _Sftp() As SftpClient
        If _client Is Nothing OrElse Not _client.IsConnected Then
            Dim info = PowerPMacDeviceServer.SshConnectionInfo
            ' Without a controller session there is nothing to connect to. Every remote branch
            ' ends here, so callers in simulator mode must take the local branch first.
            If info Is Nothing Then Throw New InvalidOperationException("No controller connection")
            RenciHelpers.KillConnection(_client)
            _client = New SftpClient(info)
            _client.Connect()
        End If
        Return _client
    End Function

    ''' <summary>
    ''' Backslashes are turned into slashes before the root check, so "User\Setups\a.xml" gives
    ''' "/var/ftp/User/Setups/a.xml".
    ''' </summary>
    Private Shared Function _RemotePath(path As String) As String
        Dim p = path.Replace("\"c, "/"c)
        Return If(p.StartsWith("/"), p, Root & p)
    End Function

    ''' <summary>
    ''' Returns Nothing unless there is no session and the run mode is NewSimulator, and Nothing
    ''' sends callers to SFTP. The root stays in the local path because only the leading slash is
    ''' trimmed, e.g. "a.ini" maps to Simulator\Controller\var/ftp/a.ini.
    ''' </summary>
    Private Shared Function _Local(path As String) As String
        If PowerPMacDeviceServer.SshConnectionInfo IsNot Nothing OrElse Globals.TheRunMode <> Globals.RunMode.NewSimulator Then Return Nothing
        Return IO.Path.Combine(Globals.sAppStartupPath, "Simulator", "Controller", _RemotePath(path).TrimStart("/"c))
    End Function

    Public Shared ReadOnly Property IsAvailable As Boolean
        Get
            ' Nothing connects here, so True does not mean a later SFTP operation will succeed.
            Return _Local("") IsNot Nothing OrElse PowerPMacDeviceServer.SshConnectionInfo IsNot Nothing
        End Get
    End Property

    Public Shared Function Combine(path1 As String, path2 As String) As String
        ' Joins with exactly one slash and normalizes backslashes, e.g. "User/Setups/obroRa/" and
        ' "\x.xml" give "User/Setups/obroRa/x.xml".
        Return path1.Replace("\"c, "/"c).TrimEnd("/"c) & "/" & path2.Replace("\"c, "/"c).TrimStart("/"c)
    End Function

    ''' <summary>
    ''' The form of a time that the controller's date command takes.
    ''' </summary>
    Public Shared Function ToCk3(time As DateTime) As String
        ' The invariant culture keeps the 24-hour digits and separators the same on any Windows
        ' culture.
        Return time.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Results come back through the ByRef parameters.
    ''' </summary>
    Public Shared Sub Read(path As String, ByRef stream As MemoryStream, ByRef modifiedDate As DateTime)
        SyncLock _lock
            Dim local = _Local(path)
            If local IsNot Nothing Then
                stream = New MemoryStream(File.ReadAllBytes(local))
                modifiedDate = File.GetLastWriteTime(local)
                Return
            End If
            Dim client = _Sftp()
            Dim remote = _RemotePath(path)
            stream = New MemoryStream()
            client.DownloadFile(remote, stream)
            ' Rewound after the download so readers start at the first byte. A stream built from a
            ' byte array already starts there.
            stream.Position = 0
            ' A second SFTP request fetches the file's timestamp.
            modifiedDate = client.GetLastWriteTime(remote)
        End SyncLock
    End Sub

    Public Shared Sub Write(path As String, contents As Byte())
        SyncLock _lock
            Dim local = _Local(path)
            If local IsNot Nothing Then
                ' Only the simulator branch creates missing folders. The upload below passes True
                ' to overwrite an existing file.
                Directory.CreateDirectory(IO.Path.GetDirectoryName(local))
                File.WriteAllBytes(local, contents)
                Return
            End If
            Using stream As New MemoryStream(contents)
                _Sftp().UploadFile(stream, _RemotePath(path), True)
            End Using
        End SyncLock
    End Sub

    ''' <summary>
    ''' A file of this machine (the mold map's image files) is renamed in place.
    ''' </summary>
    Public Shared Sub Rename(fromPath As String, toPath As String)
        SyncLock _lock
            ' Checks three cases in order. An existing rooted file on this machine is moved
            ' locally. A rooted path that is missing here falls through to the controller, where
            ' _RemotePath keeps it as given.
            If IO.Path.IsPathRooted(fromPath) AndAlso File.Exists(fromPath) Then
                File.Move(fromPath, toPath)
                Return
            End If
            If _Local(fromPath) IsNot Nothing Then
                File.Move(_Local(fromPath), _Local(toPath))
                Return
            End If
            _Sftp().RenameFile(_RemotePath(fromPath), _RemotePath(toPath))
        End SyncLock
    End Sub

    ''' <summary>
    ''' The IniFile gets the path as passed in, not the resolved remote or local path.
    ''' </summary>
    Public Shared Function ReadIniFile(path As String) As IniFile
        Dim stream As MemoryStream = Nothing
        Dim modifiedDate As DateTime
        Read(path, stream, modifiedDate)
        Return New IniFile(stream, path)
    End Function

    Public Shared Sub WriteIniFile(path As String, ini As IniFile)
        ' The whole file is serialized and replaces the target.
        Write(path, ini.ToByteArray())
    End Sub

    Public Shared Sub Disconnect()
        SyncLock _lock
            ' Taking the lock means no transfer is interrupted midway. A later _Sftp call connects
            ' again if the client is no longer connected.
            RenciHelpers.KillConnection(_client)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Used by CK3RecipeFileSystem.
    ''' </summary>
    Friend Shared Function List(path As String) As IEnumerable(Of KeyValuePair(Of String, DateTime))
        SyncLock _lock
            Dim local = _Local(path)
            If local IsNot Nothing Then
                ' The folder is created first, so an empty simulator folder lists as empty instead
                ' of throwing.
                Directory.CreateDirectory(local)
                Return New DirectoryInfo(local).GetFiles().Select(Function(f) New KeyValuePair(Of String, DateTime)(f.Name, f.LastWriteTime)).ToList()
            End If
            ' Only regular files are kept, with bare names. ToList runs inside the lock, so the
            ' listing is complete before another thread can use the client.
            Return _Sftp().ListDirectory(_RemotePath(path)).Where(Function(f) f.IsRegularFile).Select(Function(f) New KeyValuePair(Of String, DateTime)(f.Name, f.LastWriteTime)).ToList()
        End SyncLock
    End Function

    Friend Shared Function Exists(path As String) As Boolean
        SyncLock _lock
            If _Local(path) IsNot Nothing Then Return File.Exists(_Local(path))
            Return _Sftp().Exists(_RemotePath(path))
        End SyncLock
    End Function

    Friend Shared Sub Delete(path As String)
        SyncLock _lock
            If _Local(path) IsNot Nothing Then
                File.Delete(_Local(path))
                Return
            End If
            _Sftp().DeleteFile(_RemotePath(path))
        End SyncLock
    End Sub
End Class
