Imports RALBETO.Framework.Core.UI

Partial Public Class frmConnectionWizard

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmConnectionWizard
        '
        Me.BackColor = UiStyles.PaleBackgroundColor
        Me.ClientSize = New System.Drawing.Size(1920, 1092)
        Me.Icon = Global.obroRa.My.Resources.Resources.eGate
        Me.Name = "frmConnectionWizard"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
