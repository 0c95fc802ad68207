<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSplashScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.tlpContent = New System.Windows.Forms.TableLayoutPanel()
        Me.pboxLogo = New System.Windows.Forms.PictureBox()
        Me.lblNotification = New System.Windows.Forms.Label()
        Me.lblThirdParty = New System.Windows.Forms.Label()
        Me.lblPropertyOf = New System.Windows.Forms.Label()
        Me.lblRestricted = New System.Windows.Forms.Label()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnExit = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnExitToWin = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnSetupUser = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tboxPassword = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tlpContent.SuspendLayout()
        CType(Me.pboxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpContent
        '
        Me.tlpContent.AutoSize = True
        Me.tlpContent.ColumnCount = 1
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpContent.Controls.Add(Me.pboxLogo, 0, 1)
        Me.tlpContent.Controls.Add(Me.lblNotification, 0, 9)
        Me.tlpContent.Controls.Add(Me.lblThirdParty, 0, 7)
        Me.tlpContent.Controls.Add(Me.lblPropertyOf, 0, 5)
        Me.tlpContent.Controls.Add(Me.lblRestricted, 0, 3)
        Me.tlpContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpContent.Location = New System.Drawing.Point(0, 0)
        Me.tlpContent.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpContent.Name = "tlpContent"
        Me.tlpContent.RowCount = 11
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 113.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpContent.Size = New System.Drawing.Size(1454, 1026)
        Me.tlpContent.TabIndex = 26
        '
        'pboxLogo
        '
        Me.pboxLogo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pboxLogo.Image = My.Resources.Resources.obroRaLogo
        Me.pboxLogo.Location = New System.Drawing.Point(234, 58)
        Me.pboxLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.pboxLogo.Name = "pboxLogo"
        Me.pboxLogo.Size = New System.Drawing.Size(986, 379)
        Me.pboxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pboxLogo.TabIndex = 20
        Me.pboxLogo.TabStop = False
        '
        'lblNotification
        '
        Me.lblNotification.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblNotification.AutoSize = True
        Me.lblNotification.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotification.ForeColor = System.Drawing.Color.White
        Me.lblNotification.Location = New System.Drawing.Point(470, 907)
        Me.lblNotification.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNotification.Name = "lblNotification"
        Me.lblNotification.Size = New System.Drawing.Size(513, 60)
        Me.lblNotification.TabIndex = 19
        Me.lblNotification.Text = "Connecting to controller"
        Me.lblNotification.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblThirdParty
        '
        Me.lblThirdParty.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblThirdParty.AutoSize = True
        Me.lblThirdParty.Font = New System.Drawing.Font("Source Sans Pro", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThirdParty.ForeColor = System.Drawing.Color.White
        Me.lblThirdParty.Location = New System.Drawing.Point(227, 750)
        Me.lblThirdParty.Margin = New System.Windows.Forms.Padding(0)
        Me.lblThirdParty.Name = "lblThirdParty"
        Me.lblThirdParty.Size = New System.Drawing.Size(999, 44)
        Me.lblThirdParty.TabIndex = 21
        Me.lblThirdParty.Text = "For limited third party distribution based on need and intended use"
        Me.lblThirdParty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPropertyOf
        '
        Me.lblPropertyOf.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPropertyOf.AutoSize = True
        Me.lblPropertyOf.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertyOf.ForeColor = System.Drawing.Color.White
        Me.lblPropertyOf.Location = New System.Drawing.Point(273, 609)
        Me.lblPropertyOf.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPropertyOf.Name = "lblPropertyOf"
        Me.lblPropertyOf.Size = New System.Drawing.Size(908, 60)
        Me.lblPropertyOf.TabIndex = 22
        Me.lblPropertyOf.Text = "Property of Contoso Systems"
        Me.lblPropertyOf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRestricted
        '
        Me.lblRestricted.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRestricted.AutoSize = True
        Me.lblRestricted.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestricted.ForeColor = System.Drawing.Color.White
        Me.lblRestricted.Location = New System.Drawing.Point(583, 463)
        Me.lblRestricted.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRestricted.Name = "lblRestricted"
        Me.lblRestricted.Size = New System.Drawing.Size(288, 60)
        Me.lblRestricted.TabIndex = 23
        Me.lblRestricted.Text = "RESTRICTED"
        Me.lblRestricted.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flpButtons
        '
        Me.flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpButtons.AutoSize = True
        Me.flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpButtons.Controls.Add(Me.btnExit)
        Me.flpButtons.Controls.Add(Me.btnExitToWin)
        Me.flpButtons.Controls.Add(Me.btnSetupUser)
        Me.flpButtons.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpButtons.Location = New System.Drawing.Point(1164, 3)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(290, 270)
        Me.flpButtons.TabIndex = 72
        Me.flpButtons.Visible = False
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackColor = System.Drawing.Color.White
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnExit.Location = New System.Drawing.Point(20, 20)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.btnExit.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(250, 60)
        Me.btnExit.TabIndex = 66
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnExitToWin
        '
        Me.btnExitToWin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnExitToWin.BackColor = System.Drawing.Color.White
        Me.btnExitToWin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExitToWin.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnExitToWin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnExitToWin.Location = New System.Drawing.Point(20, 110)
        Me.btnExitToWin.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.btnExitToWin.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnExitToWin.Name = "btnExitToWin"
        Me.btnExitToWin.Size = New System.Drawing.Size(250, 60)
        Me.btnExitToWin.TabIndex = 81
        Me.btnExitToWin.Text = "Exit to windows "
        Me.btnExitToWin.UseVisualStyleBackColor = False
        '
        'btnSetupUser
        '
        Me.btnSetupUser.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSetupUser.BackColor = System.Drawing.Color.White
        Me.btnSetupUser.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSetupUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetupUser.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnSetupUser.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnSetupUser.Location = New System.Drawing.Point(20, 200)
        Me.btnSetupUser.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.btnSetupUser.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnSetupUser.Name = "btnSetupUser"
        Me.btnSetupUser.Size = New System.Drawing.Size(250, 60)
        Me.btnSetupUser.TabIndex = 67
        Me.btnSetupUser.Text = "Setup User"
        Me.btnSetupUser.UseVisualStyleBackColor = False
        '
        'tboxPassword
        '
        Me.tboxPassword.BackColor = System.Drawing.Color.White
        Me.tboxPassword.DecimalPlaces = 0
        Me.tboxPassword.IsSelected = False
        Me.tboxPassword.iUnits = CType(15, RALBETO.Framework.Core.CoreEnum.StdUnitsEnum)
        Me.tboxPassword.Location = New System.Drawing.Point(3, 3)
        Me.tboxPassword.Name = "tboxPassword"
        Me.tboxPassword.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxPassword.Prompt = ""
        Me.tboxPassword.setPressureUnits = Nothing
        Me.tboxPassword.Size = New System.Drawing.Size(250, 80)
        Me.tboxPassword.sValue = ""
        Me.tboxPassword.TabIndex = 71
        Me.tboxPassword.Visible = False
        '
        'frmSplashScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1454, 1026)
        Me.Controls.Add(Me.flpButtons)
        Me.Controls.Add(Me.tlpContent)
        Me.Controls.Add(Me.tboxPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplashScreen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmSplashScreen"
        Me.tlpContent.ResumeLayout(False)
        Me.tlpContent.PerformLayout()
        CType(Me.pboxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpButtons.ResumeLayout(False)
        Me.flpButtons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents tlpContent As TableLayoutPanel
    Private WithEvents pboxLogo As PictureBox
    Private WithEvents lblNotification As Label
    Private WithEvents lblThirdParty As Label
    Private WithEvents lblPropertyOf As Label
    Private WithEvents lblRestricted As Label
    Private WithEvents btnExit As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnSetupUser As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents tboxPassword As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents flpButtons As FlowLayoutPanel
    Private WithEvents btnExitToWin As RALBETO.Framework.Core.UI.ActionButton
End Class
