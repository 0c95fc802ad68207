' Wizard page that hosts UcAISetup1 and keeps the wizard's Next and Skip buttons in step with that
' control's state. When the page gets a parent, it updates the control's language, centers it and
' sets the buttons through EnableButton; when it loses its parent, it calls KillMe. Events from
' the setup control either clear the button flags or recompute them.
Imports RALBETO.Sputnik.Framework.Plotting
Imports RALBETO.Framework.Core.UI
Imports RALBETO.Sputnik.Framework.Plotting.AnalogInput

Public Class ucWizAIConfig

#Region "Public Properties"

#End Region
    Public Overrides ReadOnly Property Title() As String
        Get
            Return LanguageI18N.I18N_rptAiSetup
        End Get
    End Property

    Public Overrides Sub PerformAction(ByVal e As WizardForm.CompletedEventArgs)
        ' On Cancel only, changes are rolled back before the base action runs.
        If e.Action = WizardForm.Action.Cancel Then
            frmMainWizard.RollbackChanges(Me)
        End If


        MyBase.PerformAction(e)
    End Sub

    Private Sub UcAISetup1_CalibrationDone() Handles UcAISetup1.CalibrationDone
        Dim w As WizardForm = Me.TopLevelControl
        ' None names no button, so after calibration the call disables no buttons.
        w.DisableButtons(WizardForm.ButtonFlags.None)
    End Sub

    Private Sub UcAISetup1_ApplyEnable(ByVal enable As Boolean) Handles UcAISetup1.ApplyEnable
        ' Without a parent there is no wizard whose buttons could be set.
        If Me.Parent Is Nothing Then Exit Sub
        If enable Then
            Dim w As WizardForm = Me.TopLevelControl
            w.DisableButtons(WizardForm.ButtonFlags.None)
        Else
            Call EnableButton()
        End If
    End Sub

    Private Sub ucWizAIConfig_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ParentChanged
        If Me.Parent IsNot Nothing Then
            UcAISetup1.UpdateLanguage()
            Helper.CenterInParent(UcAISetup1)
            Call EnableButton()
        Else
            UcAISetup1.KillMe()
        End If


    End Sub

    Private Sub EnableButton()
        If UcAISetup1 Is Nothing Then Exit Sub
        ' And evaluates all three checks. Only Next is disabled when validation returns Nothing,
        ' not all entries are unused and no parameters changed; otherwise Skip is disabled too.
        If UcAISetup1.ValidateValues(True) Is Nothing And Not UcAISetup1.AllnotUsed() And Not UcAISetup1.ParametersChanged() Then
            Dim w As WizardForm = Me.TopLevelControl
            w.DisableButtons(WizardForm.ButtonFlags.NextButton)
        Else
            Dim w As WizardForm = Me.TopLevelControl
            w.DisableButtons(WizardForm.ButtonFlags.NextButton Or WizardForm.ButtonFlags.SkipButton)
        End If
    End Sub

End Class
