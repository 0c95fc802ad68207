' Wizard page for a new recipe that hosts the mold editor and centers it on load. Cancelling asks
' frmMainWizard to roll back this page's changes before the base action runs.
Imports RALBETO.Framework.Core.UI

Public Class ucWizMainMoldMap

    Public Overrides Sub Initialize()
        MyBase.Initialize()

    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_MoldEditor
        End Get
    End Property

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
            ' The rollback happens first, so changes are undone before the base handles Cancel.
            frmMainWizard.RollbackChanges(Me)
        End If
        MyBase.PerformAction(e)

    End Sub

    Public Sub New()

        InitializeComponent()
    End Sub


    Private Sub ucWizMainMoldMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Helper.CenterInParent(UcMoldEditor1)

    End Sub
End Class
