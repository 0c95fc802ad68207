Partial Class frmCalibrationSummary
    Inherits obroRa.WizardForm

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmCalibrationSummary
        '
        Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
        Me.ClientSize = New System.Drawing.Size(1920, 1092)
        Me.Icon = My.Resources.Resources.eGate
        Me.Name = "frmCalibrationSummary"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
