' Collects a controller's IPv4 address on a connection wizard page, using four numeric keypad
' fields, and lets the user ping it before moving on. Initialize builds the IPAddress helper from
' the wizard's current Address and the four boxes, then _UpdateUI enables or disables Next
' depending on whether the address validates. Each box edit is range-checked to 0–255 and rechecks
' the address, and each ping result also sets the wizard's buttons. Next writes the address back
' to the wizard; Cancel notifies the connection manager if no connection is open.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Public Class ucConnectionWizardAddress
    Inherits frmConnectionWizard.WizardPanel
    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_SetControllerAddress
        End Get
    End Property

#Region " Construction "
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Not DesignMode Then
            lblInstructions.Text = LanguageI18N.I18N_SetIPAddressOfController
            btnPing.Text = LanguageI18N.I18N_Test
            lblPingResult.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Created in Initialize, so the click and ping handlers rely on Initialize having run first.
    ''' </summary>
    Private _ipAddress As IPAddress
#End Region

#Region " Public Functions "
    Public Overrides Sub Initialize()
        _ipAddress = New IPAddress(ConnectionWizardForm.Address, tboxIPAddress1, tboxIPAddress2, tboxIPAddress3, tboxIPAddress4)
        _UpdateUI()
    End Sub
    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)
        If e.Action = WizardForm.Action.NextStep Then
            ' Only Next copies the entered address to the wizard; other actions leave Address
            ' unchanged.
            ConnectionWizardForm.Address = _ipAddress.ToString
        ElseIf e.Action = WizardForm.Action.Cancel Then
            If Not ConnectionMgr.Current.IsConnected Then
                'if disconnected now, notify the connection manager
                ConnectionMgr.Current.NotifyDisconnected(Me, EventArgs.Empty)
            End If
        End If
        ' The base handler runs after this page has stored or cleaned up its own state.
        MyBase.PerformAction(e)
    End Sub
#End Region


#Region " IP Address Button "

    Private Sub tboxIpAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tboxIPAddress4.Click, tboxIPAddress3.Click, tboxIPAddress2.Click, tboxIPAddress1.Click
        Dim keyPadInput As ucSTDNumericInput = DirectCast(sender, ucSTDNumericInput)
        ' Keeps the previous value so an out-of-range entry can be rolled back.
        Dim tempString As String = CStr(keyPadInput.sValue)
        If (KeyPadForm.ShowKeypad(keyPadInput) = DialogResult.OK) Then
            Dim result As Integer = CInt(keyPadInput.sValue)
            ' If the value is out of range, re-enable KeyPad and don't allow to use
            If ((result < 0) OrElse (result > 255)) Then
                MessageBox.Show(String.Format(LanguageI18N.I18N_ValueMustBeInRange, 0.ToString(), 255.ToString()), MessageBoxButtons.OK)
                keyPadInput.sValue = tempString
                keyPadInput.Focus()
            Else
                ' Editing invalidates any earlier ping result, so it is cleared and Next is
                ' re-evaluated.
                lblPingResult.Text = String.Empty
                _UpdateUI()
            End If
        End If
    End Sub

#End Region

#Region " Ping Button "
    Private Sub btnPing_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPing.Click
        Dim result As Boolean
        If Globals.TheRunMode = Globals.RunMode.LiveController Then
            Dim ping As New System.Net.NetworkInformation.Ping()
            Try
                Dim reply As System.Net.NetworkInformation.PingReply = ping.Send(_ipAddress.ToString)
                result = (reply.Status = System.Net.NetworkInformation.IPStatus.Success)
            Catch
                result = False
            Finally
                ping.Dispose()
            End Try
        Else
            ' Outside live-controller mode no ping is sent and the test always counts as passed.
            result = True
        End If

        lblPingResult.Text = If(result, LanguageI18N.I18N_PingTestSucceeded, LanguageI18N.I18N_PingTestFailed)
        ' Success passes flag value 0 and failure passes flag value 1 to DisableButtons.
        ConnectionWizardForm.DisableButtons(CType(If(result, 0, 1), WizardForm.ButtonFlags))
    End Sub
#End Region

#Region " Helper Functions "

    Private Sub _UpdateUI()
        Try
            ' A failed check and an exception from validateIP both leave Next disabled.
            If _ipAddress.validateIP Then
                ' IP Address is valid, enable the next button
                ConnectionWizardForm.DisableButtons(WizardForm.ButtonFlags.None)
            Else
                ' ip address is invalid, disable the next button
                ConnectionWizardForm.DisableButtons(WizardForm.ButtonFlags.NextButton)
            End If
        Catch ex As Exception
            ' An invalid address was entered; disable the next button
            ConnectionWizardForm.DisableButtons(WizardForm.ButtonFlags.NextButton)
        End Try
    End Sub

#End Region
End Class
