<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHPUOnOff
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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.HPUSwitch = New obroRa.ucHpuMotorSwitch()
        Me.lblHPU = New System.Windows.Forms.Label()
        Me.lblMotorRunning = New System.Windows.Forms.Label()
        Me.lblMotorRunningState = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.HPUSwitch)
        Me.pnlMain.Controls.Add(Me.lblHPU)
        Me.pnlMain.Controls.Add(Me.lblMotorRunning)
        Me.pnlMain.Controls.Add(Me.lblMotorRunningState)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(648, 221)
        Me.pnlMain.TabIndex = 3
        '
        'HPUSwitch
        '
        Me.HPUSwitch.AutoSize = True
        Me.HPUSwitch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HPUSwitch.Location = New System.Drawing.Point(318, 12)
        Me.HPUSwitch.Margin = New System.Windows.Forms.Padding(0)
        Me.HPUSwitch.Name = "HPUSwitch"
        Me.HPUSwitch.Size = New System.Drawing.Size(146, 81)
        Me.HPUSwitch.TabIndex = 25
        '
        'lblHPU
        '
        Me.lblHPU.AutoSize = True
        Me.lblHPU.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHPU.ForeColor = System.Drawing.Color.Black
        Me.lblHPU.Location = New System.Drawing.Point(85, 38)
        Me.lblHPU.Name = "lblHPU"
        Me.lblHPU.Size = New System.Drawing.Size(114, 60)
        Me.lblHPU.TabIndex = 1
        Me.lblHPU.Text = "HPU"
        '
        'lblMotorRunning
        '
        Me.lblMotorRunning.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMotorRunning.AutoSize = True
        Me.lblMotorRunning.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMotorRunning.Location = New System.Drawing.Point(64, 155)
        Me.lblMotorRunning.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMotorRunning.Name = "lblMotorRunning"
        Me.lblMotorRunning.Size = New System.Drawing.Size(189, 38)
        Me.lblMotorRunning.TabIndex = 18
        Me.lblMotorRunning.Text = "Motor Runing "
        Me.lblMotorRunning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMotorRunningState
        '
        Me.lblMotorRunningState.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMotorRunningState.AutoSize = True
        Me.lblMotorRunningState.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMotorRunningState.Location = New System.Drawing.Point(420, 155)
        Me.lblMotorRunningState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMotorRunningState.Name = "lblMotorRunningState"
        Me.lblMotorRunningState.Size = New System.Drawing.Size(121, 38)
        Me.lblMotorRunningState.TabIndex = 24
        Me.lblMotorRunningState.Text = "Yes / No "
        Me.lblMotorRunningState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucHPUOnOff
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(Me.pnlMain)
        Me.Name = "ucHPUOnOff"
        Me.Size = New System.Drawing.Size(648, 221)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlMain As System.Windows.Forms.Panel
    Private WithEvents lblHPU As System.Windows.Forms.Label
    Private WithEvents lblMotorRunning As System.Windows.Forms.Label
    Private WithEvents lblMotorRunningState As System.Windows.Forms.Label
    Private WithEvents HPUSwitch As obroRa.ucHpuMotorSwitch

End Class
