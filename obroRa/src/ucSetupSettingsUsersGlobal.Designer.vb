<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucSetupSettingsUsersGlobal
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
        Me.DoYouRequireUsers = New System.Windows.Forms.GroupBox()
        Me.btnPasswordNo = New RALBETO.Framework.Core.UI.OptionButton()
        Me.btnPasswordYes = New RALBETO.Framework.Core.UI.OptionButton()
        Me.ChooseStartupScreen = New System.Windows.Forms.GroupBox()
        Me.btnSetupUser = New RALBETO.Framework.Core.UI.OptionButton()
        Me.btnProductionUser = New RALBETO.Framework.Core.UI.OptionButton()
        Me.btnLogin = New RALBETO.Framework.Core.UI.OptionButton()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.GbProductionUsersAdjust = New System.Windows.Forms.GroupBox()
        Me.btnAdjustNo = New RALBETO.Framework.Core.UI.OptionButton()
        Me.btnAdjustYes = New RALBETO.Framework.Core.UI.OptionButton()
        Me.DoYouRequireUsers.SuspendLayout()
        Me.ChooseStartupScreen.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.GbProductionUsersAdjust.SuspendLayout()
        Me.SuspendLayout()
        '
        'DoYouRequireUsers
        '
        Me.DoYouRequireUsers.Controls.Add(Me.btnPasswordNo)
        Me.DoYouRequireUsers.Controls.Add(Me.btnPasswordYes)
        Me.DoYouRequireUsers.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.DoYouRequireUsers.Location = New System.Drawing.Point(0, 40)
        Me.DoYouRequireUsers.Margin = New System.Windows.Forms.Padding(0, 40, 0, 0)
        Me.DoYouRequireUsers.Name = "DoYouRequireUsers"
        Me.DoYouRequireUsers.Size = New System.Drawing.Size(900, 168)
        Me.DoYouRequireUsers.TabIndex = 10
        Me.DoYouRequireUsers.TabStop = False
        Me.DoYouRequireUsers.Text = "Do you require Production Users and Setup Users to enter a password to login?"
        '
        'btnPasswordNo
        '
        Me.btnPasswordNo.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnPasswordNo.AutoSize = True
        Me.btnPasswordNo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPasswordNo.BackColor = System.Drawing.Color.Transparent
        Me.btnPasswordNo.FlatAppearance.BorderSize = 0
        Me.btnPasswordNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPasswordNo.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnPasswordNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPasswordNo.IsSelected = False
        Me.btnPasswordNo.Location = New System.Drawing.Point(230, 90)
        Me.btnPasswordNo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPasswordNo.Name = "btnPasswordNo"
        Me.btnPasswordNo.Size = New System.Drawing.Size(105, 56)
        Me.btnPasswordNo.TabIndex = 1
        Me.btnPasswordNo.Text = "No"
        Me.btnPasswordNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPasswordNo.UseVisualStyleBackColor = False
        '
        'btnPasswordYes
        '
        Me.btnPasswordYes.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnPasswordYes.AutoSize = True
        Me.btnPasswordYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPasswordYes.BackColor = System.Drawing.Color.Transparent
        Me.btnPasswordYes.FlatAppearance.BorderSize = 0
        Me.btnPasswordYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPasswordYes.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnPasswordYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPasswordYes.IsSelected = False
        Me.btnPasswordYes.Location = New System.Drawing.Point(26, 90)
        Me.btnPasswordYes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPasswordYes.Name = "btnPasswordYes"
        Me.btnPasswordYes.Size = New System.Drawing.Size(108, 56)
        Me.btnPasswordYes.TabIndex = 0
        Me.btnPasswordYes.Text = "Yes"
        Me.btnPasswordYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPasswordYes.UseVisualStyleBackColor = False
        '
        'ChooseStartupScreen
        '
        Me.ChooseStartupScreen.Controls.Add(Me.btnSetupUser)
        Me.ChooseStartupScreen.Controls.Add(Me.btnProductionUser)
        Me.ChooseStartupScreen.Controls.Add(Me.btnLogin)
        Me.ChooseStartupScreen.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ChooseStartupScreen.Location = New System.Drawing.Point(0, 248)
        Me.ChooseStartupScreen.Margin = New System.Windows.Forms.Padding(0, 40, 0, 0)
        Me.ChooseStartupScreen.Name = "ChooseStartupScreen"
        Me.ChooseStartupScreen.Size = New System.Drawing.Size(900, 204)
        Me.ChooseStartupScreen.TabIndex = 9
        Me.ChooseStartupScreen.TabStop = False
        Me.ChooseStartupScreen.Text = "Choose the Default Startup Screen."
        '
        'btnSetupUser
        '
        Me.btnSetupUser.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnSetupUser.AutoSize = True
        Me.btnSetupUser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSetupUser.BackColor = System.Drawing.Color.Transparent
        Me.btnSetupUser.FlatAppearance.BorderSize = 0
        Me.btnSetupUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetupUser.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnSetupUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetupUser.IsSelected = False
        Me.btnSetupUser.Location = New System.Drawing.Point(381, 53)
        Me.btnSetupUser.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSetupUser.Name = "btnSetupUser"
        Me.btnSetupUser.Size = New System.Drawing.Size(188, 56)
        Me.btnSetupUser.TabIndex = 2
        Me.btnSetupUser.Text = "Setup User"
        Me.btnSetupUser.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSetupUser.UseVisualStyleBackColor = False
        '
        'btnProductionUser
        '
        Me.btnProductionUser.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnProductionUser.AutoSize = True
        Me.btnProductionUser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnProductionUser.BackColor = System.Drawing.Color.Transparent
        Me.btnProductionUser.FlatAppearance.BorderSize = 0
        Me.btnProductionUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProductionUser.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnProductionUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProductionUser.IsSelected = False
        Me.btnProductionUser.Location = New System.Drawing.Point(26, 123)
        Me.btnProductionUser.Margin = New System.Windows.Forms.Padding(0)
        Me.btnProductionUser.Name = "btnProductionUser"
        Me.btnProductionUser.Size = New System.Drawing.Size(245, 56)
        Me.btnProductionUser.TabIndex = 1
        Me.btnProductionUser.Text = "Production User"
        Me.btnProductionUser.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnProductionUser.UseVisualStyleBackColor = False
        '
        'btnLogin
        '
        Me.btnLogin.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnLogin.AutoSize = True
        Me.btnLogin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnLogin.BackColor = System.Drawing.Color.Transparent
        Me.btnLogin.FlatAppearance.BorderSize = 0
        Me.btnLogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLogin.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnLogin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogin.IsSelected = False
        Me.btnLogin.Location = New System.Drawing.Point(26, 53)
        Me.btnLogin.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(134, 56)
        Me.btnLogin.TabIndex = 0
        Me.btnLogin.Text = "Login"
        Me.btnLogin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLogin.UseVisualStyleBackColor = False
        '
        'tlpMain
        '
        Me.tlpMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.GbProductionUsersAdjust, 0, 2)
        Me.tlpMain.Controls.Add(Me.ChooseStartupScreen, 0, 1)
        Me.tlpMain.Controls.Add(Me.DoYouRequireUsers, 0, 0)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(900, 654)
        Me.tlpMain.TabIndex = 12
        '
        'GbProductionUsersAdjust
        '
        Me.GbProductionUsersAdjust.Controls.Add(Me.btnAdjustNo)
        Me.GbProductionUsersAdjust.Controls.Add(Me.btnAdjustYes)
        Me.GbProductionUsersAdjust.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.GbProductionUsersAdjust.Location = New System.Drawing.Point(0, 492)
        Me.GbProductionUsersAdjust.Margin = New System.Windows.Forms.Padding(0, 40, 0, 0)
        Me.GbProductionUsersAdjust.Name = "GbProductionUsersAdjust"
        Me.GbProductionUsersAdjust.Size = New System.Drawing.Size(900, 162)
        Me.GbProductionUsersAdjust.TabIndex = 11
        Me.GbProductionUsersAdjust.TabStop = False
        Me.GbProductionUsersAdjust.Text = "Allow Production Users to Adjust Process?"
        '
        'btnAdjustNo
        '
        Me.btnAdjustNo.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnAdjustNo.AutoSize = True
        Me.btnAdjustNo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAdjustNo.BackColor = System.Drawing.Color.Transparent
        Me.btnAdjustNo.FlatAppearance.BorderSize = 0
        Me.btnAdjustNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdjustNo.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnAdjustNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdjustNo.IsSelected = False
        Me.btnAdjustNo.Location = New System.Drawing.Point(230, 76)
        Me.btnAdjustNo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAdjustNo.Name = "btnAdjustNo"
        Me.btnAdjustNo.Size = New System.Drawing.Size(105, 56)
        Me.btnAdjustNo.TabIndex = 1
        Me.btnAdjustNo.Text = "No"
        Me.btnAdjustNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAdjustNo.UseVisualStyleBackColor = False
        '
        'btnAdjustYes
        '
        Me.btnAdjustYes.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnAdjustYes.AutoSize = True
        Me.btnAdjustYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAdjustYes.BackColor = System.Drawing.Color.Transparent
        Me.btnAdjustYes.FlatAppearance.BorderSize = 0
        Me.btnAdjustYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdjustYes.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnAdjustYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdjustYes.IsSelected = False
        Me.btnAdjustYes.Location = New System.Drawing.Point(26, 76)
        Me.btnAdjustYes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAdjustYes.Name = "btnAdjustYes"
        Me.btnAdjustYes.Size = New System.Drawing.Size(108, 56)
        Me.btnAdjustYes.TabIndex = 0
        Me.btnAdjustYes.Text = "Yes"
        Me.btnAdjustYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAdjustYes.UseVisualStyleBackColor = False
        '
        'ucSetupSettingsUsersGlobal
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucSetupSettingsUsersGlobal"
        Me.Size = New System.Drawing.Size(900, 654)
        Me.DoYouRequireUsers.ResumeLayout(False)
        Me.DoYouRequireUsers.PerformLayout()
        Me.ChooseStartupScreen.ResumeLayout(False)
        Me.ChooseStartupScreen.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.GbProductionUsersAdjust.ResumeLayout(False)
        Me.GbProductionUsersAdjust.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents DoYouRequireUsers As GroupBox
    Private WithEvents ChooseStartupScreen As GroupBox
    Private WithEvents btnLogin As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents btnSetupUser As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents btnProductionUser As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents btnPasswordYes As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents btnPasswordNo As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents tlpMain As TableLayoutPanel
    Private WithEvents GbProductionUsersAdjust As GroupBox
    Private WithEvents btnAdjustNo As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents btnAdjustYes As RALBETO.Framework.Core.UI.OptionButton
End Class
