' Startup splash window that reads command-line options and language, connects to the controller,
' then decides which form opens next. OnShown calls _Start, which starts the sticky timer and
' StartSearch; ConnectionMgr events or the timeout timer then choose an OperationMode through
' StartMode. Each Start* handler only updates the message while the sticky timer runs, and the
' sticky tick replays the stored mode so its real action happens after a minimum display time.
' Notification text goes through SetNotificationText, which holds new text back while a
' keep-notification delay is pending. Shutdown runs _ExitWorker on a pool thread, which saves
' state and, after a delay, calls _ExitSystem to close the form.
Imports System.Threading.Tasks
Imports RALBETO.Framework.Core
Imports System.Diagnostics
Imports System.Threading
Imports obroRa.Networking
Imports Splat
Imports RALBETO.Updater

Public Class frmSplashScreen
    Implements IEnableLogger

    ''' <summary>
    ''' Wait before a failed connection calls StartSearch again, counted from when StartNoConnection
    ''' schedules the retry.
    ''' </summary>
    Private Const _RESCHEDULE_TIME_DELAY_MS As Integer = 10000 ' milliseconds
    ''' <summary>
    ''' Minimum splash time before a chosen mode is acted on. PostSetupMessage changes the timer
    ''' interval to _setupNoticeTimerDelay, and nothing here sets it back.
    ''' </summary>
    Private Const _stickyTimerDelay As Integer = 5000 'milliseconds
    ''' <summary>
    ''' If ConnectionFinished has not arrived within this time, the connection is dropped and the
    ''' mode becomes NoConnection.
    ''' </summary>
    Private Const _timeoutTimerDelay As Integer = 15000  'milliseconds

    Private WithEvents _stickyTimer As System.Windows.Forms.Timer
    Private WithEvents _timeoutTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Text that arrived while the keep task was still pending. Each new text overwrites the last,
    ''' so only the latest one is shown afterwards.
    ''' </summary>
    Private _pendingNotificationText As String

    ''' <summary>
    ''' Set by PostSetupMessage so that StartConnected does not replace the setup notice with the
    ''' "communications established" text.
    ''' </summary>
    Private _setupMsg As Boolean
    Private _updater As IUpdateManager
    ''' <summary>
    ''' Makes the non-major firmware check run at most once per form instance.
    ''' </summary>
    Private _updaterHasRun As Boolean = False
    ''' <summary>
    ''' Last chosen mode. StartMode() with no argument replays it, from the sticky tick or the
    ''' setup-user button.
    ''' </summary>
    Private _operatingMode As OperationMode = OperationMode.None
    Private WithEvents _connectionMgr As ConnectionMgr
    Private WithEvents _helper As StandardFormHelper = Nothing
    Private WithEvents _checkReady As CheckControllerReady = Nothing
    Private _rescheduleTaskCancellationTokenSource As CancellationTokenSource
    Private _keepNotificationTaskCancellationTokenSource As CancellationTokenSource
    ''' <summary>
    ''' Nothing until SetKeptNotificationText first runs. While this task is not completed,
    ''' SetNotificationText defers text instead of showing it.
    ''' </summary>
    Private _keepNotificationTask As Task
    '
    Public Shared ExitMode As ExitType = ExitType.Shutdown 'allow shutdown from exit button
    ''' <summary>
    ''' Set to True only by the \RFS command-line argument.
    ''' </summary>
    Public Shared RFS As Boolean = False
    Private Const _KEEP_NOTIFICATION_TIME_DELAY As Integer = 5000 'milliseconds
    Private Const _setupNoticeTimerDelay As Integer = 10000 'milliseconds
    Public Enum ExitType
        ''' <summary>
        ''' Shutsdown Controller after closing.(Default)
        ''' </summary>
        Shutdown
        ''' <summary>
        ''' Continues to desktop controller after closing.
        ''' </summary>
        Desktop
    End Enum

    ''' <summary>
    ''' StartMode ignores None, and LoadNextForm throws for it. FirmwareUpdateRequired is set only
    ''' by StartConnected and has no case in StartMode.
    ''' </summary>
    Private Enum OperationMode
        None
        WizardNeeded
        BadRecipe
        NoConnection
        Connected
        FirmwareUpdateRequired
        CallJaldenex
    End Enum

    Public Sub New()

        InitializeComponent()
        '
        ' Help => Catch InitializeComponent issues in designer
        If Not DesignMode Then
            _helper = New StandardFormHelper(Me, False)
            _updater = Locator.Current.GetService(Of IUpdateManager)(Nothing)
            _SetupTimers()
            Dim workArea = Screen.PrimaryScreen.WorkingArea
            ' Centers the form in the primary working area. Math.Max keeps an oversized form at
            ' the edge: a 1200-wide form in a 1024-wide area gives -88, which becomes 0.
            Location = New Point(Math.Max(0, (workArea.Width - Width) \ 2), Math.Max(0, (workArea.Height - Height) \ 2))
            BackColor = UI.UiStyles.DarkBackgroundColor
            Icon = My.Resources.eGate
            '
            Dim SavingSettings As Boolean = False
            ' Spaces are stripped first so the length check below counts only real entries.
            If My.Settings.sSelectedMotors.Contains(" ") Then
                My.Settings.sSelectedMotors = Join(Split(My.Settings.sSelectedMotors, " "), "")
                SavingSettings = True
            End If
            ' The setting is forced to exactly 64 characters. Longer values are cut, and shorter
            ' ones are padded with "1": a 60-character value gets "1111" appended.
            If My.Settings.sSelectedMotors.Length <> 64 Then
                If My.Settings.sSelectedMotors.Length > 64 Then
                    My.Settings.sSelectedMotors = My.Settings.sSelectedMotors.Substring(0, 64)
                Else
                    My.Settings.sSelectedMotors &= StrDup(64 - My.Settings.sSelectedMotors.Length, "1")
                End If
                SavingSettings = True
            End If

            ' Settings are saved only when one of the two corrections above changed them.
            If SavingSettings Then
                My.Settings.Save()
            End If

        End If

    End Sub

#Region "Singleton"
    Private Sub _LanguageChanged()
        ' LanguageChanged can be raised off the UI thread, so the call re-enters through
        ' BeginInvoke before the labels are touched.
        If (InvokeRequired) Then
            BeginInvoke(
                  Sub()
                      _LanguageChanged()
                  End Sub)
            Return
        End If

        lblPropertyOf.Text = I18N_PropertyOfRALBETO
        lblRestricted.Text = I18N_Restricted
        lblThirdParty.Text = I18N_ForLimitedUsed
        btnExitToWin.Text = I18N_ExitToWin
        btnSetupUser.Text = I18N_SetupUserTitle
        ' Outside live-controller mode, the exit button only exits the program and exit-to-Windows
        ' is hidden.
        If TheRunMode <> RunMode.LiveController Then
            btnExit.Text = I18N_Exit
            btnExitToWin.Visible = False
        Else
            btnExit.Text = I18N_Shutdown
        End If
    End Sub
#End Region

    Private Sub _SetupTimers()
        _stickyTimer = New System.Windows.Forms.Timer()
        _timeoutTimer = New System.Windows.Forms.Timer()

        _stickyTimer.Interval = _stickyTimerDelay
        _timeoutTimer.Interval = _timeoutTimerDelay
    End Sub

#Region " Activation "
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        If Not DesignMode Then
            ' Set default language
            Language.ActiveLanguage = CType(My.Settings.Language, LangIndex)
            ' Arguments are parsed before any connection starts, because TheRunMode is read later
            ' by _LanguageChanged and the updater checks.
            LoadCommandLine()
            ' If the group separator equals the decimal separator, a message is shown and
            ' Application.Exit is called.
            CheckForOsIncompatibilities()
            ' Subscribing first and then calling once fills the labels now and keeps them current
            ' on later language changes.
            AddHandler Language.LanguageChanged, AddressOf _LanguageChanged
            _LanguageChanged()
            Dim initText As String
            If My.Settings.ConnectionSelectionMode = ConnectionSelectionMode.AskEveryTime Then
                '
                ' Connection wizard runs by default (overrides _FullInit())
                '
                initText = I18N_PreparingConnectionWizard
            Else
                initText = I18N_ConnectingToController
            End If
            SetNotificationText(initText)
        End If
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)
        MyBase.OnClosed(e)
        _CheckUpdateStop()
    End Sub
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' Any visibility change, showing or hiding, also stops a running readiness check.
        _CheckUpdateStop()
    End Sub

    Private Sub _CheckUpdateStop()
        If _checkReady IsNot Nothing Then
            _checkReady.StopCheckReady()
        End If
    End Sub
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' The connection starts only after the form is shown, so the splash is on screen while
        ' connecting.
        If Not DesignMode Then _Start()
    End Sub
    Private Sub _Start()
        ' From _FullInit()
        HardwareAlarmManager.Create()
        '
        '
        _setupMsg = False
        ' The sticky timer starts before StartSearch. A mode chosen right away, such as
        ' WizardNeeded from a failed StartConnection, then only sets its message and waits for the
        ' tick.
        _stickyTimer.Start()
        StartSearch()
    End Sub
    '
    '
    '
    Private Sub CheckForOsIncompatibilities()
        Dim strIncompatibleReason As String = Nothing
        If Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator =
            Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then
            strIncompatibleReason = I18N_msgDecimalSameGroup
        End If
        If strIncompatibleReason IsNot Nothing Then
            UI.MessageBox.Show(strIncompatibleReason)
            Application.Exit()
        End If
    End Sub

    Private Sub LoadCommandLine()
        For Each argument In My.Application.CommandLineArgs
            ' Matching is case-insensitive through ToUpper and expects a backslash prefix.
            ' Unrecognized arguments are ignored.
            Select Case argument.ToUpper
                Case "\SIM", "\SIM2"
                    'to remove \SIM2 must change in C++ code
                    TheRunMode = RunMode.NewSimulator
                    Me.Log.Debug("Starting obroRa in simulator mode")
                Case "\COMP" 'Not likely to be used in the future, just in case
                    AutoSave = AutoSaveMode.PromptUser
                Case "\CDI"
                    PowerPMacDeviceServer.AllowSevereFailure = False
                Case "\RFS" 'Not likely to be used in the future; when new recipes are submitted
                    'There is back compatibility for older versions. There will come a time when
                    'it will not be possible to convert an old recipe to a new one (too many parameters/changes).
                    'Typically there is only one active version for any controller version
                    '
                    'Either use the command line argument or see the AppSettings.json file in the RALBETO.Framework
                    'namespace. If enabled => the initial recipe files will be intially loaded.
                    'Otherwise, the recipes are disabled.
                    RFS = True
                    RALBETO.Framework.Core.UI.UserFunction.UseNewRecipeManager = True
                Case "\T"
                    UseThermal = True
            End Select
        Next
    End Sub

    Private Sub _stickyTimer_Tick(sender As Object, e As EventArgs) Handles _stickyTimer.Tick
        ' The timer fires once: it stops, then replays the stored mode. If no mode is set yet
        ' (None), nothing happens, and the connection events decide later.
        _stickyTimer.Stop()
        StartMode()
    End Sub
#End Region

#Region " ConnectionMgr "
    Private Sub StartSearch()
        ' The kept text stays at least _KEEP_NOTIFICATION_TIME_DELAY before later texts replace
        ' it, so quick status changes do not flash past.
        SetKeptNotificationText(I18N_ConnectingToController)
        _timeoutTimer.Start()
        _connectionMgr = ConnectionMgr.Current
        lblNotification.ForeColor = Color.White
        ' If the connection cannot start at all, the wizard mode is chosen at once. Its action is
        ' still deferred while the sticky timer runs.
        If Not _connectionMgr.StartConnection(Nothing, False) Then
            StartMode(OperationMode.WizardNeeded)
        End If
    End Sub
    Private Sub _timeoutTimer_Tick(sender As Object, e As EventArgs) Handles _timeoutTimer.Tick
        _timeoutTimer.Stop()
        ' Setting the WithEvents field to Nothing detaches its handlers, so a late
        ' ConnectionFinished from this attempt is not handled.
        If _connectionMgr IsNot Nothing Then
            _connectionMgr.Disconnect()
            _connectionMgr = Nothing
        End If
        StartMode(OperationMode.NoConnection)
    End Sub
    Private Sub _connectionMgr_ReadParametersStarted(sender As Object, e As EventArgs) Handles _connectionMgr.ReadParametersStarted
        ' Connection events may come from a worker thread, so each handler re-enters on the UI
        ' thread before touching controls.
        If InvokeRequired Then
            BeginInvoke(
                Sub()
                    _connectionMgr_ReadParametersStarted(sender, e)
                End Sub)
            Return
        End If
        SetNotificationText(I18N_readingParameters)
        lblNotification.ForeColor = Color.White
    End Sub
    Private Sub _connectionMgr_SetupCreated(sender As Object, e As EventArgs) Handles _connectionMgr.SetupCreated
        If InvokeRequired Then
            BeginInvoke(
                Sub()
                    _connectionMgr_SetupCreated(sender, e)
                End Sub)
            Return
        End If
        PostSetupMessage(I18N_SetupCreated)
    End Sub
    Private Sub _connectionMgr_SetupRepaired(sender As Object, e As EventArgs) Handles _connectionMgr.SetupRepaired
        If InvokeRequired Then
            BeginInvoke(
                Sub()
                    _connectionMgr_SetupRepaired(sender, e)
                End Sub)
            Return
        End If
        PostSetupMessage(I18N_SetupRestored)
    End Sub
    Private Sub PostSetupMessage(msg As String)
        _setupMsg = True
        SetNotificationText(msg)
        lblNotification.ForeColor = Color.White
        ' The sticky timer is restarted with the longer setup delay so the notice stays readable.
        ' Whatever mode arrives in the meantime waits for this tick.
        _stickyTimer.Interval = _setupNoticeTimerDelay
        _stickyTimer.Start()
    End Sub
    Private Sub _connectionMgr_Finished(sender As Object, e As EventArgs) Handles _connectionMgr.ConnectionFinished
        If InvokeRequired Then
            BeginInvoke(
                Sub()
                    _connectionMgr_Finished(sender, e)
                End Sub)
            Return
        End If
        '
        '
        '
        _timeoutTimer.Stop()
        If _connectionMgr Is Nothing Then
            StartMode(OperationMode.NoConnection)
            Return
        End If
        ' Checks run in priority order. A severe failure (its connection is not raised as
        ' connected) goes to CallJaldenex, and both recipe conditions go to BadRecipe, where
        ' StartBadRecipe picks the message. Anything else counts as NoConnection.
        If _connectionMgr.IsConnected OrElse _connectionMgr.SevereFailure Then
            ' With both IsConnected and SevereFailure true, the result is CallJaldenex, not
            ' Connected.
            StartMode(If(_connectionMgr.SevereFailure, OperationMode.CallJaldenex, OperationMode.Connected))
        ElseIf _connectionMgr.NeedsWizard Then
            StartMode(OperationMode.WizardNeeded)
        ElseIf _connectionMgr.RecipeIsDifferent Then
            StartMode(OperationMode.BadRecipe)
        ElseIf _connectionMgr.RecipeIsIncompatible Then
            StartMode(OperationMode.BadRecipe)
        Else
            StartMode(OperationMode.NoConnection)
        End If
        '
        '
        '
        _connectionMgr = Nothing
    End Sub
#End Region

#Region " Modes "
    Private Sub StartMode(mode As OperationMode)
        ' The mode is stored before acting, so the sticky tick can replay it if the action is
        ' deferred.
        _operatingMode = mode
        StartMode()
    End Sub
    Private Sub StartMode()
        Select Case _operatingMode
            Case OperationMode.BadRecipe
                StartBadRecipe()
            Case OperationMode.Connected
                StartConnected()
            Case OperationMode.NoConnection
                StartNoConnection()
            Case OperationMode.WizardNeeded
                StartWizardNeeded(True)
            Case OperationMode.None
            ' CallJaldenex goes straight to LoadNextForm without waiting for the sticky timer.
            Case OperationMode.CallJaldenex
                LoadNextForm()
        End Select
    End Sub
    Private Sub StartBadRecipe()
        Dim msg As String
        '
        '
        '
        If ConnectionMgr.Current.RecipeIsDifferent Then
            msg = I18N_RecipeIsDifferent
        Else
            msg = I18N_ReconcileRecipe
        End If
        SetNotificationText(msg)
        lblNotification.ForeColor = Color.Red
        '
        '
        '
        If Not _stickyTimer.Enabled Then
            DotAppender.StopWaitDisplay()
            ' A valid setup-user password opens the main menu through LoadNextForm. Otherwise the
            ' exit and setup buttons are shown.
            If GetSetupUserPassword() Then
                LoadNextForm()
            Else
                ShowButtons()
            End If
        End If
    End Sub

    Private Function _ShowUpdaterForm() As Boolean
        ' A major firmware update returns True on every call, bypassing the firmware lock and
        ' _updaterHasRun. This check is skipped in the simulator.
        If TheRunMode <> RunMode.NewSimulator AndAlso ConnectionMgr.Current.MajorFirmwareUpdate(_updater.PackageVersion) Then
            _updaterHasRun = True
            Return True
        End If

        ' If the Firmware is locked (meaning we should not modify the machine's code)
        If TheRunMode = RunMode.NewSimulator OrElse Globals.Controller.FirmwareLocked.IoValue Then
            Return False
        End If

        ' If the updater form has already been run, then we don't need to do anything
        If _updaterHasRun Then
            Return False
        End If

        ' Set the updater has run flag to true
        _updaterHasRun = True

        ' Only the first call reaches this check. Later calls return False at _updaterHasRun.
        Return ConnectionMgr.Current.FirmwareNeedsUpdate(_updater.PackageVersion)
    End Function

    Private Sub StartConnected()
        If Not _stickyTimer.Enabled Then
            ' The mode switches to FirmwareUpdateRequired, but the readiness check still runs.
            ' When it finishes, LoadNextForm hides the splash and starts the updater instead of
            ' opening the login.
            If _ShowUpdaterForm() Then
                _operatingMode = OperationMode.FirmwareUpdateRequired
            End If

            ' The CheckControllerReady control is created and added to Controls only once. Later
            ' retries reuse it.
            If _checkReady Is Nothing Then
                _checkReady = New CheckControllerReady
                Me.Controls.Add(_checkReady)
            End If
            _checkReady.StartCheckReady()
        Else
            ' During the sticky period only the text changes. The check starts when the tick
            ' replays Connected.
            If Not _setupMsg Then
                SetNotificationText(I18N_CommunicationsEstablished)
            End If
        End If
    End Sub


    Private Sub _checkReady_Notify(sender As Object, e As CheckControllerReady.NotifyEventArgs) Handles _checkReady.Notify
        SetNotificationText(e.Message)
    End Sub

    Private Sub _checkReady_Finished(sender As Object, e As EventArgs) Handles _checkReady.Finished
        ' CheckMotors receives StartSearch as a callback along with this form. When it returns
        ' False, the next form is not loaded here.
        If Not CheckControllerReady.CheckMotors(Sub() StartSearch(), Me) Then
            Return
        End If
        LoadNextForm()
    End Sub

    Private Sub StartNoConnection()
        SetNotificationText(I18N_ConnectionFailed)
        lblNotification.ForeColor = Color.Red
        '
        '
        '
        If Not _stickyTimer.Enabled Then
            ' Once the sticky time has passed, the buttons appear and an automatic retry is
            ' scheduled.
            ShowButtons()
            '
            '
            '
            _StartRescheduleTask()
        End If
    End Sub

    Private Sub _StartRescheduleTask()
        ' Each call replaces the source, so _CancelRescheduleTask cancels only the most recent
        ' retry.
        _rescheduleTaskCancellationTokenSource = New CancellationTokenSource()

        ' NotOnCanceled skips the retry after a cancel. Otherwise, after the delay, StartSearch is
        ' marshalled to the UI thread, since the continuation runs on a pool thread.
        Task.Delay(_RESCHEDULE_TIME_DELAY_MS, _rescheduleTaskCancellationTokenSource.Token).ContinueWith(
            Sub()
                BeginInvoke(Sub() StartSearch())
            End Sub,
            TaskContinuationOptions.NotOnCanceled)
    End Sub

    Private Sub _CancelRescheduleTask()
        If _rescheduleTaskCancellationTokenSource IsNot Nothing Then
            _rescheduleTaskCancellationTokenSource.Cancel()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the password was accepted and the next form loaded.
    ''' btnSetupUser_Click relies on this result.
    ''' </summary>
    Private Function StartWizardNeeded(updateNotification As Boolean) As Boolean
        If updateNotification Then
            SetNotificationText(I18N_PreparingConnectionWizard)
            lblNotification.ForeColor = Color.Red
        End If
        '
        '
        '
        If Not _stickyTimer.Enabled Then
            DotAppender.StopWaitDisplay()
            If GetSetupUserPassword() Then
                LoadNextForm()
                Return True
            Else
                ShowButtons()
            End If
        End If
        Return False
    End Function
    Private Function GetSetupUserPassword() As Boolean
        ' Checks the setup-user password from tboxPassword, passing lblRestricted along to the
        ' shared validator.
        Return Globals.ValidateUserPassword(CoreEnum.UserTypeEnum.utSetupUser, lblRestricted, tboxPassword)
    End Function
    Private Sub ShowButtons()
        flpButtons.Visible = True
    End Sub

    Private Sub LoadNextForm()
        If InvokeRequired Then
            BeginInvoke(
                Sub()
                    LoadNextForm()
                End Sub)
            Return
        End If
        ' All pending timers, retries and the connection reference are stopped first, so nothing
        ' calls StartMode again after the next form opens.
        _stickyTimer.Stop()
        DotAppender.StopWaitDisplay()
        _CancelRescheduleTask()
        _timeoutTimer.Stop()
        _connectionMgr = Nothing
        Dim frm As Form = Nothing
        '
        '
        '
        Select Case _operatingMode
            Case OperationMode.BadRecipe
                frm = New frmMainMenu
            Case OperationMode.WizardNeeded, OperationMode.NoConnection
                ' Both modes open the default frmConnectionWizard instance rather than a new one.
                frm = frmConnectionWizard
            Case OperationMode.Connected
                ' HomeMotor may show a modal calibration dialog before the login form opens.
                HomeMotor()
                frm = New frmLogin()
            Case OperationMode.FirmwareUpdateRequired
                ' No form is set in this case. The updater callback in _StartUpdaterProcess shows
                ' the next form.
                Me.Hide()
                _StartUpdaterProcess()
            Case OperationMode.CallJaldenex
                frm = New frmCallJaldenex
                DirectCast(frm, frmCallJaldenex).Reason = I18N_ControllerFailedToInitialize
            Case OperationMode.None
                Throw New InvalidOperationException
            Case Else
                Throw New NotImplementedException($"Unknown OperationMode {_operatingMode}")
        End Select
        ' For FirmwareUpdateRequired, frm stays Nothing and nothing is shown here.
        If frm IsNot Nothing Then _helper.ShowSubForm(frm)
    End Sub
    Private Sub HomeMotor()
        ' Calibration runs only while the controller reports waiting_to_home, and all nozzles are
        ' selected first.
        If _pmac.SystemInitialized = PMAC_Commands.SystemInitialization.waiting_to_home Then
            Controller.SelectAllNozzles(True)
            Dim clbrtnfrm As New frmWizMotorCalibration
            clbrtnfrm.ShowDialog(Me)
        End If
    End Sub
    Private Sub _StartUpdaterProcess()
        Dim updaterHelpers As New UpdaterHelpers
        ' The callback runs for each output line of the updater. The last argument tells the
        ' helper whether a major firmware update applies.
        updaterHelpers.StartUpdaterProcess(Me, Sub(updaterSender As Object, updaterData As DataReceivedEventArgs,
                                                   updaterResult As FirmwareUpdateMode)

                                                   ' Empty output lines are skipped. Other lines are
                                                   ' parsed by name into FirmwareUpdateMode, and
                                                   ' Enum.Parse throws on text that names no member.
                                                   If String.IsNullOrEmpty(updaterData.Data) Then
                                                       Return
                                                   Else
                                                       updaterResult = CType([Enum].Parse(GetType(FirmwareUpdateMode), updaterData.Data), FirmwareUpdateMode)
                                                   End If
                                                   Dim frm As Form = Nothing
                                                   '
                                                   '
                                                   '
                                                   Select Case updaterResult
                                                       Case FirmwareUpdateMode.None
                                                           frm = New frmLogin
                                                       Case FirmwareUpdateMode.Updating
                                                           'Close Splash Screen and returns FirmwareUpdateRequired
                                                           updaterHelpers.ApplicationExit()
                                                           Return
                                                       Case FirmwareUpdateMode.IgnoreOnce
                                                           frm = New frmLogin
                                                       Case FirmwareUpdateMode.IgnoreForever
                                                           ' IgnoreForever sets the controller's firmware lock
                                                           ' as a pending value before opening the login.
                                                           Controller.FirmwareLocked.PendingIoValue = True
                                                           frm = New frmLogin
                                                   End Select
                                                   If frm IsNot Nothing Then _helper.ShowSubForm(frm)

                                               End Sub, ConnectionMgr.Current.MajorFirmwareUpdate(_updater.PackageVersion))
    End Sub
    Private Sub btnSetupUser_Click(sender As Object, e As EventArgs) Handles btnSetupUser.Click
        ' In NoConnection, the pending retry and any connection are dropped before the password
        ' check. A rejected password returns to NoConnection, which shows the failure again and
        ' schedules a new retry.
        If _operatingMode = OperationMode.NoConnection Then
            _CancelRescheduleTask()
            If _connectionMgr IsNot Nothing Then
                _connectionMgr.Disconnect()
                '
                '
                _connectionMgr = Nothing
            End If
            If Not StartWizardNeeded(False) Then
                StartMode(OperationMode.NoConnection)
            End If
        Else
            ' In other modes the current mode is replayed, which asks for the password again where
            ' that mode uses one.
            StartMode()
        End If
    End Sub
    '
    Private Sub _helper_SubFormClosed(sender As Object, e As StandardFormHelper.SubFormClosedEventArgs) Handles _helper.SubFormClosed
        ' Only the connection wizard closing with OK leads to the main menu. Any other sub-form
        ' closing, or any other result, calls Shutdown.
        If e.SubFormType = GetType(frmConnectionWizard) And e.DialogResult = DialogResult.OK Then
            Dim frm As New frmMainMenu
            _helper.ShowSubForm(frm)
        Else
            ' user attempted to close without connecting
            ' do we still want them to perform password entry from
            ' here 
            Shutdown()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Shuts down the program
    ''' </summary>
    Private Sub _ExitWorker()
        Dim sw As New Stopwatch
        sw.Start()
        ' Hardware data is saved before the controller threads are aborted below.
        SaveHardware() ' saves Controller's battery back data
        ' before exiting
        '
        System.Threading.Thread.Sleep(2000)
        If _pmac IsNot Nothing Then
            _pmac.AbortThreads()
            If TraceManager IsNot Nothing Then
                TraceManager.StopWorker()
                TraceManager = Nothing
            End If
            _pmac.EndDataGathering()

        End If
        ' The active recipe is saved after data gathering ends and before the controller
        ' connection is closed.
        SaveActiveRecipe()
        If ConnectionMgr.Current IsNot Nothing Then ConnectionMgr.Current.Disconnect()

        ' We've started a shutdown process.  Enqueue it to run 20 seconds from now
        ' waiting for all other shutdown operations to catch up before killing the main program
        Dim delay As Integer = 20000 - CInt(sw.ElapsedMilliseconds)

        ' The remaining delay makes the total about 20 seconds from the start: 3500 ms already
        ' spent gives a 16500 ms wait, and anything past 20 s waits 0.
        Task.Delay(If(delay > 0, delay, 0)).ContinueWith(
            Sub()
                _ExitSystem()
            End Sub)

    End Sub
    Private Sub _ExitSystem()
        Try
            ' OS-level actions run only on a live controller with no debugger attached. Otherwise
            ' the form just closes.
            If Not (Debugger.IsAttached Or TheRunMode <> RunMode.LiveController) Then
                If ExitMode = ExitType.Desktop Then
                    Dim m_settings As ISettingsSvc = Locator.Current.GetService(Of ISettingsSvc)(Nothing)
                    If m_settings IsNot Nothing Then
                        ' The batch file name comes from the ExitToWinBatch setting and is
                        ' resolved against the startup path. It runs only if that file exists.
                        Dim batFile As String = m_settings("ExitToWinBatch").ToString()
                        If Not String.IsNullOrWhiteSpace(batFile) Then
                            Dim fileName As String = IO.Path.Combine(Application.StartupPath, batFile)

                            If IO.File.Exists(fileName) Then
                                DebugItNow($"Exit running process {fileName}")
                                Process.Start(fileName)
                            End If
                        End If
                    End If
                Else
                    DebugItNow($"====== Shutting down system ===== ")
                    ' Schedules a Windows shutdown 30 seconds out, leaving time for the form to
                    ' close.
                    Process.Start("shutdown", "/s /t 30") 'first argument is the command second is the argument
                End If
            End If
            '
            '
            '
            DebugItNow($"====== Application exit ===== ")
            DotAppender.StopWaitDisplay()
            ' This runs on a pool thread, so Close is marshalled to the UI thread.
            BeginInvoke(Sub() Close())
        Catch ex As Exception
            ' On an error a log line is written and the form is still closed.
            DebugItNow($"====== Application exit error {ex.Message} ===== ")
            BeginInvoke(Sub() Close())
        End Try
    End Sub
    Private Sub SetKeptNotificationText(text As String)
        SetNotificationText(text)
        ' After showing the text, a new keep window starts, during which later texts are deferred.
        _StartKeepNotificationTask()
    End Sub
    Private Sub SetNotificationText(text As String)
        ' Text is deferred only while the keep task has not completed. Only the last deferred text
        ' is kept and shown afterwards.
        If _keepNotificationTask IsNot Nothing AndAlso Not _keepNotificationTask.IsCompleted Then
            _pendingNotificationText = text
        Else
            ' DotAppender shows the text in lblNotification as a waiting display.
            DotAppender.StartWaitDisplay(lblNotification, text)
        End If
    End Sub
    Private Sub _SetKeepNotification()
        If InvokeRequired Then
            BeginInvoke(
                Sub()
                    _SetKeepNotification()
                End Sub)
            Return
        End If
        ' Shows deferred text only if some arrived during the window, then clears it so it is not
        ' shown twice.
        If _pendingNotificationText IsNot Nothing Then
            DotAppender.StartWaitDisplay(lblNotification, _pendingNotificationText)
            _pendingNotificationText = Nothing
        End If
    End Sub


    Private Sub _StartKeepNotificationTask()
        ' Each call makes a new source and task, and _keepNotificationTask then tracks only the
        ' newest delay.
        _keepNotificationTaskCancellationTokenSource = New CancellationTokenSource()
        _keepNotificationTask =
            Task.Delay(_KEEP_NOTIFICATION_TIME_DELAY, _keepNotificationTaskCancellationTokenSource.Token).ContinueWith(
                Sub()
                    _SetKeepNotification()
                End Sub,
                TaskContinuationOptions.NotOnCanceled)
    End Sub

    Private Sub _CancelKeepNotificationTask()
        If _keepNotificationTaskCancellationTokenSource IsNot Nothing Then
            _keepNotificationTaskCancellationTokenSource.Cancel()
        End If
    End Sub
    Private Sub btnExitToWin_Click(sender As Object, e As EventArgs) Handles btnExitToWin.Click
        ' The helper asks for confirmation. Only an accepted prompt starts Shutdown.
        If _helper.ExitToWindows(True) Then
            Shutdown()
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        If _helper.PromptOnExit() Then
            Shutdown()
        End If
    End Sub
    Public Sub Shutdown()
        ' The splash is shown again in case it was hidden, such as before the updater.
        Me.Show()
        _CancelRescheduleTask()
        '

        flpButtons.Visible = False
        lblNotification.ForeColor = Color.White

        SetNotificationText(I18N_ShuttingDown)
        ' The exit work sleeps and saves for seconds, so it runs on a pool thread to keep the UI
        ' responsive.
        Task.Run(Sub() _ExitWorker())
    End Sub
End Class
