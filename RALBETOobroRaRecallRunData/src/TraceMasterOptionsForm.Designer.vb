<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TraceMasterOptionsForm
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
        Me.TraceMasterFileNameControl = New RALBETO.Framework.Core.TraceMasterFileNameControl()
        Me.SuspendLayout()
        '
        'TraceMasterOptionsControl
        '
        Me.TraceMasterFileNameControl._traceMasterFileInfo = Nothing
        Me.TraceMasterFileNameControl.Location = New System.Drawing.Point(46, 45)
        Me.TraceMasterFileNameControl.Name = "TraceMasterOptionsControl"
        Me.TraceMasterFileNameControl.Size = New System.Drawing.Size(1800, 1000)
        Me.TraceMasterFileNameControl.TabIndex = 0
        '
        'TraceMasterOptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1800, 1000)
        Me.Controls.Add(Me.TraceMasterFileNameControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TraceMasterOptionsForm"
        Me.Text = "TraceMasterOptionsForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TraceMasterFileNameControl As RALBETO.Framework.Core.TraceMasterFileNameControl
End Class
