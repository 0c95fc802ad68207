<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<Global.System.ComponentModel.ToolboxItem(False)>
Partial Class wizSPCalibrationSummary
    Inherits WizardForm.WizardSPStepControl
    'wizSPCalibrationSummary overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the wizSPCalibrationSummary Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the wizSPCalibrationSummary Designer
    ' It can be modified using the wizSPCalibrationSummary Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblSPmin = New System.Windows.Forms.Label()
        Me.lblSpMax = New System.Windows.Forms.Label()
        Me.lblCountForword = New System.Windows.Forms.Label()
        Me.lblCountBack = New System.Windows.Forms.Label()
        Me.lblCountForwordLabel = New System.Windows.Forms.Label()
        Me.lblCountbackwordLabel = New System.Windows.Forms.Label()
        Me.lblspMinLabel = New System.Windows.Forms.Label()
        Me.TableSummary = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStrokeLabel = New System.Windows.Forms.Label()
        Me.lblForwordLabel = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblspMaxLabel = New System.Windows.Forms.Label()
        Me.lblStroke = New System.Windows.Forms.Label()
        Me.lblStatusLabel = New System.Windows.Forms.Label()
        Me.lblextendedLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableSummary.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSPmin
        '
        Me.lblSPmin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSPmin.AutoSize = True
        Me.lblSPmin.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSPmin.Location = New System.Drawing.Point(4, 106)
        Me.lblSPmin.Name = "lblSPmin"
        Me.lblSPmin.Size = New System.Drawing.Size(91, 34)
        Me.lblSPmin.TabIndex = 0
        Me.lblSPmin.Text = "Sp Min"
        Me.lblSPmin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSpMax
        '
        Me.lblSpMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSpMax.AutoSize = True
        Me.lblSpMax.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpMax.Location = New System.Drawing.Point(193, 106)
        Me.lblSpMax.Name = "lblSpMax"
        Me.lblSpMax.Size = New System.Drawing.Size(95, 34)
        Me.lblSpMax.TabIndex = 1
        Me.lblSpMax.Text = "Sp Max"
        Me.lblSpMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCountForword
        '
        Me.lblCountForword.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCountForword.AutoSize = True
        Me.lblCountForword.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountForword.Location = New System.Drawing.Point(102, 106)
        Me.lblCountForword.Name = "lblCountForword"
        Me.lblCountForword.Size = New System.Drawing.Size(84, 34)
        Me.lblCountForword.TabIndex = 3
        Me.lblCountForword.Text = "Count"
        Me.lblCountForword.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCountBack
        '
        Me.lblCountBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCountBack.AutoSize = True
        Me.lblCountBack.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountBack.Location = New System.Drawing.Point(295, 106)
        Me.lblCountBack.Name = "lblCountextended"
        Me.lblCountBack.Size = New System.Drawing.Size(84, 34)
        Me.lblCountBack.TabIndex = 2
        Me.lblCountBack.Text = "Count"
        Me.lblCountBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCountForwordLabel
        '
        Me.lblCountForwordLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCountForwordLabel.AutoSize = True
        Me.lblCountForwordLabel.Font = New System.Drawing.Font("Source Sans Pro", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountForwordLabel.Location = New System.Drawing.Point(301, 55)
        Me.lblCountForwordLabel.Name = "lblCountForwordLabel"
        Me.lblCountForwordLabel.Size = New System.Drawing.Size(71, 27)
        Me.lblCountForwordLabel.TabIndex = 7
        Me.lblCountForwordLabel.Text = "counts"
        '
        'lblCountbackwordLabel
        '
        Me.lblCountbackwordLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCountbackwordLabel.AutoSize = True
        Me.lblCountbackwordLabel.Font = New System.Drawing.Font("Source Sans Pro", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountbackwordLabel.Location = New System.Drawing.Point(108, 55)
        Me.lblCountbackwordLabel.Name = "lblCountbackwordLabel"
        Me.lblCountbackwordLabel.Size = New System.Drawing.Size(71, 27)
        Me.lblCountbackwordLabel.TabIndex = 6
        Me.lblCountbackwordLabel.Text = "counts"
        '
        'lblspMinLabel
        '
        Me.lblspMinLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblspMinLabel.AutoSize = True
        Me.lblspMinLabel.Font = New System.Drawing.Font("Source Sans Pro", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblspMinLabel.Location = New System.Drawing.Point(26, 55)
        Me.lblspMinLabel.Name = "lblspMinLabel"
        Me.lblspMinLabel.Size = New System.Drawing.Size(46, 27)
        Me.lblspMinLabel.TabIndex = 4
        Me.lblspMinLabel.Text = "mm"
        '
        'TableSummary
        '
        Me.TableSummary.AutoSize = True
        Me.TableSummary.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableSummary.ColumnCount = 6
        Me.TableSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableSummary.Controls.Add(Me.lblCountBack, 3, 2)
        Me.TableSummary.Controls.Add(Me.lblStrokeLabel, 4, 0)
        Me.TableSummary.Controls.Add(Me.lblForwordLabel, 0, 0)
        Me.TableSummary.Controls.Add(Me.lblStatus, 5, 2)
        Me.TableSummary.Controls.Add(Me.lblspMinLabel, 0, 1)
        Me.TableSummary.Controls.Add(Me.lblSPmin, 0, 2)
        Me.TableSummary.Controls.Add(Me.lblspMaxLabel, 2, 1)
        Me.TableSummary.Controls.Add(Me.lblSpMax, 2, 2)
        Me.TableSummary.Controls.Add(Me.lblCountbackwordLabel, 1, 1)
        Me.TableSummary.Controls.Add(Me.lblCountForwordLabel, 3, 1)
        Me.TableSummary.Controls.Add(Me.lblStroke, 4, 2)
        Me.TableSummary.Controls.Add(Me.lblStatusLabel, 5, 0)
        Me.TableSummary.Controls.Add(Me.lblextendedLabel, 2, 0)
        Me.TableSummary.Controls.Add(Me.lblCountForword, 1, 2)
        Me.TableSummary.Controls.Add(Me.Label3, 4, 1)
        Me.TableSummary.Location = New System.Drawing.Point(544, 273)
        Me.TableSummary.Name = "TableSummary"
        Me.TableSummary.RowCount = 3
        Me.TableSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 32.8!))
        Me.TableSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 67.2!))
        Me.TableSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableSummary.Size = New System.Drawing.Size(840, 160)
        Me.TableSummary.TabIndex = 8
        '
        'lblStrokeLabel
        '
        Me.lblStrokeLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblStrokeLabel.AutoSize = True
        Me.lblStrokeLabel.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStrokeLabel.Location = New System.Drawing.Point(386, 9)
        Me.lblStrokeLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStrokeLabel.Name = "lblStrokeLabel"
        Me.lblStrokeLabel.Size = New System.Drawing.Size(87, 34)
        Me.lblStrokeLabel.TabIndex = 8
        Me.lblStrokeLabel.Text = "Stroke"
        '
        'lblForwordLabel
        '
        Me.lblForwordLabel.AutoSize = True
        Me.TableSummary.SetColumnSpan(Me.lblForwordLabel, 2)
        Me.lblForwordLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblForwordLabel.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForwordLabel.Location = New System.Drawing.Point(1, 1)
        Me.lblForwordLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblForwordLabel.Name = "lblForwordLabel"
        Me.lblForwordLabel.Size = New System.Drawing.Size(188, 50)
        Me.lblForwordLabel.TabIndex = 9
        Me.lblForwordLabel.Text = "Forward"
        Me.lblForwordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(477, 87)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(362, 72)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.Text = "status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblspMaxLabel
        '
        Me.lblspMaxLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblspMaxLabel.AutoSize = True
        Me.lblspMaxLabel.Font = New System.Drawing.Font("Source Sans Pro", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblspMaxLabel.Location = New System.Drawing.Point(217, 55)
        Me.lblspMaxLabel.Name = "lblspMaxLabel"
        Me.lblspMaxLabel.Size = New System.Drawing.Size(46, 27)
        Me.lblspMaxLabel.TabIndex = 5
        Me.lblspMaxLabel.Text = "mm"
        '
        'lblStroke
        '
        Me.lblStroke.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblStroke.AutoSize = True
        Me.lblStroke.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStroke.Location = New System.Drawing.Point(386, 106)
        Me.lblStroke.Name = "lblStroke"
        Me.lblStroke.Size = New System.Drawing.Size(87, 34)
        Me.lblStroke.TabIndex = 10
        Me.lblStroke.Text = "Stroke"
        '
        'lblStatusLabel
        '
        Me.lblStatusLabel.AutoSize = True
        Me.lblStatusLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatusLabel.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLabel.Location = New System.Drawing.Point(477, 1)
        Me.lblStatusLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStatusLabel.Name = "lblStatusLabel"
        Me.TableSummary.SetRowSpan(Me.lblStatusLabel, 2)
        Me.lblStatusLabel.Size = New System.Drawing.Size(362, 85)
        Me.lblStatusLabel.TabIndex = 11
        Me.lblStatusLabel.Text = "Status"
        Me.lblStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblextendedLabel
        '
        Me.lblextendedLabel.AutoSize = True
        Me.TableSummary.SetColumnSpan(Me.lblextendedLabel, 2)
        Me.lblextendedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblextendedLabel.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblextendedLabel.Location = New System.Drawing.Point(190, 1)
        Me.lblextendedLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblextendedLabel.Name = "lblextendedLabel"
        Me.lblextendedLabel.Size = New System.Drawing.Size(192, 50)
        Me.lblextendedLabel.TabIndex = 9
        Me.lblextendedLabel.Text = "Extended"
        Me.lblextendedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Source Sans Pro", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(406, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 27)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "mm"
        '
        'ucWizSPCalibrationSummary
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableSummary)
        Me.Name = "ucWizSPCalibrationSummary"
        Me.Size = New System.Drawing.Size(1920, 870)
        Me.TableSummary.ResumeLayout(False)
        Me.TableSummary.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblSPmin As System.Windows.Forms.Label
    Friend WithEvents lblSpMax As System.Windows.Forms.Label
    Friend WithEvents lblCountForword As System.Windows.Forms.Label
    Friend WithEvents lblCountBack As System.Windows.Forms.Label
    Friend WithEvents lblCountForwordLabel As System.Windows.Forms.Label
    Friend WithEvents lblCountbackwordLabel As System.Windows.Forms.Label
    Friend WithEvents lblspMinLabel As System.Windows.Forms.Label
    Friend WithEvents TableSummary As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblStatusLabel As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblStrokeLabel As System.Windows.Forms.Label
    Friend WithEvents lblStroke As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblForwordLabel As System.Windows.Forms.Label
    Friend WithEvents lblspMaxLabel As System.Windows.Forms.Label
    Friend WithEvents lblextendedLabel As System.Windows.Forms.Label
End Class
