<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReconnectPopup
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
        Me.ReconnectPopup1 = New obroRa.ReconnectPopup()
        Me.SuspendLayout()
        '
        'ReconnectPopup1
        '
        Me.ReconnectPopup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReconnectPopup1.Location = New System.Drawing.Point(0, 0)
        Me.ReconnectPopup1.Name = "ReconnectPopup1"
        Me.ReconnectPopup1.Size = New System.Drawing.Size(800, 600)
        Me.ReconnectPopup1.TabIndex = 0
        '
        'frmReconnectPopup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.ReconnectPopup1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmReconnectPopup"
        Me.Text = "frmReconnectPopup"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ReconnectPopup1 As obroRa.ReconnectPopup
End Class
