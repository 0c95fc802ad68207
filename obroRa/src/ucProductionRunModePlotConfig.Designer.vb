Imports RALBETO.Framework.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductionRunModePlotConfig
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
        Me.NumberOfPlotsPerRowLabel = New System.Windows.Forms.Label()
        Me.gbDataDisplayMode = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PlotOverlayNumberOfPlotsLabel = New System.Windows.Forms.Label()
        Me.PlotOverlayEnabledCheckBox = New RALBETO.Framework.Core.UI.CheckBox()
        Me.PlotOverlayNumberOfPlotsNumericInput = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.gbAxes = New System.Windows.Forms.GroupBox()
        Me.AxesLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.sngCurrentMin = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.chkCurrent = New RALBETO.Framework.Core.UI.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblMaximum = New System.Windows.Forms.Label()
        Me.sngPressureMax = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngPressureMin = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.chkPressure = New RALBETO.Framework.Core.UI.CheckBox()
        Me.sngSpMax = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngSpMin = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.chkSP = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkVelocity = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkFollowingError = New RALBETO.Framework.Core.UI.CheckBox()
        Me.sngFeMin = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngFeMax = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngPosMin = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngPosMax = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngVelMax = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.chkPosition = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkDisplayDetailedYaxes = New RALBETO.Framework.Core.UI.CheckBox()
        Me.DisplayPlotGrid = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkDisplayDetailedXaxis = New RALBETO.Framework.Core.UI.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblMinimum = New System.Windows.Forms.Label()
        Me.DisplayOptionalAi = New RALBETO.Framework.Core.UI.CheckBox()
        Me.sngCurrentMax = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.gbSelectZones = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ZoneBorderPanel = New System.Windows.Forms.Panel()
        Me.zoneViewPort = New System.Windows.Forms.Panel()
        Me.zonePanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.btSelectAll = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btClear = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ShowPlotsGroupBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.ShowAllPlotsCheckBox = New RALBETO.Framework.Core.UI.CheckBox()
        Me.ZoomHeightNumericInput = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.ZoomHeightLabel = New System.Windows.Forms.Label()
        Me.NumberOfPlotsPerRowNumericInput = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.gbDataDisplayMode.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.gbAxes.SuspendLayout()
        Me.AxesLayoutPanel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbSelectZones.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.ZoneBorderPanel.SuspendLayout()
        Me.zoneViewPort.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ShowPlotsGroupBox.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'NumberOfPlotsPerRowLabel
        '
        Me.NumberOfPlotsPerRowLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumberOfPlotsPerRowLabel.AutoSize = True
        Me.NumberOfPlotsPerRowLabel.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumberOfPlotsPerRowLabel.Location = New System.Drawing.Point(3, 76)
        Me.NumberOfPlotsPerRowLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.NumberOfPlotsPerRowLabel.Name = "NumberOfPlotsPerRowLabel"
        Me.NumberOfPlotsPerRowLabel.Size = New System.Drawing.Size(328, 38)
        Me.NumberOfPlotsPerRowLabel.TabIndex = 9
        Me.NumberOfPlotsPerRowLabel.Text = "Number of Plots Per Row"
        Me.NumberOfPlotsPerRowLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'gbDataDisplayMode
        '
        Me.gbDataDisplayMode.Controls.Add(Me.TableLayoutPanel2)
        Me.gbDataDisplayMode.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDataDisplayMode.Location = New System.Drawing.Point(975, 16)
        Me.gbDataDisplayMode.Name = "gbDataDisplayMode"
        Me.gbDataDisplayMode.Size = New System.Drawing.Size(608, 250)
        Me.gbDataDisplayMode.TabIndex = 10
        Me.gbDataDisplayMode.TabStop = False
        Me.gbDataDisplayMode.Text = "Overlay"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.PlotOverlayNumberOfPlotsLabel, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PlotOverlayEnabledCheckBox, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PlotOverlayNumberOfPlotsNumericInput, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 44)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(597, 203)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'PlotOverlayNumberOfPlotsLabel
        '
        Me.PlotOverlayNumberOfPlotsLabel.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlotOverlayNumberOfPlotsLabel.Location = New System.Drawing.Point(3, 73)
        Me.PlotOverlayNumberOfPlotsLabel.Margin = New System.Windows.Forms.Padding(3, 11, 3, 3)
        Me.PlotOverlayNumberOfPlotsLabel.Name = "PlotOverlayNumberOfPlotsLabel"
        Me.PlotOverlayNumberOfPlotsLabel.Size = New System.Drawing.Size(422, 43)
        Me.PlotOverlayNumberOfPlotsLabel.TabIndex = 67
        Me.PlotOverlayNumberOfPlotsLabel.Text = "Number of Overlay Plots"
        Me.PlotOverlayNumberOfPlotsLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'PlotOverlayEnabledCheckBox
        '
        Me.PlotOverlayEnabledCheckBox.AutoSize = True
        Me.PlotOverlayEnabledCheckBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.SetColumnSpan(Me.PlotOverlayEnabledCheckBox, 2)
        Me.PlotOverlayEnabledCheckBox.FlatAppearance.BorderSize = 0
        Me.PlotOverlayEnabledCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PlotOverlayEnabledCheckBox.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlotOverlayEnabledCheckBox.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlotOverlayEnabledCheckBox.Location = New System.Drawing.Point(3, 3)
        Me.PlotOverlayEnabledCheckBox.Name = "PlotOverlayEnabledCheckBox"
        Me.PlotOverlayEnabledCheckBox.Size = New System.Drawing.Size(475, 56)
        Me.PlotOverlayEnabledCheckBox.TabIndex = 66
        Me.PlotOverlayEnabledCheckBox.Text = "Enable Overlay of Selected Axes"
        Me.PlotOverlayEnabledCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlotOverlayEnabledCheckBox.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PlotOverlayEnabledCheckBox.UseVisualStyleBackColor = False
        '
        'PlotOverlayNumberOfPlotsNumericInput
        '
        Me.PlotOverlayNumberOfPlotsNumericInput.BackColor = System.Drawing.Color.White
        Me.PlotOverlayNumberOfPlotsNumericInput.DecimalPlaces = 0
        Me.PlotOverlayNumberOfPlotsNumericInput.Enabled = False
        Me.PlotOverlayNumberOfPlotsNumericInput.ForeColor = System.Drawing.Color.Black
        Me.PlotOverlayNumberOfPlotsNumericInput.IsBinary = False
        Me.PlotOverlayNumberOfPlotsNumericInput.IsSelected = False
        Me.PlotOverlayNumberOfPlotsNumericInput.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Percent
        Me.PlotOverlayNumberOfPlotsNumericInput.Location = New System.Drawing.Point(431, 65)
        Me.PlotOverlayNumberOfPlotsNumericInput.Name = "PlotOverlayNumberOfPlotsNumericInput"
        Me.PlotOverlayNumberOfPlotsNumericInput.Padding = New System.Windows.Forms.Padding(1)
        Me.PlotOverlayNumberOfPlotsNumericInput.Prompt = Nothing
        Me.PlotOverlayNumberOfPlotsNumericInput.setPressureUnits = Nothing
        Me.PlotOverlayNumberOfPlotsNumericInput.Size = New System.Drawing.Size(158, 60)
        Me.PlotOverlayNumberOfPlotsNumericInput.sValue = "1"
        Me.PlotOverlayNumberOfPlotsNumericInput.TabIndex = 73
        '
        'gbAxes
        '
        Me.gbAxes.Controls.Add(Me.AxesLayoutPanel)
        Me.gbAxes.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAxes.Location = New System.Drawing.Point(4, 272)
        Me.gbAxes.Name = "gbAxes"
        Me.gbAxes.Size = New System.Drawing.Size(965, 512)
        Me.gbAxes.TabIndex = 15
        Me.gbAxes.TabStop = False
        Me.gbAxes.Text = "Plot axes display and range"
        '
        'AxesLayoutPanel
        '
        Me.AxesLayoutPanel.ColumnCount = 4
        Me.AxesLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AxesLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AxesLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AxesLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AxesLayoutPanel.Controls.Add(Me.sngCurrentMin, 0, 6)
        Me.AxesLayoutPanel.Controls.Add(Me.chkCurrent, 0, 6)
        Me.AxesLayoutPanel.Controls.Add(Me.Panel3, 2, 0)
        Me.AxesLayoutPanel.Controls.Add(Me.sngPressureMax, 2, 5)
        Me.AxesLayoutPanel.Controls.Add(Me.sngPressureMin, 1, 5)
        Me.AxesLayoutPanel.Controls.Add(Me.chkPressure, 0, 5)
        Me.AxesLayoutPanel.Controls.Add(Me.sngSpMax, 2, 4)
        Me.AxesLayoutPanel.Controls.Add(Me.sngSpMin, 1, 4)
        Me.AxesLayoutPanel.Controls.Add(Me.chkSP, 0, 4)
        Me.AxesLayoutPanel.Controls.Add(Me.chkVelocity, 0, 1)
        Me.AxesLayoutPanel.Controls.Add(Me.chkFollowingError, 0, 3)
        Me.AxesLayoutPanel.Controls.Add(Me.sngFeMin, 1, 3)
        Me.AxesLayoutPanel.Controls.Add(Me.sngFeMax, 2, 3)
        Me.AxesLayoutPanel.Controls.Add(Me.sngPosMin, 1, 2)
        Me.AxesLayoutPanel.Controls.Add(Me.sngPosMax, 2, 2)
        Me.AxesLayoutPanel.Controls.Add(Me.sngVelMax, 2, 1)
        Me.AxesLayoutPanel.Controls.Add(Me.chkPosition, 0, 2)
        Me.AxesLayoutPanel.Controls.Add(Me.chkDisplayDetailedYaxes, 3, 2)
        Me.AxesLayoutPanel.Controls.Add(Me.DisplayPlotGrid, 3, 3)
        Me.AxesLayoutPanel.Controls.Add(Me.chkDisplayDetailedXaxis, 3, 4)
        Me.AxesLayoutPanel.Controls.Add(Me.Panel1, 1, 0)
        Me.AxesLayoutPanel.Controls.Add(Me.DisplayOptionalAi, 3, 5)
        Me.AxesLayoutPanel.Controls.Add(Me.sngCurrentMax, 1, 6)
        Me.AxesLayoutPanel.Location = New System.Drawing.Point(3, 44)
        Me.AxesLayoutPanel.Name = "AxesLayoutPanel"
        Me.AxesLayoutPanel.RowCount = 7
        Me.AxesLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AxesLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AxesLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AxesLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AxesLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AxesLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AxesLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AxesLayoutPanel.Size = New System.Drawing.Size(956, 465)
        Me.AxesLayoutPanel.TabIndex = 77
        '
        'sngCurrentMin
        '
        Me.sngCurrentMin.BackColor = System.Drawing.Color.White
        Me.sngCurrentMin.DecimalPlaces = 2
        Me.sngCurrentMin.ForeColor = System.Drawing.Color.Black
        Me.sngCurrentMin.IsBinary = False
        Me.sngCurrentMin.IsSelected = False
        Me.sngCurrentMin.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Amps
        Me.sngCurrentMin.Location = New System.Drawing.Point(277, 393)
        Me.sngCurrentMin.Name = "sngCurrentMin"
        Me.sngCurrentMin.Padding = New System.Windows.Forms.Padding(1)
        Me.sngCurrentMin.Prompt = Nothing
        Me.sngCurrentMin.setPressureUnits = Nothing
        Me.sngCurrentMin.Size = New System.Drawing.Size(204, 60)
        Me.sngCurrentMin.sValue = "1.00"
        Me.sngCurrentMin.TabIndex = 83
        '
        'chkCurrent
        '
        Me.chkCurrent.AutoSize = True
        Me.chkCurrent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkCurrent.FlatAppearance.BorderSize = 0
        Me.chkCurrent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCurrent.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCurrent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrent.Location = New System.Drawing.Point(3, 393)
        Me.chkCurrent.Name = "chkCurrent"
        Me.chkCurrent.Size = New System.Drawing.Size(171, 56)
        Me.chkCurrent.TabIndex = 81
        Me.chkCurrent.Text = "Current"
        Me.chkCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkCurrent.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Location = New System.Drawing.Point(488, 4)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.Panel3.Size = New System.Drawing.Size(202, 57)
        Me.Panel3.TabIndex = 79
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Panel4.Controls.Add(Me.lblMaximum)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(202, 56)
        Me.Panel4.TabIndex = 0
        '
        'lblMaximum
        '
        Me.lblMaximum.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaximum.Location = New System.Drawing.Point(0, -1)
        Me.lblMaximum.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMaximum.Name = "lblMaximum"
        Me.lblMaximum.Size = New System.Drawing.Size(204, 59)
        Me.lblMaximum.TabIndex = 0
        Me.lblMaximum.Text = "Maximum"
        Me.lblMaximum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sngPressureMax
        '
        Me.sngPressureMax.BackColor = System.Drawing.Color.White
        Me.sngPressureMax.DecimalPlaces = 0
        Me.sngPressureMax.ForeColor = System.Drawing.Color.Black
        Me.sngPressureMax.IsBinary = False
        Me.sngPressureMax.IsSelected = False
        Me.sngPressureMax.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.sngPressureMax.Location = New System.Drawing.Point(487, 328)
        Me.sngPressureMax.Name = "sngPressureMax"
        Me.sngPressureMax.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPressureMax.Prompt = Nothing
        Me.sngPressureMax.setPressureUnits = Nothing
        Me.sngPressureMax.Size = New System.Drawing.Size(204, 59)
        Me.sngPressureMax.sValue = "1.00"
        Me.sngPressureMax.TabIndex = 72
        Me.sngPressureMax.Visible = False
        '
        'sngPressureMin
        '
        Me.sngPressureMin.BackColor = System.Drawing.Color.White
        Me.sngPressureMin.DecimalPlaces = 0
        Me.sngPressureMin.ForeColor = System.Drawing.Color.Black
        Me.sngPressureMin.IsBinary = False
        Me.sngPressureMin.IsSelected = False
        Me.sngPressureMin.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.sngPressureMin.Location = New System.Drawing.Point(277, 328)
        Me.sngPressureMin.Name = "sngPressureMin"
        Me.sngPressureMin.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPressureMin.Prompt = Nothing
        Me.sngPressureMin.setPressureUnits = Nothing
        Me.sngPressureMin.Size = New System.Drawing.Size(204, 59)
        Me.sngPressureMin.sValue = "1.00"
        Me.sngPressureMin.TabIndex = 73
        Me.sngPressureMin.Visible = False
        '
        'chkPressure
        '
        Me.chkPressure.AutoSize = True
        Me.chkPressure.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkPressure.FlatAppearance.BorderSize = 0
        Me.chkPressure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPressure.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPressure.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPressure.Location = New System.Drawing.Point(3, 328)
        Me.chkPressure.Name = "chkPressure"
        Me.chkPressure.Size = New System.Drawing.Size(186, 56)
        Me.chkPressure.TabIndex = 21
        Me.chkPressure.Text = "Pressure"
        Me.chkPressure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPressure.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkPressure.UseVisualStyleBackColor = False
        Me.chkPressure.Visible = False
        '
        'sngSpMax
        '
        Me.sngSpMax.BackColor = System.Drawing.Color.White
        Me.sngSpMax.DecimalPlaces = 2
        Me.sngSpMax.ForeColor = System.Drawing.Color.Black
        Me.sngSpMax.IsBinary = False
        Me.sngSpMax.IsSelected = False
        Me.sngSpMax.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm
        Me.sngSpMax.Location = New System.Drawing.Point(487, 263)
        Me.sngSpMax.Name = "sngSpMax"
        Me.sngSpMax.Padding = New System.Windows.Forms.Padding(1)
        Me.sngSpMax.Prompt = Nothing
        Me.sngSpMax.setPressureUnits = Nothing
        Me.sngSpMax.Size = New System.Drawing.Size(204, 59)
        Me.sngSpMax.sValue = "1.00"
        Me.sngSpMax.TabIndex = 67
        '
        'sngSpMin
        '
        Me.sngSpMin.BackColor = System.Drawing.Color.White
        Me.sngSpMin.DecimalPlaces = 2
        Me.sngSpMin.ForeColor = System.Drawing.Color.Black
        Me.sngSpMin.IsBinary = False
        Me.sngSpMin.IsSelected = False
        Me.sngSpMin.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm
        Me.sngSpMin.Location = New System.Drawing.Point(277, 263)
        Me.sngSpMin.Name = "sngSpMin"
        Me.sngSpMin.Padding = New System.Windows.Forms.Padding(1)
        Me.sngSpMin.Prompt = Nothing
        Me.sngSpMin.setPressureUnits = Nothing
        Me.sngSpMin.Size = New System.Drawing.Size(204, 59)
        Me.sngSpMin.sValue = "1.00"
        Me.sngSpMin.TabIndex = 69
        '
        'chkSP
        '
        Me.chkSP.AutoSize = True
        Me.chkSP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSP.FlatAppearance.BorderSize = 0
        Me.chkSP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSP.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSP.Location = New System.Drawing.Point(3, 263)
        Me.chkSP.Name = "chkSP"
        Me.chkSP.Size = New System.Drawing.Size(261, 56)
        Me.chkSP.TabIndex = 20
        Me.chkSP.Text = "Screw Position"
        Me.chkSP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSP.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSP.UseVisualStyleBackColor = False
        '
        'chkVelocity
        '
        Me.chkVelocity.AutoSize = True
        Me.chkVelocity.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkVelocity.FlatAppearance.BorderSize = 0
        Me.chkVelocity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVelocity.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVelocity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVelocity.Location = New System.Drawing.Point(3, 68)
        Me.chkVelocity.Name = "chkVelocity"
        Me.chkVelocity.Size = New System.Drawing.Size(176, 56)
        Me.chkVelocity.TabIndex = 18
        Me.chkVelocity.Text = "Velocity"
        Me.chkVelocity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVelocity.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkVelocity.UseVisualStyleBackColor = False
        '
        'chkFollowingError
        '
        Me.chkFollowingError.AutoSize = True
        Me.chkFollowingError.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkFollowingError.FlatAppearance.BorderSize = 0
        Me.chkFollowingError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFollowingError.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFollowingError.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFollowingError.Location = New System.Drawing.Point(3, 198)
        Me.chkFollowingError.Name = "chkFollowingError"
        Me.chkFollowingError.Size = New System.Drawing.Size(268, 56)
        Me.chkFollowingError.TabIndex = 19
        Me.chkFollowingError.Text = "Following Error"
        Me.chkFollowingError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFollowingError.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkFollowingError.UseVisualStyleBackColor = False
        '
        'sngFeMin
        '
        Me.sngFeMin.BackColor = System.Drawing.Color.White
        Me.sngFeMin.DecimalPlaces = 2
        Me.sngFeMin.ForeColor = System.Drawing.Color.Black
        Me.sngFeMin.IsBinary = False
        Me.sngFeMin.IsSelected = False
        Me.sngFeMin.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm
        Me.sngFeMin.Location = New System.Drawing.Point(277, 198)
        Me.sngFeMin.Name = "sngFeMin"
        Me.sngFeMin.Padding = New System.Windows.Forms.Padding(1)
        Me.sngFeMin.Prompt = Nothing
        Me.sngFeMin.setPressureUnits = Nothing
        Me.sngFeMin.Size = New System.Drawing.Size(204, 59)
        Me.sngFeMin.sValue = "1.00"
        Me.sngFeMin.TabIndex = 68
        '
        'sngFeMax
        '
        Me.sngFeMax.BackColor = System.Drawing.Color.White
        Me.sngFeMax.DecimalPlaces = 2
        Me.sngFeMax.ForeColor = System.Drawing.Color.Black
        Me.sngFeMax.IsBinary = False
        Me.sngFeMax.IsSelected = False
        Me.sngFeMax.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm
        Me.sngFeMax.Location = New System.Drawing.Point(487, 198)
        Me.sngFeMax.Name = "sngFeMax"
        Me.sngFeMax.Padding = New System.Windows.Forms.Padding(1)
        Me.sngFeMax.Prompt = Nothing
        Me.sngFeMax.setPressureUnits = Nothing
        Me.sngFeMax.Size = New System.Drawing.Size(204, 59)
        Me.sngFeMax.sValue = "1.00"
        Me.sngFeMax.TabIndex = 66
        '
        'sngPosMin
        '
        Me.sngPosMin.BackColor = System.Drawing.Color.White
        Me.sngPosMin.DecimalPlaces = 2
        Me.sngPosMin.ForeColor = System.Drawing.Color.Black
        Me.sngPosMin.IsBinary = False
        Me.sngPosMin.IsSelected = False
        Me.sngPosMin.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm
        Me.sngPosMin.Location = New System.Drawing.Point(277, 133)
        Me.sngPosMin.Name = "sngPosMin"
        Me.sngPosMin.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPosMin.Prompt = Nothing
        Me.sngPosMin.setPressureUnits = Nothing
        Me.sngPosMin.Size = New System.Drawing.Size(204, 59)
        Me.sngPosMin.sValue = "1.00"
        Me.sngPosMin.TabIndex = 71
        '
        'sngPosMax
        '
        Me.sngPosMax.BackColor = System.Drawing.Color.White
        Me.sngPosMax.DecimalPlaces = 2
        Me.sngPosMax.ForeColor = System.Drawing.Color.Black
        Me.sngPosMax.IsBinary = False
        Me.sngPosMax.IsSelected = False
        Me.sngPosMax.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm
        Me.sngPosMax.Location = New System.Drawing.Point(487, 133)
        Me.sngPosMax.Name = "sngPosMax"
        Me.sngPosMax.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPosMax.Prompt = Nothing
        Me.sngPosMax.setPressureUnits = Nothing
        Me.sngPosMax.Size = New System.Drawing.Size(204, 59)
        Me.sngPosMax.sValue = "1.00"
        Me.sngPosMax.TabIndex = 70
        '
        'sngVelMax
        '
        Me.sngVelMax.BackColor = System.Drawing.Color.White
        Me.sngVelMax.DecimalPlaces = 2
        Me.sngVelMax.ForeColor = System.Drawing.Color.Black
        Me.sngVelMax.IsBinary = False
        Me.sngVelMax.IsSelected = False
        Me.sngVelMax.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.RPM
        Me.sngVelMax.Location = New System.Drawing.Point(487, 68)
        Me.sngVelMax.Name = "sngVelMax"
        Me.sngVelMax.Padding = New System.Windows.Forms.Padding(1)
        Me.sngVelMax.Prompt = Nothing
        Me.sngVelMax.setPressureUnits = Nothing
        Me.sngVelMax.Size = New System.Drawing.Size(204, 59)
        Me.sngVelMax.sValue = "1.00"
        Me.sngVelMax.TabIndex = 65
        '
        'chkPosition
        '
        Me.chkPosition.AutoSize = True
        Me.chkPosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkPosition.FlatAppearance.BorderSize = 0
        Me.chkPosition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPosition.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPosition.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPosition.Location = New System.Drawing.Point(3, 133)
        Me.chkPosition.Name = "chkPosition"
        Me.chkPosition.Size = New System.Drawing.Size(178, 56)
        Me.chkPosition.TabIndex = 17
        Me.chkPosition.Text = "Position"
        Me.chkPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPosition.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkPosition.UseVisualStyleBackColor = False
        '
        'chkDisplayDetailedYaxes
        '
        Me.chkDisplayDetailedYaxes.AutoSize = True
        Me.chkDisplayDetailedYaxes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDisplayDetailedYaxes.FlatAppearance.BorderSize = 0
        Me.chkDisplayDetailedYaxes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayDetailedYaxes.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayDetailedYaxes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedYaxes.Location = New System.Drawing.Point(697, 133)
        Me.chkDisplayDetailedYaxes.Name = "chkDisplayDetailedYaxes"
        Me.chkDisplayDetailedYaxes.Size = New System.Drawing.Size(251, 56)
        Me.chkDisplayDetailedYaxes.TabIndex = 63
        Me.chkDisplayDetailedYaxes.Text = "Display Y-axes"
        Me.chkDisplayDetailedYaxes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedYaxes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkDisplayDetailedYaxes.UseVisualStyleBackColor = False
        '
        'DisplayPlotGrid
        '
        Me.DisplayPlotGrid.AutoSize = True
        Me.DisplayPlotGrid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DisplayPlotGrid.FlatAppearance.BorderSize = 0
        Me.DisplayPlotGrid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DisplayPlotGrid.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayPlotGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DisplayPlotGrid.Location = New System.Drawing.Point(697, 198)
        Me.DisplayPlotGrid.Name = "DisplayPlotGrid"
        Me.DisplayPlotGrid.Size = New System.Drawing.Size(228, 56)
        Me.DisplayPlotGrid.TabIndex = 74
        Me.DisplayPlotGrid.Text = "Display Grid"
        Me.DisplayPlotGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DisplayPlotGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.DisplayPlotGrid.UseVisualStyleBackColor = False
        '
        'chkDisplayDetailedXaxis
        '
        Me.chkDisplayDetailedXaxis.AutoSize = True
        Me.chkDisplayDetailedXaxis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkDisplayDetailedXaxis.FlatAppearance.BorderSize = 0
        Me.chkDisplayDetailedXaxis.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayDetailedXaxis.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayDetailedXaxis.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedXaxis.Location = New System.Drawing.Point(697, 263)
        Me.chkDisplayDetailedXaxis.Name = "chkDisplayDetailedXaxis"
        Me.chkDisplayDetailedXaxis.Size = New System.Drawing.Size(246, 56)
        Me.chkDisplayDetailedXaxis.TabIndex = 64
        Me.chkDisplayDetailedXaxis.Text = "Display X-axis"
        Me.chkDisplayDetailedXaxis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayDetailedXaxis.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkDisplayDetailedXaxis.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(278, 4)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.Panel1.Size = New System.Drawing.Size(202, 57)
        Me.Panel1.TabIndex = 78
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Panel2.Controls.Add(Me.lblMinimum)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(202, 56)
        Me.Panel2.TabIndex = 0
        '
        'lblMinimum
        '
        Me.lblMinimum.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinimum.Location = New System.Drawing.Point(0, -1)
        Me.lblMinimum.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMinimum.Name = "lblMinimum"
        Me.lblMinimum.Size = New System.Drawing.Size(204, 59)
        Me.lblMinimum.TabIndex = 0
        Me.lblMinimum.Text = "Minimum"
        Me.lblMinimum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DisplayOptionalAi
        '
        Me.DisplayOptionalAi.AutoSize = True
        Me.DisplayOptionalAi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DisplayOptionalAi.FlatAppearance.BorderSize = 0
        Me.DisplayOptionalAi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DisplayOptionalAi.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayOptionalAi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DisplayOptionalAi.Location = New System.Drawing.Point(697, 328)
        Me.DisplayOptionalAi.Name = "DisplayOptionalAi"
        Me.DisplayOptionalAi.Size = New System.Drawing.Size(323, 56)
        Me.DisplayOptionalAi.TabIndex = 80
        Me.DisplayOptionalAi.Text = "Display Optional A-I"
        Me.DisplayOptionalAi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DisplayOptionalAi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.DisplayOptionalAi.UseVisualStyleBackColor = False
        '
        'sngCurrentMax
        '
        Me.sngCurrentMax.BackColor = System.Drawing.Color.White
        Me.sngCurrentMax.DecimalPlaces = 2
        Me.sngCurrentMax.ForeColor = System.Drawing.Color.Black
        Me.sngCurrentMax.IsBinary = False
        Me.sngCurrentMax.IsSelected = False
        Me.sngCurrentMax.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Amps
        Me.sngCurrentMax.Location = New System.Drawing.Point(487, 393)
        Me.sngCurrentMax.Name = "sngCurrentMax"
        Me.sngCurrentMax.Padding = New System.Windows.Forms.Padding(1)
        Me.sngCurrentMax.Prompt = Nothing
        Me.sngCurrentMax.setPressureUnits = Nothing
        Me.sngCurrentMax.Size = New System.Drawing.Size(204, 60)
        Me.sngCurrentMax.sValue = "1.00"
        Me.sngCurrentMax.TabIndex = 82
        '
        'gbSelectZones
        '
        Me.gbSelectZones.Controls.Add(Me.TableLayoutPanel3)
        Me.gbSelectZones.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSelectZones.Location = New System.Drawing.Point(4, 16)
        Me.gbSelectZones.Name = "gbSelectZones"
        Me.gbSelectZones.Size = New System.Drawing.Size(965, 250)
        Me.gbSelectZones.TabIndex = 12
        Me.gbSelectZones.TabStop = False
        Me.gbSelectZones.Text = "Which zones?"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.ZoneBorderPanel, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btSelectAll, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btClear, 1, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 44)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(956, 203)
        Me.TableLayoutPanel3.TabIndex = 77
        '
        'ZoneBorderPanel
        '
        Me.ZoneBorderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.ZoneBorderPanel.Controls.Add(Me.zoneViewPort)
        Me.ZoneBorderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZoneBorderPanel.Location = New System.Drawing.Point(3, 3)
        Me.ZoneBorderPanel.Name = "ZoneBorderPanel"
        Me.ZoneBorderPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel3.SetRowSpan(Me.ZoneBorderPanel, 2)
        Me.ZoneBorderPanel.Size = New System.Drawing.Size(804, 197)
        Me.ZoneBorderPanel.TabIndex = 13
        '
        'zoneViewPort
        '
        Me.zoneViewPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.zoneViewPort.Controls.Add(Me.zonePanel)
        Me.zoneViewPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zoneViewPort.Location = New System.Drawing.Point(2, 2)
        Me.zoneViewPort.Margin = New System.Windows.Forms.Padding(0)
        Me.zoneViewPort.Name = "zoneViewPort"
        Me.zoneViewPort.Size = New System.Drawing.Size(800, 193)
        Me.zoneViewPort.TabIndex = 12
        '
        'zonePanel
        '
        Me.zonePanel.AutoSize = True
        Me.zonePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.zonePanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.zonePanel.Location = New System.Drawing.Point(0, 0)
        Me.zonePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.zonePanel.Name = "zonePanel"
        Me.zonePanel.Size = New System.Drawing.Size(0, 0)
        Me.zonePanel.TabIndex = 11
        '
        'btSelectAll
        '
        Me.btSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btSelectAll.BackColor = System.Drawing.Color.White
        Me.btSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSelectAll.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btSelectAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btSelectAll.Location = New System.Drawing.Point(813, 38)
        Me.btSelectAll.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btSelectAll.Name = "btSelectAll"
        Me.btSelectAll.Size = New System.Drawing.Size(140, 60)
        Me.btSelectAll.TabIndex = 10
        Me.btSelectAll.Text = "Select all"
        Me.btSelectAll.UseVisualStyleBackColor = False
        '
        'btClear
        '
        Me.btClear.BackColor = System.Drawing.Color.White
        Me.btClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClear.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btClear.Location = New System.Drawing.Point(813, 104)
        Me.btClear.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btClear.Name = "btClear"
        Me.btClear.Size = New System.Drawing.Size(140, 60)
        Me.btClear.TabIndex = 9
        Me.btClear.Text = "Clear All"
        Me.btClear.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.5942!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 88.4058!))
        Me.TableLayoutPanel1.Controls.Add(Me.gbAxes, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.gbSelectZones, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.gbDataDisplayMode, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ShowPlotsGroupBox, 2, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(24, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1608, 801)
        Me.TableLayoutPanel1.TabIndex = 76
        '
        'ShowPlotsGroupBox
        '
        Me.ShowPlotsGroupBox.Controls.Add(Me.TableLayoutPanel4)
        Me.ShowPlotsGroupBox.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowPlotsGroupBox.Location = New System.Drawing.Point(975, 272)
        Me.ShowPlotsGroupBox.Name = "ShowPlotsGroupBox"
        Me.ShowPlotsGroupBox.Size = New System.Drawing.Size(614, 512)
        Me.ShowPlotsGroupBox.TabIndex = 82
        Me.ShowPlotsGroupBox.TabStop = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.ShowAllPlotsCheckBox, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.NumberOfPlotsPerRowLabel, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ZoomHeightNumericInput, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.ZoomHeightLabel, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.NumberOfPlotsPerRowNumericInput, 1, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 44)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(605, 200)
        Me.TableLayoutPanel4.TabIndex = 66
        '
        'ShowAllPlotsCheckBox
        '
        Me.ShowAllPlotsCheckBox.AutoSize = True
        Me.ShowAllPlotsCheckBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel4.SetColumnSpan(Me.ShowAllPlotsCheckBox, 2)
        Me.ShowAllPlotsCheckBox.FlatAppearance.BorderSize = 0
        Me.ShowAllPlotsCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShowAllPlotsCheckBox.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowAllPlotsCheckBox.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ShowAllPlotsCheckBox.Location = New System.Drawing.Point(3, 3)
        Me.ShowAllPlotsCheckBox.Name = "ShowAllPlotsCheckBox"
        Me.ShowAllPlotsCheckBox.Size = New System.Drawing.Size(454, 56)
        Me.ShowAllPlotsCheckBox.TabIndex = 65
        Me.ShowAllPlotsCheckBox.Text = "Show All Plots In Same Screen"
        Me.ShowAllPlotsCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ShowAllPlotsCheckBox.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ShowAllPlotsCheckBox.UseVisualStyleBackColor = False
        '
        'ZoomHeightNumericInput
        '
        Me.ZoomHeightNumericInput.BackColor = System.Drawing.Color.White
        Me.ZoomHeightNumericInput.DecimalPlaces = 2
        Me.ZoomHeightNumericInput.ForeColor = System.Drawing.Color.Black
        Me.ZoomHeightNumericInput.IsBinary = False
        Me.ZoomHeightNumericInput.IsSelected = False
        Me.ZoomHeightNumericInput.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.percentReadOnly
        Me.ZoomHeightNumericInput.Location = New System.Drawing.Point(439, 131)
        Me.ZoomHeightNumericInput.Name = "ZoomHeightNumericInput"
        Me.ZoomHeightNumericInput.Padding = New System.Windows.Forms.Padding(1)
        Me.ZoomHeightNumericInput.Prompt = Nothing
        Me.ZoomHeightNumericInput.setPressureUnits = Nothing
        Me.ZoomHeightNumericInput.Size = New System.Drawing.Size(158, 60)
        Me.ZoomHeightNumericInput.sValue = "10"
        Me.ZoomHeightNumericInput.TabIndex = 66
        '
        'ZoomHeightLabel
        '
        Me.ZoomHeightLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ZoomHeightLabel.AutoSize = True
        Me.ZoomHeightLabel.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomHeightLabel.Location = New System.Drawing.Point(3, 145)
        Me.ZoomHeightLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.ZoomHeightLabel.Name = "ZoomHeightLabel"
        Me.ZoomHeightLabel.Size = New System.Drawing.Size(430, 38)
        Me.ZoomHeightLabel.TabIndex = 8
        Me.ZoomHeightLabel.Text = "Zoom height (100% is full screen)"
        Me.ZoomHeightLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'NumberOfPlotsPerRowNumericInput
        '
        Me.NumberOfPlotsPerRowNumericInput.BackColor = System.Drawing.Color.White
        Me.NumberOfPlotsPerRowNumericInput.DecimalPlaces = 0
        Me.NumberOfPlotsPerRowNumericInput.ForeColor = System.Drawing.Color.Black
        Me.NumberOfPlotsPerRowNumericInput.IsBinary = False
        Me.NumberOfPlotsPerRowNumericInput.IsSelected = False
        Me.NumberOfPlotsPerRowNumericInput.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Percent
        Me.NumberOfPlotsPerRowNumericInput.Location = New System.Drawing.Point(439, 65)
        Me.NumberOfPlotsPerRowNumericInput.Name = "NumberOfPlotsPerRowNumericInput"
        Me.NumberOfPlotsPerRowNumericInput.Padding = New System.Windows.Forms.Padding(1)
        Me.NumberOfPlotsPerRowNumericInput.Prompt = Nothing
        Me.NumberOfPlotsPerRowNumericInput.setPressureUnits = Nothing
        Me.NumberOfPlotsPerRowNumericInput.Size = New System.Drawing.Size(158, 60)
        Me.NumberOfPlotsPerRowNumericInput.sValue = "1"
        Me.NumberOfPlotsPerRowNumericInput.TabIndex = 72
        '
        'ucProductionRunModePlotConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucProductionRunModePlotConfig"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(1636, 800)
        Me.gbDataDisplayMode.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.gbAxes.ResumeLayout(False)
        Me.AxesLayoutPanel.ResumeLayout(False)
        Me.AxesLayoutPanel.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.gbSelectZones.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ZoneBorderPanel.ResumeLayout(False)
        Me.zoneViewPort.ResumeLayout(False)
        Me.zoneViewPort.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ShowPlotsGroupBox.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents NumberOfPlotsPerRowLabel As Label
    Private WithEvents gbDataDisplayMode As GroupBox
    Private WithEvents gbAxes As GroupBox
    Private WithEvents lblMaximum As Label
    Private WithEvents lblMinimum As Label
    Private WithEvents gbSelectZones As GroupBox
    Private WithEvents chkPosition As UI.CheckBox
    Private WithEvents chkPressure As UI.CheckBox
    Private WithEvents chkSP As UI.CheckBox
    Private WithEvents chkFollowingError As UI.CheckBox
    Private WithEvents chkVelocity As UI.CheckBox
    Private WithEvents chkDisplayDetailedXaxis As UI.CheckBox
    Private WithEvents chkDisplayDetailedYaxes As UI.CheckBox
    Private WithEvents sngPosMin As UI.ucSTDNumericInput
    Private WithEvents sngPosMax As UI.ucSTDNumericInput
    Private WithEvents sngSpMin As UI.ucSTDNumericInput
    Private WithEvents sngFeMin As UI.ucSTDNumericInput
    Private WithEvents sngSpMax As UI.ucSTDNumericInput
    Private WithEvents sngFeMax As UI.ucSTDNumericInput
    Private WithEvents sngVelMax As UI.ucSTDNumericInput
    Private WithEvents btSelectAll As UI.ActionButton
    Private WithEvents btClear As UI.ActionButton
    Private WithEvents sngPressureMin As UI.ucSTDNumericInput
    Private WithEvents sngPressureMax As UI.ucSTDNumericInput
    Private WithEvents zonePanel As FlowLayoutPanel
    Private WithEvents zoneViewPort As Panel
    Private WithEvents ZoneBorderPanel As Panel
    Private WithEvents DisplayPlotGrid As UI.CheckBox
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents TableLayoutPanel3 As TableLayoutPanel
    Private WithEvents AxesLayoutPanel As TableLayoutPanel
    Private WithEvents Panel1 As Panel
    Private WithEvents Panel2 As Panel
    Private WithEvents Panel3 As Panel
    Private WithEvents Panel4 As Panel
    Private WithEvents ZoomHeightLabel As Label
    Private WithEvents ZoomHeightNumericInput As UI.ucSTDNumericInput
    Private WithEvents ShowAllPlotsCheckBox As UI.CheckBox
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents ShowPlotsGroupBox As GroupBox
    Private WithEvents DisplayOptionalAi As UI.CheckBox
    Private WithEvents sngCurrentMin As UI.ucSTDNumericInput
    Private WithEvents chkCurrent As UI.CheckBox
    Private WithEvents sngCurrentMax As UI.ucSTDNumericInput
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Private WithEvents PlotOverlayNumberOfPlotsLabel As Label
    Private WithEvents PlotOverlayEnabledCheckBox As UI.CheckBox
    Private WithEvents PlotOverlayNumberOfPlotsNumericInput As UI.ucSTDNumericInput
    Private WithEvents NumberOfPlotsPerRowNumericInput As UI.ucSTDNumericInput
End Class
