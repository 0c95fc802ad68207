<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Class wizSPCalRetract
    Inherits WizardForm.WizardSPStepControl

    'Component overrides dispose to clean up the component list.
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
        Me.lblMessage = New System.Windows.Forms.Label()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        Dim picImage As System.Windows.Forms.PictureBox
        tlpMain = New System.Windows.Forms.TableLayoutPanel
        picImage = New System.Windows.Forms.PictureBox
        tlpMain.SuspendLayout()
        CType(picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 1
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Controls.Add(Me.lblMessage, 0, 0)
        tlpMain.Controls.Add(picImage, 0, 1)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 2
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Size = New System.Drawing.Size(1500, 700)
        tlpMain.TabIndex = 1
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Source Sans Pro", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(550, 0)
        Me.lblMessage.MinimumSize = New System.Drawing.Size(0, 400)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(400, 400)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Move screw to retract"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picImage
        '
        picImage.Anchor = System.Windows.Forms.AnchorStyles.Top
        picImage.Image = My.Resources.Resources.SpRetracted
        picImage.Location = New System.Drawing.Point(400, 403)
        picImage.Name = "picImage"
        picImage.Size = New System.Drawing.Size(700, 294)
        picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        picImage.TabIndex = 1
        picImage.TabStop = False
        '
        'wizSPCalRetract
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(tlpMain)
        Me.Name = "wizSPCalRetract"
        Me.Size = New System.Drawing.Size(1500, 700)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        CType(picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblMessage As System.Windows.Forms.Label

End Class
