<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSimulator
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
        Me.lblRecipeTitle = New System.Windows.Forms.Label()
        Me.lblInjectionCycleTitle = New System.Windows.Forms.Label()
        Me.lblControlTitle = New System.Windows.Forms.Label()
        Me.lblSecondScrewDelay = New System.Windows.Forms.Label()
        Me.lblStage1Distance = New System.Windows.Forms.Label()
        Me.lblStage2Duration = New System.Windows.Forms.Label()
        Me.lblScrewRecoveryTime = New System.Windows.Forms.Label()
        Me.lblPackDuration = New System.Windows.Forms.Label()
        Me.lblCoolingDuration = New System.Windows.Forms.Label()
        Me.lblStage1Duration = New System.Windows.Forms.Label()
        Me.lblStage2Distance = New System.Windows.Forms.Label()
        Me.lblSecondScrewTrigger = New System.Windows.Forms.Label()
        Me.tlpScrewTriggerOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpControls = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpDebug = New System.Windows.Forms.TableLayoutPanel()
        Me.tboxStage1Distance = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxStage1Duration = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxStage2Distance = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxStage2Duration = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxScrewRecovery = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxPackDuration = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxCoolingDuration = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxSecondScrewDelay = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.obScrewTriggerSOI = New RALBETO.Framework.Core.UI.OptionButton()
        Me.obScrewTriggerSOP = New RALBETO.Framework.Core.UI.OptionButton()
        Me.obScrewTriggerEOI = New RALBETO.Framework.Core.UI.OptionButton()
        Me.obScrewTriggerMC = New RALBETO.Framework.Core.UI.OptionButton()
        Me.obRecipesDisk = New RALBETO.Framework.Core.UI.OptionButton()
        Me.dtReloadRecipe = New RALBETO.Framework.Core.DropTarget()
        Me.RecipeList = New RALBETO.Framework.Core.RecipeManagementFileList()
        Me.obRecipeDefaults = New RALBETO.Framework.Core.UI.OptionButton()
        Me.switchAutoManual = New obroRa.ucSwitch()
        Me.switchEstop = New obroRa.ucSwitch()
        Me.switchSafetyGate = New obroRa.ucSwitch()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        Dim tlpSettings As System.Windows.Forms.TableLayoutPanel
        Dim tlpFillers As System.Windows.Forms.TableLayoutPanel
        tlpMain = New System.Windows.Forms.TableLayoutPanel()
        tlpSettings = New System.Windows.Forms.TableLayoutPanel()
        tlpFillers = New System.Windows.Forms.TableLayoutPanel()
        tlpMain.SuspendLayout()
        tlpSettings.SuspendLayout()
        Me.tlpScrewTriggerOptions.SuspendLayout()
        Me.tlpControls.SuspendLayout()
        tlpFillers.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.AutoSize = True
        tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.ColumnCount = 5
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.Controls.Add(Me.lblRecipeTitle, 4, 0)
        tlpMain.Controls.Add(Me.lblInjectionCycleTitle, 0, 0)
        tlpMain.Controls.Add(Me.lblControlTitle, 2, 0)
        tlpMain.Controls.Add(tlpSettings, 0, 2)
        tlpMain.Controls.Add(Me.tlpControls, 2, 2)
        tlpMain.Controls.Add(tlpFillers, 4, 2)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 3
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.Size = New System.Drawing.Size(1789, 928)
        tlpMain.TabIndex = 0
        '
        'lblRecipeTitle
        '
        Me.lblRecipeTitle.AutoSize = True
        Me.lblRecipeTitle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRecipeTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblRecipeTitle.Location = New System.Drawing.Point(1086, 29)
        Me.lblRecipeTitle.Name = "lblRecipeTitle"
        Me.lblRecipeTitle.Size = New System.Drawing.Size(700, 29)
        Me.lblRecipeTitle.TabIndex = 5
        Me.lblRecipeTitle.Text = "Reset the Controller Type"
        Me.lblRecipeTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInjectionCycleTitle
        '
        Me.lblInjectionCycleTitle.AutoSize = True
        Me.lblInjectionCycleTitle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblInjectionCycleTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblInjectionCycleTitle.Location = New System.Drawing.Point(3, 29)
        Me.lblInjectionCycleTitle.Name = "lblInjectionCycleTitle"
        Me.lblInjectionCycleTitle.Size = New System.Drawing.Size(553, 29)
        Me.lblInjectionCycleTitle.TabIndex = 0
        Me.lblInjectionCycleTitle.Text = "Injection Cycle Definition"
        Me.lblInjectionCycleTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblControlTitle
        '
        Me.lblControlTitle.AutoSize = True
        Me.lblControlTitle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblControlTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblControlTitle.Location = New System.Drawing.Point(587, 0)
        Me.lblControlTitle.Name = "lblControlTitle"
        Me.lblControlTitle.Size = New System.Drawing.Size(468, 58)
        Me.lblControlTitle.TabIndex = 1
        Me.lblControlTitle.Text = "To start and stop a cycle," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "open and close the " & _
    "safety gate"
        Me.lblControlTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpSettings
        '
        tlpSettings.AutoSize = True
        tlpSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpSettings.ColumnCount = 3
        tlpSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        tlpSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpSettings.Controls.Add(Me.lblSecondScrewDelay, 0, 8)
        tlpSettings.Controls.Add(Me.tboxStage1Distance, 2, 0)
        tlpSettings.Controls.Add(Me.tboxStage1Duration, 2, 1)
        tlpSettings.Controls.Add(Me.tboxStage2Distance, 2, 2)
        tlpSettings.Controls.Add(Me.tboxStage2Duration, 2, 3)
        tlpSettings.Controls.Add(Me.tboxScrewRecovery, 2, 4)
        tlpSettings.Controls.Add(Me.tboxPackDuration, 2, 5)
        tlpSettings.Controls.Add(Me.tboxCoolingDuration, 2, 6)
        tlpSettings.Controls.Add(Me.lblStage1Distance, 0, 0)
        tlpSettings.Controls.Add(Me.lblStage2Duration, 0, 3)
        tlpSettings.Controls.Add(Me.lblScrewRecoveryTime, 0, 4)
        tlpSettings.Controls.Add(Me.lblPackDuration, 0, 5)
        tlpSettings.Controls.Add(Me.lblCoolingDuration, 0, 6)
        tlpSettings.Controls.Add(Me.lblStage1Duration, 0, 1)
        tlpSettings.Controls.Add(Me.lblStage2Distance, 0, 2)
        tlpSettings.Controls.Add(Me.lblSecondScrewTrigger, 0, 7)
        tlpSettings.Controls.Add(Me.tboxSecondScrewDelay, 2, 8)
        tlpSettings.Controls.Add(Me.tlpScrewTriggerOptions, 2, 7)
        tlpSettings.Location = New System.Drawing.Point(0, 78)
        tlpSettings.Margin = New System.Windows.Forms.Padding(0)
        tlpSettings.Name = "tlpSettings"
        tlpSettings.RowCount = 9
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSettings.Size = New System.Drawing.Size(559, 850)
        tlpSettings.TabIndex = 2
        '
        'lblSecondScrewDelay
        '
        Me.lblSecondScrewDelay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSecondScrewDelay.AutoSize = True
        Me.lblSecondScrewDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblSecondScrewDelay.Location = New System.Drawing.Point(3, 790)
        Me.lblSecondScrewDelay.Name = "lblSecondScrewDelay"
        Me.lblSecondScrewDelay.Size = New System.Drawing.Size(240, 29)
        Me.lblSecondScrewDelay.TabIndex = 25
        Me.lblSecondScrewDelay.Text = "Second screw delay"
        '
        'lblStage1Distance
        '
        Me.lblStage1Distance.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStage1Distance.AutoSize = True
        Me.lblStage1Distance.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblStage1Distance.Location = New System.Drawing.Point(3, 30)
        Me.lblStage1Distance.Name = "lblStage1Distance"
        Me.lblStage1Distance.Size = New System.Drawing.Size(303, 29)
        Me.lblStage1Distance.TabIndex = 17
        Me.lblStage1Distance.Text = "Stage 1 injection distance"
        '
        'lblStage2Duration
        '
        Me.lblStage2Duration.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStage2Duration.AutoSize = True
        Me.lblStage2Duration.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblStage2Duration.Location = New System.Drawing.Point(3, 300)
        Me.lblStage2Duration.Name = "lblStage2Duration"
        Me.lblStage2Duration.Size = New System.Drawing.Size(198, 29)
        Me.lblStage2Duration.TabIndex = 20
        Me.lblStage2Duration.Text = "Stage 2 duration"
        '
        'lblScrewRecoveryTime
        '
        Me.lblScrewRecoveryTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblScrewRecoveryTime.AutoSize = True
        Me.lblScrewRecoveryTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblScrewRecoveryTime.Location = New System.Drawing.Point(3, 390)
        Me.lblScrewRecoveryTime.Name = "lblScrewRecoveryTime"
        Me.lblScrewRecoveryTime.Size = New System.Drawing.Size(243, 29)
        Me.lblScrewRecoveryTime.TabIndex = 21
        Me.lblScrewRecoveryTime.Text = "Screw recovery time"
        '
        'lblPackDuration
        '
        Me.lblPackDuration.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPackDuration.AutoSize = True
        Me.lblPackDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblPackDuration.Location = New System.Drawing.Point(3, 480)
        Me.lblPackDuration.Name = "lblPackDuration"
        Me.lblPackDuration.Size = New System.Drawing.Size(168, 29)
        Me.lblPackDuration.TabIndex = 22
        Me.lblPackDuration.Text = "Pack duration"
        '
        'lblCoolingDuration
        '
        Me.lblCoolingDuration.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCoolingDuration.AutoSize = True
        Me.lblCoolingDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblCoolingDuration.Location = New System.Drawing.Point(3, 570)
        Me.lblCoolingDuration.Name = "lblCoolingDuration"
        Me.lblCoolingDuration.Size = New System.Drawing.Size(197, 29)
        Me.lblCoolingDuration.TabIndex = 23
        Me.lblCoolingDuration.Text = "Cooling duration"
        '
        'lblStage1Duration
        '
        Me.lblStage1Duration.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStage1Duration.AutoSize = True
        Me.lblStage1Duration.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblStage1Duration.Location = New System.Drawing.Point(3, 120)
        Me.lblStage1Duration.Name = "lblStage1Duration"
        Me.lblStage1Duration.Size = New System.Drawing.Size(198, 29)
        Me.lblStage1Duration.TabIndex = 19
        Me.lblStage1Duration.Text = "Stage 1 duration"
        '
        'lblStage2Distance
        '
        Me.lblStage2Distance.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStage2Distance.AutoSize = True
        Me.lblStage2Distance.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblStage2Distance.Location = New System.Drawing.Point(3, 210)
        Me.lblStage2Distance.Name = "lblStage2Distance"
        Me.lblStage2Distance.Size = New System.Drawing.Size(303, 29)
        Me.lblStage2Distance.TabIndex = 18
        Me.lblStage2Distance.Text = "Stage 2 injection distance"
        '
        'lblSecondScrewTrigger
        '
        Me.lblSecondScrewTrigger.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSecondScrewTrigger.AutoSize = True
        Me.lblSecondScrewTrigger.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.lblSecondScrewTrigger.Location = New System.Drawing.Point(3, 680)
        Me.lblSecondScrewTrigger.Name = "lblSecondScrewTrigger"
        Me.lblSecondScrewTrigger.Size = New System.Drawing.Size(250, 29)
        Me.lblSecondScrewTrigger.TabIndex = 24
        Me.lblSecondScrewTrigger.Text = "Second screw trigger"
        '
        'tlpScrewTriggerOptions
        '
        Me.tlpScrewTriggerOptions.AutoSize = True
        Me.tlpScrewTriggerOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpScrewTriggerOptions.ColumnCount = 2
        Me.tlpScrewTriggerOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpScrewTriggerOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpScrewTriggerOptions.Controls.Add(Me.obScrewTriggerSOI, 0, 0)
        Me.tlpScrewTriggerOptions.Controls.Add(Me.obScrewTriggerSOP, 1, 0)
        Me.tlpScrewTriggerOptions.Controls.Add(Me.obScrewTriggerEOI, 0, 1)
        Me.tlpScrewTriggerOptions.Controls.Add(Me.obScrewTriggerMC, 1, 1)
        Me.tlpScrewTriggerOptions.Location = New System.Drawing.Point(322, 633)
        Me.tlpScrewTriggerOptions.Name = "tlpScrewTriggerOptions"
        Me.tlpScrewTriggerOptions.RowCount = 2
        Me.tlpScrewTriggerOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpScrewTriggerOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpScrewTriggerOptions.Size = New System.Drawing.Size(223, 124)
        Me.tlpScrewTriggerOptions.TabIndex = 27
        '
        'tlpControls
        '
        Me.tlpControls.AutoSize = True
        Me.tlpControls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpControls.ColumnCount = 1
        Me.tlpControls.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpControls.Controls.Add(Me.switchAutoManual, 0, 4)
        Me.tlpControls.Controls.Add(Me.switchEstop, 0, 2)
        Me.tlpControls.Controls.Add(Me.switchSafetyGate, 0, 0)
        Me.tlpControls.Controls.Add(Me.tlpDebug, 0, 6)
        Me.tlpControls.Location = New System.Drawing.Point(584, 78)
        Me.tlpControls.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpControls.Name = "tlpControls"
        Me.tlpControls.RowCount = 7
        Me.tlpControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpControls.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpControls.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpControls.Size = New System.Drawing.Size(474, 350)
        Me.tlpControls.TabIndex = 3
        '
        'tlpDebug
        '
        Me.tlpDebug.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tlpDebug.AutoSize = True
        Me.tlpDebug.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpDebug.ColumnCount = 2
        Me.tlpDebug.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDebug.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDebug.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.tlpDebug.Location = New System.Drawing.Point(237, 327)
        Me.tlpDebug.Name = "tlpDebug"
        Me.tlpDebug.RowCount = 3
        Me.tlpDebug.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDebug.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDebug.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDebug.Size = New System.Drawing.Size(0, 20)
        Me.tlpDebug.TabIndex = 3
        '
        'tlpFillers
        '
        tlpFillers.AutoSize = True
        tlpFillers.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpFillers.ColumnCount = 2
        tlpFillers.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpFillers.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpFillers.Controls.Add(Me.obRecipesDisk, 0, 0)
        tlpFillers.Controls.Add(Me.dtReloadRecipe, 0, 2)
        tlpFillers.Controls.Add(Me.RecipeList, 0, 1)
        tlpFillers.Controls.Add(Me.obRecipeDefaults, 1, 0)
        tlpFillers.Dock = System.Windows.Forms.DockStyle.Fill
        tlpFillers.Location = New System.Drawing.Point(1083, 78)
        tlpFillers.Margin = New System.Windows.Forms.Padding(0)
        tlpFillers.Name = "tlpRecipes"
        tlpFillers.RowCount = 3
        tlpFillers.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpFillers.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpFillers.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpFillers.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpFillers.Size = New System.Drawing.Size(706, 850)
        tlpFillers.TabIndex = 4
        '
        'tboxStage1Distance
        '
        Me.tboxStage1Distance.BackColor = System.Drawing.Color.White
        Me.tboxStage1Distance.DecimalPlaces = 0
        Me.tboxStage1Distance.IsBinary = False
        Me.tboxStage1Distance.IsSelected = False
        Me.tboxStage1Distance.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Millimeter
        Me.tboxStage1Distance.Location = New System.Drawing.Point(319, 5)
        Me.tboxStage1Distance.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxStage1Distance.Name = "tboxStage1Distance"
        Me.tboxStage1Distance.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage1Distance.Prompt = Nothing
        Me.tboxStage1Distance.setPressureUnits = Nothing
        Me.tboxStage1Distance.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage1Distance.sValue = "120"
        Me.tboxStage1Distance.TabIndex = 8
        '
        'tboxStage1Duration
        '
        Me.tboxStage1Duration.BackColor = System.Drawing.Color.White
        Me.tboxStage1Duration.DecimalPlaces = 2
        Me.tboxStage1Duration.IsBinary = False
        Me.tboxStage1Duration.IsSelected = False
        Me.tboxStage1Duration.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Second
        Me.tboxStage1Duration.Location = New System.Drawing.Point(319, 95)
        Me.tboxStage1Duration.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxStage1Duration.Name = "tboxStage1Duration"
        Me.tboxStage1Duration.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage1Duration.Prompt = Nothing
        Me.tboxStage1Duration.setPressureUnits = Nothing
        Me.tboxStage1Duration.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage1Duration.sValue = "120.45"
        Me.tboxStage1Duration.TabIndex = 10
        '
        'tboxStage2Distance
        '
        Me.tboxStage2Distance.BackColor = System.Drawing.Color.White
        Me.tboxStage2Distance.DecimalPlaces = 0
        Me.tboxStage2Distance.IsBinary = False
        Me.tboxStage2Distance.IsSelected = False
        Me.tboxStage2Distance.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Millimeter
        Me.tboxStage2Distance.Location = New System.Drawing.Point(319, 185)
        Me.tboxStage2Distance.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxStage2Distance.Name = "tboxStage2Distance"
        Me.tboxStage2Distance.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage2Distance.Prompt = Nothing
        Me.tboxStage2Distance.setPressureUnits = Nothing
        Me.tboxStage2Distance.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage2Distance.sValue = "120"
        Me.tboxStage2Distance.TabIndex = 11
        '
        'tboxStage2Duration
        '
        Me.tboxStage2Duration.BackColor = System.Drawing.Color.White
        Me.tboxStage2Duration.DecimalPlaces = 2
        Me.tboxStage2Duration.IsBinary = False
        Me.tboxStage2Duration.IsSelected = False
        Me.tboxStage2Duration.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Second
        Me.tboxStage2Duration.Location = New System.Drawing.Point(319, 275)
        Me.tboxStage2Duration.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxStage2Duration.Name = "tboxStage2Duration"
        Me.tboxStage2Duration.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage2Duration.Prompt = Nothing
        Me.tboxStage2Duration.setPressureUnits = Nothing
        Me.tboxStage2Duration.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage2Duration.sValue = "120.45"
        Me.tboxStage2Duration.TabIndex = 12
        '
        'tboxScrewRecovery
        '
        Me.tboxScrewRecovery.BackColor = System.Drawing.Color.White
        Me.tboxScrewRecovery.DecimalPlaces = 2
        Me.tboxScrewRecovery.IsBinary = False
        Me.tboxScrewRecovery.IsSelected = False
        Me.tboxScrewRecovery.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Second
        Me.tboxScrewRecovery.Location = New System.Drawing.Point(319, 365)
        Me.tboxScrewRecovery.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxScrewRecovery.Name = "tboxScrewRecovery"
        Me.tboxScrewRecovery.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxScrewRecovery.Prompt = Nothing
        Me.tboxScrewRecovery.setPressureUnits = Nothing
        Me.tboxScrewRecovery.Size = New System.Drawing.Size(240, 80)
        Me.tboxScrewRecovery.sValue = "120.45"
        Me.tboxScrewRecovery.TabIndex = 13
        '
        'tboxPackDuration
        '
        Me.tboxPackDuration.BackColor = System.Drawing.Color.White
        Me.tboxPackDuration.DecimalPlaces = 2
        Me.tboxPackDuration.IsBinary = False
        Me.tboxPackDuration.IsSelected = False
        Me.tboxPackDuration.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Second
        Me.tboxPackDuration.Location = New System.Drawing.Point(319, 455)
        Me.tboxPackDuration.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxPackDuration.Name = "tboxPackDuration"
        Me.tboxPackDuration.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxPackDuration.Prompt = Nothing
        Me.tboxPackDuration.setPressureUnits = Nothing
        Me.tboxPackDuration.Size = New System.Drawing.Size(240, 80)
        Me.tboxPackDuration.sValue = "120.45"
        Me.tboxPackDuration.TabIndex = 14
        '
        'tboxCoolingDuration
        '
        Me.tboxCoolingDuration.BackColor = System.Drawing.Color.White
        Me.tboxCoolingDuration.DecimalPlaces = 2
        Me.tboxCoolingDuration.IsBinary = False
        Me.tboxCoolingDuration.IsSelected = False
        Me.tboxCoolingDuration.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Second
        Me.tboxCoolingDuration.Location = New System.Drawing.Point(319, 545)
        Me.tboxCoolingDuration.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxCoolingDuration.Name = "tboxCoolingDuration"
        Me.tboxCoolingDuration.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxCoolingDuration.Prompt = Nothing
        Me.tboxCoolingDuration.setPressureUnits = Nothing
        Me.tboxCoolingDuration.Size = New System.Drawing.Size(240, 80)
        Me.tboxCoolingDuration.sValue = "120.45"
        Me.tboxCoolingDuration.TabIndex = 15
        '
        'tboxSecondScrewDelay
        '
        Me.tboxSecondScrewDelay.BackColor = System.Drawing.Color.White
        Me.tboxSecondScrewDelay.DecimalPlaces = 2
        Me.tboxSecondScrewDelay.IsBinary = False
        Me.tboxSecondScrewDelay.IsSelected = False
        Me.tboxSecondScrewDelay.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Second
        Me.tboxSecondScrewDelay.Location = New System.Drawing.Point(319, 765)
        Me.tboxSecondScrewDelay.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tboxSecondScrewDelay.Name = "tboxSecondScrewDelay"
        Me.tboxSecondScrewDelay.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxSecondScrewDelay.Prompt = Nothing
        Me.tboxSecondScrewDelay.setPressureUnits = Nothing
        Me.tboxSecondScrewDelay.Size = New System.Drawing.Size(240, 80)
        Me.tboxSecondScrewDelay.sValue = "120.45"
        Me.tboxSecondScrewDelay.TabIndex = 26
        '
        'obScrewTriggerSOI
        '
        Me.obScrewTriggerSOI.Appearance = System.Windows.Forms.Appearance.Button
        Me.obScrewTriggerSOI.AutoSize = True
        Me.obScrewTriggerSOI.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obScrewTriggerSOI.BackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOI.FlatAppearance.BorderSize = 0
        Me.obScrewTriggerSOI.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOI.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOI.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obScrewTriggerSOI.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.obScrewTriggerSOI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obScrewTriggerSOI.IsSelected = False
        Me.obScrewTriggerSOI.Location = New System.Drawing.Point(3, 3)
        Me.obScrewTriggerSOI.Name = "obScrewTriggerSOI"
        Me.obScrewTriggerSOI.Size = New System.Drawing.Size(101, 56)
        Me.obScrewTriggerSOI.TabIndex = 0
        Me.obScrewTriggerSOI.TabStop = True
        Me.obScrewTriggerSOI.Text = "SOI"
        Me.obScrewTriggerSOI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obScrewTriggerSOI.UseVisualStyleBackColor = False
        '
        'obScrewTriggerSOP
        '
        Me.obScrewTriggerSOP.Appearance = System.Windows.Forms.Appearance.Button
        Me.obScrewTriggerSOP.AutoSize = True
        Me.obScrewTriggerSOP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obScrewTriggerSOP.BackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOP.FlatAppearance.BorderSize = 0
        Me.obScrewTriggerSOP.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerSOP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obScrewTriggerSOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.obScrewTriggerSOP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obScrewTriggerSOP.IsSelected = False
        Me.obScrewTriggerSOP.Location = New System.Drawing.Point(111, 3)
        Me.obScrewTriggerSOP.Name = "obScrewTriggerSOP"
        Me.obScrewTriggerSOP.Size = New System.Drawing.Size(109, 56)
        Me.obScrewTriggerSOP.TabIndex = 1
        Me.obScrewTriggerSOP.TabStop = True
        Me.obScrewTriggerSOP.Text = "SOP"
        Me.obScrewTriggerSOP.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obScrewTriggerSOP.UseVisualStyleBackColor = False
        '
        'obScrewTriggerEOI
        '
        Me.obScrewTriggerEOI.Appearance = System.Windows.Forms.Appearance.Button
        Me.obScrewTriggerEOI.AutoSize = True
        Me.obScrewTriggerEOI.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obScrewTriggerEOI.BackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerEOI.FlatAppearance.BorderSize = 0
        Me.obScrewTriggerEOI.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerEOI.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerEOI.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerEOI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obScrewTriggerEOI.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.obScrewTriggerEOI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obScrewTriggerEOI.IsSelected = False
        Me.obScrewTriggerEOI.Location = New System.Drawing.Point(3, 65)
        Me.obScrewTriggerEOI.Name = "obScrewTriggerEOI"
        Me.obScrewTriggerEOI.Size = New System.Drawing.Size(102, 56)
        Me.obScrewTriggerEOI.TabIndex = 2
        Me.obScrewTriggerEOI.TabStop = True
        Me.obScrewTriggerEOI.Text = "EOI"
        Me.obScrewTriggerEOI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obScrewTriggerEOI.UseVisualStyleBackColor = False
        '
        'obScrewTriggerMC
        '
        Me.obScrewTriggerMC.Appearance = System.Windows.Forms.Appearance.Button
        Me.obScrewTriggerMC.AutoSize = True
        Me.obScrewTriggerMC.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obScrewTriggerMC.BackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerMC.FlatAppearance.BorderSize = 0
        Me.obScrewTriggerMC.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerMC.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerMC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obScrewTriggerMC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obScrewTriggerMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.obScrewTriggerMC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obScrewTriggerMC.IsSelected = False
        Me.obScrewTriggerMC.Location = New System.Drawing.Point(111, 65)
        Me.obScrewTriggerMC.Name = "obScrewTriggerMC"
        Me.obScrewTriggerMC.Size = New System.Drawing.Size(99, 56)
        Me.obScrewTriggerMC.TabIndex = 3
        Me.obScrewTriggerMC.TabStop = True
        Me.obScrewTriggerMC.Text = "MC"
        Me.obScrewTriggerMC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obScrewTriggerMC.UseVisualStyleBackColor = False
        '
        'obRecipesDisk
        '
        Me.obRecipesDisk.Appearance = System.Windows.Forms.Appearance.Button
        Me.obRecipesDisk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obRecipesDisk.BackColor = System.Drawing.Color.Transparent
        Me.obRecipesDisk.Checked = True
        Me.obRecipesDisk.FlatAppearance.BorderSize = 0
        Me.obRecipesDisk.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obRecipesDisk.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obRecipesDisk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obRecipesDisk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obRecipesDisk.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.obRecipesDisk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obRecipesDisk.IsSelected = True
        Me.obRecipesDisk.Location = New System.Drawing.Point(3, 3)
        Me.obRecipesDisk.Name = "obRecipesDisk"
        Me.obRecipesDisk.Size = New System.Drawing.Size(321, 56)
        Me.obRecipesDisk.TabIndex = 1
        Me.obRecipesDisk.TabStop = True
        Me.obRecipesDisk.Text = "Show Recipes on Disk"
        Me.obRecipesDisk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obRecipesDisk.UseVisualStyleBackColor = False
        '
        'dtReloadRecipe
        '
        Me.dtReloadRecipe.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.dtReloadRecipe.BackColor = System.Drawing.SystemColors.Window
        tlpFillers.SetColumnSpan(Me.dtReloadRecipe, 2)
        Me.dtReloadRecipe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.dtReloadRecipe.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.dtReloadRecipe.Location = New System.Drawing.Point(227, 768)
        Me.dtReloadRecipe.Name = "dtReloadRecipe"
        Me.dtReloadRecipe.Padding = New System.Windows.Forms.Padding(5, 20, 5, 5)
        Me.dtReloadRecipe.Size = New System.Drawing.Size(251, 82)
        Me.dtReloadRecipe.TabIndex = 2
        Me.dtReloadRecipe.Text = "Restart with Recipe"
        '
        'RecipeList
        '
        tlpFillers.SetColumnSpan(Me.RecipeList, 2)
        Me.RecipeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecipeList.Location = New System.Drawing.Point(3, 65)
        Me.RecipeList.Name = "RecipeList"
        Me.RecipeList.Size = New System.Drawing.Size(700, 700)
        Me.RecipeList.TabIndex = 3
        '
        'obRecipeDefaults
        '
        Me.obRecipeDefaults.Appearance = System.Windows.Forms.Appearance.Button
        Me.obRecipeDefaults.AutoSize = True
        Me.obRecipeDefaults.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obRecipeDefaults.BackColor = System.Drawing.Color.Transparent
        Me.obRecipeDefaults.FlatAppearance.BorderSize = 0
        Me.obRecipeDefaults.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obRecipeDefaults.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obRecipeDefaults.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obRecipeDefaults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obRecipeDefaults.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.obRecipeDefaults.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obRecipeDefaults.IsSelected = False
        Me.obRecipeDefaults.Location = New System.Drawing.Point(330, 3)
        Me.obRecipeDefaults.Name = "obRecipeDefaults"
        Me.obRecipeDefaults.Size = New System.Drawing.Size(254, 56)
        Me.obRecipeDefaults.TabIndex = 0
        Me.obRecipeDefaults.TabStop = True
        Me.obRecipeDefaults.Text = "Show Default Recipes"
        Me.obRecipeDefaults.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obRecipeDefaults.UseVisualStyleBackColor = False
        '
        'switchAutoManual
        '
        Me.switchAutoManual.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.switchAutoManual.AutoSize = True
        Me.switchAutoManual.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.switchAutoManual.BackColor = System.Drawing.Color.Transparent
        Me.switchAutoManual.CustomLeftText = "Automatic"
        Me.switchAutoManual.CustomRightText = "Manual"
        Me.switchAutoManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.switchAutoManual.Location = New System.Drawing.Point(105, 221)
        Me.switchAutoManual.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.switchAutoManual.Name = "switchAutoManual"
        Me.switchAutoManual.Size = New System.Drawing.Size(264, 78)
        Me.switchAutoManual.TabIndex = 2
        Me.switchAutoManual.Type = obroRa.ucSwitch.SwitchType.Custom
        '
        'switchEstop
        '
        Me.switchEstop.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.switchEstop.AutoSize = True
        Me.switchEstop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.switchEstop.BackColor = System.Drawing.Color.Transparent
        Me.switchEstop.CustomLeftText = "E-Stop pressed"
        Me.switchEstop.CustomRightText = "E-Stop released"
        Me.switchEstop.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.switchEstop.Location = New System.Drawing.Point(38, 113)
        Me.switchEstop.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.switchEstop.Name = "switchEstop"
        Me.switchEstop.Size = New System.Drawing.Size(398, 78)
        Me.switchEstop.TabIndex = 1
        Me.switchEstop.Type = obroRa.ucSwitch.SwitchType.Custom
        '
        'switchSafetyGate
        '
        Me.switchSafetyGate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.switchSafetyGate.AutoSize = True
        Me.switchSafetyGate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.switchSafetyGate.BackColor = System.Drawing.Color.Transparent
        Me.switchSafetyGate.CustomLeftText = "Safety gate opened"
        Me.switchSafetyGate.CustomRightText = "Safety gate closed"
        Me.switchSafetyGate.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.75!)
        Me.switchSafetyGate.Location = New System.Drawing.Point(0, 5)
        Me.switchSafetyGate.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.switchSafetyGate.Name = "switchSafetyGate"
        Me.switchSafetyGate.Size = New System.Drawing.Size(474, 78)
        Me.switchSafetyGate.TabIndex = 0
        Me.switchSafetyGate.Type = obroRa.ucSwitch.SwitchType.Custom
        '
        'ucSimulator
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(tlpMain)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucSimulator"
        Me.Size = New System.Drawing.Size(1789, 928)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        tlpSettings.ResumeLayout(False)
        tlpSettings.PerformLayout()
        Me.tlpScrewTriggerOptions.ResumeLayout(False)
        Me.tlpScrewTriggerOptions.PerformLayout()
        Me.tlpControls.ResumeLayout(False)
        Me.tlpControls.PerformLayout()
        tlpFillers.ResumeLayout(False)
        tlpFillers.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblInjectionCycleTitle As System.Windows.Forms.Label
    Private WithEvents lblControlTitle As System.Windows.Forms.Label
    Private WithEvents tboxStage1Distance As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxStage1Duration As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxStage2Distance As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxStage2Duration As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxScrewRecovery As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxPackDuration As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxCoolingDuration As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblStage1Distance As System.Windows.Forms.Label
    Private WithEvents lblStage2Distance As System.Windows.Forms.Label
    Private WithEvents lblStage1Duration As System.Windows.Forms.Label
    Private WithEvents lblStage2Duration As System.Windows.Forms.Label
    Private WithEvents lblScrewRecoveryTime As System.Windows.Forms.Label
    Private WithEvents lblPackDuration As System.Windows.Forms.Label
    Private WithEvents lblCoolingDuration As System.Windows.Forms.Label
    Private WithEvents switchSafetyGate As obroRa.ucSwitch
    Private WithEvents switchEstop As obroRa.ucSwitch
    Private WithEvents tlpControls As System.Windows.Forms.TableLayoutPanel
    Private WithEvents switchAutoManual As obroRa.ucSwitch
    Private WithEvents lblRecipeTitle As System.Windows.Forms.Label
    Private WithEvents tlpDebug As System.Windows.Forms.TableLayoutPanel
    Private WithEvents obRecipeDefaults As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents obRecipesDisk As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents dtReloadRecipe As RALBETO.Framework.Core.DropTarget
    Private WithEvents RecipeList As RALBETO.Framework.Core.RecipeManagementFileList
    Private WithEvents lblSecondScrewDelay As System.Windows.Forms.Label
    Private WithEvents lblSecondScrewTrigger As System.Windows.Forms.Label
    Private WithEvents tboxSecondScrewDelay As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tlpScrewTriggerOptions As System.Windows.Forms.TableLayoutPanel
    Private WithEvents obScrewTriggerSOI As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents obScrewTriggerSOP As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents obScrewTriggerEOI As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents obScrewTriggerMC As RALBETO.Framework.Core.UI.OptionButton
End Class
