<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucHPUController
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.AccumulatorSwitch = New obroRa.ucSwitch()
		Me.lblOiLevel = New System.Windows.Forms.Label()
		Me.lblOilTemp = New System.Windows.Forms.Label()
		Me.lblHdrSignalName = New System.Windows.Forms.Label()
		Me.lblHdrEnabled = New System.Windows.Forms.Label()
		Me.lblHdrValue = New System.Windows.Forms.Label()
		Me.lblMotorRunning = New System.Windows.Forms.Label()
		Me.lblFilter = New System.Windows.Forms.Label()
		Me.lblOilTempState = New System.Windows.Forms.Label()
		Me.lblFilterState = New System.Windows.Forms.Label()
		Me.lblAccumulatorState = New System.Windows.Forms.Label()
		Me.lblMotorRunningState = New System.Windows.Forms.Label()
		Me.lblOilLevelState = New System.Windows.Forms.Label()
		Me.OilTempSwitch = New obroRa.ucSwitch()
		Me.FilterSwitch = New obroRa.ucSwitch()
		Me.OilLevelSwitch = New obroRa.ucSwitch()
		Me.lblAccumulator = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.HPUSwitch = New obroRa.ucHpuMotorSwitch()
		Me.lblHPU = New System.Windows.Forms.Label()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 3
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel1.Controls.Add(Me.AccumulatorSwitch, 1, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.lblOiLevel, 0, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.lblOilTemp, 0, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.lblHdrSignalName, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.lblHdrEnabled, 1, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.lblHdrValue, 2, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.lblMotorRunning, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.lblFilter, 0, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.lblOilTempState, 2, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.lblFilterState, 2, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.lblAccumulatorState, 2, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.lblMotorRunningState, 2, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.lblOilLevelState, 2, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.OilTempSwitch, 1, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.FilterSwitch, 1, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.OilLevelSwitch, 1, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.lblAccumulator, 0, 2)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 100)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 6
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(1885, 804)
		Me.TableLayoutPanel1.TabIndex = 1
		'
		'AccumulatorSwitch
		'
		Me.AccumulatorSwitch.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.AccumulatorSwitch.AutoSize = True
		Me.AccumulatorSwitch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.AccumulatorSwitch.BackColor = System.Drawing.Color.Transparent
		Me.AccumulatorSwitch.Location = New System.Drawing.Point(874, 234)
		Me.AccumulatorSwitch.Name = "AccumulatorSwitch"
		Me.AccumulatorSwitch.Size = New System.Drawing.Size(136, 81)
		Me.AccumulatorSwitch.TabIndex = 29
		'
		'lblOiLevel
		'
		Me.lblOiLevel.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblOiLevel.AutoSize = True
		Me.lblOiLevel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblOiLevel.Location = New System.Drawing.Point(4, 708)
		Me.lblOiLevel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblOiLevel.Name = "lblOiLevel"
		Me.lblOiLevel.Size = New System.Drawing.Size(336, 38)
		Me.lblOiLevel.TabIndex = 27
		Me.lblOiLevel.Text = "Oil level  signal available?"
		Me.lblOiLevel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblOilTemp
		'
		Me.lblOilTemp.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblOilTemp.AutoSize = True
		Me.lblOilTemp.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblOilTemp.Location = New System.Drawing.Point(4, 556)
		Me.lblOilTemp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblOilTemp.Name = "lblOilTemp"
		Me.lblOilTemp.Size = New System.Drawing.Size(431, 38)
		Me.lblOilTemp.TabIndex = 25
		Me.lblOilTemp.Text = "Oil Temperature signal available?"
		Me.lblOilTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblHdrSignalName
		'
		Me.lblHdrSignalName.AutoSize = True
		Me.lblHdrSignalName.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblHdrSignalName.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblHdrSignalName.Location = New System.Drawing.Point(4, 0)
		Me.lblHdrSignalName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHdrSignalName.Name = "lblHdrSignalName"
		Me.lblHdrSignalName.Size = New System.Drawing.Size(620, 50)
		Me.lblHdrSignalName.TabIndex = 17
		Me.lblHdrSignalName.Text = "Signal Name"
		Me.lblHdrSignalName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblHdrEnabled
		'
		Me.lblHdrEnabled.AutoSize = True
		Me.lblHdrEnabled.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblHdrEnabled.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblHdrEnabled.Location = New System.Drawing.Point(632, 0)
		Me.lblHdrEnabled.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHdrEnabled.Name = "lblHdrEnabled"
		Me.lblHdrEnabled.Size = New System.Drawing.Size(620, 50)
		Me.lblHdrEnabled.TabIndex = 16
		Me.lblHdrEnabled.Text = "Enabled?"
		Me.lblHdrEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblHdrValue
		'
		Me.lblHdrValue.AutoSize = True
		Me.lblHdrValue.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblHdrValue.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblHdrValue.Location = New System.Drawing.Point(1260, 0)
		Me.lblHdrValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHdrValue.Name = "lblHdrValue"
		Me.lblHdrValue.Size = New System.Drawing.Size(621, 50)
		Me.lblHdrValue.TabIndex = 15
		Me.lblHdrValue.Text = "State"
		Me.lblHdrValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblMotorRunning
		'
		Me.lblMotorRunning.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblMotorRunning.AutoSize = True
		Me.lblMotorRunning.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblMotorRunning.Location = New System.Drawing.Point(4, 106)
		Me.lblMotorRunning.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblMotorRunning.Name = "lblMotorRunning"
		Me.lblMotorRunning.Size = New System.Drawing.Size(190, 38)
		Me.lblMotorRunning.TabIndex = 18
		Me.lblMotorRunning.Text = "Motor Runing "
		Me.lblMotorRunning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblFilter
		'
		Me.lblFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblFilter.AutoSize = True
		Me.lblFilter.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblFilter.Location = New System.Drawing.Point(4, 406)
		Me.lblFilter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblFilter.Name = "lblFilter"
		Me.lblFilter.Size = New System.Drawing.Size(294, 38)
		Me.lblFilter.TabIndex = 19
		Me.lblFilter.Text = "Filter signal available?"
		Me.lblFilter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblOilTempState
		'
		Me.lblOilTempState.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblOilTempState.AutoSize = True
		Me.lblOilTempState.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblOilTempState.Location = New System.Drawing.Point(1260, 556)
		Me.lblOilTempState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblOilTempState.Name = "lblOilTempState"
		Me.lblOilTempState.Size = New System.Drawing.Size(621, 38)
		Me.lblOilTempState.TabIndex = 21
		Me.lblOilTempState.Text = "Ok / Error"
		Me.lblOilTempState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblFilterState
		'
		Me.lblFilterState.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblFilterState.AutoSize = True
		Me.lblFilterState.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblFilterState.Location = New System.Drawing.Point(1260, 406)
		Me.lblFilterState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblFilterState.Name = "lblFilterState"
		Me.lblFilterState.Size = New System.Drawing.Size(621, 38)
		Me.lblFilterState.TabIndex = 23
		Me.lblFilterState.Text = "Ok / Error"
		Me.lblFilterState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblAccumulatorState
		'
		Me.lblAccumulatorState.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblAccumulatorState.AutoSize = True
		Me.lblAccumulatorState.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblAccumulatorState.Location = New System.Drawing.Point(1260, 256)
		Me.lblAccumulatorState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblAccumulatorState.Name = "lblAccumulatorState"
		Me.lblAccumulatorState.Size = New System.Drawing.Size(621, 38)
		Me.lblAccumulatorState.TabIndex = 22
		Me.lblAccumulatorState.Text = "Yes / No "
		Me.lblAccumulatorState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblMotorRunningState
		'
		Me.lblMotorRunningState.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblMotorRunningState.AutoSize = True
		Me.lblMotorRunningState.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblMotorRunningState.Location = New System.Drawing.Point(1260, 106)
		Me.lblMotorRunningState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblMotorRunningState.Name = "lblMotorRunningState"
		Me.lblMotorRunningState.Size = New System.Drawing.Size(621, 38)
		Me.lblMotorRunningState.TabIndex = 24
		Me.lblMotorRunningState.Text = "Yes / No "
		Me.lblMotorRunningState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblOilLevelState
		'
		Me.lblOilLevelState.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblOilLevelState.AutoSize = True
		Me.lblOilLevelState.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblOilLevelState.Location = New System.Drawing.Point(1260, 708)
		Me.lblOilLevelState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblOilLevelState.Name = "lblOilLevelState"
		Me.lblOilLevelState.Size = New System.Drawing.Size(621, 38)
		Me.lblOilLevelState.TabIndex = 26
		Me.lblOilLevelState.Text = "Ok / Error"
		Me.lblOilLevelState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'OilTempSwitch
		'
		Me.OilTempSwitch.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.OilTempSwitch.AutoSize = True
		Me.OilTempSwitch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.OilTempSwitch.BackColor = System.Drawing.Color.Transparent
		Me.OilTempSwitch.Location = New System.Drawing.Point(874, 534)
		Me.OilTempSwitch.Name = "OilTempSwitch"
		Me.OilTempSwitch.Size = New System.Drawing.Size(136, 81)
		Me.OilTempSwitch.TabIndex = 29
		'
		'FilterSwitch
		'
		Me.FilterSwitch.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.FilterSwitch.AutoSize = True
		Me.FilterSwitch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.FilterSwitch.BackColor = System.Drawing.Color.Transparent
		Me.FilterSwitch.Location = New System.Drawing.Point(874, 384)
		Me.FilterSwitch.Name = "FilterSwitch"
		Me.FilterSwitch.Size = New System.Drawing.Size(136, 81)
		Me.FilterSwitch.TabIndex = 28
		'
		'OilLevelSwitch
		'
		Me.OilLevelSwitch.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.OilLevelSwitch.AutoSize = True
		Me.OilLevelSwitch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.OilLevelSwitch.BackColor = System.Drawing.Color.Transparent
		Me.OilLevelSwitch.Location = New System.Drawing.Point(874, 686)
		Me.OilLevelSwitch.Name = "OilLevelSwitch"
		Me.OilLevelSwitch.Size = New System.Drawing.Size(136, 81)
		Me.OilLevelSwitch.TabIndex = 30
		'
		'lblAccumulator
		'
		Me.lblAccumulator.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblAccumulator.AutoSize = True
		Me.lblAccumulator.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblAccumulator.Location = New System.Drawing.Point(4, 256)
		Me.lblAccumulator.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblAccumulator.Name = "lblAccumulator"
		Me.lblAccumulator.Size = New System.Drawing.Size(284, 38)
		Me.lblAccumulator.TabIndex = 20
		Me.lblAccumulator.Text = "Accumulator charged"
		Me.lblAccumulator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.HPUSwitch)
		Me.Panel1.Controls.Add(Me.lblHPU)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(1885, 100)
		Me.Panel1.TabIndex = 2
		'
		'HPUSwitch
		'
		Me.HPUSwitch.AutoSize = True
		Me.HPUSwitch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.HPUSwitch.BackColor = System.Drawing.Color.Transparent
		Me.HPUSwitch.Location = New System.Drawing.Point(343, 9)
		Me.HPUSwitch.Margin = New System.Windows.Forms.Padding(0)
		Me.HPUSwitch.Name = "HPUSwitch"
		Me.HPUSwitch.Size = New System.Drawing.Size(146, 81)
		Me.HPUSwitch.TabIndex = 3
		'
		'lblHPU
		'
		Me.lblHPU.AutoSize = True
		Me.lblHPU.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHPU.ForeColor = System.Drawing.Color.Black
		Me.lblHPU.Location = New System.Drawing.Point(79, 23)
		Me.lblHPU.Name = "lblHPU"
		Me.lblHPU.Size = New System.Drawing.Size(115, 60)
		Me.lblHPU.TabIndex = 1
		Me.lblHPU.Text = "HPU"
		'
		'ucHPUController
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Controls.Add(Me.Panel1)
		Me.Name = "ucHPUController"
		Me.Size = New System.Drawing.Size(1885, 904)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Private WithEvents UcSwitch1 As ucSwitch
	Private WithEvents TableLayoutPanel1 As TableLayoutPanel
	Private WithEvents lblHdrSignalName As Label
	Private WithEvents lblHdrEnabled As Label
	Private WithEvents lblHdrValue As Label
	Private WithEvents lblOilTempState As Label
	Private WithEvents lblMotorRunning As Label
	Private WithEvents lblFilter As Label
	Private WithEvents lblAccumulator As Label
	Private WithEvents lblOilTemp As Label
	Private WithEvents lblFilterState As Label
	Private WithEvents lblAccumulatorState As Label
	Private WithEvents lblMotorRunningState As Label
	Private WithEvents lblOiLevel As Label
	Private WithEvents lblOilLevelState As Label
	Private WithEvents FilterSwitch As ucSwitch
	Private WithEvents OilTempSwitch As ucSwitch
	Private WithEvents OilLevelSwitch As ucSwitch
	Private WithEvents AccumulatorSwitch As ucSwitch
	Private WithEvents HPUSwitch As ucHpuMotorSwitch
	Private WithEvents Panel1 As Panel
	Private WithEvents lblHPU As Label
End Class
