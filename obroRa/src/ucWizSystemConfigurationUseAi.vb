' Shows the same system-options control type as the unit step, here built with True and True, as
' the AI-usage step of the new-recipe wizard. The child is made once in the constructor. It is
' re-added, its language refreshed and it is centred whenever the page gets a parent that is not
' Nothing. On Cancel, frmMainWizard rolls back this page's changes before the base wizard handling
' runs.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSystemConfigurationUseAi

    Public Overrides Sub Initialize()

        MyBase.Initialize()

    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_useAi
        End Get
    End Property

    Dim userControl As ucSetupSettingsSysOpsObroraOps = Nothing
    Public Sub New()

        InitializeComponent()

        If Not Me.DesignMode Then
            userControl = New ucSetupSettingsSysOpsObroraOps(True, True)
        End If

    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
            'rollback changes who ever touched this.
            frmMainWizard.RollbackChanges(Me)

        End If

        MyBase.PerformAction(e)

    End Sub

    Private Sub ucWizSystemConfigurationUseAi_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged

        If IsNothing(Me.Parent) Then
            ' the control is being invisible
            Return
        End If

        If IsNothing(userControl) Then
            Return
        End If

        With userControl
            Me.Controls.Add(userControl)
            userControl.UpdateLanguage()
            .Visible = True
            Helper.CenterInParent(userControl)
        End With

    End Sub

End Class
