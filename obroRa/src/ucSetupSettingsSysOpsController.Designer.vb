<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupSettingsSysOpsController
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
        Me.lblManualI = New System.Windows.Forms.Label()
        Me.lblManualP = New System.Windows.Forms.Label()
        Me.lblOpenCloseVel = New System.Windows.Forms.Label()
        Me.lblPendantRelated = New System.Windows.Forms.Label()
        Me.lblManualD = New System.Windows.Forms.Label()
        Me.lblAccelTime = New System.Windows.Forms.Label()
        Me.lblMaxVel = New System.Windows.Forms.Label()
        Me.lblMaxVelAccel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UpdateFirmwareButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.sngOpenCloseVel = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.intD = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.intP = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.intI = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngMaxPmacVelocity = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.intPmacAccelTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblclosePinsWhenGateOpen = New System.Windows.Forms.Label()
        Me.obYes = New RALBETO.Framework.Core.UI.OptionButton()
        Me.obNo = New RALBETO.Framework.Core.UI.OptionButton()
        Me.sngMaxCycleTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.chkCycleTimeMonitoring = New RALBETO.Framework.Core.UI.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblManualI
        '
        Me.lblManualI.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblManualI.AutoSize = True
        Me.lblManualI.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblManualI.Location = New System.Drawing.Point(35, 555)
        Me.lblManualI.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblManualI.Name = "lblManualI"
        Me.lblManualI.Size = New System.Drawing.Size(192, 29)
        Me.lblManualI.TabIndex = 17
        Me.lblManualI.Text = "Integral Gain (I) "
        Me.lblManualI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblManualP
        '
        Me.lblManualP.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblManualP.AutoSize = True
        Me.lblManualP.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblManualP.Location = New System.Drawing.Point(35, 495)
        Me.lblManualP.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblManualP.Name = "lblManualP"
        Me.lblManualP.Size = New System.Drawing.Size(256, 29)
        Me.lblManualP.TabIndex = 14
        Me.lblManualP.Text = "Proportional Gain (P) "
        Me.lblManualP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOpenCloseVel
        '
        Me.lblOpenCloseVel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOpenCloseVel.AutoSize = True
        Me.lblOpenCloseVel.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblOpenCloseVel.Location = New System.Drawing.Point(35, 435)
        Me.lblOpenCloseVel.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblOpenCloseVel.Name = "lblOpenCloseVel"
        Me.lblOpenCloseVel.Size = New System.Drawing.Size(243, 29)
        Me.lblOpenCloseVel.TabIndex = 15
        Me.lblOpenCloseVel.Text = "Open/Close Velocity"
        Me.lblOpenCloseVel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPendantRelated
        '
        Me.lblPendantRelated.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPendantRelated.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblPendantRelated, 2)
        Me.lblPendantRelated.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPendantRelated.Location = New System.Drawing.Point(15, 372)
        Me.lblPendantRelated.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPendantRelated.Name = "lblPendantRelated"
        Me.lblPendantRelated.Size = New System.Drawing.Size(336, 36)
        Me.lblPendantRelated.TabIndex = 12
        Me.lblPendantRelated.Text = "Pendant Related Values"
        Me.lblPendantRelated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblManualD
        '
        Me.lblManualD.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblManualD.AutoSize = True
        Me.lblManualD.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblManualD.Location = New System.Drawing.Point(35, 615)
        Me.lblManualD.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblManualD.Name = "lblManualD"
        Me.lblManualD.Size = New System.Drawing.Size(234, 29)
        Me.lblManualD.TabIndex = 23
        Me.lblManualD.Text = "Derivative Gain (D) "
        Me.lblManualD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAccelTime
        '
        Me.lblAccelTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAccelTime.AutoSize = True
        Me.lblAccelTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblAccelTime.Location = New System.Drawing.Point(35, 135)
        Me.lblAccelTime.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblAccelTime.Name = "lblAccelTime"
        Me.lblAccelTime.Size = New System.Drawing.Size(302, 29)
        Me.lblAccelTime.TabIndex = 26
        Me.lblAccelTime.Text = "Acceleration Time (msec)"
        Me.lblAccelTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMaxVel
        '
        Me.lblMaxVel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxVel.AutoSize = True
        Me.lblMaxVel.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMaxVel.Location = New System.Drawing.Point(35, 75)
        Me.lblMaxVel.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblMaxVel.Name = "lblMaxVel"
        Me.lblMaxVel.Size = New System.Drawing.Size(335, 29)
        Me.lblMaxVel.TabIndex = 28
        Me.lblMaxVel.Text = "Maximum Velocity (mm/sec)"
        Me.lblMaxVel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMaxVelAccel
        '
        Me.lblMaxVelAccel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxVelAccel.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblMaxVelAccel, 2)
        Me.lblMaxVelAccel.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMaxVelAccel.Location = New System.Drawing.Point(15, 12)
        Me.lblMaxVelAccel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMaxVelAccel.Name = "lblMaxVelAccel"
        Me.lblMaxVelAccel.Size = New System.Drawing.Size(486, 36)
        Me.lblMaxVelAccel.TabIndex = 25
        Me.lblMaxVelAccel.Text = "Maximum Velocity and Acceleration"
        Me.lblMaxVelAccel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 600.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 570.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UpdateFirmwareButton, 4, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPendantRelated, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOpenCloseVel, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.sngOpenCloseVel, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblManualD, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.intD, 2, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.lblManualP, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblManualI, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.intP, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.intI, 2, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaxVelAccel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaxVel, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.sngMaxPmacVelocity, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAccelTime, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.intPmacAccelTime, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblclosePinsWhenGateOpen, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.obYes, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.obNo, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.sngMaxCycleTime, 5, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.chkCycleTimeMonitoring, 4, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(10, 10)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 13
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692544!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.689466!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1680, 785)
        Me.TableLayoutPanel1.TabIndex = 53
        '
        'UpdateFirmwareButton
        '
        Me.UpdateFirmwareButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UpdateFirmwareButton.AutoSize = False
        Me.UpdateFirmwareButton.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.UpdateFirmwareButton, 2)
        Me.UpdateFirmwareButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UpdateFirmwareButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.UpdateFirmwareButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.UpdateFirmwareButton.Location = New System.Drawing.Point(985, 722)
        Me.UpdateFirmwareButton.Margin = New System.Windows.Forms.Padding(0)
        Me.UpdateFirmwareButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.UpdateFirmwareButton.Name = "UpdateFirmwareButton"
        Me.UpdateFirmwareButton.Size = New System.Drawing.Size(600, 60)
        Me.UpdateFirmwareButton.TabIndex = 54
        Me.UpdateFirmwareButton.Text = "Update Firmware"
        Me.UpdateFirmwareButton.UseVisualStyleBackColor = False
        Me.UpdateFirmwareButton.Visible = False
        '
        'sngOpenCloseVel
        '
        Me.sngOpenCloseVel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngOpenCloseVel.BackColor = System.Drawing.Color.White
        Me.sngOpenCloseVel.DecimalPlaces = 2
        Me.sngOpenCloseVel.ForeColor = System.Drawing.Color.Black
        Me.sngOpenCloseVel.IsBinary = False
        Me.sngOpenCloseVel.IsSelected = False
        Me.sngOpenCloseVel.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mmSec
        Me.sngOpenCloseVel.Location = New System.Drawing.Point(615, 420)
        Me.sngOpenCloseVel.Margin = New System.Windows.Forms.Padding(0)
        Me.sngOpenCloseVel.Name = "sngOpenCloseVel"
        Me.sngOpenCloseVel.Padding = New System.Windows.Forms.Padding(1)
        Me.sngOpenCloseVel.Prompt = Nothing
        Me.sngOpenCloseVel.setPressureUnits = Nothing
        Me.sngOpenCloseVel.Size = New System.Drawing.Size(240, 60)
        Me.sngOpenCloseVel.sValue = "10.00"
        Me.sngOpenCloseVel.TabIndex = 21
        '
        'intD
        '
        Me.intD.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intD.BackColor = System.Drawing.Color.White
        Me.intD.DecimalPlaces = 2
        Me.intD.ForeColor = System.Drawing.Color.Black
        Me.intD.IsBinary = False
        Me.intD.IsSelected = False
        Me.intD.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.None
        Me.intD.Location = New System.Drawing.Point(615, 600)
        Me.intD.Margin = New System.Windows.Forms.Padding(0)
        Me.intD.Name = "intD"
        Me.intD.Padding = New System.Windows.Forms.Padding(1)
        Me.intD.Prompt = Nothing
        Me.intD.setPressureUnits = Nothing
        Me.intD.Size = New System.Drawing.Size(240, 60)
        Me.intD.sValue = "500"
        Me.intD.TabIndex = 24
        '
        'intP
        '
        Me.intP.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intP.BackColor = System.Drawing.Color.White
        Me.intP.DecimalPlaces = 2
        Me.intP.ForeColor = System.Drawing.Color.Black
        Me.intP.IsBinary = False
        Me.intP.IsSelected = False
        Me.intP.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.None
        Me.intP.Location = New System.Drawing.Point(615, 480)
        Me.intP.Margin = New System.Windows.Forms.Padding(0)
        Me.intP.Name = "intP"
        Me.intP.Padding = New System.Windows.Forms.Padding(1)
        Me.intP.Prompt = Nothing
        Me.intP.setPressureUnits = Nothing
        Me.intP.Size = New System.Drawing.Size(240, 60)
        Me.intP.sValue = "1000"
        Me.intP.TabIndex = 18
        '
        'intI
        '
        Me.intI.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intI.BackColor = System.Drawing.Color.White
        Me.intI.DecimalPlaces = 2
        Me.intI.ForeColor = System.Drawing.Color.Black
        Me.intI.IsBinary = False
        Me.intI.IsSelected = False
        Me.intI.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.None
        Me.intI.Location = New System.Drawing.Point(615, 540)
        Me.intI.Margin = New System.Windows.Forms.Padding(0)
        Me.intI.Name = "intI"
        Me.intI.Padding = New System.Windows.Forms.Padding(1)
        Me.intI.Prompt = Nothing
        Me.intI.setPressureUnits = Nothing
        Me.intI.Size = New System.Drawing.Size(240, 60)
        Me.intI.sValue = "500"
        Me.intI.TabIndex = 19
        '
        'sngMaxPmacVelocity
        '
        Me.sngMaxPmacVelocity.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngMaxPmacVelocity.BackColor = System.Drawing.Color.White
        Me.sngMaxPmacVelocity.DecimalPlaces = 2
        Me.sngMaxPmacVelocity.ForeColor = System.Drawing.Color.Black
        Me.sngMaxPmacVelocity.IsBinary = False
        Me.sngMaxPmacVelocity.IsSelected = False
        Me.sngMaxPmacVelocity.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mmSec
        Me.sngMaxPmacVelocity.Location = New System.Drawing.Point(615, 60)
        Me.sngMaxPmacVelocity.Margin = New System.Windows.Forms.Padding(0)
        Me.sngMaxPmacVelocity.Name = "sngMaxPmacVelocity"
        Me.sngMaxPmacVelocity.Padding = New System.Windows.Forms.Padding(1)
        Me.sngMaxPmacVelocity.Prompt = Nothing
        Me.sngMaxPmacVelocity.setPressureUnits = Nothing
        Me.sngMaxPmacVelocity.Size = New System.Drawing.Size(240, 60)
        Me.sngMaxPmacVelocity.sValue = "10.00"
        Me.sngMaxPmacVelocity.TabIndex = 34
        '
        'intPmacAccelTime
        '
        Me.intPmacAccelTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intPmacAccelTime.BackColor = System.Drawing.Color.White
        Me.intPmacAccelTime.DecimalPlaces = 2
        Me.intPmacAccelTime.ForeColor = System.Drawing.Color.Black
        Me.intPmacAccelTime.IsBinary = False
        Me.intPmacAccelTime.IsSelected = False
        Me.intPmacAccelTime.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.msecs
        Me.intPmacAccelTime.Location = New System.Drawing.Point(615, 120)
        Me.intPmacAccelTime.Margin = New System.Windows.Forms.Padding(0)
        Me.intPmacAccelTime.Name = "intPmacAccelTime"
        Me.intPmacAccelTime.Padding = New System.Windows.Forms.Padding(1)
        Me.intPmacAccelTime.Prompt = Nothing
        Me.intPmacAccelTime.setPressureUnits = Nothing
        Me.intPmacAccelTime.Size = New System.Drawing.Size(240, 60)
        Me.intPmacAccelTime.sValue = "2.00"
        Me.intPmacAccelTime.TabIndex = 33
        '
        'lblclosePinsWhenGateOpen
        '
        Me.lblclosePinsWhenGateOpen.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblclosePinsWhenGateOpen.AutoSize = True
        Me.lblclosePinsWhenGateOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblclosePinsWhenGateOpen.Location = New System.Drawing.Point(925, 75)
        Me.lblclosePinsWhenGateOpen.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblclosePinsWhenGateOpen.Name = "lblclosePinsWhenGateOpen"
        Me.lblclosePinsWhenGateOpen.Size = New System.Drawing.Size(415, 29)
        Me.lblclosePinsWhenGateOpen.TabIndex = 55
        Me.lblclosePinsWhenGateOpen.Text = "Close pins when Safty Gates open?"
        Me.lblclosePinsWhenGateOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'obYes
        '
        Me.obYes.Appearance = System.Windows.Forms.Appearance.Button
        Me.obYes.AutoSize = True
        Me.obYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obYes.BackColor = System.Drawing.Color.Transparent
        Me.obYes.FlatAppearance.BorderSize = 0
        Me.obYes.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obYes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obYes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.obYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obYes.IsSelected = False
        Me.obYes.Location = New System.Drawing.Point(1478, 63)
        Me.obYes.Name = "obYes"
        Me.obYes.Size = New System.Drawing.Size(116, 54)
        Me.obYes.TabIndex = 56
        Me.obYes.TabStop = True
        Me.obYes.Text = "Yes"
        Me.obYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obYes.UseVisualStyleBackColor = False
        '
        'obNo
        '
        Me.obNo.Appearance = System.Windows.Forms.Appearance.Button
        Me.obNo.AutoSize = True
        Me.obNo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.obNo.BackColor = System.Drawing.Color.Transparent
        Me.obNo.FlatAppearance.BorderSize = 0
        Me.obNo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.obNo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.obNo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.obNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.obNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.obNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.obNo.IsSelected = False
        Me.obNo.Location = New System.Drawing.Point(1478, 123)
        Me.obNo.Name = "obNo"
        Me.obNo.Size = New System.Drawing.Size(105, 54)
        Me.obNo.TabIndex = 57
        Me.obNo.TabStop = True
        Me.obNo.Text = "No"
        Me.obNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.obNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.obNo.UseVisualStyleBackColor = False
        '
        'sngMaxCycleTime
        '
        Me.sngMaxCycleTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngMaxCycleTime.BackColor = System.Drawing.Color.White
        Me.sngMaxCycleTime.DecimalPlaces = 0
        Me.sngMaxCycleTime.ForeColor = System.Drawing.Color.Black
        Me.sngMaxCycleTime.IsBinary = False
        Me.sngMaxCycleTime.IsSelected = False
        Me.sngMaxCycleTime.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.secs
        Me.sngMaxCycleTime.Location = New System.Drawing.Point(1475, 360)
        Me.sngMaxCycleTime.Margin = New System.Windows.Forms.Padding(0)
        Me.sngMaxCycleTime.Name = "sngMaxCycleTime"
        Me.sngMaxCycleTime.Padding = New System.Windows.Forms.Padding(1)
        Me.sngMaxCycleTime.Prompt = Nothing
        Me.sngMaxCycleTime.setPressureUnits = Nothing
        Me.sngMaxCycleTime.Size = New System.Drawing.Size(190, 60)
        Me.sngMaxCycleTime.sValue = "2"
        Me.sngMaxCycleTime.TabIndex = 59
        '
        'chkCycleTimeMonitoring
        '
        Me.chkCycleTimeMonitoring.AutoSize = True
        Me.chkCycleTimeMonitoring.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkCycleTimeMonitoring.FlatAppearance.BorderSize = 0
        Me.chkCycleTimeMonitoring.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCycleTimeMonitoring.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkCycleTimeMonitoring.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCycleTimeMonitoring.Location = New System.Drawing.Point(908, 363)
        Me.chkCycleTimeMonitoring.Name = "chkMaxTimeErrorSignal"
        Me.chkCycleTimeMonitoring.Size = New System.Drawing.Size(400, 54)
        Me.chkCycleTimeMonitoring.TabIndex = 61
        Me.chkCycleTimeMonitoring.Text = "Enable cycle time monitoring"
        Me.chkCycleTimeMonitoring.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCycleTimeMonitoring.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkCycleTimeMonitoring.UseVisualStyleBackColor = False
        '
        'ucSetupSettingsSysOpsController
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucSetupSettingsSysOpsController"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Size = New System.Drawing.Size(1700, 805)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents intI As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents intP As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents sngOpenCloseVel As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents lblManualI As System.Windows.Forms.Label
    Friend WithEvents lblManualP As System.Windows.Forms.Label
    Friend WithEvents lblOpenCloseVel As System.Windows.Forms.Label
    Friend WithEvents lblPendantRelated As System.Windows.Forms.Label
    Friend WithEvents intD As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents lblManualD As System.Windows.Forms.Label
    Friend WithEvents intPmacAccelTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents sngMaxPmacVelocity As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents lblAccelTime As System.Windows.Forms.Label
    Friend WithEvents lblMaxVel As System.Windows.Forms.Label
    Friend WithEvents lblMaxVelAccel As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents UpdateFirmwareButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents lblclosePinsWhenGateOpen As Label
    Private WithEvents obYes As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents obNo As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents sngMaxCycleTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents chkCycleTimeMonitoring As RALBETO.Framework.Core.UI.CheckBox
End Class
