' Builds a preload wizard that opens on the homeWarning message step. It goes on to the wait step
' only when the controller is not waiting to home; otherwise the warning is the only step.
Imports RALBETO.Framework.Core.UI

Public Class frmWizPreLoad
    Inherits WizardForm

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Shared Property value As Single = 0

    Protected Overrides Function GetWizardSteps() As WizardStep

        Dim homeWarning As New WizardStep(Of ucWizPreLoadMessageBox)
        Dim waitWait As New WizardStep(Of obroRa.ucWizPreLoadWait)


        If Globals._Pmac.SystemState <> PMAC_Commands.ActiveState.waiting_to_home Then
            homeWarning.NextStep = waitWait
        End If

        Return homeWarning


    End Function
    Protected Overrides Sub LocalizeControls()

    End Sub
End Class
