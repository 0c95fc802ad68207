<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCloseAndStrokePosition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCloseAndStrokePosition))
        Me.lblClosePos = New System.Windows.Forms.Label()
        Me.lblStroke = New System.Windows.Forms.Label()
        Me.pnlJog = New System.Windows.Forms.Panel()
        Me.lblMoveInc = New System.Windows.Forms.Label()
        Me.stdNudgeInc = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.pnlCommand = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.LimitsLabel = New System.Windows.Forms.Label()
        Me.txtDisplay = New System.Windows.Forms.TextBox()
        Me.btX = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnDot = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnMaxStroke = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btJogToPlaten = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btJogToGate = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnApplyToAll = New RALBETO.Framework.Core.UI.ActionButton()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.pnlCloseAllPin = New System.Windows.Forms.Panel()
        Me.btCloseAll = New System.Windows.Forms.Button()
        Me.lblCloseInfo = New System.Windows.Forms.Label()
        Me.TimerUpdateValue = New System.Windows.Forms.Timer(Me.components)
        Me.pnlWaitUpdate = New System.Windows.Forms.Panel()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.lblCurrentLabel = New System.Windows.Forms.Label()
        Me.lblPreLoad = New System.Windows.Forms.Label()
        Me.flpLbl = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlLbl = New System.Windows.Forms.Panel()
        Me.ucVerticalScroll = New RALBETO.Framework.Core.UI.VerticalScrollPanel()
        Me.pnlJog.SuspendLayout()
        Me.pnlCommand.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.pnlCloseAllPin.SuspendLayout()
        Me.pnlWaitUpdate.SuspendLayout()
        Me.flpLbl.SuspendLayout()
        Me.pnlLbl.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblClosePos
        '
        Me.lblClosePos.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblClosePos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblClosePos.Location = New System.Drawing.Point(30, 0)
        Me.lblClosePos.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lblClosePos.Name = "lblClosePos"
        Me.lblClosePos.Size = New System.Drawing.Size(204, 72)
        Me.lblClosePos.TabIndex = 1
        Me.lblClosePos.Text = "Closed Position"
        Me.lblClosePos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStroke
        '
        Me.lblStroke.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStroke.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblStroke.Location = New System.Drawing.Point(504, 0)
        Me.lblStroke.Name = "lblStroke"
        Me.lblStroke.Size = New System.Drawing.Size(237, 72)
        Me.lblStroke.TabIndex = 2
        Me.lblStroke.Text = "Stroke"
        Me.lblStroke.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlJog
        '
        Me.pnlJog.Controls.Add(Me.lblMoveInc)
        Me.pnlJog.Controls.Add(Me.stdNudgeInc)
        Me.pnlJog.Location = New System.Drawing.Point(474, 338)
        Me.pnlJog.Name = "pnlJog"
        Me.pnlJog.Size = New System.Drawing.Size(279, 183)
        Me.pnlJog.TabIndex = 11
        '
        'lblMoveInc
        '
        Me.lblMoveInc.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMoveInc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblMoveInc.Location = New System.Drawing.Point(21, 19)
        Me.lblMoveInc.Name = "lblMoveInc"
        Me.lblMoveInc.Size = New System.Drawing.Size(240, 51)
        Me.lblMoveInc.TabIndex = 11
        Me.lblMoveInc.Text = "Move increment"
        Me.lblMoveInc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'stdNudgeInc
        '
        Me.stdNudgeInc.AllowNegative = False
        Me.stdNudgeInc.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.stdNudgeInc.BackColor = System.Drawing.Color.White
        Me.stdNudgeInc.DecimalPlaces = 2
        Me.stdNudgeInc.IsBinary = False
        Me.stdNudgeInc.IsSelected = False
        Me.stdNudgeInc.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Decimal
        Me.stdNudgeInc.Location = New System.Drawing.Point(21, 73)
        Me.stdNudgeInc.Name = "stdNudgeInc"
        Me.stdNudgeInc.Padding = New System.Windows.Forms.Padding(1)
        Me.stdNudgeInc.Prompt = Nothing
        Me.stdNudgeInc.setPressureUnits = Nothing
        Me.stdNudgeInc.Size = New System.Drawing.Size(240, 80)
        Me.stdNudgeInc.sValue = "120.45"
        Me.stdNudgeInc.TabIndex = 10
        '
        'pnlCommand
        '
        Me.pnlCommand.Controls.Add(Me.Panel2)
        Me.pnlCommand.Controls.Add(Me.btnMaxStroke)
        Me.pnlCommand.Controls.Add(Me.btJogToPlaten)
        Me.pnlCommand.Controls.Add(Me.btJogToGate)
        Me.pnlCommand.Controls.Add(Me.btnApplyToAll)
        Me.pnlCommand.Controls.Add(Me.pnlJog)
        Me.pnlCommand.Location = New System.Drawing.Point(944, 117)
        Me.pnlCommand.Name = "pnlCommand"
        Me.pnlCommand.Size = New System.Drawing.Size(790, 760)
        Me.pnlCommand.TabIndex = 12
        Me.pnlCommand.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel2.Location = New System.Drawing.Point(26, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(398, 598)
        Me.Panel2.TabIndex = 73
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblPrompt, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LimitsLabel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDisplay, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btX, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnApply, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btn5, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btn7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btn0, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDot, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btn3, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMinus, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btn2, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btn9, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btn1, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btn4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btn6, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btn8, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 3, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(396, 596)
        Me.TableLayoutPanel1.TabIndex = 74
        '
        'lblPrompt
        '
        Me.lblPrompt.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblPrompt, 4)
        Me.lblPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPrompt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPrompt.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrompt.Location = New System.Drawing.Point(3, 0)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(390, 81)
        Me.lblPrompt.TabIndex = 68
        Me.lblPrompt.Text = "Label1"
        Me.lblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LimitsLabel
        '
        Me.LimitsLabel.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.SetColumnSpan(Me.LimitsLabel, 4)
        Me.LimitsLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LimitsLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LimitsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.LimitsLabel.Location = New System.Drawing.Point(4, 85)
        Me.LimitsLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.LimitsLabel.Name = "LimitsLabel"
        Me.LimitsLabel.Size = New System.Drawing.Size(388, 40)
        Me.LimitsLabel.TabIndex = 73
        Me.LimitsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDisplay
        '
        Me.txtDisplay.BackColor = System.Drawing.Color.White
        Me.txtDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtDisplay, 4)
        Me.txtDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txtDisplay.ForeColor = System.Drawing.Color.Black
        Me.txtDisplay.Location = New System.Drawing.Point(7, 135)
        Me.txtDisplay.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.Size = New System.Drawing.Size(382, 48)
        Me.txtDisplay.TabIndex = 69
        Me.txtDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btX
        '
        Me.btX.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btX, 2)
        Me.btX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btX.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btX.ForeColor = System.Drawing.Color.White
        Me.btX.Location = New System.Drawing.Point(201, 516)
        Me.btX.Name = "btX"
        Me.btX.Size = New System.Drawing.Size(192, 77)
        Me.btX.TabIndex = 71
        Me.btX.Text = "Cancel"
        Me.btX.UseVisualStyleBackColor = False
        '
        'btnApply
        '
        Me.btnApply.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnApply, 2)
        Me.btnApply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.ForeColor = System.Drawing.Color.White
        Me.btnApply.Location = New System.Drawing.Point(3, 516)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(192, 77)
        Me.btnApply.TabIndex = 70
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = False
        '
        'btn5
        '
        Me.btn5.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.ForeColor = System.Drawing.Color.White
        Me.btn5.Location = New System.Drawing.Point(101, 272)
        Me.btn5.Margin = New System.Windows.Forms.Padding(2)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(95, 77)
        Me.btn5.TabIndex = 60
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = False
        '
        'btn7
        '
        Me.btn7.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn7.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.ForeColor = System.Drawing.Color.White
        Me.btn7.Location = New System.Drawing.Point(2, 191)
        Me.btn7.Margin = New System.Windows.Forms.Padding(2)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(95, 77)
        Me.btn7.TabIndex = 62
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = False
        '
        'btn0
        '
        Me.btn0.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btn0, 2)
        Me.btn0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn0.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn0.ForeColor = System.Drawing.Color.White
        Me.btn0.Location = New System.Drawing.Point(2, 434)
        Me.btn0.Margin = New System.Windows.Forms.Padding(2)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(194, 77)
        Me.btn0.TabIndex = 55
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = False
        '
        'btnDot
        '
        Me.btnDot.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnDot, 2)
        Me.btnDot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDot.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDot.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDot.ForeColor = System.Drawing.Color.White
        Me.btnDot.Location = New System.Drawing.Point(200, 434)
        Me.btnDot.Margin = New System.Windows.Forms.Padding(2)
        Me.btnDot.Name = "btnDot"
        Me.btnDot.Size = New System.Drawing.Size(194, 77)
        Me.btnDot.TabIndex = 66
        Me.btnDot.Text = "."
        Me.btnDot.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDot.UseVisualStyleBackColor = False
        '
        'btn3
        '
        Me.btn3.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.ForeColor = System.Drawing.Color.White
        Me.btn3.Location = New System.Drawing.Point(200, 353)
        Me.btn3.Margin = New System.Windows.Forms.Padding(2)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(95, 77)
        Me.btn3.TabIndex = 58
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = False
        '
        'btnMinus
        '
        Me.btnMinus.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btnMinus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMinus.Enabled = False
        Me.btnMinus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinus.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMinus.ForeColor = System.Drawing.Color.White
        Me.btnMinus.Location = New System.Drawing.Point(299, 353)
        Me.btnMinus.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(95, 77)
        Me.btnMinus.TabIndex = 67
        Me.btnMinus.Text = "-/+"
        Me.btnMinus.UseVisualStyleBackColor = False
        '
        'btn2
        '
        Me.btn2.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.ForeColor = System.Drawing.Color.White
        Me.btn2.Location = New System.Drawing.Point(101, 353)
        Me.btn2.Margin = New System.Windows.Forms.Padding(2)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(95, 77)
        Me.btn2.TabIndex = 57
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = False
        '
        'btn9
        '
        Me.btn9.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn9.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn9.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.ForeColor = System.Drawing.Color.White
        Me.btn9.Location = New System.Drawing.Point(200, 191)
        Me.btn9.Margin = New System.Windows.Forms.Padding(2)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(95, 77)
        Me.btn9.TabIndex = 64
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = False
        '
        'btn1
        '
        Me.btn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.ForeColor = System.Drawing.Color.White
        Me.btn1.Location = New System.Drawing.Point(2, 353)
        Me.btn1.Margin = New System.Windows.Forms.Padding(2)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(95, 77)
        Me.btn1.TabIndex = 56
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = False
        '
        'btn4
        '
        Me.btn4.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.ForeColor = System.Drawing.Color.White
        Me.btn4.Location = New System.Drawing.Point(2, 272)
        Me.btn4.Margin = New System.Windows.Forms.Padding(2)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(95, 77)
        Me.btn4.TabIndex = 59
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = False
        '
        'btn6
        '
        Me.btn6.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.ForeColor = System.Drawing.Color.White
        Me.btn6.Location = New System.Drawing.Point(200, 272)
        Me.btn6.Margin = New System.Windows.Forms.Padding(2)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(95, 77)
        Me.btn6.TabIndex = 61
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = False
        '
        'btn8
        '
        Me.btn8.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btn8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn8.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.ForeColor = System.Drawing.Color.White
        Me.btn8.Location = New System.Drawing.Point(101, 191)
        Me.btn8.Margin = New System.Windows.Forms.Padding(2)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(95, 77)
        Me.btn8.TabIndex = 63
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(299, 191)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(2)
        Me.btnDelete.Name = "btnDelete"
        Me.TableLayoutPanel1.SetRowSpan(Me.btnDelete, 2)
        Me.btnDelete.Size = New System.Drawing.Size(95, 158)
        Me.btnDelete.TabIndex = 65
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnMaxStroke
        '
        Me.btnMaxStroke.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnMaxStroke.BackColor = System.Drawing.Color.White
        Me.btnMaxStroke.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMaxStroke.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnMaxStroke.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnMaxStroke.Location = New System.Drawing.Point(477, 29)
        Me.btnMaxStroke.Margin = New System.Windows.Forms.Padding(10, 0, 0, 10)
        Me.btnMaxStroke.MinimumSize = New System.Drawing.Size(272, 76)
        Me.btnMaxStroke.Name = "btnMaxStroke"
        Me.btnMaxStroke.Size = New System.Drawing.Size(272, 76)
        Me.btnMaxStroke.TabIndex = 12
        Me.btnMaxStroke.Text = "Set maximum stroke"
        Me.btnMaxStroke.UseVisualStyleBackColor = False
        '
        'btJogToPlaten
        '
        Me.btJogToPlaten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btJogToPlaten.BackColor = System.Drawing.Color.White
        Me.btJogToPlaten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btJogToPlaten.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btJogToPlaten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btJogToPlaten.Location = New System.Drawing.Point(477, 132)
        Me.btJogToPlaten.Margin = New System.Windows.Forms.Padding(10, 0, 0, 20)
        Me.btJogToPlaten.MinimumSize = New System.Drawing.Size(272, 76)
        Me.btJogToPlaten.Name = "btJogToPlaten"
        Me.btJogToPlaten.Size = New System.Drawing.Size(272, 76)
        Me.btJogToPlaten.TabIndex = 1
        Me.btJogToPlaten.Text = "-"
        Me.btJogToPlaten.UseVisualStyleBackColor = False
        Me.btJogToPlaten.Visible = False
        '
        'btJogToGate
        '
        Me.btJogToGate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btJogToGate.BackColor = System.Drawing.Color.White
        Me.btJogToGate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btJogToGate.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btJogToGate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btJogToGate.Location = New System.Drawing.Point(477, 235)
        Me.btJogToGate.Margin = New System.Windows.Forms.Padding(10, 0, 0, 20)
        Me.btJogToGate.MinimumSize = New System.Drawing.Size(272, 76)
        Me.btJogToGate.Name = "btJogToGate"
        Me.btJogToGate.Size = New System.Drawing.Size(272, 76)
        Me.btJogToGate.TabIndex = 1
        Me.btJogToGate.Text = "+"
        Me.btJogToGate.UseVisualStyleBackColor = False
        Me.btJogToGate.Visible = False
        '
        'btnApplyToAll
        '
        Me.btnApplyToAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnApplyToAll.BackColor = System.Drawing.Color.White
        Me.btnApplyToAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyToAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnApplyToAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnApplyToAll.Location = New System.Drawing.Point(463, 548)
        Me.btnApplyToAll.Margin = New System.Windows.Forms.Padding(10, 0, 0, 10)
        Me.btnApplyToAll.MinimumSize = New System.Drawing.Size(300, 76)
        Me.btnApplyToAll.Name = "btnApplyToAll"
        Me.btnApplyToAll.Size = New System.Drawing.Size(300, 76)
        Me.btnApplyToAll.TabIndex = 2
        Me.btnApplyToAll.Text = "Apply stroke to all pins"
        Me.btnApplyToAll.UseVisualStyleBackColor = False
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.lblInfo)
        Me.pnlInfo.Location = New System.Drawing.Point(1611, 17)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(123, 634)
        Me.pnlInfo.TabIndex = 13
        Me.pnlInfo.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(19, 111)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(750, 493)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = resources.GetString("lblInfo.Text")
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCloseAllPin
        '
        Me.pnlCloseAllPin.Controls.Add(Me.btCloseAll)
        Me.pnlCloseAllPin.Controls.Add(Me.lblCloseInfo)
        Me.pnlCloseAllPin.Location = New System.Drawing.Point(918, 17)
        Me.pnlCloseAllPin.Name = "pnlCloseAllPin"
        Me.pnlCloseAllPin.Size = New System.Drawing.Size(61, 431)
        Me.pnlCloseAllPin.TabIndex = 14
        Me.pnlCloseAllPin.Visible = False
        '
        'btCloseAll
        '
        Me.btCloseAll.BackColor = System.Drawing.Color.Red
        Me.btCloseAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btCloseAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btCloseAll.ForeColor = System.Drawing.Color.White
        Me.btCloseAll.Location = New System.Drawing.Point(228, 328)
        Me.btCloseAll.Margin = New System.Windows.Forms.Padding(10, 0, 0, 20)
        Me.btCloseAll.Name = "btCloseAll"
        Me.btCloseAll.Size = New System.Drawing.Size(272, 76)
        Me.btCloseAll.TabIndex = 6
        Me.btCloseAll.Text = "Close All"
        Me.btCloseAll.UseVisualStyleBackColor = False
        '
        'lblCloseInfo
        '
        Me.lblCloseInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCloseInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblCloseInfo.Location = New System.Drawing.Point(9, 167)
        Me.lblCloseInfo.Name = "lblCloseInfo"
        Me.lblCloseInfo.Size = New System.Drawing.Size(735, 386)
        Me.lblCloseInfo.TabIndex = 7
        Me.lblCloseInfo.Text = "You can change the Close Position or Stroke of any pin." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To change values you must" & _
    " Close All Pins." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblCloseInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimerUpdateValue
        '
        '
        'pnlWaitUpdate
        '
        Me.pnlWaitUpdate.Controls.Add(Me.lblWait)
        Me.pnlWaitUpdate.Location = New System.Drawing.Point(918, 474)
        Me.pnlWaitUpdate.Name = "pnlWaitUpdate"
        Me.pnlWaitUpdate.Size = New System.Drawing.Size(61, 751)
        Me.pnlWaitUpdate.TabIndex = 15
        Me.pnlWaitUpdate.Visible = False
        '
        'lblWait
        '
        Me.lblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblWait.Location = New System.Drawing.Point(19, 111)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(750, 493)
        Me.lblWait.TabIndex = 0
        Me.lblWait.Text = "Waiting to update value " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrentLabel
        '
        Me.lblCurrentLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblCurrentLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblCurrentLabel.Location = New System.Drawing.Point(747, 0)
        Me.lblCurrentLabel.Name = "lblCurrentLabel"
        Me.lblCurrentLabel.Size = New System.Drawing.Size(149, 72)
        Me.lblCurrentLabel.TabIndex = 16
        Me.lblCurrentLabel.Text = "Current"
        Me.lblCurrentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPreLoad
        '
        Me.lblPreLoad.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPreLoad.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblPreLoad.Location = New System.Drawing.Point(240, 0)
        Me.lblPreLoad.Name = "lblPreLoad"
        Me.lblPreLoad.Size = New System.Drawing.Size(258, 72)
        Me.lblPreLoad.TabIndex = 17
        Me.lblPreLoad.Text = "Pre-load"
        Me.lblPreLoad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flpLbl
        '
        Me.flpLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpLbl.AutoSize = True
        Me.flpLbl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpLbl.Controls.Add(Me.lblClosePos)
        Me.flpLbl.Controls.Add(Me.lblPreLoad)
        Me.flpLbl.Controls.Add(Me.lblStroke)
        Me.flpLbl.Controls.Add(Me.lblCurrentLabel)
        Me.flpLbl.Location = New System.Drawing.Point(0, 0)
        Me.flpLbl.Margin = New System.Windows.Forms.Padding(0)
        Me.flpLbl.Name = "flpLbl"
        Me.flpLbl.Size = New System.Drawing.Size(899, 72)
        Me.flpLbl.TabIndex = 18
        '
        'pnlLbl
        '
        Me.pnlLbl.Controls.Add(Me.flpLbl)
        Me.pnlLbl.Location = New System.Drawing.Point(0, 3)
        Me.pnlLbl.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLbl.Name = "pnlLbl"
        Me.pnlLbl.Size = New System.Drawing.Size(912, 79)
        Me.pnlLbl.TabIndex = 19
        '
        'ucVerticalScroll
        '
        Me.ucVerticalScroll.ForeColor = System.Drawing.Color.Black
        Me.ucVerticalScroll.Location = New System.Drawing.Point(3, 77)
        Me.ucVerticalScroll.Name = "ucVerticalScroll"
        Me.ucVerticalScroll.Scrollable = True
        Me.ucVerticalScroll.Size = New System.Drawing.Size(898, 800)
        Me.ucVerticalScroll.TabIndex = 8
        '
        'ucCloseAndStrokePosition
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlLbl)
        Me.Controls.Add(Me.pnlWaitUpdate)
        Me.Controls.Add(Me.pnlCloseAllPin)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.pnlCommand)
        Me.Controls.Add(Me.ucVerticalScroll)
        Me.Name = "ucCloseAndStrokePosition"
        Me.Size = New System.Drawing.Size(1750, 881)
        Me.pnlJog.ResumeLayout(False)
        Me.pnlCommand.ResumeLayout(False)
        Me.pnlCommand.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlCloseAllPin.ResumeLayout(False)
        Me.pnlWaitUpdate.ResumeLayout(False)
        Me.flpLbl.ResumeLayout(False)
        Me.pnlLbl.ResumeLayout(False)
        Me.pnlLbl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btJogToPlaten As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ucVerticalScroll As RALBETO.Framework.Core.UI.VerticalScrollPanel
    Private WithEvents lblClosePos As System.Windows.Forms.Label
    Private WithEvents lblStroke As System.Windows.Forms.Label
    Private WithEvents btJogToGate As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnApplyToAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents pnlJog As System.Windows.Forms.Panel
    Private WithEvents lblMoveInc As System.Windows.Forms.Label
    Private WithEvents stdNudgeInc As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents pnlCommand As System.Windows.Forms.Panel
    Private WithEvents btnMaxStroke As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents pnlInfo As System.Windows.Forms.Panel
    Private WithEvents lblInfo As System.Windows.Forms.Label
    Private WithEvents pnlCloseAllPin As System.Windows.Forms.Panel
    Private WithEvents btCloseAll As Button
    Private WithEvents TimerUpdateValue As Timer
    Private WithEvents lblCloseInfo As Label
    Private WithEvents pnlWaitUpdate As Panel
    Private WithEvents lblWait As Label
    Private WithEvents lblCurrentLabel As Label
    Private WithEvents lblPreLoad As Label
    Friend WithEvents flpLbl As FlowLayoutPanel
    Friend WithEvents pnlLbl As Panel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents lblPrompt As Label
    Public WithEvents LimitsLabel As Label
    Private WithEvents txtDisplay As TextBox
    Private WithEvents btX As Button
    Private WithEvents btnApply As Button
    Private WithEvents btn5 As Button
    Private WithEvents btn7 As Button
    Private WithEvents btn0 As Button
    Private WithEvents btnDot As Button
    Private WithEvents btn3 As Button
    Private WithEvents btnMinus As Button
    Private WithEvents btn2 As Button
    Private WithEvents btn9 As Button
    Private WithEvents btn1 As Button
    Private WithEvents btn4 As Button
    Private WithEvents btn6 As Button
    Private WithEvents btn8 As Button
    Private WithEvents btnDelete As Button
End Class
