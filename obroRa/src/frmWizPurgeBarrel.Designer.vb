Partial Class frmWizPurgeBarrel
    Inherits obroRa.WizardForm

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmWizPurgeBarrel
        '
        Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
        Me.Icon = My.Resources.Resources.eGate
        Me.ClientSize = New System.Drawing.Size(1920, 1092)
        Me.Name = "frmWizPurgeBarrel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
