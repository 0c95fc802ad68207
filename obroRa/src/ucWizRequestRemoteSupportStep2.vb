Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports Splat

''' <summary>
''' Wi-Fi path of the remote support request: pick a network, enter its password; Next connects.
''' </summary>
Public Class ucWizRequestRemoteSupportStep2
    Inherits WizardForm.WizardStepControl
    Implements IEnableLogger

    Private ReadOnly lstNetworks As New ListBox
    Private ReadOnly txtPassword As New TextBox
    Private ReadOnly lblMessage As New Label
    ''' <summary>
    ''' _wiFi and _adapter are set in ParentChanged and used by PerformAction. If they are missing
    ''' there, the resulting exception is caught and Next shows the failure message.
    ''' </summary>
    Private _wiFi As IwiFi
    Private _adapter As String

    Public Sub New()
        BackColor = UiStyles.PaleBackgroundColor
        Size = New Size(1200, 800)
        Dim font As New Font("Source Sans Pro", 16)
        lblMessage.SetBounds(20, 20, 1100, 40)
        lblMessage.Font = font
        lstNetworks.SetBounds(20, 80, 700, 400)
        lstNetworks.Font = font
        txtPassword.SetBounds(20, 500, 700, 40)
        txtPassword.Font = font
        txtPassword.UseSystemPasswordChar = True
        Controls.AddRange({lblMessage, lstNetworks, txtPassword})
    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_RemoteSupportRequest
        End Get
    End Property

    ''' <summary>
    ''' As an Async Sub, the handler returns at the first Await. Scan, adapter and network names run
    ''' in order, and the list is cleared only once scan and adapter succeed. Any failure is logged
    ''' and the message label shows the connection failure.
    ''' </summary>
    Private Async Sub ucWizRequestRemoteSupportStep2_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then Return
        Try
            _wiFi = Locator.Current.GetService(Of IwiFi)()
            Await _wiFi.ScanAsync()
            _adapter = Await _wiFi.GetFirstAdapterAsync()
            lstNetworks.Items.Clear()
            For Each networkName In _wiFi.GetAvailableNetworkNames(_adapter)
                lstNetworks.Items.Add(networkName)
            Next
        Catch ex As Exception
            Me.Log.Error($"WiFi error! {ex.Message}")
            lblMessage.Text = LanguageI18N.I18N_ConnectionFailed
        End Try
    End Sub

    Public Overrides Async Sub PerformAction(e As WizardForm.CompletedEventArgs)
        ' Actions other than Next go to the base unchanged.
        If e.Action <> WizardForm.Action.NextStep Then
            MyBase.PerformAction(e)
            Return
        End If
        ' Next with no network selected returns without calling the base.
        If lstNetworks.SelectedItem Is Nothing Then Return
        Dim network = CStr(lstNetworks.SelectedItem)
        ' connected stays False if ConnectAsync throws, so an exception takes the failure branch.
        Dim connected As Boolean
        Try
            connected = Await _wiFi.ConnectAsync(network, _adapter, txtPassword.Text)
        Catch ex As Exception
            Me.Log.Error($"WiFi error! {ex.Message}")
        End Try
        If connected Then
            ' The adapter and network are stored only after a successful connect. Step3 reads
            ' gSelectedWiFiNetwork for its message.
            Globals.gSelectedWiFiAdapter = _adapter
            Globals.gSelectedWiFiNetwork = network
            Me.Log.Info($"WiFi '{network}' connected")
            ' Next is forwarded to the base only after the connection succeeds.
            MyBase.PerformAction(e)
        Else
            lblMessage.Text = LanguageI18N.I18N_ConnectionFailed
        End If
    End Sub
End Class
