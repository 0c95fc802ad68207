<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommunicationsLost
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
        Me.btnExit = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnExitToWin = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnSetupUser = New RALBETO.Framework.Core.UI.ActionButton()
        Me.lblCommLost = New System.Windows.Forms.Label()
        Me.lblCheckCables = New System.Windows.Forms.Label()
        Me.lblNotification = New System.Windows.Forms.Label()
        Me.ucSummary = New obroRa.ucConnectionWizardSummary()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        Dim flpButtons As System.Windows.Forms.FlowLayoutPanel
        tlpMain = New System.Windows.Forms.TableLayoutPanel()
        flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        tlpMain.SuspendLayout()
        flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 1
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Controls.Add(flpButtons, 0, 0)
        tlpMain.Controls.Add(Me.lblCommLost, 0, 2)
        tlpMain.Controls.Add(Me.lblCheckCables, 0, 3)
        tlpMain.Controls.Add(Me.lblNotification, 0, 4)
        tlpMain.Controls.Add(Me.ucSummary, 0, 1)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 5
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.Size = New System.Drawing.Size(864, 1045)
        tlpMain.TabIndex = 74
        '
        'flpButtons
        '
        flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        flpButtons.Controls.Add(Me.btnExit)
        flpButtons.Controls.Add(Me.btnExitToWin)
        flpButtons.Controls.Add(Me.btnSetupUser)
        flpButtons.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        flpButtons.Location = New System.Drawing.Point(592, 0)
        flpButtons.Margin = New System.Windows.Forms.Padding(0)
        flpButtons.Name = "flpButtons"
        flpButtons.Size = New System.Drawing.Size(272, 279)
        flpButtons.TabIndex = 73
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackColor = System.Drawing.Color.White
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnExit.Location = New System.Drawing.Point(20, 20)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.btnExit.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(240, 60)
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
        Me.btnExitToWin.Size = New System.Drawing.Size(240, 60)
        Me.btnExitToWin.TabIndex = 80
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
        Me.btnSetupUser.Size = New System.Drawing.Size(240, 60)
        Me.btnSetupUser.TabIndex = 67
        Me.btnSetupUser.Text = "Setup User"
        Me.btnSetupUser.UseVisualStyleBackColor = False
        '
        'lblCommLost
        '
        Me.lblCommLost.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCommLost.AutoSize = True
        Me.lblCommLost.Font = New System.Drawing.Font("Source Sans Pro", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommLost.Location = New System.Drawing.Point(213, 807)
        Me.lblCommLost.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCommLost.Name = "lblCommLost"
        Me.lblCommLost.Size = New System.Drawing.Size(438, 55)
        Me.lblCommLost.TabIndex = 74
        Me.lblCommLost.Text = "Communications Lost!"
        '
        'lblCheckCables
        '
        Me.lblCheckCables.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCheckCables.AutoSize = True
        Me.lblCheckCables.Font = New System.Drawing.Font("Source Sans Pro", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckCables.Location = New System.Drawing.Point(238, 875)
        Me.lblCheckCables.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.lblCheckCables.Name = "lblCheckCables"
        Me.lblCheckCables.Size = New System.Drawing.Size(388, 55)
        Me.lblCheckCables.TabIndex = 75
        Me.lblCheckCables.Text = "Please check cables"
        '
        'lblNotification
        '
        Me.lblNotification.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblNotification.AutoSize = True
        Me.lblNotification.Font = New System.Drawing.Font("Source Sans Pro", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotification.Location = New System.Drawing.Point(342, 950)
        Me.lblNotification.Margin = New System.Windows.Forms.Padding(0, 20, 0, 40)
        Me.lblNotification.Name = "lblNotification"
        Me.lblNotification.Size = New System.Drawing.Size(180, 55)
        Me.lblNotification.TabIndex = 76
        Me.lblNotification.Text = "Retrying"
        '
        'ucSummary
        '
        Me.ucSummary.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucSummary.AutoSize = True
        Me.ucSummary.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ucSummary.Font = New System.Drawing.Font("Source Sans Pro", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ucSummary.Location = New System.Drawing.Point(3, 448)
        Me.ucSummary.Name = "ucSummary"
        Me.ucSummary.Size = New System.Drawing.Size(858, 186)
        Me.ucSummary.TabIndex = 77
        '
        'frmCommunicationsLost
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(864, 1045)
        Me.Controls.Add(tlpMain)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCommunicationsLost"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCommunicationsLost"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        flpButtons.ResumeLayout(False)
        flpButtons.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnExit As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnSetupUser As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblCommLost As System.Windows.Forms.Label
    Private WithEvents lblCheckCables As System.Windows.Forms.Label
    Private WithEvents lblNotification As System.Windows.Forms.Label
    Private WithEvents ucSummary As ucConnectionWizardSummary
    Private WithEvents btnExitToWin As RALBETO.Framework.Core.UI.ActionButton

End Class
