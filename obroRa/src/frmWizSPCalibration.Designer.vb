Imports RALBETO.Framework.Core.UI

Partial Class frmWizSPCalibration

	Private Sub InitializeComponent()
		Me.SuspendLayout()
		'
		'frmWizSPCalibration
		'
		Me.BackColor = UiStyles.PaleBackgroundColor
		Me.Icon = My.Resources.Resources.eGate
		Me.ClientSize = New System.Drawing.Size(1920, 1092)
		Me.Name = "frmWizSPCalibration"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
