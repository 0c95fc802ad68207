' A wizard form whose steps come from CalibrationHelper's JB calibration sequence, starting at its
' first step; localization does nothing.
Imports RALBETO.Framework.Core.UI
Imports System.Windows.Forms


Public Class frmWizJBCalibration
	Inherits WizardForm

    Protected Overrides Function GetWizardSteps() As WizardForm.WizardStep
        Return CalibrationHelper.CreateJBCalibrationSteps().FirstStep
    End Function

	Protected Overrides Sub LocalizeControls()
	End Sub
End Class
