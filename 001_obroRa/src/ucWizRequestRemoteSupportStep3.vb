Imports RALBETO.Framework.Core.UI

''' <summary>
''' Last page of the Wi-Fi path: the network is connected for the remote session, which is ended
''' from the system settings (End remote session).
''' </summary>
Public Class ucWizRequestRemoteSupportStep3
    Inherits WizardForm.WizardStepControl

    Private ReadOnly lblMessage As New Label

    Public Sub New()
        BackColor = UiStyles.PaleBackgroundColor
        Size = New Size(1200, 800)
        lblMessage.AutoSize = True
        lblMessage.Font = New Font("Source Sans Pro", 20)
        Controls.Add(lblMessage)
    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_RemoteSupportRequest
        End Get
    End Property

    Private Sub ucWizRequestRemoteSupportStep3_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then Return
        lblMessage.Text = $"{LanguageI18N.I18N_ConnectionSucceeded}: {Globals.gSelectedWiFiNetwork}"
        Helper.CenterInParent(lblMessage)
    End Sub
End Class
