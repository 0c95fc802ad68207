Partial Class frmWizAICalibration
    Inherits WizardForm

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmWizAICalibration
        '
        Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
        Me.Icon = My.Resources.eGate
        Me.ClientSize = New System.Drawing.Size(1920, 1092)
        Me.Name = "frmWizAICalibration"

        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
