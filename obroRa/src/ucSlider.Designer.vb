<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSlider
    Inherits System.Windows.Forms.UserControl

    'Control overrides dispose to clean up the component list.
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
        Me.picSlider = New System.Windows.Forms.PictureBox()
        CType(Me.picSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picSlider
        '
        Me.picSlider.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picSlider.Image = My.Resources.Resources.SliderLeft2
        Me.picSlider.Location = New System.Drawing.Point(0, 0)
        Me.picSlider.Margin = New System.Windows.Forms.Padding(0)
        Me.picSlider.Name = "picSlider"
        Me.picSlider.Size = New System.Drawing.Size(179, 69)
        Me.picSlider.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSlider.TabIndex = 0
        Me.picSlider.TabStop = False
        '
        'ucSlider
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.picSlider)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucSlider"
        Me.Size = New System.Drawing.Size(179, 69)
        CType(Me.picSlider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents picSlider As System.Windows.Forms.PictureBox
End Class
