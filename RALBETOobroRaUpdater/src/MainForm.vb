' Reads seven command-line arguments, connects an update manager to a controller, and shows the
' controller's firmware version next to the package version. Proceeding after a Yes confirmation
' attaches handlers to the updater's StateChanged and Finished events and starts the update.
' Finished reports pass or fail, then a background loop pings the controller until it answers and
' enables OK. OK starts the caller executable again and closes the form. Most UI helpers re-post
' themselves with BeginInvoke when called off the UI thread, so updater events and the background
' loop can call them directly.
Imports RALBETO.Framework.Core
Imports System.Threading

Public Class MainForm

#Region "Declarations and Properties"

    ''' <summary>
    ''' Assigned only in _InitializeUpdater. It stays Nothing if initialization throws before that
    ''' point, a case _PingControllerAsync checks for.
    ''' </summary>
    Private WithEvents _updater As IUpdateManager
    Private _loggingSvc As ILoggingSvc = Nothing
    Private _controllerFirmwareVersion As String = String.Empty
    Private _callerExecutablePath As String = String.Empty
    Private _controllerIPAddress As String = String.Empty
    Private _majorUpdate As Boolean = False
    ''' <summary>
    ''' Fixed port passed to Connect and shown in the connected message.
    ''' </summary>
    Private Const _HOST_PORT As Integer = 22
    ''' <summary>
    ''' Holds the last BeginInvoke posted by _WriteOutput from another thread. The next off-thread
    ''' call ends it with EndInvoke first, so background messages reach the list one at a time and
    ''' in order.
    ''' </summary>
    Private _result As IAsyncResult
    Private _ping As Net.NetworkInformation.Ping
#End Region


#Region "Events"


    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Skipping this in the designer keeps the service lookup and the controller connection
        ' from running at design time.
        If Not DesignMode Then
            Dim bootstrapper As New AppBootstrapper()
            _loggingSvc = Splat.Locator.Current.GetService(Of ILoggingSvc)()
            _loggingSvc.LogInfo(LanguageI18N.I18N_StartingUpdater)
            _I18NUpdate()
            ' A False result, from missing arguments, an exception or no connection, ends the form
            ' right after the message box.
            If Not _InitializeUpdater(My.Application.CommandLineArgs.ToArray()) Then
                Framework.Core.UI.MessageBox.Show(LanguageI18N.I18N_UpdaterIsNotInitialized)
                _Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Arguments are expected in this order: firmware version, controller IP, username, password,
    ''' package path, caller executable path, major-update flag. With fewer than seven, the first
    ''' missing index throws. The Catch reports it, and the function returns False.
    ''' </summary>
    Private Function _InitializeUpdater(args As String()) As Boolean
        Try
            _loggingSvc.LogDebug(String.Format("RALBETO obroRa Updater Arguments(0): {0}", args(0)))
            _loggingSvc.LogDebug(String.Format("RALBETO obroRa Updater Arguments(1): {0}", args(1)))
            _loggingSvc.LogDebug(String.Format("RALBETO obroRa Updater Arguments(2): {0}", args(2)))
            ' The password argument is logged only as a masked placeholder.
            _loggingSvc.LogDebug(String.Format("RALBETO obroRa Updater Arguments(3): {0}", "********"))
            _loggingSvc.LogDebug(String.Format("RALBETO obroRa Updater Arguments(4): {0}", args(4)))
            _loggingSvc.LogDebug(String.Format("RALBETO obroRa Updater Arguments(5): {0}", args(5)))
            _loggingSvc.LogDebug(String.Format("RALBETO obroRa Updater Arguments(6): {0}", args(6)))

            _controllerFirmwareVersion = args(0)
            _controllerIPAddress = args(1)
            Dim username As String = args(2)
            Dim password As String = args(3)
            Dim packagePath As String = args(4)
            _callerExecutablePath = args(5)
            ' CBool accepts text such as "True" or "False". Any other text throws and falls
            ' through to the Catch.
            _majorUpdate = CBool(args(6))

            IgnoreForeverButton.Visible = Not _majorUpdate    'major update is forced

            ' Example: a caller at C:\App\caller.exe gives the storage folder C:\App\Update.
            Dim storageDir As String = IO.Path.Combine(IO.Path.GetDirectoryName(_callerExecutablePath), "Update")
            _updater = New RALBETO.Updater.UpdateManager(packagePath, _loggingSvc, storageDir)
            _updater.SuppressControllerMessages = True
            _updater.Connect(_controllerIPAddress, _HOST_PORT, username, password)

            ' A failed connection is detected through Connected, not by an exception from Connect.
            If Not _updater.Connected Then
                Framework.Core.UI.MessageBox.Show(LanguageI18N.I18N_UpdaterNotConnected)
                Return False
            End If

            _WriteOutput(String.Format(LanguageI18N.I18N_UpdaterConnectedTo, String.Format("{0}:{1}", _controllerIPAddress, _HOST_PORT)))
            VersionsLabel.Text = String.Format(LanguageI18N.I18N_CurrentVersionNewVersion, _controllerFirmwareVersion, _updater.PackageVersionString)

            Return True
        Catch ex As Exception
            _WriteOutput(String.Format(LanguageI18N.I18N_ErrorInitializingUpdater, ex.Message))
            Return False
        End Try
    End Function

    Private Sub _I18NUpdate()
        If InvokeRequired Then
            BeginInvoke(Sub() _I18NUpdate())
            Return
        End If
        OkButton.Text = LanguageI18N.I18N_OK
        ProceedToUpdateButton.Text = LanguageI18N.I18N_ProceedToUpdate
        IgnoreOnceButton.Text = LanguageI18N.I18N_IgnoreOnce
        IgnoreForeverButton.Text = LanguageI18N.I18N_IgnoreForever
        OutOfDateLabel.Text = LanguageI18N.I18N_ControllerFirmwareOutOfDate
        VersionsLabel.Text = String.Empty
        Text = "obroRa Updater"
    End Sub

    ''' <summary>
    ''' Non-empty messages are logged, listed and handed to DotAppender, and an empty string adds
    ''' nothing. DoEvents lets the list repaint while the UI thread is busy with synchronous work.
    ''' </summary>
    Private Sub _WriteOutput(message As String)
        If InvokeRequired Then
            If _result IsNot Nothing Then EndInvoke(_result)
            _result = BeginInvoke(Sub() _WriteOutput(message))
            Return   'make sure to return
        End If
        If Not String.IsNullOrEmpty(message) Then
            _loggingSvc.LogInfo(message)
            OutputTextBox.Items.Add(String.Format("{0}", message))
            DotAppender.StartWaitDisplay(OutputTextBox, message)
            Application.DoEvents()
        End If
    End Sub

    Private Sub _Close()
        If InvokeRequired Then
            BeginInvoke(Sub() _Close())
            Return   'make sure to return
        End If
        Close()
    End Sub

    Private Sub _UpdateVersionsLabel(msg As String)
        If InvokeRequired Then
            BeginInvoke(Sub() _UpdateVersionsLabel(msg))
            Return
        End If
        VersionsLabel.Text = msg
    End Sub

    ''' <summary>
    ''' Starts the caller executable with no arguments and without the shell, and does not wait for
    ''' it.
    ''' </summary>
    Private Sub _StartCallerProcess()
        Dim callerProcess As New Process
        callerProcess.StartInfo.FileName = _callerExecutablePath
        callerProcess.StartInfo.UseShellExecute = False
        callerProcess.StartInfo.CreateNoWindow = False
        callerProcess.Start()
    End Sub

    ''' <summary>
    ''' Only writes the mode name to the console.
    ''' </summary>
    Private Sub _Status(status As FirmwareUpdateMode)
        Console.WriteLine(String.Format("{0}", status))
    End Sub

    Private Sub _ShowPassFailStatus()
        If InvokeRequired Then
            BeginInvoke(Sub() _ShowPassFailStatus())
            Return
        End If
        ' Only FirmwareUpdateStatus.Pass counts as passed, and every other status is reported as
        ' failed.
        _WriteOutput(String.Format(LanguageI18N.I18N_FirmwareUpdatePassFail, If(_updater.Status = FirmwareUpdateStatus.Pass, LanguageI18N.I18N_Passed, LanguageI18N.I18N_Failed)))
    End Sub

    Private Sub _ButtonsVisible(visible As Boolean)
        If InvokeRequired Then
            BeginInvoke(Sub() _ButtonsVisible(visible))
            Return
        End If

        ProceedToUpdateButton.Visible = visible
        IgnoreOnceButton.Visible = visible
        IgnoreForeverButton.Visible = visible
    End Sub

    ''' <summary>
    ''' Unlike OK, the ignore buttons close the form without restarting the caller executable.
    ''' </summary>
    Private Sub IgnoreOnceButton_Click(sender As Object, e As EventArgs) Handles IgnoreOnceButton.Click
        _Status(FirmwareUpdateMode.IgnoreOnce)
        Close()
    End Sub

    Private Sub IgnoreForeverButton_Click(sender As Object, e As EventArgs) Handles IgnoreForeverButton.Click
        _Status(FirmwareUpdateMode.IgnoreForever)
        Close()
    End Sub

    Private Sub _EnableButtons(enable As Boolean)
        If InvokeRequired Then
            BeginInvoke(Sub() _EnableButtons(enable))
            Return
        End If

        ProceedToUpdateButton.Enabled = enable
        IgnoreOnceButton.Enabled = enable
        IgnoreForeverButton.Enabled = enable
        OkButton.Enabled = enable
    End Sub

    Private Sub _EnableOkButton(enable As Boolean)
        If InvokeRequired Then
            BeginInvoke(Sub() _EnableOkButton(enable))
            Return
        End If

        OkButton.Enabled = enable
    End Sub

    Private Function _GetPing() As Net.NetworkInformation.Ping
        ' Returns _ping when it is set, otherwise a new Ping instance.
        Return If(_ping, New Net.NetworkInformation.Ping())
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        _StartCallerProcess()
        _Close()
    End Sub

    ''' <summary>
    ''' The handlers are attached only after the user confirms, so progress messages appear only
    ''' once an update has been chosen.
    ''' </summary>
    Private Sub ProceedToUpdateButton_Click(sender As Object, e As EventArgs) Handles ProceedToUpdateButton.Click
        Dim message As String = String.Format(LanguageI18N.I18N_AreYouSureToProceed, _controllerFirmwareVersion, _updater.PackageVersionString)
        If Framework.Core.UI.MessageBox.Show(message, MessageBoxButtons.YesNo) = DialogResult.Yes Then
            AddHandler _updater.StateChanged, Sub(s, ev)
                                                  _WriteOutput(ev.Message)
                                              End Sub
            ' Async Sub, so the event returns to the updater while the connection monitor keeps
            ' running.
            AddHandler _updater.Finished, Async Sub(s, ev)
                                              _WriteOutput(ev.Message)
                                              _ShowPassFailStatus()
                                              Await _StartConnectionMonitorAsync()
                                          End Sub
            _Status(FirmwareUpdateMode.Updating)
            _WriteOutput(LanguageI18N.I18N_Updating)
            ' The command text is passed to the updater unchanged.
            _updater.Run("run load default")
            ' OK is disabled along with the other buttons. Only the connection monitor enables it
            ' again.
            _EnableButtons(False)
        End If
    End Sub

#End Region

#Region "Async"


    ''' <summary>
    ''' Runs on a worker thread with no upper bound, looping until a ping succeeds after more than
    ''' five earlier tries. Example: repeatCount is 0 on the first pass and 6 on the seventh, so at
    ''' least seven pings of at least one second each come before OK is enabled.
    ''' </summary>
    Private Async Function _StartConnectionMonitorAsync() As Task
        Await Task.Run(Async Function()
                           Dim repeatCount As Integer = 0
                           _UpdateVersionsLabel(LanguageI18N.I18N_WaitingForControllerStart)
                           _WriteOutput(LanguageI18N.I18N_WaitingForControllerStart)
                           Do
                               ' `And` evaluates both sides, so the ping is awaited on every pass,
                               ' even while repeatCount is still too low to exit.
                               If Await _PingControllerAsync() And repeatCount > 5 Then
                                   _UpdateVersionsLabel("")
                                   ' A failed update has brought no new version: it is not
                                   ' reported as running or completed.
                                   If _updater.Status = FirmwareUpdateStatus.Pass Then
                                       _WriteOutput(LanguageI18N.I18N_RestartingNewVersion)
                                       _WriteOutput(LanguageI18N.I18N_UpdateCompleted)
                                       _WriteOutput("")
                                       _WriteOutput(LanguageI18N.I18N_HappyMolding)
                                   End If
                                   ' The wait display stops and OK is enabled whether the update
                                   ' passed or failed.
                                   DotAppender.StopWaitDisplay()
                                   _EnableOkButton(True)
                                   Exit Do
                               End If
                               repeatCount += 1
                           Loop
                       End Function)
    End Function

    ''' <summary>
    ''' Uses the updater's own Ping when an updater exists, and a network ping otherwise. Any
    ''' exception counts as no reply.
    ''' </summary>
    Private Async Function _PingControllerAsync() As Task(Of Boolean)
        Try
            If _updater IsNot Nothing Then
                Return _updater.Ping(_controllerIPAddress)
            Else
                Dim reply = Await _GetPing().SendPingAsync(_controllerIPAddress)
                Return reply.Status = Net.NetworkInformation.IPStatus.Success
            End If
        Catch
            Return False
        Finally
            ' Finally runs even after Return, so every call blocks its thread for one second. This
            ' delay paces the monitor loop.
            Thread.Sleep(1000)
        End Try
    End Function

#End Region

End Class
