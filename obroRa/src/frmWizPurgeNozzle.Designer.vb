Partial Class frmWizPurgeNozzle
    Inherits obroRa.WizardForm

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmWizPurgeNozzle
        '
        Me.BackColor = RALBETO.Framework.Core.UI.UiStyles.PaleBackgroundColor
        Me.Icon = My.Resources.Resources.eGate
        Me.ClientSize = New System.Drawing.Size(1920, 1092)
        Me.Name = "frmWizPurgeNozzle"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
