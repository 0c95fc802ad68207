Imports RALBETO.Framework.Core.UI

Partial Class frmWizJBCalibration

	Private Sub InitializeComponent()
		Me.SuspendLayout()
		'
		'frmWizJBCalibration
		'
		Me.BackColor = UiStyles.PaleBackgroundColor
		Me.ClientSize = New System.Drawing.Size(1920, 1092)
		Me.Icon = My.Resources.Resources.eGate
		Me.Name = "frmWizJBCalibration"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
