<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Me.lblSetupUserOnly = New System.Windows.Forms.Label()
        Me.btnProduction = New RALBETO.Framework.Core.WorkStartUserControl()
        Me.btnSetup = New RALBETO.Framework.Core.WorkStartUserControl()
        Me.tboxPassword = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.btExit = New RALBETO.Framework.Core.UI.ActionButton()
        Me.CommonHeader = New obroRa.CommonFormHeader()
        Me.UcStatusBar1 = New obroRa.ucStatusBar()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel
        Dim flpLoginButtons As System.Windows.Forms.FlowLayoutPanel
        tlpMain = New System.Windows.Forms.TableLayoutPanel()
        flpLoginButtons = New System.Windows.Forms.FlowLayoutPanel()
        tlpMain.SuspendLayout()
        flpLoginButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 3
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        tlpMain.Controls.Add(Me.CommonHeader, 0, 0)
        tlpMain.Controls.Add(Me.lblSetupUserOnly, 1, 1)
        tlpMain.Controls.Add(flpLoginButtons, 1, 2)
        tlpMain.Controls.Add(Me.tboxPassword, 0, 2)
        tlpMain.Controls.Add(Me.UcStatusBar1, 0, 4)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 5
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        tlpMain.Size = New System.Drawing.Size(1500, 800)
        tlpMain.TabIndex = 1
        '
        'lblSetupUserOnly
        '
        Me.lblSetupUserOnly.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblSetupUserOnly.AutoSize = True
        Me.lblSetupUserOnly.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetupUserOnly.ForeColor = System.Drawing.Color.Red
        Me.lblSetupUserOnly.Location = New System.Drawing.Point(482, 163)
        Me.lblSetupUserOnly.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSetupUserOnly.Name = "lblSetupUserOnly"
        Me.lblSetupUserOnly.Size = New System.Drawing.Size(535, 37)
        Me.lblSetupUserOnly.TabIndex = 65
        Me.lblSetupUserOnly.Text = "System Error. Only Setup Users Allowed."
        Me.lblSetupUserOnly.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flpLoginButtons
        '
        flpLoginButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        flpLoginButtons.AutoSize = True
        flpLoginButtons.Controls.Add(Me.btnProduction)
        flpLoginButtons.Controls.Add(Me.btnSetup)
        flpLoginButtons.Location = New System.Drawing.Point(474, 200)
        flpLoginButtons.Margin = New System.Windows.Forms.Padding(0)
        flpLoginButtons.Name = "flpLoginButtons"
        flpLoginButtons.Size = New System.Drawing.Size(552, 400)
        flpLoginButtons.TabIndex = 69
        '
        'btnProduction
        '
        Me.btnProduction.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnProduction.BackColor = System.Drawing.Color.Transparent
        Me.btnProduction.Description = "Label2"
        Me.btnProduction.Image = My.Resources.Resources.ProductionUser
        Me.btnProduction.Location = New System.Drawing.Point(20, 0)
        Me.btnProduction.Margin = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.btnProduction.Name = "btnProduction"
        Me.btnProduction.Size = New System.Drawing.Size(236, 420)
        Me.btnProduction.TabIndex = 66
        Me.btnProduction.Title = "Production"
        '
        'btnSetup
        '
        Me.btnSetup.BackColor = System.Drawing.Color.Transparent
        Me.btnSetup.Description = "Label2"
        Me.btnSetup.Image = My.Resources.Resources.SetupUser
        Me.btnSetup.Location = New System.Drawing.Point(296, 0)
        Me.btnSetup.Margin = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.Size = New System.Drawing.Size(236, 420)
        Me.btnSetup.TabIndex = 67
        Me.btnSetup.Title = "Setup"
        '
        'tboxPassword
        '
        Me.tboxPassword.BackColor = System.Drawing.Color.White
        Me.tboxPassword.DecimalPlaces = 0
        Me.tboxPassword.IsSelected = False
        Me.tboxPassword.iUnits = CType(15, RALBETO.Framework.Core.CoreEnum.StdUnitsEnum)
        Me.tboxPassword.Location = New System.Drawing.Point(3, 203)
        Me.tboxPassword.Name = "tboxPassword"
        Me.tboxPassword.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxPassword.Prompt = ""
        Me.tboxPassword.setPressureUnits = Nothing
        Me.tboxPassword.Size = New System.Drawing.Size(234, 80)
        Me.tboxPassword.sValue = ""
        Me.tboxPassword.TabIndex = 70
        Me.tboxPassword.Visible = False
        '
        'btExit
        '
        Me.btExit.AlwaysHighlight = True
        Me.btExit.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btExit.FlatAppearance.BorderSize = 0
        Me.btExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btExit.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExit.ForeColor = System.Drawing.Color.White
        Me.btExit.Location = New System.Drawing.Point(1250, 48)
        Me.btExit.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.btExit.MinimumSize = New System.Drawing.Size(240, 80)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(240, 80)
        Me.btExit.TabIndex = 65
        Me.btExit.Text = "Exit"
        Me.btExit.UseVisualStyleBackColor = False
        '
        'CommonHeader
        '
        Me.CommonHeader.AutoSize = True
        Me.CommonHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.SetColumnSpan(Me.CommonHeader, 3)
        Me.CommonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommonHeader.ExtraContent = Nothing
        Me.CommonHeader.HeaderButton = Me.btExit
        Me.CommonHeader.Location = New System.Drawing.Point(0, 0)
        Me.CommonHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.CommonHeader.MinimumSize = New System.Drawing.Size(100, 100)
        Me.CommonHeader.Name = "CommonHeader"
        Me.CommonHeader.Size = New System.Drawing.Size(1500, 128)
        Me.CommonHeader.TabIndex = 0
        '
        'UcStatusBar1
        '
        tlpMain.SetColumnSpan(Me.UcStatusBar1, 3)
        Me.UcStatusBar1.Location = New System.Drawing.Point(0, 755)
        Me.UcStatusBar1.Margin = New System.Windows.Forms.Padding(0)
        Me.UcStatusBar1.Name = "UcStatusBar1"
        Me.UcStatusBar1.Size = New System.Drawing.Size(1500, 45)
        Me.UcStatusBar1.TabIndex = 71
        Me.UcStatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'frmLogin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btExit
        Me.ClientSize = New System.Drawing.Size(1500, 800)
        Me.Controls.Add(tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmLogin"
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        flpLoginButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btExit As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblSetupUserOnly As System.Windows.Forms.Label
    Private WithEvents btnProduction As RALBETO.Framework.Core.WorkStartUserControl
    Private WithEvents btnSetup As RALBETO.Framework.Core.WorkStartUserControl
    Private WithEvents tboxPassword As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents UcStatusBar1 As obroRa.ucStatusBar
    Private WithEvents CommonHeader As CommonFormHeader
End Class
