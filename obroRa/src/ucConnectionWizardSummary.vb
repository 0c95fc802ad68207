''' <summary>
''' Runs the wizard's final connection step and reports its outcome. Initialize saves the setup,
''' shows the device address, and in the wizard starts a connection on the current ConnectionMgr.
''' Manager events may arrive off the UI thread, so each handler re-posts itself with BeginInvoke
''' before touching controls. ConnectionStarted sets _isConnected, and the setup events set
''' _setupMsg so that a setup message is not overwritten by the success text. ConnectionFinished
''' uses both flags to choose the final status; in the wizard it then starts the timer that decides
''' which buttons are disabled.
''' </summary>
Public Class ucConnectionWizardSummary : Inherits frmConnectionWizard.WizardPanel

    Public Sub New()
        InitializeComponent()
        If Not RALBETO.Framework.Core.UI.Helper.DesignMode Then
            SummaryLabel.Text = I18N_frmWizConnSummary
        End If
        ' Stops itself after one tick. DisableButtons gets Finish or Cancel depending on
        ' IsConnected at the moment of the tick.
        AddHandler _endTimer.Tick, Sub(s, e)
                                       StatusLabel.Text = String.Empty
                                       ConnectionWizardForm.DisableButtons(If(_connectionMgr.IsConnected, WizardForm.ButtonFlags.FinishButton, WizardForm.ButtonFlags.CancelButton))
                                       _endTimer.Stop()
                                   End Sub
    End Sub

    Public Overrides Sub Initialize()
        StatusLabel.Text = ""
        ' Resets both flags so that ConnectionFinished judges only events from this run.
        _setupMsg = False
        _isConnected = False
        If IsInWizard Then
            ConnectionWizardForm.DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.BackButton Or WizardForm.ButtonFlags.CancelButton)
            ConnectionWizardForm.RelabelButton(WizardForm.ButtonFlags.BackButton, I18N_Retry)
        End If

        If IsInWizard Then
            ConnectionWizardForm.SaveConnectionSetup()
        End If

        ' Outside the wizard, the address comes from the live device server. The ?. yields Nothing
        ' when no DeviceServer exists.
        DeviceIPAddressLabel.Text = If(IsInWizard, ConnectionWizardForm.Address, ConnectionMgr.Current.DeviceServer?.GetDeviceAddress())
        If IsInWizard Then Me.Cursor = Cursors.WaitCursor

        ' Assigning the WithEvents field hooks every Handles clause below. It is set before
        ' StartConnection so that no event is missed. Outside the wizard, no connection is started
        ' here.
        _connectionMgr = ConnectionMgr.Current
        If IsInWizard Then _connectionMgr.StartConnection(Nothing, True)
    End Sub

    Private WithEvents _connectionMgr As ConnectionMgr = Nothing

    ''' <summary>
    ''' Setting the WithEvents field to Nothing unhooks its handlers, so the connections after this
    ''' screen has closed no longer reach it (its handlers can no longer marshal to its window).
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        _connectionMgr = Nothing
        MyBase.OnHandleDestroyed(e)
    End Sub
    ''' <summary>
    ''' 3000 ms keeps the final status visible before the label clears and the buttons change.
    ''' </summary>
    Private WithEvents _endTimer As New Timer With {.Interval = 3000}

    Private _isConnected As Boolean
    Public Overrides ReadOnly Property Title As String
        Get
            Return I18N_EstablishingCommunications
        End Get
    End Property

    Private Sub connectionMgr_Connected(sender As Object, e As EventArgs) Handles _connectionMgr.ConnectionStarted
        If InvokeRequired Then
            BeginInvoke(Sub() connectionMgr_Connected(sender, e))
            Return
        End If
        _isConnected = True
    End Sub

    Private Sub connectionMgr_ReadParametersStarted(sender As Object, e As EventArgs) Handles _connectionMgr.ReadParametersStarted
        If InvokeRequired Then
            BeginInvoke(Sub() connectionMgr_ReadParametersStarted(sender, e))
            Return
        End If
        StatusLabel.Text = I18N_readingParameters & " ..."
    End Sub

    Public IsInWizard As Boolean = True

    Private Sub connectionMgr_SetupCreated(sender As Object, e As EventArgs) Handles _connectionMgr.SetupCreated
        If InvokeRequired Then
            BeginInvoke(Sub() connectionMgr_SetupCreated(sender, e))
            Return
        End If
        SetSetupStatusText(I18N_SetupCreated)
    End Sub

    Private Sub connectionMgr_SetupRepaired(sender As Object, e As EventArgs) Handles _connectionMgr.SetupRepaired
        If InvokeRequired Then
            BeginInvoke(Sub() connectionMgr_SetupRepaired(sender, e))
            Return
        End If
        SetSetupStatusText(I18N_SetupRestored)
    End Sub

    Dim _setupMsg As Boolean

    Private Sub SetSetupStatusText(msg As String)
        _setupMsg = True
        StatusLabel.Text = msg
    End Sub

    Private Sub connectionMgr_Finished(sender As Object, e As EventArgs) Handles _connectionMgr.ConnectionFinished
        If InvokeRequired Then
            BeginInvoke(Sub() connectionMgr_Finished(sender, e))
            Return
        End If
        ' Fails if ConnectionStarted never fired, or if it fired but the manager has since dropped
        ' the connection (_isConnected True, IsConnected False).
        If Not _isConnected OrElse Not _connectionMgr.IsConnected Then
            StatusLabel.Text = I18N_ConnectionFailed
        Else
            If Not _setupMsg Then
                StatusLabel.Text = I18N_ConnectionSucceeded
            End If
            ' If the motor check fails, this returns early: the timer is not started, NeedsWizard
            ' stays set, and no Disconnect follows.
            If Not CheckControllerReady.CheckMotors(Nothing, ParentForm) Then
                Cursor = Cursors.Default
                Return
            End If

            ConnectionMgr.Current.NeedsWizard = False
        End If
        If IsInWizard Then
            Cursor = Cursors.Default
            _endTimer.Start()
        End If
        ' Runs on the failure path, after the timer may already have started.
        If Not _connectionMgr.IsConnected Then
            _connectionMgr.Disconnect()
        End If
    End Sub
End Class
