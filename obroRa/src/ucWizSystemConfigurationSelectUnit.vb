' Shows the system-options control, built with True and False, as the unit-selection step of the
' new-recipe wizard. Each time the page gets a parent, the child is added, its language is
' refreshed and it is centred. Cancel rolls this page back through frmMainWizard before the base
' handling.
Imports RALBETO.Framework.Core.UI

Public Class ucWizSystemConfigurationSelectUnit

    Public Overrides Sub Initialize()

        MyBase.Initialize()

    End Sub

    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_TitleSelectUnits
        End Get
    End Property

    Dim userControl As ucSetupSettingsSysOpsObroraOps = Nothing
    Public Sub New()

        InitializeComponent()

        If Not Me.DesignMode Then
            userControl = New ucSetupSettingsSysOpsObroraOps(True, False)
        End If

    End Sub

    Public Overrides Sub PerformAction(e As WizardForm.CompletedEventArgs)

        If e.Action = WizardForm.Action.Cancel Then
            'rollback changes who ever touched this.
            frmMainWizard.RollbackChanges(Me)

        End If

        MyBase.PerformAction(e)

    End Sub

    Private Sub ucWizMainMoldMap_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged

        If Me.Parent Is Nothing Then
            ' the control is being invisible
            Exit Sub
        End If

        If IsNothing(userControl) Then
            Exit Sub
        End If

        With userControl
            Me.Controls.Add(userControl)
            .Visible = True
            userControl.UpdateLanguage()
            Helper.CenterInParent(userControl)

            ' Runs on every showing, so Back stays disabled while this step is current. The cast
            ' assumes the top-level control is a WizardForm.
            DirectCast(TopLevelControl, WizardForm).DisableButtons(WizardForm.ButtonFlags.BackButton)
        End With

    End Sub

End Class
