' A wizard form that runs the screw calibration steps for one screw and exposes the resulting
' maximum screw position.
Imports RALBETO.Framework.Core.UI
Imports System.Windows.Forms
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core.Constants
Imports RALBETO.Framework.Core.Extensions
Imports RALBETO.Framework.Core.Networking

Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Threading

Public Class frmWizSPCalibration
    Inherits WizardForm
	
	Private _steps As ScrewCalibrationWizardSteps

	Public ReadOnly Property MaxPosition As Single
		Get
			' Valid only after the constructor has created _steps.
			Return _steps.MaxScrewPosition
		End Get
	End Property

    Public Sub New(SPID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' SPID is 1-based and the steps object takes a 0-based index, so SPID 1 becomes 0.
        _steps = New ScrewCalibrationWizardSteps(SPID - 1)
    End Sub

	Protected Overrides Function GetWizardSteps() As WizardForm.WizardStep
		Return _steps.Run.FirstStep
	End Function

	Protected Overrides Sub LocalizeControls()
	End Sub
End Class
