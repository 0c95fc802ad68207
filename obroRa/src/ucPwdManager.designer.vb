<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPwdManager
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
        Me.tblSimSettings = New System.Windows.Forms.TableLayoutPanel()
        Me.lblProductionPwd = New System.Windows.Forms.Label()
        Me.intMasterPwd = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.intSetupPwd = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblSetupPwd = New System.Windows.Forms.Label()
        Me.lblMasterPwd = New System.Windows.Forms.Label()
        Me.intProductionPwd = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.btnExitToWin = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tblSimSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblSimSettings
        '
        Me.tblSimSettings.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tblSimSettings.AutoSize = True
        Me.tblSimSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblSimSettings.ColumnCount = 2
        Me.tblSimSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSimSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblSimSettings.Controls.Add(Me.lblProductionPwd, 0, 0)
        Me.tblSimSettings.Controls.Add(Me.intMasterPwd, 1, 2)
        Me.tblSimSettings.Controls.Add(Me.intSetupPwd, 1, 1)
        Me.tblSimSettings.Controls.Add(Me.lblSetupPwd, 0, 1)
        Me.tblSimSettings.Controls.Add(Me.lblMasterPwd, 0, 2)
        Me.tblSimSettings.Controls.Add(Me.intProductionPwd, 1, 0)
        Me.tblSimSettings.Location = New System.Drawing.Point(534, 199)
        Me.tblSimSettings.Margin = New System.Windows.Forms.Padding(0)
        Me.tblSimSettings.Name = "tblSimSettings"
        Me.tblSimSettings.RowCount = 3
        Me.tblSimSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSimSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSimSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblSimSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblSimSettings.Size = New System.Drawing.Size(730, 219)
        Me.tblSimSettings.TabIndex = 63
        Me.tblSimSettings.Visible = False
        '
        'lblProductionPwd
        '
        Me.lblProductionPwd.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblProductionPwd.AutoSize = True
        Me.lblProductionPwd.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductionPwd.Location = New System.Drawing.Point(6, 11)
        Me.lblProductionPwd.Margin = New System.Windows.Forms.Padding(6)
        Me.lblProductionPwd.Name = "lblProductionPwd"
        Me.lblProductionPwd.Size = New System.Drawing.Size(483, 50)
        Me.lblProductionPwd.TabIndex = 50
        Me.lblProductionPwd.Text = "Production Users Password"
        Me.lblProductionPwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'intMasterPwd
        '
        Me.intMasterPwd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.intMasterPwd.BackColor = System.Drawing.Color.White
        Me.intMasterPwd.DecimalPlaces = 2
        Me.intMasterPwd.ForeColor = System.Drawing.Color.Black
        Me.intMasterPwd.IsSelected = False
        Me.intMasterPwd.iUnits = CType(0, Byte)
        Me.intMasterPwd.Location = New System.Drawing.Point(501, 152)
        Me.intMasterPwd.Margin = New System.Windows.Forms.Padding(6, 6, 0, 6)
        Me.intMasterPwd.MinimumSize = New System.Drawing.Size(0, 60)
        Me.intMasterPwd.Name = "intMasterPwd"
        Me.intMasterPwd.Padding = New System.Windows.Forms.Padding(1)
        Me.intMasterPwd.Prompt = Nothing
        Me.intMasterPwd.setPressureUnits = Nothing
        Me.intMasterPwd.Size = New System.Drawing.Size(229, 61)
        Me.intMasterPwd.sValue = "1"
        Me.intMasterPwd.TabIndex = 60
        '
        'intSetupPwd
        '
        Me.intSetupPwd.BackColor = System.Drawing.Color.White
        Me.intSetupPwd.DecimalPlaces = 2
        Me.intSetupPwd.ForeColor = System.Drawing.Color.Black
        Me.intSetupPwd.IsSelected = False
        Me.intSetupPwd.iUnits = CType(0, Byte)
        Me.intSetupPwd.Location = New System.Drawing.Point(501, 79)
        Me.intSetupPwd.Margin = New System.Windows.Forms.Padding(6, 6, 0, 6)
        Me.intSetupPwd.MinimumSize = New System.Drawing.Size(0, 60)
        Me.intSetupPwd.Name = "intSetupPwd"
        Me.intSetupPwd.Padding = New System.Windows.Forms.Padding(1)
        Me.intSetupPwd.Prompt = Nothing
        Me.intSetupPwd.setPressureUnits = Nothing
        Me.intSetupPwd.Size = New System.Drawing.Size(229, 61)
        Me.intSetupPwd.sValue = "1"
        Me.intSetupPwd.TabIndex = 59
        '
        'lblSetupPwd
        '
        Me.lblSetupPwd.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetupPwd.AutoSize = True
        Me.lblSetupPwd.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetupPwd.Location = New System.Drawing.Point(97, 84)
        Me.lblSetupPwd.Margin = New System.Windows.Forms.Padding(6)
        Me.lblSetupPwd.Name = "lblSetupPwd"
        Me.lblSetupPwd.Size = New System.Drawing.Size(392, 50)
        Me.lblSetupPwd.TabIndex = 53
        Me.lblSetupPwd.Text = "Setup Users Password"
        Me.lblSetupPwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMasterPwd
        '
        Me.lblMasterPwd.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblMasterPwd.AutoSize = True
        Me.lblMasterPwd.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMasterPwd.Location = New System.Drawing.Point(183, 157)
        Me.lblMasterPwd.Margin = New System.Windows.Forms.Padding(6)
        Me.lblMasterPwd.Name = "lblMasterPwd"
        Me.lblMasterPwd.Size = New System.Drawing.Size(306, 50)
        Me.lblMasterPwd.TabIndex = 55
        Me.lblMasterPwd.Text = "Master Password"
        Me.lblMasterPwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'intProductionPwd
        '
        Me.intProductionPwd.BackColor = System.Drawing.Color.White
        Me.intProductionPwd.DecimalPlaces = 2
        Me.intProductionPwd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.intProductionPwd.ForeColor = System.Drawing.Color.Black
        Me.intProductionPwd.IsSelected = False
        Me.intProductionPwd.iUnits = CType(0, Byte)
        Me.intProductionPwd.Location = New System.Drawing.Point(501, 6)
        Me.intProductionPwd.Margin = New System.Windows.Forms.Padding(6, 6, 0, 6)
        Me.intProductionPwd.MinimumSize = New System.Drawing.Size(0, 60)
        Me.intProductionPwd.Name = "intProductionPwd"
        Me.intProductionPwd.Padding = New System.Windows.Forms.Padding(1)
        Me.intProductionPwd.Prompt = Nothing
        Me.intProductionPwd.setPressureUnits = Nothing
        Me.intProductionPwd.Size = New System.Drawing.Size(229, 61)
        Me.intProductionPwd.sValue = "1"
        Me.intProductionPwd.TabIndex = 57
        '
        'btnExitToWin
        '
        Me.btnExitToWin.BackColor = System.Drawing.Color.White
        Me.btnExitToWin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExitToWin.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnExitToWin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnExitToWin.Location = New System.Drawing.Point(1361, 684)
        Me.btnExitToWin.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnExitToWin.Name = "btnExitToWin"
        Me.btnExitToWin.Size = New System.Drawing.Size(250, 60)
        Me.btnExitToWin.TabIndex = 66
        Me.btnExitToWin.Text = "Exit to Windows "
        Me.btnExitToWin.UseVisualStyleBackColor = False
        Me.btnExitToWin.Visible = False
        '
        'ucPwdManager
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.btnExitToWin)
        Me.Controls.Add(Me.tblSimSettings)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucPwdManager"
        Me.Size = New System.Drawing.Size(1700, 800)
        Me.tblSimSettings.ResumeLayout(False)
        Me.tblSimSettings.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents tblSimSettings As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblProductionPwd As System.Windows.Forms.Label
    Private WithEvents intMasterPwd As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents intSetupPwd As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblSetupPwd As System.Windows.Forms.Label
    Private WithEvents lblMasterPwd As System.Windows.Forms.Label
    Private WithEvents intProductionPwd As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents btnExitToWin As RALBETO.Framework.Core.UI.ActionButton
End Class
