Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KeyPadForm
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
        Me.UcKeyPad1 = New RALBETO.Framework.Core.KeyPad()
        Me.SuspendLayout()
        '
        'UcKeyPad1
        '
        Me.UcKeyPad1.BackColor = System.Drawing.Color.Transparent
        Me.UcKeyPad1.Display = ""
        Me.UcKeyPad1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcKeyPad1.Location = New System.Drawing.Point(0, 0)
        Me.UcKeyPad1.Name = "UcKeyPad1"
        Me.UcKeyPad1.Prompt = "Label1"
        Me.UcKeyPad1.Size = New System.Drawing.Size(400, 600)
        Me.UcKeyPad1.TabIndex = 0
        '
        'KeyPadForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(400, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.UcKeyPad1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "KeyPadForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcKeyPad1 As RALBETO.Framework.Core.KeyPad
End Class
