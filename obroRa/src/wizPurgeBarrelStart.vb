''' <summary>
''' Wizard step that starts a barrel purge. It shows the start message and disables Back once it is
''' hosted. On completion it either discards or commits pending values, depending on the chosen
''' action.
''' </summary>
Public Class wizPurgeBarrelStart
    Inherits WizardForm.WizardStepControl

    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_PurgeIMMBarrel
        End Get
    End Property

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        If Me.Parent Is Nothing Then Exit Sub
        DirectCast(TopLevelControl, WizardForm).DisableButtons( _
            WizardForm.ButtonFlags.BackButton)
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If Not DesignMode Then
            BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
            lblMessage.Text = LanguageI18N.I18N_msgPurgeBarrelStart
        End If
    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)
        ' Cancel resets all pending user values, and NextStep writes 20 to HmiChanged and commits;
        ' any other action leaves pending values as they are before the base handler runs.
        If e.Action = WizardForm.Action.Cancel Then
            ' Reset pending values back to original value
            CommittableVarBase.ResetPendingUserValues()            
        ElseIf e.Action = WizardForm.Action.NextStep Then            
            Controller.HmiChanged.PendingIoValue = 20
            CommittableVarBase.Commit()
        End If
        MyBase.PerformAction(e)
    End Sub

End Class
