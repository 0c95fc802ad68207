Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Threading
Imports RALBETO.Framework.Platform
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Framework.Types
Imports System.Drawing
Imports System.Windows.Forms


Public Class ucWizRequestRemoteSupportStep1

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_RemoteSupportRequest
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If DesignMode Then Return
        ' Replaces the designer placeholder text, except in design mode.
        MessageLabel.Text = LanguageI18N.I18N_RemoteRequestMessage


    End Sub

    ''' <summary>
    ''' Cancel rolls nothing back here, unlike the mold picture steps.
    ''' </summary>
    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)
        'we cannot revert anything here since we have already moved to the next step
        MyBase.PerformAction(e)
    End Sub

    Private Sub ucWizRequestRemoteSupportStep1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Matches the parent size once, on load. Later parent resizes are not followed, and Parent
        ' must already be set.
        Size = Parent.Size
    End Sub
End Class
