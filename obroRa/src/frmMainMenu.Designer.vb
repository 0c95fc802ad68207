<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.flpMenu = New System.Windows.Forms.FlowLayoutPanel()
        Me.CommonHeader = New obroRa.CommonFormHeader()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.lblUserGroup = New System.Windows.Forms.Label()
        Me.btLogout = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ucStatusBar = New obroRa.ucStatusBar()
        Dim tlpTitleBar As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        tlpTitleBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'flpMenu
        '
        Me.flpMenu.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.flpMenu.AutoSize = True
        Me.flpMenu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpMenu.Location = New System.Drawing.Point(740, 390)
        Me.flpMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.flpMenu.MinimumSize = New System.Drawing.Size(20, 20)
        Me.flpMenu.Name = "flpMenu"
        Me.flpMenu.Size = New System.Drawing.Size(20, 20)
        Me.flpMenu.WrapContents = False
        Me.flpMenu.TabIndex = 0
        '
        'CommonHeader
        '
        Me.CommonHeader.AutoSize = True
        Me.CommonHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CommonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommonHeader.ExtraContent = tlpTitleBar
        Me.CommonHeader.HeaderButton = Me.btLogout
        Me.CommonHeader.Location = New System.Drawing.Point(0, 0)
        Me.CommonHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.CommonHeader.MinimumSize = New System.Drawing.Size(100, 100)
        Me.CommonHeader.Name = "CommonHeader"
        Me.CommonHeader.Size = New System.Drawing.Size(1500, 162)
        Me.CommonHeader.TabIndex = 0
        '
        'tlpTitleBar
        '
        tlpTitleBar.ColumnCount = 1
        tlpTitleBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpTitleBar.Controls.Add(Me.lblUserName, 0, 0)
        tlpTitleBar.Controls.Add(Me.lblUserGroup, 0, 1)
        tlpTitleBar.Dock = System.Windows.Forms.DockStyle.Right
        tlpTitleBar.Location = New System.Drawing.Point(712, 0)
        tlpTitleBar.Margin = New System.Windows.Forms.Padding(0)
        tlpTitleBar.Name = "tlpTitleBar"
        tlpTitleBar.RowCount = 2
        tlpTitleBar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpTitleBar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpTitleBar.Size = New System.Drawing.Size(252, 80)
        tlpTitleBar.TabIndex = 11
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(100, 0)
        Me.lblUserName.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(152, 37)
        Me.lblUserName.TabIndex = 54
        Me.lblUserName.Text = "John Doe"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserGroup
        '
        Me.lblUserGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserGroup.AutoSize = True
        Me.lblUserGroup.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserGroup.Location = New System.Drawing.Point(33, 43)
        Me.lblUserGroup.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblUserGroup.Name = "lblUserGroup"
        Me.lblUserGroup.Size = New System.Drawing.Size(219, 37)
        Me.lblUserGroup.TabIndex = 55
        Me.lblUserGroup.Text = "Production User"
        Me.lblUserGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btLogout
        '
        Me.btLogout.AlwaysHighlight = True
        Me.btLogout.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btLogout.FlatAppearance.BorderSize = 0
        Me.btLogout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btLogout.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btLogout.ForeColor = System.Drawing.Color.White
        Me.btLogout.Location = New System.Drawing.Point(1196, 82)
        Me.btLogout.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.btLogout.MinimumSize = New System.Drawing.Size(240, 80)
        Me.btLogout.Name = "btLogout"
        Me.btLogout.Size = New System.Drawing.Size(240, 80)
        Me.btLogout.TabIndex = 1
        Me.btLogout.Text = "Log Out"
        Me.btLogout.UseVisualStyleBackColor = False
        '
        'ucStatusBar
        '
        Me.ucStatusBar.Location = New System.Drawing.Point(0, 755)
        Me.ucStatusBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ucStatusBar.Name = "ucStatusBar"
        Me.ucStatusBar.Size = New System.Drawing.Size(1500, 45)
        Me.ucStatusBar.TabIndex = 9
        Me.ucStatusBar.Dock = DockStyle.Bottom
        '
        'frmMainMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1500, 800)
        Me.Controls.Add(Me.CommonHeader)
        Me.Controls.Add(Me.flpMenu)
        Me.Controls.Add(Me.ucStatusBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMainMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMainMenu"
        tlpTitleBar.ResumeLayout(False)
        tlpTitleBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents flpMenu As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents lblUserName As Label
    Private WithEvents lblUserGroup As Label
    Private WithEvents btLogout As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ucStatusBar As ucStatusBar
    Private WithEvents CommonHeader As CommonFormHeader
End Class
