<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Camera
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.btnSnapLeft = New System.Windows.Forms.Panel()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSnapRight = New System.Windows.Forms.Panel()
        Me.pboxImage = New System.Windows.Forms.PictureBox()
        Me.tlpMain.SuspendLayout()
        CType(Me.pboxImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSnapLeft
        '
        Me.btnSnapLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSnapLeft.Location = New System.Drawing.Point(0, 0)
        Me.btnSnapLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSnapLeft.Name = "btnSnapLeft"
        Me.btnSnapLeft.Size = New System.Drawing.Size(100, 800)
        Me.btnSnapLeft.TabIndex = 0
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.BackColor = System.Drawing.SystemColors.Control
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.Controls.Add(Me.btnSnapRight, 2, 0)
        Me.tlpMain.Controls.Add(Me.btnSnapLeft, 0, 0)
        Me.tlpMain.Controls.Add(Me.pboxImage, 1, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(800, 800)
        Me.tlpMain.TabIndex = 1
        '
        'btnSnapRight
        '
        Me.btnSnapRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSnapRight.Location = New System.Drawing.Point(700, 0)
        Me.btnSnapRight.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSnapRight.Name = "btnSnapRight"
        Me.btnSnapRight.Size = New System.Drawing.Size(100, 800)
        Me.btnSnapRight.TabIndex = 1
        '
        'pboxImage
        '
        Me.pboxImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pboxImage.Location = New System.Drawing.Point(150, 50)
        Me.pboxImage.Margin = New System.Windows.Forms.Padding(50)
        Me.pboxImage.Name = "pboxImage"
        Me.pboxImage.Size = New System.Drawing.Size(500, 700)
        Me.pboxImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pboxImage.TabIndex = 2
        Me.pboxImage.TabStop = False
        '
        'Camera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "Camera"
        Me.Size = New System.Drawing.Size(800, 800)
        Me.tlpMain.ResumeLayout(False)
        CType(Me.pboxImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnSnapLeft As System.Windows.Forms.Panel
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents btnSnapRight As System.Windows.Forms.Panel
    Private WithEvents pboxImage As System.Windows.Forms.PictureBox
End Class
