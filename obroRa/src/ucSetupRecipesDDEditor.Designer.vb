Partial Class ucSetupRecipesDDEditor
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSetupRecipesDDEditor))
        Dim TextShadower1 As gCursorLib.TextShadower = New gCursorLib.TextShadower()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.MenuPanel = New obroRa.ucSetupRecipesDDEditor.MenuGroupPanel()
        Me.flpPresets = New obroRa.ucSetupRecipesDDEditor.MenuGroup()
        Me.picPreset1 = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picPreset2 = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picPreset3 = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picPreset4 = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picPreset5 = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.flpSensitivity = New obroRa.ucSetupRecipesDDEditor.MenuGroup()
        Me.picSensitivityLow = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picSensitivityMedium = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picSensitivityHigh = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picSensitivityCustom = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.flpVelocities = New obroRa.ucSetupRecipesDDEditor.MenuGroup()
        Me.picVelocity_Slow1 = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picVelocity_Slow2 = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.flpMoveTo = New obroRa.ucSetupRecipesDDEditor.MenuGroup()
        Me.picMoveTo_FullyOpened = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picMoveTo = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picMoveTo_FullyClosed = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picPressureProfile = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picFullFlow = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.flpTimers = New obroRa.ucSetupRecipesDDEditor.MenuGroup()
        Me.picEvent_Timer = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.flpTriggers = New obroRa.ucSetupRecipesDDEditor.MenuGroup()
        Me.picEvent_MC = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_SOI = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_SP = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_SOP = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_Pressure = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_Temperature = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_EOI = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_MO = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.picEvent_DigitalIn = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.lblTriggers = New System.Windows.Forms.Label()
        Me.lblDelay = New System.Windows.Forms.Label()
        Me.lblMoveTo = New System.Windows.Forms.Label()
        Me.lblVelocities = New System.Windows.Forms.Label()
        Me.lblSensitivity = New System.Windows.Forms.Label()
        Me.lblPresets = New System.Windows.Forms.Label()
        Me.lblBoost = New System.Windows.Forms.Label()
        Me.flpBoost = New obroRa.ucSetupRecipesDDEditor.MenuGroup()
        Me.picBoost = New obroRa.ucSetupRecipesDDEditor.MenuItem()
        Me.navbarZones = New RALBETO.Framework.Core.NavigationBar()
        Me.tlpDefaultSensitivity = New System.Windows.Forms.TableLayoutPanel()
        Me.picSequencePID = New System.Windows.Forms.PictureBox()
        Me.lblDefaultSensitivity = New System.Windows.Forms.Label()
        Me.lblDragInstructions = New System.Windows.Forms.Label()
        Me.lblPinSequenceSteps = New System.Windows.Forms.Label()
        Me.lblTrash = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.RevertButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.picTrash = New System.Windows.Forms.PictureBox()
        Me.btDeleteAll = New RALBETO.Framework.Core.UI.ActionButton()
        Me.cwPlot = New RALBETO.Framework.Plotting.WaveformGraph()
        Me.wfpPosBeforeProfile = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.TimeAxis = New RALBETO.Framework.Plotting.XAxis()
        Me.PositionAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.wfpPosProfile = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.wfpPosAfterProfile = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.wfpScrew = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.SpAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.btApply = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btCopy = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnSP = New System.Windows.Forms.Button()
        Me.Zone_1ViewPort = New System.Windows.Forms.Panel()
        Me.Zone_1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.tmrDelete = New System.Windows.Forms.Timer(Me.components)
        Me.GCursor1 = New gCursorLib.gCursor(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.MenuPanel.SuspendLayout()
        Me.flpPresets.SuspendLayout()
        CType(Me.picPreset1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreset2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreset3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreset4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreset5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpSensitivity.SuspendLayout()
        CType(Me.picSensitivityLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSensitivityMedium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSensitivityHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSensitivityCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpVelocities.SuspendLayout()
        CType(Me.picVelocity_Slow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVelocity_Slow2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpMoveTo.SuspendLayout()
        CType(Me.picMoveTo_FullyOpened, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMoveTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMoveTo_FullyClosed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPressureProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFullFlow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpTimers.SuspendLayout()
        CType(Me.picEvent_Timer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpTriggers.SuspendLayout()
        CType(Me.picEvent_MC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_SOI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_SP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_SOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_Pressure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_Temperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_EOI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_MO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvent_DigitalIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpBoost.SuspendLayout()
        CType(Me.picBoost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpDefaultSensitivity.SuspendLayout()
        CType(Me.picSequencePID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.picTrash, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cwPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wfpPosBeforeProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PositionAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wfpPosProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wfpPosAfterProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wfpScrew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Zone_1ViewPort.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.MenuPanel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.navbarZones, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tlpDefaultSensitivity, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDragInstructions, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPinSequenceSteps, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTrash, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Zone_1ViewPort, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(2207, 1000)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'MenuPanel
        '
        Me.MenuPanel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.MenuPanel, 3)
        Me.MenuPanel.Controls.Add(Me.flpPresets, 12, 1)
        Me.MenuPanel.Controls.Add(Me.flpSensitivity, 8, 1)
        Me.MenuPanel.Controls.Add(Me.flpVelocities, 6, 1)
        Me.MenuPanel.Controls.Add(Me.flpMoveTo, 4, 1)
        Me.MenuPanel.Controls.Add(Me.flpTimers, 2, 1)
        Me.MenuPanel.Controls.Add(Me.flpTriggers, 0, 1)
        Me.MenuPanel.Controls.Add(Me.lblTriggers, 0, 0)
        Me.MenuPanel.Controls.Add(Me.lblDelay, 2, 0)
        Me.MenuPanel.Controls.Add(Me.lblMoveTo, 4, 0)
        Me.MenuPanel.Controls.Add(Me.lblVelocities, 6, 0)
        Me.MenuPanel.Controls.Add(Me.lblSensitivity, 8, 0)
        Me.MenuPanel.Controls.Add(Me.lblPresets, 12, 0)
        Me.MenuPanel.Controls.Add(Me.lblBoost, 10, 0)
        Me.MenuPanel.Controls.Add(Me.flpBoost, 10, 1)
        Me.MenuPanel.GutterWidth = 40
        Me.MenuPanel.Location = New System.Drawing.Point(303, 139)
        Me.MenuPanel.Margin = New System.Windows.Forms.Padding(5)
        Me.MenuPanel.Name = "MenuPanel"
        Me.MenuPanel.Size = New System.Drawing.Size(1600, 211)
        Me.MenuPanel.TabIndex = 61
        '
        'flpPresets
        '
        Me.flpPresets.Controls.Add(Me.picPreset1)
        Me.flpPresets.Controls.Add(Me.picPreset2)
        Me.flpPresets.Controls.Add(Me.picPreset3)
        Me.flpPresets.Controls.Add(Me.picPreset4)
        Me.flpPresets.Controls.Add(Me.picPreset5)
        Me.flpPresets.Location = New System.Drawing.Point(1327, 31)
        Me.flpPresets.Name = "flpPresets"
        Me.flpPresets.TabIndex = 5
        '
        'picPreset1
        '
        Me.picPreset1.Image = CType(resources.GetObject("picPreset1.Image"), System.Drawing.Image)
        Me.picPreset1.Item = SSE.Item.Pre_Set1
        Me.picPreset1.Location = New System.Drawing.Point(10, 10)
        Me.picPreset1.Name = "picPreset1"
        Me.picPreset1.TabIndex = 0
        '
        'picPreset2
        '
        Me.picPreset2.Image = CType(resources.GetObject("picPreset2.Image"), System.Drawing.Image)
        Me.picPreset2.Item = SSE.Item.Pre_Set2
        Me.picPreset2.Location = New System.Drawing.Point(100, 10)
        Me.picPreset2.Name = "picPreset2"
        Me.picPreset2.TabIndex = 0
        '
        'picPreset3
        '
        Me.picPreset3.Image = CType(resources.GetObject("picPreset3.Image"), System.Drawing.Image)
        Me.picPreset3.Item = SSE.Item.Pre_Set3
        Me.picPreset3.Location = New System.Drawing.Point(190, 10)
        Me.picPreset3.Name = "picPreset3"
        Me.picPreset3.TabIndex = 0
        '
        'picPreset4
        '
        Me.picPreset4.Image = CType(resources.GetObject("picPreset4.Image"), System.Drawing.Image)
        Me.picPreset4.Item = SSE.Item.Pre_Set4
        Me.picPreset4.Location = New System.Drawing.Point(10, 100)
        Me.picPreset4.Name = "picPreset4"
        Me.picPreset4.TabIndex = 0
        '
        'picPreset5
        '
        Me.picPreset5.Image = CType(resources.GetObject("picPreset5.Image"), System.Drawing.Image)
        Me.picPreset5.Item = SSE.Item.Pre_Set5
        Me.picPreset5.Location = New System.Drawing.Point(100, 100)
        Me.picPreset5.Name = "picPreset5"
        Me.picPreset5.TabIndex = 0
        '
        'flpSensitivity
        '
        Me.flpSensitivity.Controls.Add(Me.picSensitivityLow)
        Me.flpSensitivity.Controls.Add(Me.picSensitivityMedium)
        Me.flpSensitivity.Controls.Add(Me.picSensitivityHigh)
        Me.flpSensitivity.Controls.Add(Me.picSensitivityCustom)
        Me.flpSensitivity.Location = New System.Drawing.Point(1014, 31)
        Me.flpSensitivity.Name = "flpSensitivity"
        Me.flpSensitivity.TabIndex = 6
        '
        'picSensitivityLow
        '
        Me.picSensitivityLow.Image = CType(resources.GetObject("picSensitivityLow.Image"), System.Drawing.Image)
        Me.picSensitivityLow.Item = SSE.Item.LowSensitivity
        Me.picSensitivityLow.Location = New System.Drawing.Point(10, 10)
        Me.picSensitivityLow.Name = "picSensitivityLow"
        Me.picSensitivityLow.TabIndex = 0
        '
        'picSensitivityMedium
        '
        Me.picSensitivityMedium.Image = CType(resources.GetObject("picSensitivityMedium.Image"), System.Drawing.Image)
        Me.picSensitivityMedium.Item = SSE.Item.MediumSensitivity
        Me.picSensitivityMedium.Location = New System.Drawing.Point(100, 10)
        Me.picSensitivityMedium.Name = "picSensitivityMedium"
        Me.picSensitivityMedium.TabIndex = 0
        '
        'picSensitivityHigh
        '
        Me.picSensitivityHigh.Image = CType(resources.GetObject("picSensitivityHigh.Image"), System.Drawing.Image)
        Me.picSensitivityHigh.Item = SSE.Item.HighSensitivity
        Me.picSensitivityHigh.Location = New System.Drawing.Point(10, 100)
        Me.picSensitivityHigh.Name = "picSensitivityHigh"
        Me.picSensitivityHigh.TabIndex = 0
        '
        'picSensitivityCustom
        '
        Me.picSensitivityCustom.Image = CType(resources.GetObject("picSensitivityCustom.Image"), System.Drawing.Image)
        Me.picSensitivityCustom.Item = SSE.Item.CustomSensitivity
        Me.picSensitivityCustom.Location = New System.Drawing.Point(100, 100)
        Me.picSensitivityCustom.Name = "picSensitivityCustom"
        Me.picSensitivityCustom.TabIndex = 0
        '
        'flpVelocities
        '
        Me.flpVelocities.Controls.Add(Me.picVelocity_Slow1)
        Me.flpVelocities.Controls.Add(Me.picVelocity_Slow2)
        Me.flpVelocities.Location = New System.Drawing.Point(879, 31)
        Me.flpVelocities.Name = "flpVelocities"
        Me.flpVelocities.TabIndex = 6
        '
        'picVelocity_Slow1
        '
        Me.picVelocity_Slow1.Image = CType(resources.GetObject("picVelocity_Slow1.Image"), System.Drawing.Image)
        Me.picVelocity_Slow1.Item = SSE.Item.SlowVelocity1
        Me.picVelocity_Slow1.Location = New System.Drawing.Point(10, 10)
        Me.picVelocity_Slow1.Name = "picVelocity_Slow1"
        Me.picVelocity_Slow1.TabIndex = 1
        '
        'picVelocity_Slow2
        '
        Me.picVelocity_Slow2.Image = CType(resources.GetObject("picVelocity_Slow2.Image"), System.Drawing.Image)
        Me.picVelocity_Slow2.Item = SSE.Item.SlowVelocity2
        Me.picVelocity_Slow2.Location = New System.Drawing.Point(10, 100)
        Me.picVelocity_Slow2.Name = "picVelocity_Slow2"
        Me.picVelocity_Slow2.TabIndex = 0
        '
        'flpMoveTo
        '
        Me.flpMoveTo.Controls.Add(Me.picMoveTo_FullyOpened)
        Me.flpMoveTo.Controls.Add(Me.picMoveTo)
        Me.flpMoveTo.Controls.Add(Me.picMoveTo_FullyClosed)
        Me.flpMoveTo.Controls.Add(Me.picPressureProfile)
        Me.flpMoveTo.Controls.Add(Me.picFullFlow)
        Me.flpMoveTo.Location = New System.Drawing.Point(586, 31)
        Me.flpMoveTo.Name = "flpMoveTo"
        Me.flpMoveTo.TabIndex = 6
        '
        'picMoveTo_FullyOpened
        '
        Me.picMoveTo_FullyOpened.Image = CType(resources.GetObject("picMoveTo_FullyOpened.Image"), System.Drawing.Image)
        Me.picMoveTo_FullyOpened.Item = SSE.Item.FullyOpened
        Me.picMoveTo_FullyOpened.Location = New System.Drawing.Point(10, 10)
        Me.picMoveTo_FullyOpened.Name = "picMoveTo_FullyOpened"
        Me.picMoveTo_FullyOpened.TabIndex = 0
        '
        'picMoveTo
        '
        Me.picMoveTo.Image = CType(resources.GetObject("picMoveTo.Image"), System.Drawing.Image)
        Me.picMoveTo.Item = SSE.Item.MoveTo
        Me.picMoveTo.Location = New System.Drawing.Point(100, 10)
        Me.picMoveTo.Name = "picMoveTo"
        Me.picMoveTo.TabIndex = 0
        '
        'picMoveTo_FullyClosed
        '
        Me.picMoveTo_FullyClosed.Image = CType(resources.GetObject("picMoveTo_FullyClosed.Image"), System.Drawing.Image)
        Me.picMoveTo_FullyClosed.InitialImage = My.Resources.Resources._50sqFF
        Me.picMoveTo_FullyClosed.Item = SSE.Item.FullyClosed
        Me.picMoveTo_FullyClosed.Location = New System.Drawing.Point(190, 10)
        Me.picMoveTo_FullyClosed.Name = "picMoveTo_FullyClosed"
        Me.picMoveTo_FullyClosed.TabIndex = 0
        '
        'picPressureProfile
        '
        Me.picPressureProfile.Image = CType(resources.GetObject("picPressureProfile.Image"), System.Drawing.Image)
        Me.picPressureProfile.Item = SSE.Item.PreProfile
        Me.picPressureProfile.Location = New System.Drawing.Point(10, 100)
        Me.picPressureProfile.Name = "picPressureProfile"
        Me.picPressureProfile.TabIndex = 2
        '
        'picFullFlow
        '
        Me.picFullFlow.Image = CType(resources.GetObject("picFullFlow.Image"), System.Drawing.Image)
        Me.picFullFlow.Item = SSE.Item.FullFlow
        Me.picFullFlow.Location = New System.Drawing.Point(100, 100)
        Me.picFullFlow.Name = "picFullFlow"
        Me.picFullFlow.TabIndex = 3
        '
        'flpTimers
        '
        Me.flpTimers.Controls.Add(Me.picEvent_Timer)
        Me.flpTimers.Location = New System.Drawing.Point(475, 31)
        Me.flpTimers.Name = "flpTimers"
        Me.flpTimers.TabIndex = 6
        '
        'picEvent_Timer
        '
        Me.picEvent_Timer.Image = CType(resources.GetObject("picEvent_Timer.Image"), System.Drawing.Image)
        Me.picEvent_Timer.Item = SSE.Item.Timer
        Me.picEvent_Timer.Location = New System.Drawing.Point(10, 10)
        Me.picEvent_Timer.Name = "picEvent_Timer"
        Me.picEvent_Timer.TabIndex = 0
        '
        'flpTriggers
        '
        Me.flpTriggers.Controls.Add(Me.picEvent_MC)
        Me.flpTriggers.Controls.Add(Me.picEvent_SOI)
        Me.flpTriggers.Controls.Add(Me.picEvent_SP)
        Me.flpTriggers.Controls.Add(Me.picEvent_SOP)
        Me.flpTriggers.Controls.Add(Me.picEvent_Pressure)
        Me.flpTriggers.Controls.Add(Me.picEvent_Temperature)
        Me.flpTriggers.Controls.Add(Me.picEvent_EOI)
        Me.flpTriggers.Controls.Add(Me.picEvent_MO)
        Me.flpTriggers.Controls.Add(Me.picEvent_DigitalIn)
        Me.flpTriggers.Location = New System.Drawing.Point(0, 31)
        Me.flpTriggers.Name = "flpTriggers"
        Me.flpTriggers.TabIndex = 5
        '
        'picEvent_MC
        '
        Me.picEvent_MC.Image = CType(resources.GetObject("picEvent_MC.Image"), System.Drawing.Image)
        Me.picEvent_MC.Item = SSE.Item.MC
        Me.picEvent_MC.Location = New System.Drawing.Point(10, 10)
        Me.picEvent_MC.Name = "picEvent_MC"
        Me.picEvent_MC.TabIndex = 0
        '
        'picEvent_SOI
        '
        Me.picEvent_SOI.Image = CType(resources.GetObject("picEvent_SOI.Image"), System.Drawing.Image)
        Me.picEvent_SOI.Item = SSE.Item.SOI
        Me.picEvent_SOI.Location = New System.Drawing.Point(100, 10)
        Me.picEvent_SOI.Name = "picEvent_SOI"
        Me.picEvent_SOI.TabIndex = 0
        '
        'picEvent_SP
        '
        Me.picEvent_SP.Image = CType(resources.GetObject("picEvent_SP.Image"), System.Drawing.Image)
        Me.picEvent_SP.Item = SSE.Item.SP
        Me.picEvent_SP.Location = New System.Drawing.Point(190, 10)
        Me.picEvent_SP.Name = "picEvent_SP"
        Me.picEvent_SP.TabIndex = 0
        '
        'picEvent_SOP
        '
        Me.picEvent_SOP.Image = CType(resources.GetObject("picEvent_SOP.Image"), System.Drawing.Image)
        Me.picEvent_SOP.Item = SSE.Item.SOP
        Me.picEvent_SOP.Location = New System.Drawing.Point(280, 10)
        Me.picEvent_SOP.Name = "picEvent_SOP"
        Me.picEvent_SOP.TabIndex = 0
        '
        'picEvent_Pressure
        '
        Me.picEvent_Pressure.Image = CType(resources.GetObject("picEvent_Pressure.Image"), System.Drawing.Image)
        Me.picEvent_Pressure.Item = SSE.Item.Pressure
        Me.picEvent_Pressure.Location = New System.Drawing.Point(370, 10)
        Me.picEvent_Pressure.Name = "picEvent_Pressure"
        Me.picEvent_Pressure.TabIndex = 0
        '
        'picEvent_Temperature
        '
        Me.picEvent_Temperature.Image = CType(resources.GetObject("picEvent_Temperature.Image"), System.Drawing.Image)
        Me.picEvent_Temperature.Item = SSE.Item.Temperature
        Me.picEvent_Temperature.Location = New System.Drawing.Point(10, 100)
        Me.picEvent_Temperature.Name = "picEvent_Temperature"
        Me.picEvent_Temperature.TabIndex = 0
        '
        'picEvent_EOI
        '
        Me.picEvent_EOI.Image = CType(resources.GetObject("picEvent_EOI.Image"), System.Drawing.Image)
        Me.picEvent_EOI.Item = SSE.Item.EOI
        Me.picEvent_EOI.Location = New System.Drawing.Point(100, 100)
        Me.picEvent_EOI.Name = "picEvent_EOI"
        Me.picEvent_EOI.TabIndex = 0
        '
        'picEvent_MO
        '
        Me.picEvent_MO.Image = CType(resources.GetObject("picEvent_MO.Image"), System.Drawing.Image)
        Me.picEvent_MO.Item = SSE.Item.MO
        Me.picEvent_MO.Location = New System.Drawing.Point(190, 100)
        Me.picEvent_MO.Name = "picEvent_MO"
        Me.picEvent_MO.TabIndex = 0
        '
        'picEvent_DigitalIn
        '
        Me.picEvent_DigitalIn.Image = CType(resources.GetObject("picEvent_DigitalIn.Image"), System.Drawing.Image)
        Me.picEvent_DigitalIn.Item = SSE.Item.DigitalIn
        Me.picEvent_DigitalIn.Location = New System.Drawing.Point(280, 100)
        Me.picEvent_DigitalIn.Name = "picEvent_DigitalIn"
        Me.picEvent_DigitalIn.TabIndex = 1
        '
        'lblTriggers
        '
        Me.lblTriggers.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTriggers.AutoSize = True
        Me.lblTriggers.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblTriggers.Location = New System.Drawing.Point(5, 0)
        Me.lblTriggers.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblTriggers.Name = "lblTriggers"
        Me.lblTriggers.Size = New System.Drawing.Size(94, 31)
        Me.lblTriggers.TabIndex = 1
        Me.lblTriggers.Text = "Triggers"
        Me.lblTriggers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDelay
        '
        Me.lblDelay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDelay.AutoSize = True
        Me.lblDelay.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblDelay.Location = New System.Drawing.Point(482, 0)
        Me.lblDelay.Margin = New System.Windows.Forms.Padding(7, 0, 0, 0)
        Me.lblDelay.Name = "lblDelay"
        Me.lblDelay.Size = New System.Drawing.Size(70, 31)
        Me.lblDelay.TabIndex = 1
        Me.lblDelay.Text = "Delay"
        Me.lblDelay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMoveTo
        '
        Me.lblMoveTo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMoveTo.AutoSize = True
        Me.lblMoveTo.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblMoveTo.Location = New System.Drawing.Point(586, 0)
        Me.lblMoveTo.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.lblMoveTo.Name = "lblMoveTo"
        Me.lblMoveTo.Size = New System.Drawing.Size(96, 31)
        Me.lblMoveTo.TabIndex = 1
        Me.lblMoveTo.Text = "Move To"
        Me.lblMoveTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVelocities
        '
        Me.lblVelocities.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblVelocities.AutoSize = True
        Me.lblVelocities.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblVelocities.Location = New System.Drawing.Point(879, 0)
        Me.lblVelocities.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.lblVelocities.Name = "lblVelocities"
        Me.lblVelocities.Size = New System.Drawing.Size(110, 31)
        Me.lblVelocities.TabIndex = 1
        Me.lblVelocities.Text = "Velocities"
        Me.lblVelocities.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSensitivity
        '
        Me.lblSensitivity.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSensitivity.AutoSize = True
        Me.lblSensitivity.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblSensitivity.Location = New System.Drawing.Point(1014, 0)
        Me.lblSensitivity.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.lblSensitivity.Name = "lblSensitivity"
        Me.lblSensitivity.Size = New System.Drawing.Size(118, 31)
        Me.lblSensitivity.TabIndex = 1
        Me.lblSensitivity.Text = "Sensitivity"
        Me.lblSensitivity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPresets
        '
        Me.lblPresets.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPresets.AutoSize = True
        Me.lblPresets.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblPresets.Location = New System.Drawing.Point(1327, 0)
        Me.lblPresets.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.lblPresets.Name = "lblPresets"
        Me.lblPresets.Size = New System.Drawing.Size(98, 31)
        Me.lblPresets.TabIndex = 8
        Me.lblPresets.Text = "Pre-Sets"
        Me.lblPresets.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBoost
        '
        Me.lblBoost.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblBoost.AutoSize = True
        Me.lblBoost.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblBoost.Location = New System.Drawing.Point(1216, 0)
        Me.lblBoost.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.lblBoost.Name = "lblBoost"
        Me.lblBoost.Size = New System.Drawing.Size(72, 31)
        Me.lblBoost.TabIndex = 1
        Me.lblBoost.Text = "Boost"
        Me.lblBoost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flpBoost
        '
        Me.flpBoost.Controls.Add(Me.picBoost)
        Me.flpBoost.Location = New System.Drawing.Point(1216, 31)
        Me.flpBoost.Name = "flpBoost"
        Me.flpBoost.TabIndex = 0
        '
        'picBoost
        '
        Me.picBoost.Image = CType(resources.GetObject("picBoost.Image"), System.Drawing.Image)
        Me.picBoost.Item = SSE.Item.Boost
        Me.picBoost.Location = New System.Drawing.Point(10, 10)
        Me.picBoost.Name = "picBoost"
        Me.picBoost.TabIndex = 0
        '
        'navbarZones
        '
        Me.navbarZones.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.navbarZones.Location = New System.Drawing.Point(740, 15)
        Me.navbarZones.Margin = New System.Windows.Forms.Padding(5)
        Me.navbarZones.Name = "navbarZones"
        Me.navbarZones.Options = New Object(-1) {}
        Me.navbarZones.Selection = Nothing
        Me.navbarZones.SelectionIndex = -1
        Me.navbarZones.Size = New System.Drawing.Size(724, 74)
        Me.navbarZones.TabIndex = 16
        '
        'tlpDefaultSensitivity
        '
        Me.tlpDefaultSensitivity.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.tlpDefaultSensitivity.AutoSize = True
        Me.tlpDefaultSensitivity.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpDefaultSensitivity.ColumnCount = 2
        Me.tlpDefaultSensitivity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDefaultSensitivity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDefaultSensitivity.Controls.Add(Me.picSequencePID, 1, 0)
        Me.tlpDefaultSensitivity.Controls.Add(Me.lblDefaultSensitivity, 0, 0)
        Me.tlpDefaultSensitivity.Location = New System.Drawing.Point(1727, 5)
        Me.tlpDefaultSensitivity.Margin = New System.Windows.Forms.Padding(5)
        Me.tlpDefaultSensitivity.Name = "tlpDefaultSensitivity"
        Me.tlpDefaultSensitivity.RowCount = 1
        Me.tlpDefaultSensitivity.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDefaultSensitivity.Size = New System.Drawing.Size(475, 94)
        Me.tlpDefaultSensitivity.TabIndex = 36
        '
        'picSequencePID
        '
        Me.picSequencePID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSequencePID.Image = My.Resources.Resources.blk100sqSensitivityLow
        Me.picSequencePID.Location = New System.Drawing.Point(378, 4)
        Me.picSequencePID.Margin = New System.Windows.Forms.Padding(4)
        Me.picSequencePID.Name = "picSequencePID"
        Me.picSequencePID.Size = New System.Drawing.Size(93, 86)
        Me.picSequencePID.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSequencePID.TabIndex = 30
        Me.picSequencePID.TabStop = False
        '
        'lblDefaultSensitivity
        '
        Me.lblDefaultSensitivity.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDefaultSensitivity.AutoSize = True
        Me.lblDefaultSensitivity.Font = New System.Drawing.Font("Source Sans Pro", 14.0!)
        Me.lblDefaultSensitivity.Location = New System.Drawing.Point(5, 31)
        Me.lblDefaultSensitivity.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblDefaultSensitivity.Name = "lblDefaultSensitivity"
        Me.lblDefaultSensitivity.Size = New System.Drawing.Size(364, 31)
        Me.lblDefaultSensitivity.TabIndex = 29
        Me.lblDefaultSensitivity.Text = "Default sensitivity for the sequence"
        Me.lblDefaultSensitivity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDragInstructions
        '
        Me.lblDragInstructions.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDragInstructions.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDragInstructions, 3)
        Me.lblDragInstructions.Font = New System.Drawing.Font("Source Sans Pro", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblDragInstructions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblDragInstructions.Location = New System.Drawing.Point(5, 104)
        Me.lblDragInstructions.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lblDragInstructions.Name = "lblDragInstructions"
        Me.lblDragInstructions.Size = New System.Drawing.Size(1067, 30)
        Me.lblDragInstructions.TabIndex = 37
        Me.lblDragInstructions.Text = "Drag recipe items into pin sequencer to edit"
        Me.lblDragInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPinSequenceSteps
        '
        Me.lblPinSequenceSteps.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPinSequenceSteps.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblPinSequenceSteps, 3)
        Me.lblPinSequenceSteps.Font = New System.Drawing.Font("Source Sans Pro", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPinSequenceSteps.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblPinSequenceSteps.Location = New System.Drawing.Point(5, 355)
        Me.lblPinSequenceSteps.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lblPinSequenceSteps.Name = "lblPinSequenceSteps"
        Me.lblPinSequenceSteps.Size = New System.Drawing.Size(1067, 30)
        Me.lblPinSequenceSteps.TabIndex = 59
        Me.lblPinSequenceSteps.Text = "Pin sequencer steps"
        Me.lblPinSequenceSteps.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTrash
        '
        Me.lblTrash.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTrash.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblTrash, 3)
        Me.lblTrash.Font = New System.Drawing.Font("Source Sans Pro", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTrash.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblTrash.Location = New System.Drawing.Point(5, 659)
        Me.lblTrash.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lblTrash.Name = "lblTrash"
        Me.lblTrash.Size = New System.Drawing.Size(1067, 30)
        Me.lblTrash.TabIndex = 58
        Me.lblTrash.Text = "Drag step to  trash bin to remove the step"
        Me.lblTrash.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.RevertButton, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.picTrash, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btDeleteAll, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cwPlot, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btApply, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btCopy, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSP, 2, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(5, 693)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(2197, 303)
        Me.TableLayoutPanel2.TabIndex = 60
        '
        'RevertButton
        '
        Me.RevertButton.AutoSize = False
        Me.RevertButton.BackColor = System.Drawing.Color.White
        Me.RevertButton.Enabled = False
        Me.RevertButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RevertButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.RevertButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.RevertButton.Location = New System.Drawing.Point(5, 198)
        Me.RevertButton.Margin = New System.Windows.Forms.Padding(5, 0, 5, 25)
        Me.RevertButton.MinimumSize = New System.Drawing.Size(160, 74)
        Me.RevertButton.Name = "RevertButton"
        Me.RevertButton.Size = New System.Drawing.Size(400, 74)
        Me.RevertButton.TabIndex = 38
        Me.RevertButton.Text = "Revert"
        Me.RevertButton.UseVisualStyleBackColor = False
        '
        'picTrash
        '
        Me.picTrash.AllowDrop = True
        Me.picTrash.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picTrash.BackColor = System.Drawing.Color.White
        Me.picTrash.BackgroundImage = My.Resources.Resources.TrashCan
        Me.picTrash.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picTrash.Location = New System.Drawing.Point(5, 0)
        Me.picTrash.Margin = New System.Windows.Forms.Padding(5, 0, 5, 25)
        Me.picTrash.Name = "picTrash"
        Me.picTrash.Size = New System.Drawing.Size(400, 74)
        Me.picTrash.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTrash.TabIndex = 4
        Me.picTrash.TabStop = False
        '
        'btDeleteAll
        '
        Me.btDeleteAll.AutoSize = False
        Me.btDeleteAll.BackColor = System.Drawing.Color.White
        Me.btDeleteAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDeleteAll.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btDeleteAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btDeleteAll.Location = New System.Drawing.Point(5, 99)
        Me.btDeleteAll.Margin = New System.Windows.Forms.Padding(5, 0, 5, 25)
        Me.btDeleteAll.MinimumSize = New System.Drawing.Size(160, 74)
        Me.btDeleteAll.Name = "btDeleteAll"
        Me.btDeleteAll.Size = New System.Drawing.Size(400, 74)
        Me.btDeleteAll.TabIndex = 35
        Me.btDeleteAll.Text = "Delete All steps"
        Me.btDeleteAll.UseVisualStyleBackColor = False
        '
        'cwPlot
        '
        Me.cwPlot.CaptionFont = New System.Drawing.Font("Source Sans Pro", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cwPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cwPlot.InspectorColor = System.Drawing.Color.Black
        Me.cwPlot.Location = New System.Drawing.Point(414, 4)
        Me.cwPlot.Margin = New System.Windows.Forms.Padding(4)
        Me.cwPlot.Name = "cwPlot"
        Me.cwPlot.PlotAreaColor = System.Drawing.Color.White
        Me.cwPlot.Plots.Add(Me.wfpPosBeforeProfile)
        Me.cwPlot.Plots.Add(Me.wfpPosProfile)
        Me.cwPlot.Plots.Add(Me.wfpPosAfterProfile)
        Me.cwPlot.Plots.Add(Me.wfpScrew)
        Me.TableLayoutPanel2.SetRowSpan(Me.cwPlot, 3)
        Me.cwPlot.Size = New System.Drawing.Size(1369, 295)
        Me.cwPlot.TabIndex = 39
        Me.cwPlot.XAxes.Add(Me.TimeAxis)
        Me.cwPlot.YAxes.Add(Me.PositionAxis)
        Me.cwPlot.YAxes.Add(Me.SpAxis)
        '
        'wfpPosBeforeProfile
        '
        Me.wfpPosBeforeProfile.FillToBaseColor = System.Drawing.Color.Empty
        Me.wfpPosBeforeProfile.LineColor = System.Drawing.Color.Fuchsia
        Me.wfpPosBeforeProfile.LineWidth = 5!
        Me.wfpPosBeforeProfile.XAxis = Me.TimeAxis
        Me.wfpPosBeforeProfile.YAxis = Me.PositionAxis
        '
        'TimeAxis
        '
        Me.TimeAxis.CaptionFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeAxis.MajorDivisions.GridVisible = True
        Me.TimeAxis.MajorDivisions.LabelBackColor = System.Drawing.Color.Transparent
        Me.TimeAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Auto, "G2")
        Me.TimeAxis.Mode = RALBETO.Framework.Plotting.AxisMode.ByRange
        Me.TimeAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        Me.TimeAxis.StripChartCount = 0
        '
        'PositionAxis
        '
        Me.PositionAxis.Caption = "Position from Home (mm)"
        Me.PositionAxis.CaptionBackColor = System.Drawing.Color.Violet
        Me.PositionAxis.CaptionFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PositionAxis.CaptionForeColor = System.Drawing.Color.White
        Me.PositionAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Auto, "G2")
        Me.PositionAxis.Mode = RALBETO.Framework.Plotting.AxisMode.ByRange
        Me.PositionAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'wfpPosProfile
        '
        Me.wfpPosProfile.FillToBaseColor = System.Drawing.Color.Empty
        Me.wfpPosProfile.LineColor = System.Drawing.Color.Fuchsia
        Me.wfpPosProfile.LineStyle = RALBETO.Framework.Plotting.LineStyle.DashDot
        Me.wfpPosProfile.LineWidth = 1.0!
        Me.wfpPosProfile.Visible = False
        Me.wfpPosProfile.XAxis = Me.TimeAxis
        Me.wfpPosProfile.YAxis = Me.PositionAxis
        '
        'wfpPosAfterProfile
        '
        Me.wfpPosAfterProfile.FillToBaseColor = System.Drawing.Color.Empty
        Me.wfpPosAfterProfile.LineColor = System.Drawing.Color.Fuchsia
        Me.wfpPosAfterProfile.LineWidth = 5!
        Me.wfpPosAfterProfile.Visible = False
        Me.wfpPosAfterProfile.XAxis = Me.TimeAxis
        Me.wfpPosAfterProfile.YAxis = Me.PositionAxis
        '
        'wfpScrew
        '
        Me.wfpScrew.FillToBaseColor = System.Drawing.Color.Empty
        Me.wfpScrew.LineColor = System.Drawing.Color.Lime
        Me.wfpScrew.LineWidth = 5!
        Me.wfpScrew.Visible = False
        Me.wfpScrew.XAxis = Me.TimeAxis
        Me.wfpScrew.YAxis = Me.SpAxis
        '
        'SpAxis
        '
        Me.SpAxis.Caption = "Screw Position (mm)"
        Me.SpAxis.CaptionBackColor = System.Drawing.Color.SpringGreen
        Me.SpAxis.CaptionFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpAxis.CaptionForeColor = System.Drawing.Color.Empty
        Me.SpAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Auto, "G2")
        Me.SpAxis.Mode = RALBETO.Framework.Plotting.AxisMode.ByRange
        Me.SpAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'btApply
        '
        Me.btApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btApply.AutoSize = False
        Me.btApply.BackColor = System.Drawing.Color.White
        Me.btApply.Enabled = False
        Me.btApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btApply.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btApply.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btApply.Location = New System.Drawing.Point(1792, 0)
        Me.btApply.Margin = New System.Windows.Forms.Padding(5, 0, 5, 25)
        Me.btApply.MinimumSize = New System.Drawing.Size(160, 74)
        Me.btApply.Name = "btApply"
        Me.btApply.Size = New System.Drawing.Size(400, 74)
        Me.btApply.TabIndex = 40
        Me.btApply.Text = "Apply Changes"
        Me.btApply.UseVisualStyleBackColor = False
        '
        'btCopy
        '
        Me.btCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCopy.AutoSize = False
        Me.btCopy.BackColor = System.Drawing.Color.White
        Me.btCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btCopy.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btCopy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btCopy.Location = New System.Drawing.Point(1792, 99)
        Me.btCopy.Margin = New System.Windows.Forms.Padding(5, 0, 5, 25)
        Me.btCopy.MinimumSize = New System.Drawing.Size(160, 74)
        Me.btCopy.Name = "btCopy"
        Me.btCopy.Size = New System.Drawing.Size(400, 74)
        Me.btCopy.TabIndex = 41
        Me.btCopy.Text = "Copy"
        Me.btCopy.UseVisualStyleBackColor = False
        '
        'btnSP
        '
        Me.btnSP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSP.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnSP.Image = My.Resources.Resources.DualGears
        Me.btnSP.Location = New System.Drawing.Point(1792, 198)
        Me.btnSP.Margin = New System.Windows.Forms.Padding(5, 0, 5, 25)
        Me.btnSP.Name = "btnSP"
        Me.btnSP.Size = New System.Drawing.Size(400, 74)
        Me.btnSP.TabIndex = 42
        Me.btnSP.UseVisualStyleBackColor = True
        '
        'Zone_1ViewPort
        '
        Me.Zone_1ViewPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.Zone_1ViewPort, 3)
        Me.Zone_1ViewPort.Controls.Add(Me.Zone_1)
        Me.Zone_1ViewPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Zone_1ViewPort.Location = New System.Drawing.Point(4, 389)
        Me.Zone_1ViewPort.Margin = New System.Windows.Forms.Padding(4)
        Me.Zone_1ViewPort.Name = "Zone_1ViewPort"
        Me.Zone_1ViewPort.Padding = New System.Windows.Forms.Padding(4)
        Me.Zone_1ViewPort.Size = New System.Drawing.Size(2199, 266)
        Me.Zone_1ViewPort.TabIndex = 63
        '
        'Zone_1
        '
        Me.Zone_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Zone_1.Location = New System.Drawing.Point(4, 4)
        Me.Zone_1.Margin = New System.Windows.Forms.Padding(4)
        Me.Zone_1.Name = "Zone_1"
        Me.Zone_1.Padding = New System.Windows.Forms.Padding(10)
        Me.Zone_1.Size = New System.Drawing.Size(20, 20)
        Me.Zone_1.TabIndex = 62
        '
        'tmrDelete
        '
        Me.tmrDelete.Interval = 1000
        '
        'GCursor1
        '
        Me.GCursor1.gBlackBitBack = True
        Me.GCursor1.gBoxShadow = True
        Me.GCursor1.gCursorImage = My.Resources.Resources.CursorIllegal
        Me.GCursor1.gEffect = gCursorLib.gCursor.eEffect.None
        Me.GCursor1.gFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCursor1.gHotSpot = System.Drawing.ContentAlignment.MiddleLeft
        Me.GCursor1.gIBTransp = 75
        Me.GCursor1.gImage = My.Resources.Resources._50sqCustomSensitivity
        Me.GCursor1.gImageBorderColor = System.Drawing.Color.Black
        Me.GCursor1.gImageBox = New System.Drawing.Size(65, 66)
        Me.GCursor1.gImageBoxColor = System.Drawing.Color.White
        Me.GCursor1.gITransp = 0
        Me.GCursor1.gScrolling = gCursorLib.gCursor.eScrolling.None
        Me.GCursor1.gShowImageBox = False
        Me.GCursor1.gShowTextBox = False
        Me.GCursor1.gTBTransp = 100
        Me.GCursor1.gText = "Example Text" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Second Line" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Third Line"
        Me.GCursor1.gTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.GCursor1.gTextAutoFit = gCursorLib.gCursor.eTextAutoFit.GCursor_Default
        Me.GCursor1.gTextBorderColor = System.Drawing.Color.White
        Me.GCursor1.gTextBox = New System.Drawing.Size(123, 133)
        Me.GCursor1.gTextBoxColor = System.Drawing.Color.White
        Me.GCursor1.gTextColor = System.Drawing.Color.Black
        Me.GCursor1.gTextFade = gCursorLib.gCursor.eTextFade.None
        Me.GCursor1.gTextMultiline = True
        Me.GCursor1.gTextShadow = False
        Me.GCursor1.gTextShadowColor = System.Drawing.Color.Black
        TextShadower1.Alignment = System.Drawing.ContentAlignment.MiddleCenter
        TextShadower1.Blur = 5.0!
        TextShadower1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextShadower1.Offset = CType(resources.GetObject("TextShadower3.Offset"), System.Drawing.PointF)
        TextShadower1.Padding = New System.Windows.Forms.Padding(0)
        TextShadower1.ShadowColor = System.Drawing.Color.Black
        TextShadower1.ShadowTransp = 0
        TextShadower1.Text = "Drop Shadow"
        TextShadower1.TextColor = System.Drawing.Color.Blue
        Me.GCursor1.gTextShadower = TextShadower1
        Me.GCursor1.gTTransp = 0
        Me.GCursor1.gType = gCursorLib.gCursor.eType.Complex
        '
        'ucSetupRecipesDDEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucSetupRecipesDDEditor"
        Me.Size = New System.Drawing.Size(2207, 1000)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.MenuPanel.ResumeLayout(False)
        Me.MenuPanel.PerformLayout()
        Me.flpPresets.ResumeLayout(False)
        CType(Me.picPreset1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreset2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreset3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreset4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreset5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpSensitivity.ResumeLayout(False)
        CType(Me.picSensitivityLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSensitivityMedium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSensitivityHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSensitivityCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpVelocities.ResumeLayout(False)
        CType(Me.picVelocity_Slow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVelocity_Slow2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpMoveTo.ResumeLayout(False)
        CType(Me.picMoveTo_FullyOpened, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMoveTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMoveTo_FullyClosed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPressureProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFullFlow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpTimers.ResumeLayout(False)
        CType(Me.picEvent_Timer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpTriggers.ResumeLayout(False)
        CType(Me.picEvent_MC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_SOI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_SP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_SOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_Pressure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_Temperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_EOI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_MO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvent_DigitalIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpBoost.ResumeLayout(False)
        CType(Me.picBoost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpDefaultSensitivity.ResumeLayout(False)
        Me.tlpDefaultSensitivity.PerformLayout()
        CType(Me.picSequencePID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.picTrash, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cwPlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wfpPosBeforeProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PositionAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wfpPosProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wfpPosAfterProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wfpScrew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpAxis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Zone_1ViewPort.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
