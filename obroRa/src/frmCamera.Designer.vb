<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCamera
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Camera1 = New RALBETO.Framework.Core.CameraPopup
        Me.SuspendLayout()
        '
        'Camera1
        '
        Me.Camera1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Camera1.isWizard = False
        Me.Camera1.Location = New System.Drawing.Point(0, 0)
        Me.Camera1.Name = "Camera1"
        Me.Camera1.Result = System.Windows.Forms.DialogResult.None
        Me.Camera1.Size = New System.Drawing.Size(800, 600)
        Me.Camera1.TabIndex = 0
        '
        'frmCamera
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.Camera1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCamera"
        Me.Text = "frmCamera"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Camera1 As RALBETO.Framework.Core.CameraPopup
End Class
