<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCloseAndStrokeValue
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
        Me.lblPinLabel = New System.Windows.Forms.Label()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.flpValues = New System.Windows.Forms.FlowLayoutPanel()
        Me.stdClosePosition = New obroRa.ucCloseAndStrokeSTDInput()
        Me.stdPreLoad = New obroRa.ucCloseAndStrokeSTDInput()
        Me.btnPerformPreload = New RALBETO.Framework.Core.UI.ActionButton()
        Me.stdStroke = New obroRa.ucCloseAndStrokeSTDInput()
        Me.pnlValues = New System.Windows.Forms.Panel()
        Me.flpValues.SuspendLayout()
        Me.pnlValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPinLabel
        '
        Me.lblPinLabel.BackColor = System.Drawing.Color.White
        Me.lblPinLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPinLabel.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPinLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblPinLabel.Name = "lblPinLabel"
        Me.lblPinLabel.Size = New System.Drawing.Size(887, 40)
        Me.lblPinLabel.TabIndex = 5
        Me.lblPinLabel.Text = "Pin1 "
        Me.lblPinLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrent
        '
        Me.lblCurrent.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCurrent.AutoSize = True
        Me.lblCurrent.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Bold)
        Me.lblCurrent.Location = New System.Drawing.Point(795, 23)
        Me.lblCurrent.Margin = New System.Windows.Forms.Padding(10, 0, 3, 0)
        Me.lblCurrent.MinimumSize = New System.Drawing.Size(110, 42)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(110, 42)
        Me.lblCurrent.TabIndex = 8
        Me.lblCurrent.Text = "0.0"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flpValues
        '
        Me.flpValues.AutoSize = True
        Me.flpValues.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpValues.Controls.Add(Me.stdClosePosition)
        Me.flpValues.Controls.Add(Me.stdPreLoad)
        Me.flpValues.Controls.Add(Me.btnPerformPreload)
        Me.flpValues.Controls.Add(Me.stdStroke)
        Me.flpValues.Controls.Add(Me.lblCurrent)
        Me.flpValues.Location = New System.Drawing.Point(13, 14)
        Me.flpValues.Name = "flpValues"
        Me.flpValues.Size = New System.Drawing.Size(908, 89)
        Me.flpValues.TabIndex = 10
        '
        'stdClosePosition
        '
        Me.stdClosePosition.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.stdClosePosition.BackColor = System.Drawing.Color.White
        Me.stdClosePosition.DecimalPlaces = 2
        Me.stdClosePosition.IsSelected = False
        Me.stdClosePosition.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Percent
        Me.stdClosePosition.Location = New System.Drawing.Point(3, 4)
        Me.stdClosePosition.Name = "stdClosePosition"
        Me.stdClosePosition.Padding = New System.Windows.Forms.Padding(1)
        Me.stdClosePosition.Prompt = Nothing
        Me.stdClosePosition.setPressureUnits = Nothing
        Me.stdClosePosition.Size = New System.Drawing.Size(223, 80)
        Me.stdClosePosition.sValue = "120.45"
        Me.stdClosePosition.TabIndex = 6
        '
        'stdPreLoad
        '
        Me.stdPreLoad.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.stdPreLoad.BackColor = System.Drawing.Color.White
        Me.stdPreLoad.DecimalPlaces = 3
        Me.stdPreLoad.IsSelected = False
        Me.stdPreLoad.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Pressure_BarG
        Me.stdPreLoad.Location = New System.Drawing.Point(232, 4)
        Me.stdPreLoad.Name = "stdPreLoad"
        Me.stdPreLoad.Padding = New System.Windows.Forms.Padding(1)
        Me.stdPreLoad.Prompt = Nothing
        Me.stdPreLoad.setPressureUnits = Nothing
        Me.stdPreLoad.Size = New System.Drawing.Size(217, 80)
        Me.stdPreLoad.sValue = "120.45"
        Me.stdPreLoad.TabIndex = 9
        '
        'btnPerformPreload
        '
        Me.btnPerformPreload.AutoSize = False
        Me.btnPerformPreload.BackColor = System.Drawing.Color.White
        Me.btnPerformPreload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPerformPreload.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnPerformPreload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnPerformPreload.Location = New System.Drawing.Point(455, 3)
        Me.btnPerformPreload.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnPerformPreload.Name = "btnPerformPreload"
        Me.btnPerformPreload.Padding = New System.Windows.Forms.Padding(1)
        Me.btnPerformPreload.Size = New System.Drawing.Size(120, 83)
        Me.btnPerformPreload.TabIndex = 75
        Me.btnPerformPreload.Text = "perform pre-load"
        Me.btnPerformPreload.UseVisualStyleBackColor = False
        Me.btnPerformPreload.Visible = False
        '
        'stdStroke
        '
        Me.stdStroke.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.stdStroke.BackColor = System.Drawing.Color.White
        Me.stdStroke.DecimalPlaces = 2
        Me.stdStroke.IsSelected = False
        Me.stdStroke.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Percent
        Me.stdStroke.Location = New System.Drawing.Point(581, 4)
        Me.stdStroke.Name = "stdStroke"
        Me.stdStroke.Padding = New System.Windows.Forms.Padding(1)
        Me.stdStroke.Prompt = Nothing
        Me.stdStroke.setPressureUnits = Nothing
        Me.stdStroke.Size = New System.Drawing.Size(201, 80)
        Me.stdStroke.sValue = "120.45"
        Me.stdStroke.TabIndex = 7
        '
        'pnlValues
        '
        Me.pnlValues.Controls.Add(Me.flpValues)
        Me.pnlValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlValues.Location = New System.Drawing.Point(0, 40)
        Me.pnlValues.Name = "pnlValues"
        Me.pnlValues.Size = New System.Drawing.Size(887, 121)
        Me.pnlValues.TabIndex = 11
        '
        'ucCloseAndStrokeValue
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlValues)
        Me.Controls.Add(Me.lblPinLabel)
        Me.Name = "ucCloseAndStrokeValue"
        Me.Size = New System.Drawing.Size(887, 161)
        Me.flpValues.ResumeLayout(False)
        Me.flpValues.PerformLayout()
        Me.pnlValues.ResumeLayout(False)
        Me.pnlValues.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblPinLabel As Label
    Friend WithEvents stdClosePosition As ucCloseAndStrokeSTDInput
    Friend WithEvents stdStroke As ucCloseAndStrokeSTDInput
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents stdPreLoad As ucCloseAndStrokeSTDInput
    Friend WithEvents flpValues As FlowLayoutPanel
    Friend WithEvents pnlValues As Panel
    WithEvents btnPerformPreload As RALBETO.Framework.Core.UI.ActionButton
End Class
