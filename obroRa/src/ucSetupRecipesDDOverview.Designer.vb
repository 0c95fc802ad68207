<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupRecipesDDOverview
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
        Me.pnlPlot = New System.Windows.Forms.Panel()
        Me.lblZoneDescription = New System.Windows.Forms.Label()
        Me.flpSequenceSteps = New obroRa.FleauxLayoutPanel()
        Me.flpPID = New System.Windows.Forms.FlowLayoutPanel()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPlot
        '
        Me.pnlPlot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPlot.BackColor = System.Drawing.Color.White
        Me.pnlPlot.ForeColor = System.Drawing.Color.Black
        Me.pnlPlot.Location = New System.Drawing.Point(106, 40)
        Me.pnlPlot.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPlot.Name = "pnlPlot"
        Me.pnlPlot.Size = New System.Drawing.Size(559, 330)
        Me.pnlPlot.TabIndex = 74
        '
        'lblZoneDescription
        '
        Me.lblZoneDescription.AutoSize = True
        Me.lblZoneDescription.BackColor = System.Drawing.Color.White
        Me.tlpMain.SetColumnSpan(Me.lblZoneDescription, 3)
        Me.lblZoneDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblZoneDescription.Font = New System.Drawing.Font("Source Sans Pro", 25.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.lblZoneDescription.Location = New System.Drawing.Point(0, 0)
        Me.lblZoneDescription.Margin = New System.Windows.Forms.Padding(0)
        Me.lblZoneDescription.Name = "lblZoneDescription"
        Me.lblZoneDescription.Size = New System.Drawing.Size(665, 40)
        Me.lblZoneDescription.TabIndex = 1
        Me.lblZoneDescription.Text = "(1) Top Right Op Side"
        Me.lblZoneDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flpSequenceSteps
        '
        Me.flpSequenceSteps.AutoSize = True
        Me.flpSequenceSteps.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpSequenceSteps.BackColor = System.Drawing.Color.White
        Me.flpSequenceSteps.Dock = System.Windows.Forms.DockStyle.Top
        Me.flpSequenceSteps.Location = New System.Drawing.Point(0, 40)
        Me.flpSequenceSteps.Margin = New System.Windows.Forms.Padding(0)
        Me.flpSequenceSteps.MinimumSize = New System.Drawing.Size(100, 330)
        Me.flpSequenceSteps.Name = "flpSequenceSteps"
        Me.flpSequenceSteps.Size = New System.Drawing.Size(100, 330)
        Me.flpSequenceSteps.TabIndex = 73
        '
        'flpPID
        '
        Me.flpPID.AutoSize = True
        Me.flpPID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpPID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpPID.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpPID.Location = New System.Drawing.Point(103, 40)
        Me.flpPID.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.flpPID.Name = "flpPID"
        Me.flpPID.Size = New System.Drawing.Size(1, 330)
        Me.flpPID.TabIndex = 75
        Me.flpPID.Visible = False
        '
        'tlpMain
        '
        Me.tlpMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpMain.AutoSize = True
        Me.tlpMain.BackColor = System.Drawing.Color.White
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.pnlPlot, 2, 1)
        Me.tlpMain.Controls.Add(Me.lblZoneDescription, 0, 0)
        Me.tlpMain.Controls.Add(Me.flpSequenceSteps, 0, 1)
        Me.tlpMain.Controls.Add(Me.flpPID, 1, 1)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(665, 370)
        Me.tlpMain.TabIndex = 75
        '
        'ucSetupRecipesDDOverview
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucSetupRecipesDDOverview"
        Me.Size = New System.Drawing.Size(665, 370)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblZoneDescription As System.Windows.Forms.Label
    Private WithEvents flpSequenceSteps As obroRa.FleauxLayoutPanel
    Private WithEvents pnlPlot As System.Windows.Forms.Panel
    Private WithEvents flpPID As System.Windows.Forms.FlowLayoutPanel
End Class
