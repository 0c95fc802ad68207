<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucIMMSimulation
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
        Me.components = New System.ComponentModel.Container()
        Me.lblInstalledSignals = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tmrSP1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCooling1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSOI1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StopOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.inputCycle1Injection = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.inputVelocitySp1 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.StartOption = New RALBETO.Framework.Core.UI.OptionButton()
        Me.inputCycle1Cooling = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.btnClose = New RALBETO.Framework.Core.UI.ActionButton()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInstalledSignals
        '
        Me.lblInstalledSignals.AutoSize = True
        Me.lblInstalledSignals.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblInstalledSignals.Location = New System.Drawing.Point(56, 185)
        Me.lblInstalledSignals.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.lblInstalledSignals.Name = "lblInstalledSignals"
        Me.lblInstalledSignals.Size = New System.Drawing.Size(189, 38)
        Me.lblInstalledSignals.TabIndex = 14
        Me.lblInstalledSignals.Text = "Injection time"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label1.Location = New System.Drawing.Point(56, 301)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 38)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Cooling time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label2.Location = New System.Drawing.Point(56, 430)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 38)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Sp speed"
        Me.Label2.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.StopOption)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.inputCycle1Injection)
        Me.Panel1.Controls.Add(Me.inputVelocitySp1)
        Me.Panel1.Controls.Add(Me.StartOption)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblInstalledSignals)
        Me.Panel1.Controls.Add(Me.inputCycle1Cooling)
        Me.Panel1.Location = New System.Drawing.Point(99, 42)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(763, 529)
        Me.Panel1.TabIndex = 19
        '
        'StopOption
        '
        Me.StopOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.StopOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.StopOption.BackColor = System.Drawing.Color.Transparent
        Me.StopOption.Checked = True
        Me.StopOption.FlatAppearance.BorderSize = 0
        Me.StopOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.StopOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.StopOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.StopOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StopOption.Font = New System.Drawing.Font("Source Sans Pro", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StopOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StopOption.IsSelected = True
        Me.StopOption.Location = New System.Drawing.Point(211, 41)
        Me.StopOption.Name = "StopOption"
        Me.StopOption.Size = New System.Drawing.Size(170, 80)
        Me.StopOption.TabIndex = 3
        Me.StopOption.TabStop = True
        Me.StopOption.Text = "Stop"
        Me.StopOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.StopOption.UseVisualStyleBackColor = False
        '
        'inputCycle1Injection
        '
        Me.inputCycle1Injection.BackColor = System.Drawing.Color.White
        Me.inputCycle1Injection.DecimalPlaces = 2
        Me.inputCycle1Injection.IsSelected = False
        Me.inputCycle1Injection.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.sec
        Me.inputCycle1Injection.Location = New System.Drawing.Point(418, 163)
        Me.inputCycle1Injection.Name = "inputCycle1Injection"
        Me.inputCycle1Injection.Padding = New System.Windows.Forms.Padding(1)
        Me.inputCycle1Injection.Prompt = Nothing
        Me.inputCycle1Injection.setPressureUnits = Nothing
        Me.inputCycle1Injection.Size = New System.Drawing.Size(240, 80)
        Me.inputCycle1Injection.sValue = "120.45"
        Me.inputCycle1Injection.TabIndex = 2
        '
        'inputVelocitySp1
        '
        Me.inputVelocitySp1.BackColor = System.Drawing.Color.White
        Me.inputVelocitySp1.DecimalPlaces = 0
        Me.inputVelocitySp1.IsSelected = False
        Me.inputVelocitySp1.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.rpm
        Me.inputVelocitySp1.Location = New System.Drawing.Point(418, 408)
        Me.inputVelocitySp1.Name = "inputVelocitySp1"
        Me.inputVelocitySp1.Padding = New System.Windows.Forms.Padding(1)
        Me.inputVelocitySp1.Prompt = Nothing
        Me.inputVelocitySp1.setPressureUnits = Nothing
        Me.inputVelocitySp1.Size = New System.Drawing.Size(240, 80)
        Me.inputVelocitySp1.sValue = "120.45"
        Me.inputVelocitySp1.TabIndex = 17
        Me.inputVelocitySp1.Visible = False
        '
        'StartOption
        '
        Me.StartOption.Appearance = System.Windows.Forms.Appearance.Button
        Me.StartOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.StartOption.BackColor = System.Drawing.Color.Transparent
        Me.StartOption.FlatAppearance.BorderSize = 0
        Me.StartOption.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.StartOption.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.StartOption.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.StartOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StartOption.Font = New System.Drawing.Font("Source Sans Pro", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StartOption.IsSelected = False
        Me.StartOption.Location = New System.Drawing.Point(387, 41)
        Me.StartOption.Name = "StartOption"
        Me.StartOption.Size = New System.Drawing.Size(300, 80)
        Me.StartOption.TabIndex = 4
        Me.StartOption.Text = "Start"
        Me.StartOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.StartOption.UseVisualStyleBackColor = False
        '
        'inputCycle1Cooling
        '
        Me.inputCycle1Cooling.BackColor = System.Drawing.Color.White
        Me.inputCycle1Cooling.DecimalPlaces = 2
        Me.inputCycle1Cooling.IsSelected = False
        Me.inputCycle1Cooling.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.sec
        Me.inputCycle1Cooling.Location = New System.Drawing.Point(418, 279)
        Me.inputCycle1Cooling.Name = "inputCycle1Cooling"
        Me.inputCycle1Cooling.Padding = New System.Windows.Forms.Padding(1)
        Me.inputCycle1Cooling.Prompt = Nothing
        Me.inputCycle1Cooling.setPressureUnits = Nothing
        Me.inputCycle1Cooling.Size = New System.Drawing.Size(240, 80)
        Me.inputCycle1Cooling.sValue = "120.45"
        Me.inputCycle1Cooling.TabIndex = 15
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnClose.BackColor = System.Drawing.Color.White
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnClose.Location = New System.Drawing.Point(368, 609)
        Me.btnClose.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(260, 60)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ucIMMSimulation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucIMMSimulation"
        Me.Size = New System.Drawing.Size(964, 752)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents inputCycle1Injection As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents StopOption As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents StartOption As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents lblInstalledSignals As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents inputCycle1Cooling As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents inputVelocitySp1 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tmrSP1 As System.Windows.Forms.Timer
    Private WithEvents tmrCooling1 As System.Windows.Forms.Timer
    Private WithEvents tmrSOI1 As System.Windows.Forms.Timer
    Private WithEvents Timer3 As System.Windows.Forms.Timer
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents btnClose As RALBETO.Framework.Core.UI.ActionButton
End Class
