' Builds the calibration summary wizard: a gate summary step first, then one summary step for each
' screw whose analog input is installed, with SPID 1 for screw 0 and SPID 2 for screw 1.
Imports RALBETO.Framework.Core.UI

Public Class frmCalibrationSummary

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Function GetWizardSteps() As WizardStep
        Dim m As New WizardStep(Of ucWizardhGateCalibrationSummary)

        Dim firstStep As WizardStep = Nothing
        ' add wizard steps for each enabled analog input
        If Imm._ScrewData(0).AnalogInputInstalled.UserValue Then
            firstStep = New WizardStep(Of wizSPCalibrationSummary) With {.SPID = 1}
            m.NextStep = firstStep
        End If

        If Imm._ScrewData(1).AnalogInputInstalled.UserValue Then
            Dim s = New WizardStep(Of wizSPCalibrationSummary) With {.SPID = 2}
            ' If only the second screw has an input, its step follows the gate step directly.
            If firstStep IsNot Nothing Then
                firstStep.NextStep = s
            Else
                m.NextStep = s
            End If
        End If
        Return m
    End Function

    Protected Overrides Sub LocalizeControls()

    End Sub
End Class
