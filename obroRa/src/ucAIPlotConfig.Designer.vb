<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAIPlotConfig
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
        Me.gbScale = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.sngPressureMax = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngAiPlottingTimeScaleRange = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngPressureMin = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.TimeScaleLabel = New System.Windows.Forms.Label()
        Me.lblAIScale = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ChkOffset = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkInj = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkDisplayDetailedXaxis = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkDisplayDetailedYaxes = New RALBETO.Framework.Core.UI.CheckBox()
        Me.gbScale.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbScale
        '
        Me.gbScale.AutoSize = True
        Me.gbScale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.gbScale, 3)
        Me.gbScale.Controls.Add(Me.TableLayoutPanel2)
        Me.gbScale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbScale.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbScale.Location = New System.Drawing.Point(249, 314)
        Me.gbScale.Margin = New System.Windows.Forms.Padding(4, 40, 4, 4)
        Me.gbScale.Name = "gbScale"
        Me.gbScale.Padding = New System.Windows.Forms.Padding(4)
        Me.gbScale.Size = New System.Drawing.Size(752, 218)
        Me.gbScale.TabIndex = 78
        Me.gbScale.TabStop = False
        Me.gbScale.Text = "Scale..."
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.sngPressureMax, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.sngAiPlottingTimeScaleRange, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.sngPressureMin, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TimeScaleLabel, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblAIScale, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(4, 38)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(744, 176)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'sngPressureMax
        '
        Me.sngPressureMax.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngPressureMax.BackColor = System.Drawing.Color.White
        Me.sngPressureMax.DecimalPlaces = 2
        Me.sngPressureMax.IsSelected = False
        Me.sngPressureMax.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Pressure
        Me.sngPressureMax.Location = New System.Drawing.Point(500, 4)
        Me.sngPressureMax.Margin = New System.Windows.Forms.Padding(4)
        Me.sngPressureMax.Name = "sngPressureMax"
        Me.sngPressureMax.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPressureMax.Prompt = Nothing
        Me.sngPressureMax.setPressureUnits = Nothing
        Me.sngPressureMax.Size = New System.Drawing.Size(240, 80)
        Me.sngPressureMax.sValue = "120.45"
        Me.sngPressureMax.TabIndex = 74
        '
        'sngAiPlottingTimeScaleRange
        '
        Me.sngAiPlottingTimeScaleRange.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngAiPlottingTimeScaleRange.BackColor = System.Drawing.Color.White
        Me.sngAiPlottingTimeScaleRange.DecimalPlaces = 1
        Me.sngAiPlottingTimeScaleRange.IsSelected = False
        Me.sngAiPlottingTimeScaleRange.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.MinSecTime
        Me.sngAiPlottingTimeScaleRange.Location = New System.Drawing.Point(252, 92)
        Me.sngAiPlottingTimeScaleRange.Margin = New System.Windows.Forms.Padding(4)
        Me.sngAiPlottingTimeScaleRange.Name = "sngAiPlottingTimeScaleRange"
        Me.sngAiPlottingTimeScaleRange.Padding = New System.Windows.Forms.Padding(1)
        Me.sngAiPlottingTimeScaleRange.Prompt = Nothing
        Me.sngAiPlottingTimeScaleRange.setPressureUnits = Nothing
        Me.sngAiPlottingTimeScaleRange.Size = New System.Drawing.Size(239, 80)
        Me.sngAiPlottingTimeScaleRange.sValue = "120.45"
        Me.sngAiPlottingTimeScaleRange.TabIndex = 73
        '
        'sngPressureMin
        '
        Me.sngPressureMin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngPressureMin.BackColor = System.Drawing.Color.White
        Me.sngPressureMin.DecimalPlaces = 2
        Me.sngPressureMin.IsSelected = False
        Me.sngPressureMin.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Pressure
        Me.sngPressureMin.Location = New System.Drawing.Point(252, 4)
        Me.sngPressureMin.Margin = New System.Windows.Forms.Padding(4)
        Me.sngPressureMin.Name = "sngPressureMin"
        Me.sngPressureMin.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPressureMin.Prompt = Nothing
        Me.sngPressureMin.setPressureUnits = Nothing
        Me.sngPressureMin.Size = New System.Drawing.Size(239, 80)
        Me.sngPressureMin.sValue = "120.45"
        Me.sngPressureMin.TabIndex = 73
        '
        'TimeScaleLabel
        '
        Me.TimeScaleLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TimeScaleLabel.AutoSize = True
        Me.TimeScaleLabel.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeScaleLabel.Location = New System.Drawing.Point(4, 115)
        Me.TimeScaleLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.TimeScaleLabel.Name = "TimeScaleLabel"
        Me.TimeScaleLabel.Size = New System.Drawing.Size(136, 34)
        Me.TimeScaleLabel.TabIndex = 71
        Me.TimeScaleLabel.Text = "Time Scale"
        '
        'lblAIScale
        '
        Me.lblAIScale.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAIScale.AutoSize = True
        Me.lblAIScale.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAIScale.Location = New System.Drawing.Point(4, 27)
        Me.lblAIScale.Margin = New System.Windows.Forms.Padding(4)
        Me.lblAIScale.Name = "lblAIScale"
        Me.lblAIScale.Size = New System.Drawing.Size(226, 34)
        Me.lblAIScale.TabIndex = 71
        Me.lblAIScale.Text = "Analog Input Scale"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.gbScale, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ChkOffset, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkInj, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDisplayDetailedXaxis, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDisplayDetailedYaxes, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1250, 646)
        Me.TableLayoutPanel1.TabIndex = 87
        '
        'ChkOffset
        '
        Me.ChkOffset.AutoSize = True
        Me.ChkOffset.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ChkOffset.FlatAppearance.BorderSize = 0
        Me.ChkOffset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOffset.Font = New System.Drawing.Font("Source Sans Pro", 20.25!)
        Me.ChkOffset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkOffset.Location = New System.Drawing.Point(499, 114)
        Me.ChkOffset.Margin = New System.Windows.Forms.Padding(4)
        Me.ChkOffset.Name = "ChkOffset"
        Me.ChkOffset.Size = New System.Drawing.Size(142, 56)
        Me.ChkOffset.TabIndex = 85
        Me.ChkOffset.Text = "Offset"
        Me.ChkOffset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkOffset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ChkOffset.UseVisualStyleBackColor = False
        '
        'chkInj
        '
        Me.chkInj.AutoSize = True
        Me.chkInj.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkInj.FlatAppearance.BorderSize = 0
        Me.chkInj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkInj.Font = New System.Drawing.Font("Source Sans Pro", 20.25!)
        Me.chkInj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInj.Location = New System.Drawing.Point(499, 214)
        Me.chkInj.Margin = New System.Windows.Forms.Padding(4, 40, 4, 4)
        Me.chkInj.Name = "chkInj"
        Me.chkInj.Size = New System.Drawing.Size(175, 56)
        Me.chkInj.TabIndex = 86
        Me.chkInj.Text = "Injection"
        Me.chkInj.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkInj.UseVisualStyleBackColor = False
        Me.chkInj.Visible = False
        '
        'chkDisplayDetailedXaxis
        '
        Me.chkDisplayDetailedXaxis.AutoSize = True
        Me.chkDisplayDetailedXaxis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDisplayDetailedXaxis.FlatAppearance.BorderSize = 0
        Me.chkDisplayDetailedXaxis.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayDetailedXaxis.Font = New System.Drawing.Font("Source Sans Pro", 20.25!)
        Me.chkDisplayDetailedXaxis.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedXaxis.Location = New System.Drawing.Point(249, 214)
        Me.chkDisplayDetailedXaxis.Margin = New System.Windows.Forms.Padding(4, 40, 4, 4)
        Me.chkDisplayDetailedXaxis.Name = "chkDisplayDetailedXaxis"
        Me.chkDisplayDetailedXaxis.Size = New System.Drawing.Size(229, 56)
        Me.chkDisplayDetailedXaxis.TabIndex = 84
        Me.chkDisplayDetailedXaxis.Text = "Display X-axis"
        Me.chkDisplayDetailedXaxis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedXaxis.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkDisplayDetailedXaxis.UseVisualStyleBackColor = False
        '
        'chkDisplayDetailedYaxes
        '
        Me.chkDisplayDetailedYaxes.AutoSize = True
        Me.chkDisplayDetailedYaxes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDisplayDetailedYaxes.FlatAppearance.BorderSize = 0
        Me.chkDisplayDetailedYaxes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayDetailedYaxes.Font = New System.Drawing.Font("Source Sans Pro", 20.25!)
        Me.chkDisplayDetailedYaxes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedYaxes.Location = New System.Drawing.Point(249, 114)
        Me.chkDisplayDetailedYaxes.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDisplayDetailedYaxes.Name = "chkDisplayDetailedYaxes"
        Me.chkDisplayDetailedYaxes.Size = New System.Drawing.Size(242, 56)
        Me.chkDisplayDetailedYaxes.TabIndex = 83
        Me.chkDisplayDetailedYaxes.Text = "Display AI Axes"
        Me.chkDisplayDetailedYaxes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedYaxes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkDisplayDetailedYaxes.UseVisualStyleBackColor = False
        '
        'ucAIPlotConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucAIPlotConfig"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(1258, 654)
        Me.gbScale.ResumeLayout(False)
        Me.gbScale.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents gbScale As Windows.Forms.GroupBox
    Private WithEvents lblAIScale As Windows.Forms.Label
    Private WithEvents chkDisplayDetailedYaxes As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents chkDisplayDetailedXaxis As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents chkInj As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents ChkOffset As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents sngPressureMax As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngPressureMin As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As Windows.Forms.TableLayoutPanel
    Private WithEvents sngPlottingTimeScaleMax As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngAiPlottingTimeScaleRange As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents TimeScaleLabel As Windows.Forms.Label
End Class
