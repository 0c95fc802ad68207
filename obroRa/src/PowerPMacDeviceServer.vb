Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports Renci.SshNet
Imports obroRa.Bitmask
Imports Splat
Imports RALBETO.Framework.Networking

Partial Public Class PowerPMacDeviceServer
    Inherits PMacDeviceServer
    Implements IEnableLogger

    ''' <summary>
    ''' When False, a p504 value of 4 during Connect counts as connected instead of SevereFailure.
    ''' </summary>
    Public Shared AllowSevereFailure As Boolean = True

    Private Shared _sshConncetionInfo As ConnectionInfo = Nothing


    ''' <summary>
    ''' Only the first ConnectionInfo ever assigned is kept, and later sessions do not replace it.
    ''' The gather SSH and SFTP clients are built from it, so they use the first session's settings,
    ''' including its 2 s timeout.
    ''' </summary>
    Public Shared Property SshConnectionInfo() As ConnectionInfo
        Get
            Return _sshConncetionInfo
        End Get
        Private Set(ByVal value As ConnectionInfo)
            'we want to grab the first value set and hold onto it
            'the threads updating the values may run fast or slow (they yield) depending on how quickly they get updaed vs our access
            '(ie if we miss a value update we will continue using the original that was successfully validated)
            'all the calls are in theory the same values
            If (_sshConncetionInfo Is Nothing) Then
                _sshConncetionInfo = value
            End If
        End Set
    End Property

    Private Class GpAsciiSession
        Inherits SshClient
        Implements IEnableLogger

        Private Class Response
            Private ReadOnly _response As New StringBuilder
            Private ReadOnly _client As GpAsciiSession
            Private ReadOnly _timeout As Integer
            Private _index As Integer = 0
            Private _stopwatch As New System.Diagnostics.Stopwatch

            Public ReadOnly Property Text As String
                Get
                    ' Counts only characters already handed out by Pop. Bytes read ahead but not
                    ' yet popped are left out.
                    Return _response.ToString.Substring(0, _index)
                End Get
            End Property

            Public Sub New(ByVal client As GpAsciiSession, ByVal timeout As Integer)
                _client = client
                _timeout = timeout
            End Sub

            ''' <summary>
            ''' Returns the next character of the reply and reads from the stream only when every
            ''' buffered character has been handed out. A disconnect shows up as empty reads, so it
            ''' also waits out the full timeout before returning False.
            ''' </summary>
            Public Function Pop(ByRef c As Char) As Boolean
                ' The clock starts on the first Pop and is never reset. Once it has passed the
                ' timeout, the next empty read ends the reply, however recently data last arrived.
                ' Data that keeps arriving keeps the read going past the timeout.
                If Not (_stopwatch.IsRunning) Then
                    _stopwatch.Start()
                End If

                While _index = _response.Length
                    ' Holds 81 bytes (0 To 80). Each byte becomes one Char of the same code value,
                    ' so a multi-byte character arrives as several chars.
                    Dim buffer(80) As Byte
                    Dim cnt As Integer = _client.SafeRead(buffer, 0)
                    If cnt > 0 Then
                        For i As Integer = 0 To cnt - 1
                            _response.Append(Convert.ToChar(buffer(i)))
                        Next
                        c = _response(_index)
                        _index += 1
                        Return True
                    Else
                        If _stopwatch.ElapsedMilliseconds > _timeout Then
                            Return False
                        End If
                        ' Sleep(0) only yields the time slice, so the wait is a busy poll with no
                        ' fixed delay.
                        Thread.Sleep(0)
                    End If
                End While

                c = _response(_index)
                _index += 1
                Return True
            End Function
        End Class


        Private Shared _nextID As Integer = 0
        Private _stream As ShellStream = Nothing
        Public Event TimeoutOccurred As EventHandler
        Public ReadOnly Name As String

        Public ReadOnly Lock As New Object

        ''' <summary>
        ''' Opens the SSH link and runs the shell handshake. Failures leave the session disconnected
        ''' instead of throwing, so callers must check IsConnected.
        ''' </summary>
        Public Sub New(ByVal ipAddress As String, ByVal username As String, ByVal password As String)
            MyBase.New(ipAddress, username, password)

            ' The number only labels the session in log lines.
            Name = $"GpAsciiSession({_nextID})"
            _nextID += 1

            Log.Debug($"{Name} created")

            '
            ' set the timeout so we wont have the rest of the application freeze when the connection gets massacred
            '
            ConnectionInfo.Timeout = TimeSpan.FromSeconds(2)
            '
            ' this appraoch is a bit kludgey, as long as the ConnectionInfo (which is passed around the rest of the application is wrapped up
            ' in this client there is no notion of the connection info passed in (at least as far as the rest of the application can tell
            '
            PowerPMacDeviceServer.SshConnectionInfo = ConnectionInfo

            Try
                ' A connect timeout is swallowed without logging. Either way, the IsConnected
                ' check below decides what happens next.
                Connect()
            Catch ex As Common.SshOperationTimeoutException
            Catch ex As Exception
                DebugItNow(ex)
                '
                ' are we missing a raise of an exception of some kind?
                '
                ' i'm also not to thrilled with the way PowerPmacDeviceServer and GpAsciiSession/SshClient/BaseClient uses events to say that ther underlying connAsciiSession or SshClient object died
                '
            End Try

            If (IsConnected) Then
                ' Passed as the terminal name of the shell stream. It names the host, process and
                ' thread that opened the session.
                Dim uniq As String = $"obroRa.{Dns.GetHostName}.{Process.GetCurrentProcess.Id.ToString}.{Thread.CurrentThread.ManagedThreadId.ToString}"
                '
                ' Create a shell session to the Power PMAC
                '   -type "xterm" or "vt100" not sure it passed to the ppmac or at least not used...
                '   -dimensions "80, 24, 800, 600"  -- yup we are an 80's and 90's implementation
                '       columns = 80, rows = 24, width = 800, height = 600
                ' terminalModes "" -- irrelevant it seems, ssh works without it (but no problem having it
                '
                ' reading line by line, what, if anything does command line editing and thinks scrollback buffers do.  We really
                ' should be operating directly on the chars, but this is going to carry me for a bit
                '
                _stream = CreateShellStream(uniq, 80, 24, 800, 600, 1024)

                ' calibrate our clock so that it's easier to correlate between the PPC
                ' and the PPMAC logs.
                Dim utcNow As DateTime = DateTime.UtcNow

                'set up our clock to that PPC time, external (ie machine specific) time services hopefully rule here

                'set up logging
                'activity occuring in a grep around processes
                'could probably ease by using only the first character of the full cmd as the gpascii connects are all the same process towards to end (but not true for all connects through the life of the program)

                SyncLock Lock
                    ' first command to ascii client
                    Dim ok As Boolean = WaitForPrompt(5000) AndAlso
                                        IssueCommand("logger -i -p auth.info obroRa gpascii") AndAlso
                                        WaitForPrompt(1000) AndAlso
                                        IssueCommand($"date --set='{CK3FileSystem.ToCk3(utcNow)}'") AndAlso
                                        WaitForPrompt(1000) AndAlso
                                        TestForSynFSave() AndAlso
                                        IssueCommand("gpascii -2") AndAlso
                                        WaitForCR(1000) AndAlso WaitForCR(1000) AndAlso
                                        IssueCommand("p0") AndAlso
                                        ImmediateRead(5000) <> String.Empty
                    '
                    ' Are these max timeouts any good to anyone?
                    '
                    If Not (ok) Then
                        ' The chain short-circuits, so the first step that fails or times out
                        ' skips the rest and lands here. A session stays connected only if the ps
                        ' check passed and p0 drew a non-blank reply.
                        Disconnect()
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' Runs ps through the shell and counts CR characters up to the next "# " prompt, including
        ''' the one that ends the echoed command. Three or more count as the controller software
        ''' running. If the prompt never comes, the CRs read before the 1000 ms timeout still
        ''' decide.
        ''' </summary>
        Private Function TestForSynFSave() As Boolean
            If Not (IssueCommand("ps aux | grep syn.*\.out")) Then
                Return False
            End If
            Dim r As New Response(Me, 1000)
            Dim c As Char
            Dim anchor As Boolean = False
            Dim eoln As Integer = 0
            While r.Pop(c)
                ' anchor holds whether the previous character was "#", so only a space directly
                ' after "#" ends the scan.
                If anchor AndAlso c = " "c Then
                    Exit While
                ElseIf c = ControlChars.Cr Then
                    eoln += 1
                End If
                anchor = (c = "#"c)
            End While
            ' just want to see if we actually did a dummy command (ie don't really care about process parameters)
            Dim found As Boolean = (eoln >= 3)    ' 2 for main, one for virtual
            Log.Debug($"{Name}: Power PMAC software has{If(found, " ", " not")} started")
            Return found
        End Function


        ''' <summary>
        ''' Send the command to the PMAC's Gpascii process.
        ''' Return true if successful
        ''' </summary>
        Public Function IssueCommand(ByVal cmd As String) As Boolean
            '
            ' needs to be thread safe between logger and terminal and whoever sends
            ' commands
            '
            SyncLock Lock
                ' and now clear out any garbage rehearsal this end

                Dim buffer(79) As Byte

                ' Drains whatever is waiting, so leftover output from an earlier command is not
                ' read as the reply to this one.
                While SafeRead(buffer, 0) > 0
                End While

                If IsConnected Then
                    _stream.WriteLine(cmd)
                    Return True
                Else
                    Return False
                End If
            End SyncLock
        End Function

        ''' <summary>
        ''' Used for synchronization of connection, we can expect a prompt there after a clean reset of ssh and gpascii
        ''' In normal operation, were it a "normal" serial terminal, we would do an 'x' command, ^c and ^c
        ''' this only works with a clean reset after a ctrl-x ctrl-c according to the ppmac.  Causes timeout and disconnect
        ''' </summary>
        ''' <param name="timeout">how long to wait for the '#' following the previous prompt before giving up</param>
        Private Function WaitForPrompt(Optional ByVal timeout As Integer = 1000) As Boolean
            '
            ' the lockis because of tha tmultiple threads and subsequent handshake, I would want to see this centralized and self referenced to the session object
            ' 
            SyncLock Lock
                Dim r As New Response(Me, timeout)
                Dim c As Char
                ' simple state machine, looking for space following a prompt #
                Dim anchor As Boolean = False
                ' Everything before "#" followed directly by a space is consumed and discarded.
                While r.Pop(c)
                    If anchor Then
                        If c = " "c Then
                            Return True
                        End If
                    End If
                    anchor = (c = "#"c)
                End While
                ' if we get here we've timed out or been disconnected
                Return False
            End SyncLock
        End Function

        ''' <summary>
        ''' Consumes output up to and including the first CR, and everything before it is discarded.
        ''' </summary>
        Private Function WaitForCR(Optional ByVal timeout As Integer = 1000) As Boolean
            '
            ' the lockis because of tha tmultiple threads and subsequent handshake, I would want to see this centralized and self referenced to the session object
            ' 
            SyncLock Lock
                Dim r As New Response(Me, timeout)
                Dim c As Char
                While r.Pop(c)
                    If c = ControlChars.Cr Then
                        Return True
                    End If
                End While
                ' if we get here we've timed out or been disconnected
                Return False
            End SyncLock
        End Function


        ''' <summary>
        ''' Reads until the ACK character (code 6) ends a reply with some non-blank text. An ACK
        ''' with nothing but blanks before it is passed over, and reading goes on. SendCommand
        ''' expects the text to begin with the echoed command.
        ''' </summary>
        Public Function ImmediateRead(Optional ByVal timeout As Integer = 1000) As String
            Dim promptChar As Char = ChrW(6)
            '
            ' the lockis because of tha tmultiple threads and subsequent handshake, I would want to see this centralized and self referenced to the session object
            ' 
            SyncLock Lock
                Dim r As New Response(Me, timeout)
                Dim c As Char

                While r.Pop(c)
                    ' Trim does not remove the ACK because it is not white space, so dropping the
                    ' last character removes exactly the ACK.
                    If c = promptChar Then
                        ' backup to the 1st non-blank before the prompt
                        Dim text = r.Text.Trim()
                        '
                        ' drop the prompt
                        '
                        text = text.Substring(0, text.Length - 1)
                        If Not (String.IsNullOrWhiteSpace(text)) Then
                            '
                            ' this is the only success point and returns something
                            '
                            Return text
                        End If
                    End If
                End While

                ' if we get here we've timed out or been disconnected
                If Not (IsConnected) Then
                    DebugItNow($"*** {Name}.ImmediateRead: disconnected, {r.Text.Length} dropped")
                Else
                    DebugItNow($"*** {Name}.ImmediateRead: timed out ({timeout} ms), {r.Text.Length} dropped")
                    ' Only a timeout on a live link raises TimeoutOccurred, and PPmacDevice
                    ' handles that by closing everything. A disconnect is only logged.
                    RaiseEvent TimeoutOccurred(Me, EventArgs.Empty)
                End If
                ' Timeout and disconnect both return an empty string, so callers cannot tell them
                ' apart from the return value.
                Return String.Empty
            End SyncLock
        End Function

        ''' <summary>
        ''' Returns 0 when disconnected or when nothing is buffered, so Read is reached only when
        ''' the stream reports data.
        ''' </summary>
        Private Function SafeRead(ByVal buffer() As Byte, ByVal offset As Integer) As Integer
            If Not (IsConnected) Then Return 0
            If _stream.Length = 0 Then Return 0
            Return _stream.Read(buffer, offset, buffer.Length - offset)
        End Function

    End Class


    ''' <summary>
    ''' Holds the gpascii session and the gather SSH and SFTP clients. An error on any of them, or a
    ''' gpascii timeout, closes all three and raises Disconnect once.
    ''' </summary>
    Private Class PPmacDevice
        Implements IEnableLogger

        Public Event Disconnect As EventHandler

        Private _isDisconnected As Boolean = False
        ''' <summary>
        ''' Will be True if either a disconnect occurs or the Disconnect method is called
        ''' </summary>
        Public Property IsDisconnected() As Boolean
            Get
                Return _isDisconnected
            End Get
            Private Set(ByVal value As Boolean)
                ' Only a change raises anything. Close runs again through device_Disconnect on the
                ' outer server, and this check keeps Disconnect from being raised a second time.
                ' Exceptions from handlers are logged and not passed back to Close.
                If _isDisconnected <> value Then
                    _isDisconnected = value
                    If (value) Then
                        Try
                            _LogDebug("PPmacDevice raising Disconnect event")
                            RaiseEvent Disconnect(Me, EventArgs.Empty)
                        Catch ex As Exception
                            DebugItNow(ex)
                        End Try
                    End If
                End If
            End Set
        End Property

        Private Sub _LogDebug(msg As String)
        End Sub

        ''' <summary>
        ''' The ConnectionInfo set by the user
        ''' </summary>
        Public ReadOnly ConnectionInfo As ConnectionSvc.ConnectionInfo

        ''' <summary>
        ''' A connection to the GPascii shell, used for sending Power PMAC specific commands
        ''' </summary>
        Private WithEvents _gpascii As GpAsciiSession = Nothing

        Private WithEvents _gatherDataSshClient As SshClient = Nothing

        Private WithEvents _gatherDataFtpClient As SftpClient = Nothing

        Private gathererConnected As Boolean = False


        Public Sub New(ByVal connectionInfo As ConnectionSvc.ConnectionInfo)
            Me.ConnectionInfo = connectionInfo
        End Sub


        Public Sub ClearGatherDataAvailable()
            SendCommand("p662=0", 1000)
        End Sub

        Public Sub Close()

            ' If no client was ever opened there is nothing to close, and Disconnect is not
            ' raised.
            If (_gpascii Is Nothing _
            AndAlso _gatherDataSshClient Is Nothing _
            AndAlso _gatherDataFtpClient Is Nothing) Then
                Return
            End If

            Log.Debug("*** PPmacDevice.Close()")

            RenciHelpers.KillConnection(_gpascii)
            RenciHelpers.KillConnection(_gatherDataSshClient)
            RenciHelpers.KillConnection(_gatherDataFtpClient)
            '
            ' I'm a little concerned that we are pulling the rug on our own stuff just by disconnecting the transport level things.  I wonder
            ' whether our repository has been broken due to getting a model deeper and deeper with each call to a setter or something like
            ' that that ends up causing a reentrancy issue in the devicem repository
            '
            ' there are a few places where the data objects are set in a BeginInvoke kind of mechanism as opposed to filtered to the UI thread
            ' only that then is serialized again by concurrency scheduler anyway so that the differences in start proecssing order preserve
            ' updates since they are just changes of variable value, not an action through a method which would need to leave the scheduler
            ' busy to prevent synchronization issues
            '
            ' this is not however the source of our problems it seems.  I'm going to see if I can seems the trace ring on the PPMAC side, I'd
            ' like to see if their is a way to play back the sent commands from the last repro instance if I'm not sure what the current
            ' faulting instance is, hopefully PMac Master can help me here
            '
            CK3FileSystem.Disconnect()
            ' Set last, so Disconnect handlers run after all three clients have been killed.
            IsDisconnected = True
        End Sub

        ''' <summary>
        ''' An error on any one client tears down all of them.
        ''' </summary>
        Private Sub ErrorOccurred(sender As Object, e As Common.ExceptionEventArgs) Handles _gatherDataSshClient.ErrorOccurred, _gatherDataFtpClient.ErrorOccurred, _gpascii.ErrorOccurred
            Dim text As String

            If (sender Is _gpascii) Then
                text = "_gpascii"
            ElseIf sender Is (_gatherDataFtpClient) Then
                text = "gatherDataFtpClient"
            ElseIf sender Is (_gatherDataSshClient) Then
                text = "gatherDataSshClient"
            Else
                text = $"unknown {sender.GetType()}"
            End If

            DebugItNow($"*** PPmacDevice.ErrorOccurred({text}, {e.Exception})")

            '
            ' inject our explicit 'kind of message' here, but we'd prefer to have guaranteed method, at least at the point of exposure of the underlying lib (how?)
            '
            Close()
        End Sub

        Private Sub TimeoutOccurred(ByVal sender As Object, ByVal e As EventArgs) Handles _gpascii.TimeoutOccurred
            DebugItNow("*** PPmacDevice.TimeoutOccurred")
            '
            ' inject our explicit 'kind of message' here, but we'd prefer to have guaranteed method, at least at the point of exposure of the underlying lib (how?)
            '
            Close()
        End Sub

        ''' <summary>
        ''' Runs gather_csv on the controller into a file named for this host, process and thread.
        ''' It then downloads the file over SFTP, removes it and parses it. On any exception the
        ''' sample comes back with Success False.
        ''' </summary>
        Public Function CollectGatherData() As PowerPMacGatherDataSample
            Dim timeout As TimeSpan = TimeSpan.FromSeconds(10)
            Dim sample As New PowerPMacGatherDataSample
            sample.Success = False

            Try

                ' The gather clients are opened on first use from the shared SshConnectionInfo. If
                ' one exists but has dropped, a failed sample is returned and it is not reopened
                ' here.
                If (_gatherDataSshClient Is Nothing) Then
                    _gatherDataSshClient = New SshClient(SshConnectionInfo)
                    _gatherDataSshClient.Connect()

                    Dim loggerCommand = _gatherDataSshClient.CreateCommand("logger -i -p auth.info obroRa gather")
                    loggerCommand.Execute()

                ElseIf Not (_gatherDataSshClient.IsConnected) Then
                    Return sample
                End If

                If (_gatherDataFtpClient Is Nothing) Then
                    _gatherDataFtpClient = New SftpClient(SshConnectionInfo)
                    _gatherDataFtpClient.OperationTimeout = timeout
                    _gatherDataFtpClient.Connect()
                ElseIf Not (_gatherDataFtpClient.IsConnected) Then
                    Return sample
                End If

                Dim file As String = $"obroRa.{Dns.GetHostName}.{Process.GetCurrentProcess.Id}.{Thread.CurrentThread.ManagedThreadId}.csv"
                Dim filename As String = $"/var/ftp/{file}"

                Dim gatherCommand = _gatherDataSshClient.CreateCommand($"gather_csv/gather_csv -u {filename}")
                gatherCommand.CommandTimeout = timeout
                gatherCommand.Execute()

                ' A non-zero exit is only logged, and the run goes on to the download.
                DumpErrorExit(gatherCommand)

                Dim stream As New MemoryStream()
                _gatherDataFtpClient.DownloadFile(filename, stream)

                ' A copy of the downloaded buffer goes to the trace folder before parsing.
                IO.File.WriteAllBytes(IO.Path.Combine(Globals.sTracePath, "lastDataGathered.xml"), stream.ToArray())

                ' The remote file is removed only after the download has finished.
                gatherCommand = _gatherDataSshClient.CreateCommand($"rm {filename}")
                gatherCommand.CommandTimeout = timeout
                gatherCommand.Execute()

                DumpErrorExit(gatherCommand)

                '
                '   Header is long gone as PPC accesses entries by index
                '

                stream.Position = 0
                Dim reader As New StreamReader(stream)


                ' Each line becomes one row split on single spaces. Adjacent spaces give empty
                ' fields, so field indexes count every space.
                While Not reader.EndOfStream
                    Dim line As String = reader.ReadLine
                    '
                    ' use our hardness to gather shortcuts here and there, 'by design'
                    '
                    Dim valueList() As String = line.Split({" "c})
                    sample.DataCache.Add(valueList)


                End While

                ' Samples equals the number of lines read, and no header line is skipped.
                sample.Samples = sample.DataCache.Count
                sample.Success = True

            Catch ex As Exception
                DebugItNow(ex)
                sample.Success = False
            End Try

            Return sample
        End Function

        ''' <summary>
        ''' Only logs and never throws, so callers carry on after a failed command.
        ''' </summary>
        Private Sub DumpErrorExit(ByVal command As SshCommand)
            If (command.ExitStatus <> 0) Then
                DebugItNow($"Error {command.ExitStatus.ToString} executing command> {command.CommandText}")
                If Not (String.IsNullOrWhiteSpace(command.Error)) Then
                    DebugItNow(command.Error)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Attempt a connection to the power PMAC (status on GPAscii only)
        ''' </summary>
        Public Function Connect() As PMacDeviceServer.ConnectionResult
            Try
                If (_gpascii IsNot Nothing _
                AndAlso _gpascii.IsConnected) Then
                    'we will retain the connection unless we see an error condiiton
                    Return PMacDeviceServer.ConnectionResult.Connected
                End If

                ' A new session is made only when none exists. An existing one that has dropped
                ' falls through to the kill below.
                If (_gpascii Is Nothing) Then
                    'we didn't get an established connection
                    _gpascii = New GpAsciiSession(ConnectionInfo.IpAddress, ConnectionInfo.UserName, ConnectionInfo.Password)
                    If (_gpascii.IsConnected) Then
                        Log.Debug($"{_gpascii.Name} connected to {ConnectionInfo.IpAddress}")
                    End If
                End If

                If Not (_gpascii.IsConnected) Then
                    '
                    ' if we are not connected - kill our objects
                    '
                    RenciHelpers.KillConnection(_gpascii)
                    Return PMacDeviceServer.ConnectionResult.NotConnected
                End If

                DebugItNow("*** PPmacDevice.Connect established")
                '
                ' if we are connected do some integrity checks
                '
                ' if we fail we will just retuen not connected, drop our objects and loop on
                '
                ' bottom line is we need to esablish that weare actually connected and communicating
                ' not just the TCP connect succeeded
                '
                Dim response As String = GetValue("p504")
                Dim state As Boolean = False

                ' A blank reply, a reply not of the form "p504=<n>", or a non-integer value counts
                ' as bad. For example, "p504=4" gives idx 4 and value 4.
                If (String.IsNullOrWhiteSpace(response)) Then
                    state = True
                Else
                    ' p504=4
                    Dim idx = response.IndexOf("="c)
                    If (idx <> "p504".Length) Then
                        state = True
                    Else
                        Dim value As Integer
                        If Not (Integer.TryParse(response.Substring(idx + 1).Trim, value)) Then
                            state = True
                        ElseIf (PowerPMacDeviceServer.AllowSevereFailure AndAlso value = 4) Then
                            ' Returns with _gpascii still open. The outer Connect keeps _device
                            ' for every result except NotConnected, so later Connect calls report
                            ' Connected without checking p504 again.
                            Return PMacDeviceServer.ConnectionResult.SevereFailure
                        End If
                    End If
                End If
                If (state) Then
                    ' we didn;t get a valid response
                    DebugItNow($"*** PPmacDevice.Connect bad response to p504 received: {response}")
                    RenciHelpers.KillConnection(_gpascii)
                    Return PMacDeviceServer.ConnectionResult.NotConnected
                End If

                Return PMacDeviceServer.ConnectionResult.Connected

            Catch ex As Exception
                DebugItNow(ex)
                RenciHelpers.KillConnection(_gpascii)
                Return PMacDeviceServer.ConnectionResult.NotConnected
            End Try
        End Function

        Public Function GetValue(ByVal command As String) As String
            Return SendCommand(command, 1000)
        End Function


        ''' <summary>
        ''' p662 is the flag ClearGatherDataAvailable sets to 0. Any reply containing "=1" counts as
        ''' set.
        ''' </summary>
        Public Function IsGatherDataAvailable() As Boolean
            Dim available As String = GetValue("p662")
            Return Not String.IsNullOrEmpty(available) AndAlso available.Trim.Contains("=1")
        End Function

        ''' <summary>
        ''' Returns only what follows the echoed command and its CR LF. For example, command "p504"
        ''' with reply "p504\r\np504=4" gives "p504=4". The result is empty when not connected, on
        ''' timeout, when the reply is too short, or when the echo does not match.
        ''' </summary>
        Public Function SendCommand(ByVal command As String, Optional ByVal timeout As Integer = 1000) As String
            If (_gpascii Is Nothing) Then
                Return String.Empty
            End If

            Dim rtn As String
            Dim cmdLen As Integer

            ' One lock covers both the write and the read, so another thread cannot send a command
            ' in between and take this reply. SyncLock is reentrant, so IssueCommand and
            ' ImmediateRead can take the same lock again inside it.
            SyncLock _gpascii.Lock
                If Not (IsConnected) Then
                    Return String.Empty
                End If

                _gpascii.IssueCommand(command)
                rtn = _gpascii.ImmediateRead(timeout)
            End SyncLock

            cmdLen = command.Length

            If (rtn.Length < cmdLen + 2) Then
                Return String.Empty
            End If

            If (rtn.Substring(0, cmdLen) <> command) Then
                Return String.Empty
            End If

            If (rtn(cmdLen) <> vbCr OrElse
                rtn(cmdLen + 1) <> vbLf) Then
                Return String.Empty
            End If

            Return rtn.Substring(cmdLen + 2)
        End Function

        ''' <summary>
        ''' CP needs to have an ifc to do this kind of command
        ''' </summary>
        Public Sub SendCommandNoResponse(ByVal command As String)
            If (_gpascii Is Nothing) Then
                Return
            End If
            If (IsConnected) Then
                ' The reply is left unread. The next IssueCommand drains it before writing.
                _gpascii.IssueCommand(command)
            End If
        End Sub


        ''' <summary>
        ''' For example, "p466" is sent as "Gather.Addr[i]=Sys.P[466].a". Only the first letter is
        ''' checked, and other names are sent as given with ".a" added.
        ''' </summary>
        Public Sub StartGathering(ByVal gatherList As IEnumerable(Of PMacDeviceServer.GatherDataEntry))
            For i = 0 To gatherList.Count - 1
                Dim address As String = gatherList(i).Name

                Dim c As String = Char.ToUpper(address.Chars(0))
                If (c = "P"c OrElse c = "Q"c) Then
                    address = String.Format("Sys.{0}[{1}]", c, address.Substring(1))
                End If

                SendCommand($"Gather.Addr[{i}]={address}.a")
            Next

            ' Items is sent after all addresses, and the sample limit is fixed at 1000. Replies to
            ' these commands are ignored.
            SendCommand($"Gather.Items={gatherList.Count}")
            SendCommand("Gather.MaxSamples=1000")
            SendCommand($"Gather.Period={Globals.Controller._GatherRate.ToIoString()}")
        End Sub

        Private ReadOnly Property IsConnected() As Boolean
            Get
                If (_gpascii Is Nothing) Then Return False
                Return _gpascii.IsConnected
            End Get
        End Property
    End Class

    Private WithEvents _device As PPmacDevice = Nothing

    Private _extraAiPoll As New List(Of String)
    Private _extraPositionPoll As New List(Of String)
    Private _extraPressurePoll As New List(Of String)
    Private _extraOutputCommandPoll As New List(Of String)

    Private _extraIDs As New List(Of Integer)
    Private _extraPosIDs As New List(Of Integer)
    Private _extraPressureIDs As New List(Of Integer)
    Private _extraOutputCommandIDs As New List(Of Integer)

    ''' <summary>
    ''' Tracks whether _OnSetupChanged is attached. AddHandler then runs at most once, so a repeated
    ''' Enabled does not make RefreshSetup run twice per change.
    ''' </summary>
    Private _moldMgrHandlersEnabled As Boolean = False
    ''' <summary>
    ''' Invoked when Enable/DisableMoldMgrHandlers called. 
    ''' Only supply false if its already been called:
    ''' EnableMoldMgrHandlers(FeatureState.Enabled)
    ''' </summary>
    ''' <param name="state"></param>
    ''' <remarks></remarks>
    Private Sub _EnableMoldMgrHandlers(ByVal state As FeatureState)
        Dim shoudbeEnabled As Boolean = (state = FeatureState.Enabled)
        If (shoudbeEnabled = _moldMgrHandlersEnabled) Then
            Return
        Else
            _moldMgrHandlersEnabled = shoudbeEnabled
        End If

        If (shoudbeEnabled) Then
            AddHandler Globals.SetupChanged, AddressOf _OnSetupChanged
        Else
            RemoveHandler Globals.SetupChanged, AddressOf _OnSetupChanged
        End If
    End Sub

    Private Sub _OnSetupChanged(ByVal sender As Object, ByVal e As SetupChangedEventArgs)
        If (e.FileUpdateNeeded) Then
            RefreshSetup()
        End If
    End Sub

    Public Overrides Function StartServer(Optional ByVal recipe As String = Nothing) As Boolean
        Return True
    End Function

    Private Sub _LogDebug(msg As String)
    End Sub

    Public Overrides Sub StopServer()
        '
        ' disable initiating fresh calls to the ppmac
        '
        If (Globals.Controller IsNot Nothing) Then
            _LogDebug("Stopping PMAC device server")

            ' Tell PMAC screws can be connected
            Globals.Controller.user_logged_in.PendingIoValue = False
            ' The pause sits between setting the pending value and disconnecting. Shortening it
            ' may disconnect before that value goes out.
            System.Threading.Thread.Sleep(1000)
        End If

        Globals._pmac.Disconnect()
    End Sub

    Public Sub New()
    End Sub

    Public Overrides Sub Close()
        If (_device IsNot Nothing) Then
            _LogDebug("PowerPMacDeviceServer.Close()")

            _device.Close()
            _device = Nothing
        End If
    End Sub

    ''' <summary>
    ''' An existing _device is reported Connected without checking its link. Only NotConnected
    ''' clears it.
    ''' </summary>
    Public Overrides Function Connect() As ConnectionResult
        If (_device IsNot Nothing) Then
            Return ConnectionResult.Connected
        End If

        Dim connInfo = ConnectionSvc.Current.Connection
        _device = New PPmacDevice(connInfo)
        Dim result = _device.Connect()
        If (result = ConnectionResult.NotConnected) Then
            _device = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs when the device closes itself after an error or timeout. _device is dropped before
    ''' OnDisconnect, so a Connect made in response builds a fresh device.
    ''' </summary>
    Private Sub device_Disconnect(ByVal sender As Object, ByVal e As EventArgs) Handles _device.Disconnect
        _LogDebug("PowerPMacDeviceServer closing")
        Close()
        _LogDebug("PowerPMacDeviceServer raising Disconnect event")
        '
        ' The base class raises the the disconnect event up to commmsserver, clearing the link in svcconnection, the proxy that everyoe uses to hit the link, so this should free us.
        '
        OnDisconnect(EventArgs.Empty)
    End Sub

    Public Overrides Function GetValue(ByVal command As String, ByVal responseType As ResponseType) As Double()
        Dim device = _device
        If (device Is Nothing) Then
            Return Nothing
        End If

        Return ParseResponse(device.GetValue(command), responseType)
    End Function

    Public Overrides Sub SendCommand(ByVal command As String, ByVal timeout As Integer)
        If (_device Is Nothing) Then
            Exit Sub
        End If

        Try
            _device.SendCommand(command, timeout)
        Catch ex As Exception
            DebugItNow($"Failed to send command {command}")
            DebugItNow(ex)
        End Try

    End Sub


    ' -- Tthese should probably be hidden (and the call from IO_dev) as a "global buffer bypass) --- 
    Public Overrides Function GetExtraAi(ByVal aiIDs As IEnumerable(Of Integer)) As Double()
        If (GlobalAiObj Is Nothing) Then
            Return Nothing
        End If

        ' The address list is rebuilt only when the id sequence changes. SequenceEqual also
        ' compares order, so the same ids in another order cause a rebuild. An empty id list
        ' returns Nothing without a request.
        If Not _extraIDs.SequenceEqual(aiIDs) Then
            _extraAiPoll.Clear()
            _extraAiPoll.AddRange(GetAiAddresses(aiIDs))
            _extraIDs.Clear()
            _extraIDs.AddRange(aiIDs)
        End If

        If (_extraAiPoll.Count = 0) Then
            Return Nothing
        End If

        Return GetValue(_extraAiPoll)
    End Function

    Public Overrides Function GetPressure(ByVal aiIDs As IEnumerable(Of Integer)) As Double()
        If (GlobalAiObj Is Nothing) Then
            Return Nothing
        End If

        If Not _extraPressureIDs.SequenceEqual(aiIDs) Then
            _extraPressurePoll.Clear()
            _extraPressurePoll.AddRange(GetPressureAddresses(aiIDs))
            _extraPressureIDs.Clear()
            _extraPressureIDs.AddRange(aiIDs)
        End If

        If (_extraPressurePoll.Count = 0) Then
            Return Nothing
        End If

        Return GetValue(_extraPressurePoll)
    End Function

    Public Overrides Function GetPosition(ByVal aiIDs As IEnumerable(Of Integer)) As Double()
        If (GlobalAiObj Is Nothing) Then
            Return Nothing
        End If

        If Not _extraPosIDs.SequenceEqual(aiIDs) Then
            _extraPositionPoll.Clear()
            _extraPositionPoll.AddRange(GetPositionAddresses(aiIDs))
            _extraPosIDs.Clear()
            _extraPosIDs.AddRange(aiIDs)
        End If

        If (_extraPositionPoll.Count = 0) Then
            Return Nothing
        End If

        Return GetValue(_extraPositionPoll)
    End Function

    Public Overrides Function GetOutputCommand(ByVal aiIDs As IEnumerable(Of Integer)) As Double()
        If Not _extraOutputCommandIDs.SequenceEqual(aiIDs) Then
            _extraOutputCommandPoll.Clear()
            _extraOutputCommandPoll.AddRange(GetOutputAdresses(aiIDs))
            _extraOutputCommandIDs.Clear()
            _extraOutputCommandIDs.AddRange(aiIDs)
        End If

        If (_extraOutputCommandPoll.Count = 0) Then
            Return Nothing
        End If

        Return GetValue(_extraOutputCommandPoll)
    End Function

    ''' <summary>
    ''' Ids are 1-based. With PressureSeed 40, id 1 maps to sys.Ddata[40] and id 3 to sys.Ddata[42].
    ''' The simulator reads the same index from ecat[0].IO.
    ''' </summary>
    Private Function GetAiAddresses(ByVal aiIDs As IEnumerable(Of Integer)) As List(Of String)
        Dim addressList As New List(Of String)

        If (TheRunMode = Globals.RunMode.NewSimulator) Then
            For Each id In aiIDs
                addressList.Add(String.Format("ecat[0].IO[{0}].data", Controller.Capabilities.PressureSeed + id - 1))
            Next
        Else
            For Each id In aiIDs
                addressList.Add(String.Format("sys.Ddata[{0}]", Controller.Capabilities.PressureSeed + id - 1))
            Next
        End If

        Return addressList
    End Function

    ''' <summary>
    ''' One current address per motor, in motor order, walking drive by drive.
    ''' </summary>
    Public Function GetCurrentAddress() As List(Of String)
        Dim currAddress As New List(Of String)
        Dim motorCount = 0
        For driveCount As Integer = 0 To _max_drives - 1
            If Not (motorCount < giNumMotors) Then Exit For
            ' This is the first motor's current signal on this drive. Each further motor adds
            ' _signals_per_motor. The loops stop once giNumMotors motors are listed, even partway
            ' through a drive.
            Dim sysDDataIdx As Integer = _a_drive_input + driveCount * _input_drive_pdos + _o_input_motor_pdo + _o_motor_current
            For motorIndex As Integer = 0 To _motors_per_drive - 1
                If Not (motorCount < giNumMotors) Then Exit For
                motorCount += 1
                If (TheRunMode = Globals.RunMode.NewSimulator) Then
                    currAddress.Add(String.Format("ecat[0].IO[{0}].data", sysDDataIdx))
                Else
                    currAddress.Add(String.Format("sys.Ddata[{0}]", sysDDataIdx))
                End If
                sysDDataIdx += _signals_per_motor
            Next
        Next
        Return currAddress
    End Function

    Public Overrides Function GetCurrentValue() As Double()
        Return GetValue(GetCurrentAddress())
    End Function

    Public Overrides Function BuildGatherList(aiIDs As System.Collections.Generic.IEnumerable(Of Integer)) As GatherDataList
        Dim list = New GatherDataList(aiIDs.ToArray())

        ' The larger of the applied and pending motor counts is used, so a pending motor count is
        ' already gathered. Following error uses the same count.
        Dim minMotors = Math.Max(giNumMotors.IoValue, giNumMotors.PendingUserValue)

        ' GetGatherSamples reads Motor[listIndex + 1].HomePos for a position, so keep positions
        ' first and in motor order.
        For motorIdx As Integer = 1 To minMotors
            list.AddAddress(GatherVariableType.Position, String.Format("Motor[{0}].ActPos", motorIdx))
        Next


        Dim cnt = Math.Max(giNumMotors.IoValue, giNumMotors.PendingUserValue)
        For motorIdx As Integer = 1 To cnt
            list.AddAddress(GatherVariableType.FollowingError, String.Format("Motor[{0}].PosError", motorIdx))
        Next

        If TheRunMode = Globals.RunMode.NewSimulator Then
            list.AddAddress(GatherVariableType.AnalogInput, String.Format("ecat[0].IO[{0}].data", _a_screw_position))
            ' The second screw input is gathered only when its analog input is installed.
            If Imm._ScrewData(1).AnalogInputInstalled.IoValue Then
                list.AddAddress(GatherVariableType.AnalogInput, String.Format("ecat[0].IO[{0}].data", _a_screw_position + 1))
            End If
        Else
            list.AddAddress(GatherVariableType.AnalogInput, String.Format("sys.Ddata[{0}]", _a_screw_position))
            If Imm._ScrewData(1).AnalogInputInstalled.IoValue Then
                list.AddAddress(GatherVariableType.AnalogInput, String.Format("sys.Ddata[{0}]", _a_screw_position + 1))
            End If
        End If

        list.AddBits(GatherVariableType.StartOfInjection, {Controller.start_inj1, Controller.start_inj2, Controller.sop})

        list.AddAddress(GatherVariableType.StartOfInjection, "p466")

        If (Controller.Capabilities.HasCurrent) Then
            list.AddAddresses(GatherVariableType.Current, GetCurrentAddress())
        End If

        list.AddAddresses(GatherVariableType.ExtraAnalogInput, GetPressureAddresses(aiIDs)) ' question why is extra AI differentiated from Pressure

        '
        '   thses passed diretly thorugh now
        '
        Return list
    End Function

    ''' <summary>
    ''' The zone index for the id is added. With PressureSeed 40, zone index 0 and id 2, the result
    ''' is index 41.
    ''' </summary>
    Private Function GetPressureAddresses(ByVal aiIDs As IEnumerable(Of Integer)) As List(Of String)
        Dim addressList As New List(Of String)

        If (TheRunMode = Globals.RunMode.NewSimulator) Then
            For Each id In aiIDs
                addressList.Add(String.Format("ecat[0].IO[{0}].data", Controller.Capabilities.PressureSeed + Controller.Capabilities.GetZoneIndexForAiAndPosition(id) + id - 1))
            Next
        Else
            For Each id In aiIDs
                addressList.Add(String.Format("sys.Ddata[{0}]", Controller.Capabilities.PressureSeed + Controller.Capabilities.GetZoneIndexForAiAndPosition(id) + id - 1))
            Next
        End If

        Return addressList
    End Function

    ''' <summary>
    ''' A position sits 8 entries above the pressure entry with the same id and zone. The same
    ''' example gives index 49.
    ''' </summary>
    Private Function GetPositionAddresses(ByVal aiIDs As IEnumerable(Of Integer)) As List(Of String)
        Dim addressList As New List(Of String)

        If (TheRunMode = Globals.RunMode.NewSimulator) Then
            For Each id In aiIDs
                addressList.Add(String.Format("ecat[0].IO[{0}].data", Controller.Capabilities.PressureSeed + 8 + Controller.Capabilities.GetZoneIndexForAiAndPosition(id) + id - 1))
            Next
        Else
            For Each id In aiIDs
                addressList.Add(String.Format("sys.Ddata[{0}]", Controller.Capabilities.PressureSeed + 8 + Controller.Capabilities.GetZoneIndexForAiAndPosition(id) + id - 1))
            Next
        End If

        Return addressList
    End Function

    ''' <summary>
    ''' Ids map straight to zero-based ECAT indexes, so id 1 gives ECAT[0].IO[0].Data. No
    ''' PressureSeed and no run-mode switch are involved.
    ''' </summary>
    Private Function GetOutputAdresses(ByVal aiIDs As IEnumerable(Of Integer)) As List(Of String)
        Dim addressList As New List(Of String)

        For Each id In aiIDs
            addressList.Add(String.Format("ECAT[0].IO[{0}].Data", id - 1))
        Next

        Return addressList
    End Function

    Public Overrides Sub ClearGatherDataAvailable()
        If (_device Is Nothing) Then
            Exit Sub
        End If

        Try
            _device.ClearGatherDataAvailable()
        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    Public Overrides Function CollectGatherData() As GatherDataSample
        If (_device IsNot Nothing) Then
            Try
                Return _device.CollectGatherData()
            Catch ex As Exception
                DebugItNow(ex)
            End Try
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' gatherSample must be a PowerPMacGatherDataSample. Any other kind fails the cast before the
    ''' Try.
    ''' </summary>
    Public Overrides Function GetGatherSamples(ByVal gatherList As GatherDataList, ByVal gatherSample As GatherDataSample, ByVal sourceType As GatherVariableType, ByVal sourceIndex As Integer) As Double()
        Dim cache As PowerPMacGatherDataSample = gatherSample
        Try
            Dim listIndex = gatherList.GetListIndex(sourceType, sourceIndex)
            If (listIndex = -1) Then
                Return Nothing
            End If

            ' One value per gathered row. A row with fewer than listIndex + 1 fields throws, and
            ' the whole call returns Nothing.
            Dim result(0 To cache.DataCache.Count - 1) As Double

            For i As Integer = 0 To result.Length - 1
                result(i) = gatherList.Convert(sourceType, sourceIndex, cache.DataCache(i)(listIndex))
            Next

            Select Case sourceType
                Case GatherVariableType.Position
                    Dim posOffset As Double
                    ' Position is the raw value minus HomePos, divided by counts per mm. For
                    ' example, raw 12000, HomePos 2000 and 1000 counts per mm give 10 mm.
                    ' Following error gets only the division.
                    GetValue($"Motor[{listIndex + 1}].HomePos", posOffset)
                    For i As Integer = 0 To result.Length - 1
                        result(i) -= posOffset
                        result(i) /= Controller._cnts_per_mm(sourceIndex).IoValue
                    Next
                Case GatherVariableType.FollowingError
                    For i As Integer = 0 To result.Length - 1
                        result(i) /= Controller._cnts_per_mm(sourceIndex).IoValue
                    Next
                Case GatherVariableType.AnalogInput
                    For i = 0 To result.Length - 1
                        result(i) = result(i)
                    Next
            End Select

            Return result
        Catch ex As Exception
            DebugItNow($"sourceType = {sourceType}, sourceIndex = {sourceIndex}, gatherCache.Count = {cache.DataCache.Count}")
            DebugItNow(ex)
            Return Nothing
        End Try
    End Function

    Public Overrides Function IsGatherDataAvailable() As Boolean
        If (_device IsNot Nothing) Then
            Try
                Return _device.IsGatherDataAvailable()
            Catch ex As Exception
                DebugItNow(ex)
            End Try
        End If
        Return False
    End Function

    Public Overrides Sub StartGathering(ByVal gatherList As GatherDataList)
        If (_device IsNot Nothing) Then
            Try
                _device.StartGathering(gatherList.BuildGatherList())
            Catch ex As Exception
                DebugItNow(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when there is no reply, the reply is not exactly one value, or anything throws, so
    ''' a failure looks like a real 0. CInt rounds half to even: a reply of 0.5 with factor 5 gives
    ''' 2.
    ''' </summary>
    Public Overrides Function GetIVariable(ByVal variable As PMacDeviceServer.IVariable) As Integer
        Try
            Dim varInfo = PMacDeviceServer.IVariableLookup(variable)
            Dim response As Double() = GetValue(varInfo.Name)
            If (response Is Nothing OrElse response.Length <> 1) Then
                Return 0
            End If
            Return CInt(response(0) * varInfo.ConversionFactor)
        Catch ex As Exception
            DebugItNow(ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' This is the inverse of GetIVariable. For example, value 25 with factor 10 gives "2.5".
    ''' </summary>
    Public Overrides Function GetIVariableOutputValue(variable As IVariable, value As Integer) As String
        'NOTE: Reversing the ConversionFactor logic to try and get back to the original value from the PMac
        Return (value / PMacDeviceServer.IVariableLookup(variable).ConversionFactor).ToString
    End Function

    Public Overrides Function GetDeviceAddress() As String
        Return ConnectionSvc.Current.Address
    End Function

    Public Overrides Sub SavePolledData(ByVal sourceType As GatherVariableType, ByVal sourceIndex As Integer, ByVal value As Double)
    End Sub

    ''' <summary>
    ''' Mode "1" is Enabled, any other value is Disabled, and a failed read is NotPresent. Each call
    ''' attaches or removes the SetupChanged handler to match.
    ''' </summary>
    Public Overrides Function GetMoldMgrState() As FeatureState
        Try
            Dim ini = CK3FileSystem.ReadIniFile("synmoldmgr/synmoldmgr.ini")

            Dim val As String = ini.GetValue("General", "Mode")
            Dim current = If(val = "1", FeatureState.Enabled, FeatureState.Disabled)
            _EnableMoldMgrHandlers(current)
            Return current
        Catch ex As Exception
            Return FeatureState.NotPresent
        End Try
    End Function

    ''' <summary>
    ''' NotPresent cannot be written. The handler changes only after the ini write succeeds, and a
    ''' failed write returns False with the handler unchanged.
    ''' </summary>
    Public Overrides Function SetMoldMgrState(value As FeatureState) As Boolean
        If (value = FeatureState.NotPresent) Then
            Return False
        End If

        Try
            Dim ini = CK3FileSystem.ReadIniFile("synmoldmgr/synmoldmgr.ini")


            ini.SetValue("General", "Mode", If(value = FeatureState.Enabled, "1", "0"), value.ToString)
            CK3FileSystem.WriteIniFile("synmoldmgr/synmoldmgr.ini", ini)
            _EnableMoldMgrHandlers(value)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs on SetupChanged when a file update is needed and mold manager handlers are enabled.
    ''' Failures are only logged.
    ''' </summary>
    Public Overrides Sub RefreshSetup()
        '
        ' follow synmoldmgr example, always ds0 and download as 'obroRa' setup
        '
        Dim setupPpmac = gActiveSetup.FilePath

        Dim sourceXml As New System.Xml.XmlDocument

        Try
            sourceXml.Load(setupPpmac)

            ' The bytes written come from the parsed document as UTF-8, not copied from the file.
            ' They are stored under User/Setups/obroRa/ with the same file name.
            CK3FileSystem.Write(CK3FileSystem.Combine("User/Setups/obroRa/", System.IO.Path.GetFileName(setupPpmac)), System.Text.Encoding.UTF8.GetBytes(sourceXml.OuterXml))
        Catch ex As Exception
            Log.Error($"Failed to update {gActiveSetup.Name} to the CK3")
        End Try
    End Sub


End Class
