' A wizard step that hosts the IMM interface options control and centers it. isLoaded is set after
' construction and cleared by KillMe or NextStep. While it is false, the next reparenting reruns
' InitializeComponent, refreshes the hosted control's UI and centers it again. Cancel rolls back
' the wizard's changes.
Imports obroRa.WizardForm
Imports RALBETO.Framework.Core.UI

Public Class ucWizMainIMMopt

    Inherits WizardStepControl
    Dim isLoaded As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        isLoaded = True
    End Sub


    Public Overrides ReadOnly Property Title As String
        Get
            Return LanguageI18N.I18N_TitleNewRecipe & " - " & LanguageI18N.I18N_ImmInterfaceSignals
        End Get
    End Property

    Public Sub KillMe()
        isLoaded = False
    End Sub

    Private Sub ucWizMainStrokeClosePosition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not DesignMode Then
            Helper.CenterInParent(UcSetupSettingsImmOpts1)
        End If
    End Sub

    Public Overrides Sub PerformAction(ByVal e As CompletedEventArgs)
        Select Case e.Action
            Case WizardForm.Action.NextStep
                ' NextStep calls the hosted control's KillMe and clears isLoaded, so the page is
                ' rebuilt if it is shown again.
                UcSetupSettingsImmOpts1.KillMe()
                isLoaded = False
            Case WizardForm.Action.Cancel
                frmMainWizard.RollbackChanges(Me)
        End Select
        MyBase.PerformAction(e)
    End Sub

    Private Sub ucWizMainIMMopt_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then
            Return
        End If
        If Not DesignMode Then
            ' isLoaded is not set back to True here, so every later reparenting rebuilds the page
            ' again until it is.
            If isLoaded = False Then
                InitializeComponent()
                UcSetupSettingsImmOpts1.UpdateUI()
                Helper.CenterInParent(UcSetupSettingsImmOpts1)

            End If
        End If
    End Sub
End Class
