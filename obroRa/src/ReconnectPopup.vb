' Shows a reconnecting popup while the controller connection is down, and closes it once a
' connection succeeds. On load, a one-second timer animates a "reconnecting" label, ConnectionMgr
' starts a connection, and the popup listens for ConnectionFinished. Each failed attempt arms a
' ten-second one-shot retry timer that starts the next attempt, so attempts chain until one
' connects. After thirty seconds, a cable hint and the exit buttons appear. The popup raises
' Closed on success and drops its ConnectionMgr subscription when it closes or is removed from its
' parent.
Imports Splat

Public Class ReconnectPopup 
    Implements Splat.IEnableLogger

    Private _reconnecting As String
    ''' <summary>
    ''' Counts the dots after the label text, cycling through 0 to 3.
    ''' </summary>
    Private _tickCount As Integer = 0
    Private WithEvents _tickTimer As New Timer
    Private WithEvents _longTimer As New Timer
    Private WithEvents _retryTimer As New Timer


    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Skipped in the designer, so it starts no timers and no connection attempts.
        If Me.DesignMode Then
            Return
        End If

        _reconnecting = LanguageI18N.I18N_ReconnectToNetwork
        lblPleaseCheckCables.Text = LanguageI18N.I18N_CheckCommunicationCables


        lblReconnecting.Text = _reconnecting
        ' Only in LiveController mode does the exit button read Shutdown and the exit-to-Windows
        ' button stay visible.
        If TheRunMode <> RunMode.LiveController Then
            btnExit.Text = LanguageI18N.I18N_Exit
            btnExitToWindows.Visible = False
        Else
            btnExit.Text = LanguageI18N.I18N_Shutdown
            btnExitToWindows.Text = LanguageI18N.I18N_ExitToWin
        End If
        lblPleaseCheckCables.Visible = False
        flpButtons.Visible = False

        _tickTimer.Interval = 1000
        _tickTimer.Start()

        _retryTimer.Interval = 10000
        _longTimer.Interval = 30000
        _longTimer.Start()

        ' The handler is attached before StartConnection, so a result raised during that call is
        ' still received.
        AddHandler ConnectionMgr.Current.ConnectionFinished, AddressOf OnConnectionFinished
        ConnectionMgr.Current.StartConnection(Nothing, False)

    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)

        ' A null parent means the popup was removed, so it unsubscribes to stop the manager
        ' calling into it. Otherwise it fills its parent.
        If Me.Parent Is Nothing Then
            RemoveHandler ConnectionMgr.Current.ConnectionFinished, AddressOf OnConnectionFinished
        Else
            Me.Size = Me.Parent.Size
        End If
    End Sub
    
    Private Sub _tickTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _tickTimer.Tick
        

        ' Ticks show one, two and three dots, then the fourth tick shows the plain text, so the
        ' cycle repeats every four seconds.
        If _tickCount = 3 Then
            _tickCount = 0
            lblReconnecting.Text = _reconnecting
        Else
            _tickCount += 1
            lblReconnecting.Text = _reconnecting + " " + StrDup(_tickCount, "."c)
        End If
    End Sub

    Private Sub _retryTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _retryTimer.Tick
        ' The timer is stopped first so each failure yields exactly one new attempt.
        _retryTimer.Stop()
        ConnectionMgr.Current.StartConnection(Nothing, False)


    End Sub

    Private Sub _longTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _longTimer.Tick
        ' Runs once, thirty seconds after load.
        _longTimer.Stop()
        lblPleaseCheckCables.Visible = True
        flpButtons.Visible = True
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Dim helper As New StandardFormHelper(Me.ParentForm, False)
        helper.PromptOnExit()
    End Sub

    Private Sub btnExitToWindws_Click(sender As Object, e As EventArgs) Handles btnExitToWindows.Click
        Dim helper As New StandardFormHelper(Me.ParentForm, False)
        helper.ExitToWindows(True)

    End Sub

    Private Sub OnConnectionFinished(sender As Object, e As EventArgs)

        ' ConnectionFinished may arrive off the UI thread, so it is re-posted to the UI thread
        ' before touching controls or timers.
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(Sub() OnConnectionFinished(sender, e)))
        Else
            If ConnectionMgr.Current.IsConnected Then
                Me.Log.Info("Connection re-established after taking picture")
                ' Done: later connections (the lost-connection screen's) no longer reach the closed popup.
                RemoveHandler ConnectionMgr.Current.ConnectionFinished, AddressOf OnConnectionFinished
                RaiseEvent Closed(Me, EventArgs.Empty)
            Else
                ' A failed attempt schedules the next one ten seconds later.
                _retryTimer.Start()
            End If
        End If

    End Sub


    Public Event Closed(sender As Object, e As EventArgs)

End Class
