<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizAICalibration
    Inherits WizardForm.WizardStepControl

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
        Me.components = New System.ComponentModel.Container()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.tlpSamples = New System.Windows.Forms.TableLayoutPanel()
        Me.tmrAi = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Source Sans Pro", 20.25!)
        Me.lblMessage.Location = New System.Drawing.Point(16, 17)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(419, 34)
        Me.lblMessage.TabIndex = 11
        Me.lblMessage.Text = "Wait while 5 samples are averaged..."
        '
        'tlpSamples
        '
        Me.tlpSamples.ColumnCount = 5
        Me.tlpSamples.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpSamples.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpSamples.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpSamples.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpSamples.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpSamples.Font = New System.Drawing.Font("Source Sans Pro", 20.25!)
        Me.tlpSamples.Location = New System.Drawing.Point(308, 75)
        Me.tlpSamples.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpSamples.Name = "tlpSamples"
        Me.tlpSamples.RowCount = 1
        Me.tlpSamples.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpSamples.Size = New System.Drawing.Size(1160, 641)
        Me.tlpSamples.TabIndex = 12
        '
        'tmrAi
        '
        Me.tmrAi.Interval = 800
        '
        'ucWizAICalibration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.tlpSamples)
        Me.Name = "ucWizAICalibration"
        Me.Size = New System.Drawing.Size(1647, 842)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblMessage As System.Windows.Forms.Label
    Private WithEvents tlpSamples As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tmrAi As System.Windows.Forms.Timer
End Class
