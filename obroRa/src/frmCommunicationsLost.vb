Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.CoreEnum
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Updater

''' <summary>
''' Full-screen notice shown on a lost link or a recipe change; it closes with OK once the
''' controller is reconnected and ready, or once the recipe has been reloaded.
''' </summary>
Public Class frmCommunicationsLost
    Implements Splat.IEnableLogger

    Public Enum CommLostCase
        Disconnect
        RecipeChanged
    End Enum
    Public Why As CommLostCase = CommLostCase.Disconnect
    ''' <summary>
    ''' Both delays are in milliseconds: 10 s between attempts and 15 s for each attempt.
    ''' </summary>
    Private Const _rescheduleTimerDelay As Integer = 10000
    Private Const _timeoutTimerDelay As Integer = 15000
    Private WithEvents _rescheduleTimer As New Timer                 ' This timer is used to reschedule the next connection
    Private WithEvents _timeoutTimer As New Timer                    ' This timer is used to time the current attempt
    Private WithEvents _connectionMgr As ConnectionMgr = Nothing     ' The connection manager
    Private WithEvents _checkReady As CheckControllerReady = Nothing ' If not nothing, object that is checking if the controller is ready after communications are successful.

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' if/when there is design to this form, comment out below line.
        If Me.DesignMode Then Exit Sub
        _rescheduleTimer.Interval = _rescheduleTimerDelay
        _timeoutTimer.Interval = _timeoutTimerDelay
        Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.DarkBackgroundColor

        ' Set Icon
        Me.Icon = My.Resources.eGate

    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' if/when there is design to this form, comment out below line.
        If Me.DesignMode Then Exit Sub
        Globals.JaldenexLogin = False                              'set to false to prevent command duplication
        lblNotification.Text = LanguageI18N.I18N_ConnectingToController
        btnExitToWin.Text = LanguageI18N.I18N_ExitToWin
        ' Only Maintenance mode shows Exit to Windows, and there the Exit button reads Shutdown.
        If TheRunMode <> RunMode.LiveController Then
            btnExit.Text = LanguageI18N.I18N_Exit
            btnExitToWin.Visible = False
        Else
            btnExit.Text = LanguageI18N.I18N_Shutdown
        End If
        ' A technician skips the password prompt in the click handler, so the button offers log
        ' out instead.
        If gActiveUserGroup = UserTypeEnum.Technician Then
            btnSetupUser.Text = LanguageI18N.I18N_LogOut
        Else
            btnSetupUser.Text = LanguageI18N.I18N_SetupUserTitle
        End If

        ucSummary.IsInWizard = False
        ucSummary.Initialize()

        ' Initialize the ConnectionMgr
        _connectionMgr = ConnectionMgr.Current

        ' On a disconnect, wait for the reschedule timer before searching;
        ' on a recipe change, reload the recipe immediately.
        If Why = CommLostCase.Disconnect Then
            lblCheckCables.Text = LanguageI18N.I18N_CheckCommunicationCables
            lblCommLost.Text = LanguageI18N.I18N_CommunicationsFailed
            ' The first attempt starts only after one full reschedule delay.
            _rescheduleTimer.Start()
        Else
            lblCheckCables.Visible = False
            lblCommLost.Text = LanguageI18N.I18N_LoadRecipeFromController
            SetNotificationText(LanguageI18N.I18N_readingParameters, ForeColor)
            ' No timeout runs for a recipe reload; only ConnectionFinished ends this case.
            _connectionMgr.StartReloadRecipe()
        End If
    End Sub

    ''' <summary>Prepare and start the search</summary>
    Private Sub StartSearch()
        SetNotificationText(LanguageI18N.I18N_ConnectingToController, ForeColor)
        _timeoutTimer.Start()

        ' Initialize the ConnectionMgr
        _connectionMgr = ConnectionMgr.Current

        ' Be ready for Connection done event
        _connectionMgr.StartConnection(Nothing, False)

    End Sub

    ''' <summary>Start the reschedule process again</summary>
    Private Sub _rescheduleTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _rescheduleTimer.Tick
        ' Stop the reschedule
        _rescheduleTimer.Stop()

        ' Start search
        StartSearch()
    End Sub

    ''' <summary>
    ''' The interval is restored because a motor check may have lengthened it for the reboot wait.
    ''' </summary>
    Private Sub _timeoutTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _timeoutTimer.Tick
        _timeoutTimer.Stop()

        ' Be ready for next connection attempt
        _timeoutTimer.Interval = _timeoutTimerDelay

        ' Disconnect from the ConnectionMgr (it will cancel the current attempt)
        _connectionMgr.Disconnect()

        ' State no connection
        StartNoConnection()
    End Sub

    ''' <summary>
    ''' Stop then Start restarts the countdown, so reading parameters gets a fresh full timeout.
    ''' </summary>
    Private Sub _connectionMgr_ReadParametersStarted(ByVal sender As Object, ByVal e As EventArgs) Handles _connectionMgr.ReadParametersStarted
        ' Events may arrive off the UI thread; the handler re-enters on it because timers and
        ' labels belong to the form.
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub() _connectionMgr_ReadParametersStarted(sender, e))
            Exit Sub
        End If

        ' Stop the current Timeout and start another
        _timeoutTimer.Stop()
        _timeoutTimer.Start()

        ' On success
        Me.SetNotificationText(LanguageI18N.I18N_readingParameters, ForeColor)
    End Sub

    ''' <summary>
    ''' Three outcomes: a failed attempt reschedules, a reconnect checks readiness, and a recipe
    ''' reload closes the form.
    ''' </summary>
    Private Sub _connectionMgr_ConnectionFinished(ByVal sender As Object, ByVal e As EventArgs) Handles _connectionMgr.ConnectionFinished
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub() _connectionMgr_ConnectionFinished(sender, e))
            Exit Sub
        End If

        ' Stop the timeout
        _timeoutTimer.Stop()

        ' Is this a connection?
        If Not _connectionMgr.IsConnected Then
            ' State not connected
            StartNoConnection()
        ElseIf Why = CommLostCase.Disconnect Then
            ' Check if the controller is ready
            If _checkReady Is Nothing Then
                ' The readiness checker is created once and reused on later reconnections.
                _checkReady = New CheckControllerReady
                Me.Controls.Add(_checkReady)
            End If
            _checkReady.StartCheckReady()
        Else
            ' If we are here, we are in the recipe changed case and the recipe is reloaded, just exit.
            _CleanUpAndExit()
        End If
    End Sub

    Private Sub _checkReady_Notify(ByVal sender As Object, ByVal e As CheckControllerReady.NotifyEventArgs) Handles _checkReady.Notify
        SetNotificationText(e.Message, ForeColor)
    End Sub

    Private Sub _checkReady_Finished(ByVal sender As Object, ByVal e As EventArgs) Handles _checkReady.Finished
        ' When CheckMotors returns False the form stays open; the callback restarts the search
        ' with the timeout interval taken from CheckMotorsRebootSleepSec.
        If Not CheckControllerReady.CheckMotors(
            Sub()
                ' Check that the controller is reboot at least one time
                _timeoutTimer.Interval = My.Settings.CheckMotorsRebootSleepSec * 1000
                StartSearch()
                ' stop the waiting dots on the wait message
                DotAppender.StopWaitDisplay()
            End Sub, Me) Then
            Exit Sub
        End If

        'Delete alarm MOTOR? after recovery from communications fail state
        HardwareAlarmManager.Current.RemoveAllAlarm()
        ' Exit
        _CleanUpAndExit()
    End Sub

    ''' <summary>
    ''' Setting the WithEvents fields to Nothing unhooks their handlers, so late events no longer
    ''' reach this form.
    ''' </summary>
    Private Sub _CleanUpAndExit()
        ' stop the waiting dots on the wait message
        DotAppender.StopWaitDisplay()
        ' Release connection mgr
        _connectionMgr = Nothing

        ' Release check read if necessary
        If _checkReady IsNot Nothing Then
            Me.Controls.Remove(_checkReady)
            _checkReady = Nothing
        End If
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Public Sub Shutdown()
        _CleanUpAndExit()
    End Sub
    ''' <summary>
    ''' A close by Exit leaves no retry behind: the timers stop and the manager's events are unhooked.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        _rescheduleTimer.Stop()
        _timeoutTimer.Stop()
        _connectionMgr = Nothing
        MyBase.OnFormClosed(e)
    End Sub
    ''' <summary>
    ''' Each failed attempt waits one full reschedule delay before the next one.
    ''' </summary>
    Private Sub StartNoConnection()
        ' Show no connection
        SetNotificationText(LanguageI18N.I18N_ConnectionFailed, Color.Red)

        ' Start the reschedule
        _rescheduleTimer.Start()
    End Sub

    ''' <summary>
    ''' An OK from the connection wizard is passed on as this form's result.
    ''' </summary>
    Private Sub btnSetupUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetupUser.Click
        If gActiveUserGroup <> UserTypeEnum.Technician Then
            Dim nui = New ucSTDNumericInput
            nui.Visible = False
            nui.iUnits = StdUnitsEnum.NONE
            If Not ValidateUserPassword(UserTypeEnum.Technician, btnSetupUser, nui) Then Exit Sub
        End If
        Dim f As New frmConnectionWizard
        Dim diaRes = f.ShowDialog()
        f.Dispose()
        If diaRes = Windows.Forms.DialogResult.OK Then
            _rescheduleTimer.Stop()
            _timeoutTimer.Stop()
            _CleanUpAndExit()
        End If
    End Sub

#Region "Threading methods"

    ''' <summary>
    ''' All status text goes through DotAppender, which must be stopped before leaving the form.
    ''' </summary>
    Private Sub SetNotificationText(ByVal text As String, ByVal color As Color)
        lblNotification.ForeColor = color
        DotAppender.StartWaitDisplay(lblNotification, text)
    End Sub

#End Region

    ''' <summary>
    ''' The dots are stopped before the exit prompt takes over.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        DotAppender.StopWaitDisplay()
        Dim helper = New StandardFormHelper(Me, False)
        helper.PromptOnExit()
    End Sub
    Private Sub btnExitToWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExitToWin.Click
        DotAppender.StopWaitDisplay()
        Dim helper = New StandardFormHelper(Me, False)
        helper.ExitToWindows(True)
    End Sub

End Class
