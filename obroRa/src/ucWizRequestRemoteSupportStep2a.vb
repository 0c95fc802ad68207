Imports RALBETO.Framework.Core.UI

''' <summary>
''' Path of the remote support request without Wi-Fi: shows whom to call (Step3 shows its message).
''' </summary>
Public Class ucWizRequestRemoteSupportStep2a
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

    ''' <summary>
    ''' Step3 overrides this to show the connected network and reuses this class's label and
    ''' ParentChanged layout.
    ''' </summary>
    Protected Overridable Function Message() As String
        ' The result is four lines joined by newlines: the call request, then three region and
        ' phone pairs.
        Return String.Join(Environment.NewLine, {
            LanguageI18N.I18N_CallJaldenex,
            $"{LanguageI18N.I18N_SupportRegion1} {LanguageI18N.I18N_SupportPhone1}",
            $"{LanguageI18N.I18N_SupportRegion2} {LanguageI18N.I18N_SupportPhone2}",
            $"{LanguageI18N.I18N_SupportRegion3} {LanguageI18N.I18N_SupportPhone3}"})
    End Function

    Private Sub ucWizRequestRemoteSupportStep2a_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then Return
        ' The text is set before centring because the AutoSize label's size depends on its text.
        lblMessage.Text = Message()
        Helper.CenterInParent(lblMessage)
    End Sub
End Class
