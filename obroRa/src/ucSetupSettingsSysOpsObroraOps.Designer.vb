<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupSettingsSysOpsObroraOps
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
        Me.gbConnectionMode = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.opUseLastDevice = New RALBETO.Framework.Core.UI.OptionButton()
        Me.opConnectionWizard = New RALBETO.Framework.Core.UI.OptionButton()
        Me.gbPressureUnits = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.opPsi = New RALBETO.Framework.Core.UI.OptionButton()
        Me.opBar = New RALBETO.Framework.Core.UI.OptionButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gbUseAI = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.gbUseAIOptionButtonYes = New RALBETO.Framework.Core.UI.OptionButton()
        Me.gbUseAIOptionButtonNo = New RALBETO.Framework.Core.UI.OptionButton()
        Me.gbProcessMonitor = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.opProcessMonitoringYes = New RALBETO.Framework.Core.UI.OptionButton()
        Me.opProcessMonitoringNo = New RALBETO.Framework.Core.UI.OptionButton()
        Me.RequestRemoteSupportButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.UseExtraDigitalGroupBox = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UseExtraDigitalOptionButtonYes = New RALBETO.Framework.Core.UI.OptionButton()
        Me.UseExtraDigitalOptionButtonNo = New RALBETO.Framework.Core.UI.OptionButton()
        Me.gbConnectionMode.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.gbPressureUnits.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbUseAI.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.gbProcessMonitor.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.UseExtraDigitalGroupBox.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbConnectionMode
        '
        Me.gbConnectionMode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.gbConnectionMode, 3)
        Me.gbConnectionMode.Controls.Add(Me.FlowLayoutPanel3)
        Me.gbConnectionMode.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbConnectionMode.Location = New System.Drawing.Point(344, 35)
        Me.gbConnectionMode.Margin = New System.Windows.Forms.Padding(10, 10, 10, 20)
        Me.gbConnectionMode.Name = "gbConnectionMode"
        Me.gbConnectionMode.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.gbConnectionMode.Size = New System.Drawing.Size(627, 190)
        Me.gbConnectionMode.TabIndex = 7
        Me.gbConnectionMode.TabStop = False
        Me.gbConnectionMode.Text = "When connecting to the controller use..."
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.opUseLastDevice)
        Me.FlowLayoutPanel3.Controls.Add(Me.opConnectionWizard)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 48)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(621, 139)
        Me.FlowLayoutPanel3.TabIndex = 0
        '
        'opUseLastDevice
        '
        Me.opUseLastDevice.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.opUseLastDevice.Appearance = System.Windows.Forms.Appearance.Button
        Me.opUseLastDevice.AutoSize = True
        Me.opUseLastDevice.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.opUseLastDevice.BackColor = System.Drawing.Color.Transparent
        Me.opUseLastDevice.FlatAppearance.BorderSize = 0
        Me.opUseLastDevice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opUseLastDevice.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.opUseLastDevice.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.opUseLastDevice.IsSelected = False
        Me.opUseLastDevice.Location = New System.Drawing.Point(3, 3)
        Me.opUseLastDevice.Name = "opUseLastDevice"
        Me.opUseLastDevice.Size = New System.Drawing.Size(295, 56)
        Me.opUseLastDevice.TabIndex = 0
        Me.opUseLastDevice.Text = "Last used connection"
        Me.opUseLastDevice.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.opUseLastDevice.UseVisualStyleBackColor = False
        '
        'opConnectionWizard
        '
        Me.opConnectionWizard.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.opConnectionWizard.Appearance = System.Windows.Forms.Appearance.Button
        Me.opConnectionWizard.AutoSize = True
        Me.opConnectionWizard.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.opConnectionWizard.BackColor = System.Drawing.Color.Transparent
        Me.opConnectionWizard.FlatAppearance.BorderSize = 0
        Me.opConnectionWizard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opConnectionWizard.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.opConnectionWizard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.opConnectionWizard.IsSelected = False
        Me.opConnectionWizard.Location = New System.Drawing.Point(3, 65)
        Me.opConnectionWizard.Name = "opConnectionWizard"
        Me.opConnectionWizard.Size = New System.Drawing.Size(273, 56)
        Me.opConnectionWizard.TabIndex = 1
        Me.opConnectionWizard.Text = "Connection Wizard"
        Me.opConnectionWizard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.opConnectionWizard.UseVisualStyleBackColor = False
        '
        'gbPressureUnits
        '
        Me.gbPressureUnits.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gbPressureUnits.Controls.Add(Me.FlowLayoutPanel1)
        Me.gbPressureUnits.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbPressureUnits.Location = New System.Drawing.Point(268, 255)
        Me.gbPressureUnits.Margin = New System.Windows.Forms.Padding(10, 10, 10, 20)
        Me.gbPressureUnits.Name = "gbPressureUnits"
        Me.gbPressureUnits.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.gbPressureUnits.Size = New System.Drawing.Size(380, 190)
        Me.gbPressureUnits.TabIndex = 10
        Me.gbPressureUnits.TabStop = False
        Me.gbPressureUnits.Text = "Pressure Unit"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.opPsi)
        Me.FlowLayoutPanel1.Controls.Add(Me.opBar)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 48)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(374, 139)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'opPsi
        '
        Me.opPsi.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.opPsi.Appearance = System.Windows.Forms.Appearance.Button
        Me.opPsi.AutoSize = True
        Me.opPsi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.opPsi.BackColor = System.Drawing.Color.Transparent
        Me.opPsi.FlatAppearance.BorderSize = 0
        Me.opPsi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opPsi.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.opPsi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.opPsi.IsSelected = False
        Me.opPsi.Location = New System.Drawing.Point(3, 3)
        Me.opPsi.Name = "opPsi"
        Me.opPsi.Size = New System.Drawing.Size(109, 56)
        Me.opPsi.TabIndex = 0
        Me.opPsi.Text = "PSI"
        Me.opPsi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.opPsi.UseVisualStyleBackColor = False
        '
        'opBar
        '
        Me.opBar.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.opBar.Appearance = System.Windows.Forms.Appearance.Button
        Me.opBar.AutoSize = True
        Me.opBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.opBar.BackColor = System.Drawing.Color.Transparent
        Me.opBar.FlatAppearance.BorderSize = 0
        Me.opBar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opBar.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.opBar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.opBar.IsSelected = False
        Me.opBar.Location = New System.Drawing.Point(3, 65)
        Me.opBar.Name = "opBar"
        Me.opBar.Size = New System.Drawing.Size(118, 56)
        Me.opBar.TabIndex = 1
        Me.opBar.Text = "BAR"
        Me.opBar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.opBar.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.gbUseAI, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.gbPressureUnits, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.gbConnectionMode, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.gbProcessMonitor, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.RequestRemoteSupportButton, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.UseExtraDigitalGroupBox, 3, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1317, 791)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'gbUseAI
        '
        Me.gbUseAI.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gbUseAI.Controls.Add(Me.FlowLayoutPanel2)
        Me.gbUseAI.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbUseAI.Location = New System.Drawing.Point(268, 475)
        Me.gbUseAI.Margin = New System.Windows.Forms.Padding(10, 10, 10, 20)
        Me.gbUseAI.Name = "gbUseAI"
        Me.gbUseAI.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.gbUseAI.Size = New System.Drawing.Size(380, 190)
        Me.gbUseAI.TabIndex = 12
        Me.gbUseAI.TabStop = False
        Me.gbUseAI.Text = "Use Ai"
        Me.gbUseAI.Visible = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.gbUseAIOptionButtonYes)
        Me.FlowLayoutPanel2.Controls.Add(Me.gbUseAIOptionButtonNo)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 48)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(374, 139)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'gbUseAIOptionButtonYes
        '
        Me.gbUseAIOptionButtonYes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.gbUseAIOptionButtonYes.Appearance = System.Windows.Forms.Appearance.Button
        Me.gbUseAIOptionButtonYes.AutoSize = True
        Me.gbUseAIOptionButtonYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbUseAIOptionButtonYes.BackColor = System.Drawing.Color.Transparent
        Me.gbUseAIOptionButtonYes.FlatAppearance.BorderSize = 0
        Me.gbUseAIOptionButtonYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbUseAIOptionButtonYes.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbUseAIOptionButtonYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.gbUseAIOptionButtonYes.IsSelected = False
        Me.gbUseAIOptionButtonYes.Location = New System.Drawing.Point(3, 3)
        Me.gbUseAIOptionButtonYes.Name = "gbUseAIOptionButtonYes"
        Me.gbUseAIOptionButtonYes.Size = New System.Drawing.Size(108, 56)
        Me.gbUseAIOptionButtonYes.TabIndex = 0
        Me.gbUseAIOptionButtonYes.Text = "Yes"
        Me.gbUseAIOptionButtonYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.gbUseAIOptionButtonYes.UseVisualStyleBackColor = False
        '
        'gbUseAIOptionButtonNo
        '
        Me.gbUseAIOptionButtonNo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.gbUseAIOptionButtonNo.Appearance = System.Windows.Forms.Appearance.Button
        Me.gbUseAIOptionButtonNo.AutoSize = True
        Me.gbUseAIOptionButtonNo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbUseAIOptionButtonNo.BackColor = System.Drawing.Color.Transparent
        Me.gbUseAIOptionButtonNo.FlatAppearance.BorderSize = 0
        Me.gbUseAIOptionButtonNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbUseAIOptionButtonNo.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbUseAIOptionButtonNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.gbUseAIOptionButtonNo.IsSelected = False
        Me.gbUseAIOptionButtonNo.Location = New System.Drawing.Point(3, 65)
        Me.gbUseAIOptionButtonNo.Name = "gbUseAIOptionButtonNo"
        Me.gbUseAIOptionButtonNo.Size = New System.Drawing.Size(105, 56)
        Me.gbUseAIOptionButtonNo.TabIndex = 1
        Me.gbUseAIOptionButtonNo.Text = "No"
        Me.gbUseAIOptionButtonNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.gbUseAIOptionButtonNo.UseVisualStyleBackColor = False
        '
        'gbProcessMonitor
        '
        Me.gbProcessMonitor.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gbProcessMonitor.Controls.Add(Me.FlowLayoutPanel5)
        Me.gbProcessMonitor.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbProcessMonitor.Location = New System.Drawing.Point(668, 255)
        Me.gbProcessMonitor.Margin = New System.Windows.Forms.Padding(10, 10, 10, 20)
        Me.gbProcessMonitor.Name = "gbProcessMonitor"
        Me.gbProcessMonitor.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.gbProcessMonitor.Size = New System.Drawing.Size(380, 190)
        Me.gbProcessMonitor.TabIndex = 14
        Me.gbProcessMonitor.TabStop = False
        Me.gbProcessMonitor.Text = "Process Monitoring"
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Controls.Add(Me.opProcessMonitoringYes)
        Me.FlowLayoutPanel5.Controls.Add(Me.opProcessMonitoringNo)
        Me.FlowLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel5.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(3, 48)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(374, 139)
        Me.FlowLayoutPanel5.TabIndex = 0
        '
        'opProcessMonitoringYes
        '
        Me.opProcessMonitoringYes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.opProcessMonitoringYes.Appearance = System.Windows.Forms.Appearance.Button
        Me.opProcessMonitoringYes.AutoSize = True
        Me.opProcessMonitoringYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.opProcessMonitoringYes.BackColor = System.Drawing.Color.Transparent
        Me.opProcessMonitoringYes.FlatAppearance.BorderSize = 0
        Me.opProcessMonitoringYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opProcessMonitoringYes.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.opProcessMonitoringYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.opProcessMonitoringYes.IsSelected = False
        Me.opProcessMonitoringYes.Location = New System.Drawing.Point(3, 3)
        Me.opProcessMonitoringYes.Name = "opProcessMonitoringYes"
        Me.opProcessMonitoringYes.Size = New System.Drawing.Size(108, 56)
        Me.opProcessMonitoringYes.TabIndex = 3
        Me.opProcessMonitoringYes.Text = "Yes"
        Me.opProcessMonitoringYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.opProcessMonitoringYes.UseVisualStyleBackColor = False
        '
        'opProcessMonitoringNo
        '
        Me.opProcessMonitoringNo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.opProcessMonitoringNo.Appearance = System.Windows.Forms.Appearance.Button
        Me.opProcessMonitoringNo.AutoSize = True
        Me.opProcessMonitoringNo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.opProcessMonitoringNo.BackColor = System.Drawing.Color.Transparent
        Me.opProcessMonitoringNo.FlatAppearance.BorderSize = 0
        Me.opProcessMonitoringNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opProcessMonitoringNo.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.opProcessMonitoringNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.opProcessMonitoringNo.IsSelected = False
        Me.opProcessMonitoringNo.Location = New System.Drawing.Point(3, 65)
        Me.opProcessMonitoringNo.Name = "opProcessMonitoringNo"
        Me.opProcessMonitoringNo.Size = New System.Drawing.Size(105, 56)
        Me.opProcessMonitoringNo.TabIndex = 4
        Me.opProcessMonitoringNo.Text = "No"
        Me.opProcessMonitoringNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.opProcessMonitoringNo.UseVisualStyleBackColor = False
        '
        'RequestRemoteSupportButton
        '
        Me.RequestRemoteSupportButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RequestRemoteSupportButton.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.RequestRemoteSupportButton, 3)
        Me.RequestRemoteSupportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RequestRemoteSupportButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.RequestRemoteSupportButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.RequestRemoteSupportButton.Location = New System.Drawing.Point(455, 695)
        Me.RequestRemoteSupportButton.Margin = New System.Windows.Forms.Padding(10)
        Me.RequestRemoteSupportButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.RequestRemoteSupportButton.Name = "RequestRemoteSupportButton"
        Me.RequestRemoteSupportButton.Size = New System.Drawing.Size(406, 60)
        Me.RequestRemoteSupportButton.TabIndex = 11
        Me.RequestRemoteSupportButton.Text = "Request remote support..."
        Me.RequestRemoteSupportButton.UseVisualStyleBackColor = False
        Me.RequestRemoteSupportButton.Visible = False
        '
        'UseExtraDigitalGroupBox
        '
        Me.UseExtraDigitalGroupBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UseExtraDigitalGroupBox.Controls.Add(Me.FlowLayoutPanel4)
        Me.UseExtraDigitalGroupBox.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.UseExtraDigitalGroupBox.Location = New System.Drawing.Point(668, 475)
        Me.UseExtraDigitalGroupBox.Margin = New System.Windows.Forms.Padding(10, 10, 10, 20)
        Me.UseExtraDigitalGroupBox.Name = "UseExtraDigitalGroupBox"
        Me.UseExtraDigitalGroupBox.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.UseExtraDigitalGroupBox.Size = New System.Drawing.Size(380, 190)
        Me.UseExtraDigitalGroupBox.TabIndex = 13
        Me.UseExtraDigitalGroupBox.TabStop = False
        Me.UseExtraDigitalGroupBox.Text = "Use Extra Digital Inputs"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.UseExtraDigitalOptionButtonYes)
        Me.FlowLayoutPanel4.Controls.Add(Me.UseExtraDigitalOptionButtonNo)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel4.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 48)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(374, 139)
        Me.FlowLayoutPanel4.TabIndex = 0
        '
        'UseExtraDigitalOptionButtonYes
        '
        Me.UseExtraDigitalOptionButtonYes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UseExtraDigitalOptionButtonYes.Appearance = System.Windows.Forms.Appearance.Button
        Me.UseExtraDigitalOptionButtonYes.AutoSize = True
        Me.UseExtraDigitalOptionButtonYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UseExtraDigitalOptionButtonYes.BackColor = System.Drawing.Color.Transparent
        Me.UseExtraDigitalOptionButtonYes.FlatAppearance.BorderSize = 0
        Me.UseExtraDigitalOptionButtonYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UseExtraDigitalOptionButtonYes.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.UseExtraDigitalOptionButtonYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UseExtraDigitalOptionButtonYes.IsSelected = False
        Me.UseExtraDigitalOptionButtonYes.Location = New System.Drawing.Point(3, 3)
        Me.UseExtraDigitalOptionButtonYes.Name = "UseExtraDigitalOptionButtonYes"
        Me.UseExtraDigitalOptionButtonYes.Size = New System.Drawing.Size(108, 56)
        Me.UseExtraDigitalOptionButtonYes.TabIndex = 0
        Me.UseExtraDigitalOptionButtonYes.Text = "Yes"
        Me.UseExtraDigitalOptionButtonYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.UseExtraDigitalOptionButtonYes.UseVisualStyleBackColor = False
        '
        'UseExtraDigitalOptionButtonNo
        '
        Me.UseExtraDigitalOptionButtonNo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UseExtraDigitalOptionButtonNo.Appearance = System.Windows.Forms.Appearance.Button
        Me.UseExtraDigitalOptionButtonNo.AutoSize = True
        Me.UseExtraDigitalOptionButtonNo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UseExtraDigitalOptionButtonNo.BackColor = System.Drawing.Color.Transparent
        Me.UseExtraDigitalOptionButtonNo.FlatAppearance.BorderSize = 0
        Me.UseExtraDigitalOptionButtonNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UseExtraDigitalOptionButtonNo.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.UseExtraDigitalOptionButtonNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UseExtraDigitalOptionButtonNo.IsSelected = False
        Me.UseExtraDigitalOptionButtonNo.Location = New System.Drawing.Point(3, 65)
        Me.UseExtraDigitalOptionButtonNo.Name = "UseExtraDigitalOptionButtonNo"
        Me.UseExtraDigitalOptionButtonNo.Size = New System.Drawing.Size(105, 56)
        Me.UseExtraDigitalOptionButtonNo.TabIndex = 1
        Me.UseExtraDigitalOptionButtonNo.Text = "No"
        Me.UseExtraDigitalOptionButtonNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.UseExtraDigitalOptionButtonNo.UseVisualStyleBackColor = False
        '
        'ucSetupSettingsSysOpsObroraOps
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucSetupSettingsSysOpsObroraOps"
        Me.Size = New System.Drawing.Size(1317, 791)
        Me.gbConnectionMode.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.gbPressureUnits.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.gbUseAI.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.gbProcessMonitor.ResumeLayout(False)
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.UseExtraDigitalGroupBox.ResumeLayout(False)
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents opUseLastDevice As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents opConnectionWizard As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents gbConnectionMode As System.Windows.Forms.GroupBox
    Friend WithEvents gbPressureUnits As System.Windows.Forms.GroupBox
    Friend WithEvents opBar As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents opPsi As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RequestRemoteSupportButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents gbUseAI As GroupBox
    Friend WithEvents gbUseAIOptionButtonNo As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents gbUseAIOptionButtonYes As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents UseExtraDigitalGroupBox As GroupBox
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents UseExtraDigitalOptionButtonYes As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents UseExtraDigitalOptionButtonNo As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents gbProcessMonitor As GroupBox
    Friend WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Friend WithEvents opProcessMonitoringYes As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents opProcessMonitoringNo As RALBETO.Framework.Core.UI.OptionButton
End Class
