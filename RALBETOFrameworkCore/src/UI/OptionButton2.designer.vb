Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionButton2
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblControl = New System.Windows.Forms.Label()
        Me.SmallOptionBox1 = New RALBETO.Framework.Core.UI.smallOptionBox()
        Me.SuspendLayout()
        '
        'lblControl
        '
        Me.lblControl.AutoSize = True
        Me.lblControl.Font = New System.Drawing.Font("Source Sans Pro", 18.0!)
        Me.lblControl.Location = New System.Drawing.Point(45, 9)
        Me.lblControl.Name = "lblControl"
        Me.lblControl.Size = New System.Drawing.Size(89, 31)
        Me.lblControl.TabIndex = 87
        Me.lblControl.Text = "Control"
        '
        'SmallOptionBox1
        '
        Me.SmallOptionBox1.BackColor = System.Drawing.Color.Transparent
        Me.SmallOptionBox1.FlatAppearance.BorderSize = 0
        Me.SmallOptionBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SmallOptionBox1.HasOutline = True
        Me.SmallOptionBox1.InEditMode = True
        Me.SmallOptionBox1.IsSelected = True
        Me.SmallOptionBox1.Location = New System.Drawing.Point(8, 9)
        Me.SmallOptionBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.SmallOptionBox1.Name = "SmallOptionBox1"
        Me.SmallOptionBox1.Size = New System.Drawing.Size(32, 32)
        Me.SmallOptionBox1.TabIndex = 88
        Me.SmallOptionBox1.UseVisualStyleBackColor = False
        '
        'OptionButton2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.SmallOptionBox1)
        Me.Controls.Add(Me.lblControl)
        Me.Name = "OptionButton2"
        Me.Size = New System.Drawing.Size(179, 51)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblControl As System.Windows.Forms.Label
    Friend WithEvents SmallOptionBox1 As RALBETO.Framework.Core.UI.smallOptionBox

End Class
End Namespace
