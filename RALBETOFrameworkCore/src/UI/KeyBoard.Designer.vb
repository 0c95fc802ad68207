Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(True)> _
Partial Class KeyBoard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KeyBoard))
        Me.btE = New System.Windows.Forms.Button
        Me.btQ = New System.Windows.Forms.Button
        Me.btW = New System.Windows.Forms.Button
        Me.btY = New System.Windows.Forms.Button
        Me.btR = New System.Windows.Forms.Button
        Me.btT = New System.Windows.Forms.Button
        Me.btO = New System.Windows.Forms.Button
        Me.btU = New System.Windows.Forms.Button
        Me.btI = New System.Windows.Forms.Button
        Me.btP = New System.Windows.Forms.Button
        Me.btSpace = New System.Windows.Forms.Button
        Me.btQuote = New System.Windows.Forms.Button
        Me.btL = New System.Windows.Forms.Button
        Me.btJ = New System.Windows.Forms.Button
        Me.btK = New System.Windows.Forms.Button
        Me.btH = New System.Windows.Forms.Button
        Me.btF = New System.Windows.Forms.Button
        Me.btG = New System.Windows.Forms.Button
        Me.btD = New System.Windows.Forms.Button
        Me.btA = New System.Windows.Forms.Button
        Me.btS = New System.Windows.Forms.Button
        Me.btDash = New System.Windows.Forms.Button
        Me.btPeriod = New System.Windows.Forms.Button
        Me.btM = New System.Windows.Forms.Button
        Me.btComma = New System.Windows.Forms.Button
        Me.btN = New System.Windows.Forms.Button
        Me.btV = New System.Windows.Forms.Button
        Me.btB = New System.Windows.Forms.Button
        Me.btC = New System.Windows.Forms.Button
        Me.btZ = New System.Windows.Forms.Button
        Me.btX = New System.Windows.Forms.Button
        Me.btEnter = New System.Windows.Forms.Button
        Me.btBackSpace = New System.Windows.Forms.Button
        Me.btLShift = New System.Windows.Forms.Button
        Me.btRShift = New System.Windows.Forms.Button
        Me.btSwitchKeyboard = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btBlank = New System.Windows.Forms.Button
        Me.btChars = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btE
        '
        Me.btE.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btE, 2)
        Me.btE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btE.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btE.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btE.ForeColor = System.Drawing.Color.White
        Me.btE.Location = New System.Drawing.Point(252, 4)
        Me.btE.Margin = New System.Windows.Forms.Padding(4)
        Me.btE.Name = "btE"
        Me.btE.Size = New System.Drawing.Size(116, 112)
        Me.btE.TabIndex = 49
        Me.btE.Text = "e"
        Me.btE.UseVisualStyleBackColor = False
        '
        'btQ
        '
        Me.btQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btQ, 2)
        Me.btQ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btQ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btQ.ForeColor = System.Drawing.Color.White
        Me.btQ.Location = New System.Drawing.Point(4, 4)
        Me.btQ.Margin = New System.Windows.Forms.Padding(4)
        Me.btQ.Name = "btQ"
        Me.btQ.Size = New System.Drawing.Size(116, 112)
        Me.btQ.TabIndex = 47
        Me.btQ.Text = "q"
        Me.btQ.UseVisualStyleBackColor = False
        '
        'btW
        '
        Me.btW.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btW, 2)
        Me.btW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btW.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btW.ForeColor = System.Drawing.Color.White
        Me.btW.Location = New System.Drawing.Point(128, 4)
        Me.btW.Margin = New System.Windows.Forms.Padding(4)
        Me.btW.Name = "btW"
        Me.btW.Size = New System.Drawing.Size(116, 112)
        Me.btW.TabIndex = 48
        Me.btW.Text = "w"
        Me.btW.UseVisualStyleBackColor = False
        '
        'btY
        '
        Me.btY.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btY, 2)
        Me.btY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btY.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btY.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btY.ForeColor = System.Drawing.Color.White
        Me.btY.Location = New System.Drawing.Point(624, 4)
        Me.btY.Margin = New System.Windows.Forms.Padding(4)
        Me.btY.Name = "btY"
        Me.btY.Size = New System.Drawing.Size(116, 112)
        Me.btY.TabIndex = 52
        Me.btY.Text = "y"
        Me.btY.UseVisualStyleBackColor = False
        '
        'btR
        '
        Me.btR.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btR, 2)
        Me.btR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btR.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btR.ForeColor = System.Drawing.Color.White
        Me.btR.Location = New System.Drawing.Point(376, 4)
        Me.btR.Margin = New System.Windows.Forms.Padding(4)
        Me.btR.Name = "btR"
        Me.btR.Size = New System.Drawing.Size(116, 112)
        Me.btR.TabIndex = 50
        Me.btR.Text = "r"
        Me.btR.UseVisualStyleBackColor = False
        '
        'btT
        '
        Me.btT.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btT, 2)
        Me.btT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btT.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btT.ForeColor = System.Drawing.Color.White
        Me.btT.Location = New System.Drawing.Point(500, 4)
        Me.btT.Margin = New System.Windows.Forms.Padding(4)
        Me.btT.Name = "btT"
        Me.btT.Size = New System.Drawing.Size(116, 112)
        Me.btT.TabIndex = 51
        Me.btT.Text = "t"
        Me.btT.UseVisualStyleBackColor = False
        '
        'btO
        '
        Me.btO.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btO, 2)
        Me.btO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btO.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btO.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btO.ForeColor = System.Drawing.Color.White
        Me.btO.Location = New System.Drawing.Point(996, 4)
        Me.btO.Margin = New System.Windows.Forms.Padding(4)
        Me.btO.Name = "btO"
        Me.btO.Size = New System.Drawing.Size(116, 112)
        Me.btO.TabIndex = 55
        Me.btO.Text = "o"
        Me.btO.UseMnemonic = False
        Me.btO.UseVisualStyleBackColor = False
        '
        'btU
        '
        Me.btU.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btU, 2)
        Me.btU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btU.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btU.ForeColor = System.Drawing.Color.White
        Me.btU.Location = New System.Drawing.Point(748, 4)
        Me.btU.Margin = New System.Windows.Forms.Padding(4)
        Me.btU.Name = "btU"
        Me.btU.Size = New System.Drawing.Size(116, 112)
        Me.btU.TabIndex = 53
        Me.btU.Text = "u"
        Me.btU.UseVisualStyleBackColor = False
        '
        'btI
        '
        Me.btI.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btI, 2)
        Me.btI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btI.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btI.ForeColor = System.Drawing.Color.White
        Me.btI.Location = New System.Drawing.Point(872, 4)
        Me.btI.Margin = New System.Windows.Forms.Padding(4)
        Me.btI.Name = "btI"
        Me.btI.Size = New System.Drawing.Size(116, 112)
        Me.btI.TabIndex = 54
        Me.btI.Text = "i"
        Me.btI.UseVisualStyleBackColor = False
        '
        'btP
        '
        Me.btP.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btP, 2)
        Me.btP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btP.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btP.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btP.ForeColor = System.Drawing.Color.White
        Me.btP.Location = New System.Drawing.Point(1120, 4)
        Me.btP.Margin = New System.Windows.Forms.Padding(4)
        Me.btP.Name = "btP"
        Me.btP.Size = New System.Drawing.Size(116, 112)
        Me.btP.TabIndex = 58
        Me.btP.Text = "p"
        Me.btP.UseVisualStyleBackColor = False
        '
        'btSpace
        '
        Me.btSpace.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btSpace, 18)
        Me.btSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btSpace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btSpace.ForeColor = System.Drawing.Color.White
        Me.btSpace.Location = New System.Drawing.Point(190, 364)
        Me.btSpace.Margin = New System.Windows.Forms.Padding(4)
        Me.btSpace.Name = "btSpace"
        Me.btSpace.Size = New System.Drawing.Size(1108, 112)
        Me.btSpace.TabIndex = 61
        Me.btSpace.UseVisualStyleBackColor = False
        '
        'btQuote
        '
        Me.btQuote.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btQuote, 2)
        Me.btQuote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btQuote.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btQuote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btQuote.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btQuote.ForeColor = System.Drawing.Color.White
        Me.btQuote.Location = New System.Drawing.Point(1182, 124)
        Me.btQuote.Margin = New System.Windows.Forms.Padding(4)
        Me.btQuote.Name = "btQuote"
        Me.btQuote.Size = New System.Drawing.Size(116, 112)
        Me.btQuote.TabIndex = 71
        Me.btQuote.Text = "'"
        Me.btQuote.UseVisualStyleBackColor = False
        '
        'btL
        '
        Me.btL.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btL, 2)
        Me.btL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btL.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btL.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btL.ForeColor = System.Drawing.Color.White
        Me.btL.Location = New System.Drawing.Point(1058, 124)
        Me.btL.Margin = New System.Windows.Forms.Padding(4)
        Me.btL.Name = "btL"
        Me.btL.Size = New System.Drawing.Size(116, 112)
        Me.btL.TabIndex = 70
        Me.btL.Text = "l"
        Me.btL.UseVisualStyleBackColor = False
        '
        'btJ
        '
        Me.btJ.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btJ, 2)
        Me.btJ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btJ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btJ.ForeColor = System.Drawing.Color.White
        Me.btJ.Location = New System.Drawing.Point(810, 124)
        Me.btJ.Margin = New System.Windows.Forms.Padding(4)
        Me.btJ.Name = "btJ"
        Me.btJ.Size = New System.Drawing.Size(116, 112)
        Me.btJ.TabIndex = 68
        Me.btJ.Text = "j"
        Me.btJ.UseVisualStyleBackColor = False
        '
        'btK
        '
        Me.btK.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btK, 2)
        Me.btK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btK.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btK.ForeColor = System.Drawing.Color.White
        Me.btK.Location = New System.Drawing.Point(934, 124)
        Me.btK.Margin = New System.Windows.Forms.Padding(4)
        Me.btK.Name = "btK"
        Me.btK.Size = New System.Drawing.Size(116, 112)
        Me.btK.TabIndex = 69
        Me.btK.Text = "k"
        Me.btK.UseVisualStyleBackColor = False
        '
        'btH
        '
        Me.btH.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btH, 2)
        Me.btH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btH.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btH.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btH.ForeColor = System.Drawing.Color.White
        Me.btH.Location = New System.Drawing.Point(686, 124)
        Me.btH.Margin = New System.Windows.Forms.Padding(4)
        Me.btH.Name = "btH"
        Me.btH.Size = New System.Drawing.Size(116, 112)
        Me.btH.TabIndex = 67
        Me.btH.Text = "h"
        Me.btH.UseVisualStyleBackColor = False
        '
        'btF
        '
        Me.btF.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btF, 2)
        Me.btF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btF.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btF.ForeColor = System.Drawing.Color.White
        Me.btF.Location = New System.Drawing.Point(438, 124)
        Me.btF.Margin = New System.Windows.Forms.Padding(4)
        Me.btF.Name = "btF"
        Me.btF.Size = New System.Drawing.Size(116, 112)
        Me.btF.TabIndex = 65
        Me.btF.Text = "f"
        Me.btF.UseVisualStyleBackColor = False
        '
        'btG
        '
        Me.btG.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btG, 2)
        Me.btG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btG.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btG.ForeColor = System.Drawing.Color.White
        Me.btG.Location = New System.Drawing.Point(562, 124)
        Me.btG.Margin = New System.Windows.Forms.Padding(4)
        Me.btG.Name = "btG"
        Me.btG.Size = New System.Drawing.Size(116, 112)
        Me.btG.TabIndex = 66
        Me.btG.Text = "g"
        Me.btG.UseVisualStyleBackColor = False
        '
        'btD
        '
        Me.btD.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btD, 2)
        Me.btD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btD.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btD.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btD.ForeColor = System.Drawing.Color.White
        Me.btD.Location = New System.Drawing.Point(314, 124)
        Me.btD.Margin = New System.Windows.Forms.Padding(4)
        Me.btD.Name = "btD"
        Me.btD.Size = New System.Drawing.Size(116, 112)
        Me.btD.TabIndex = 64
        Me.btD.Text = "d"
        Me.btD.UseVisualStyleBackColor = False
        '
        'btA
        '
        Me.btA.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btA, 2)
        Me.btA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btA.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btA.ForeColor = System.Drawing.Color.White
        Me.btA.Location = New System.Drawing.Point(66, 124)
        Me.btA.Margin = New System.Windows.Forms.Padding(4)
        Me.btA.Name = "btA"
        Me.btA.Size = New System.Drawing.Size(116, 112)
        Me.btA.TabIndex = 62
        Me.btA.Text = "a"
        Me.btA.UseVisualStyleBackColor = False
        '
        'btS
        '
        Me.btS.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btS, 2)
        Me.btS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btS.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btS.ForeColor = System.Drawing.Color.White
        Me.btS.Location = New System.Drawing.Point(190, 124)
        Me.btS.Margin = New System.Windows.Forms.Padding(4)
        Me.btS.Name = "btS"
        Me.btS.Size = New System.Drawing.Size(116, 112)
        Me.btS.TabIndex = 63
        Me.btS.Text = "s"
        Me.btS.UseVisualStyleBackColor = False
        '
        'btDash
        '
        Me.btDash.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btDash, 2)
        Me.btDash.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btDash.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btDash.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDash.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btDash.ForeColor = System.Drawing.Color.White
        Me.btDash.Location = New System.Drawing.Point(1244, 244)
        Me.btDash.Margin = New System.Windows.Forms.Padding(4)
        Me.btDash.Name = "btDash"
        Me.btDash.Size = New System.Drawing.Size(116, 112)
        Me.btDash.TabIndex = 81
        Me.btDash.Text = "-"
        Me.btDash.UseVisualStyleBackColor = False
        '
        'btPeriod
        '
        Me.btPeriod.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btPeriod, 2)
        Me.btPeriod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btPeriod.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btPeriod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btPeriod.ForeColor = System.Drawing.Color.White
        Me.btPeriod.Location = New System.Drawing.Point(1120, 244)
        Me.btPeriod.Margin = New System.Windows.Forms.Padding(4)
        Me.btPeriod.Name = "btPeriod"
        Me.btPeriod.Size = New System.Drawing.Size(116, 112)
        Me.btPeriod.TabIndex = 80
        Me.btPeriod.Text = "."
        Me.btPeriod.UseVisualStyleBackColor = False
        '
        'btM
        '
        Me.btM.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btM, 2)
        Me.btM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btM.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btM.ForeColor = System.Drawing.Color.White
        Me.btM.Location = New System.Drawing.Point(872, 244)
        Me.btM.Margin = New System.Windows.Forms.Padding(4)
        Me.btM.Name = "btM"
        Me.btM.Size = New System.Drawing.Size(116, 112)
        Me.btM.TabIndex = 78
        Me.btM.Text = "m"
        Me.btM.UseVisualStyleBackColor = False
        '
        'btComma
        '
        Me.btComma.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btComma, 2)
        Me.btComma.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btComma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btComma.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btComma.ForeColor = System.Drawing.Color.White
        Me.btComma.Location = New System.Drawing.Point(996, 244)
        Me.btComma.Margin = New System.Windows.Forms.Padding(4)
        Me.btComma.Name = "btComma"
        Me.btComma.Size = New System.Drawing.Size(116, 112)
        Me.btComma.TabIndex = 79
        Me.btComma.Text = ","
        Me.btComma.UseVisualStyleBackColor = False
        '
        'btN
        '
        Me.btN.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btN, 2)
        Me.btN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btN.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btN.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btN.ForeColor = System.Drawing.Color.White
        Me.btN.Location = New System.Drawing.Point(748, 244)
        Me.btN.Margin = New System.Windows.Forms.Padding(4)
        Me.btN.Name = "btN"
        Me.btN.Size = New System.Drawing.Size(116, 112)
        Me.btN.TabIndex = 77
        Me.btN.Text = "n"
        Me.btN.UseVisualStyleBackColor = False
        '
        'btV
        '
        Me.btV.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btV, 2)
        Me.btV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btV.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btV.ForeColor = System.Drawing.Color.White
        Me.btV.Location = New System.Drawing.Point(500, 244)
        Me.btV.Margin = New System.Windows.Forms.Padding(4)
        Me.btV.Name = "btV"
        Me.btV.Size = New System.Drawing.Size(116, 112)
        Me.btV.TabIndex = 75
        Me.btV.Text = "v"
        Me.btV.UseVisualStyleBackColor = False
        '
        'btB
        '
        Me.btB.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btB, 2)
        Me.btB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btB.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btB.ForeColor = System.Drawing.Color.White
        Me.btB.Location = New System.Drawing.Point(624, 244)
        Me.btB.Margin = New System.Windows.Forms.Padding(4)
        Me.btB.Name = "btB"
        Me.btB.Size = New System.Drawing.Size(116, 112)
        Me.btB.TabIndex = 76
        Me.btB.Text = "b"
        Me.btB.UseVisualStyleBackColor = False
        '
        'btC
        '
        Me.btC.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btC, 2)
        Me.btC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btC.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btC.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btC.ForeColor = System.Drawing.Color.White
        Me.btC.Location = New System.Drawing.Point(376, 244)
        Me.btC.Margin = New System.Windows.Forms.Padding(4)
        Me.btC.Name = "btC"
        Me.btC.Size = New System.Drawing.Size(116, 112)
        Me.btC.TabIndex = 74
        Me.btC.Text = "c"
        Me.btC.UseVisualStyleBackColor = False
        '
        'btZ
        '
        Me.btZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btZ, 2)
        Me.btZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btZ.ForeColor = System.Drawing.Color.White
        Me.btZ.Location = New System.Drawing.Point(128, 244)
        Me.btZ.Margin = New System.Windows.Forms.Padding(4)
        Me.btZ.Name = "btZ"
        Me.btZ.Size = New System.Drawing.Size(116, 112)
        Me.btZ.TabIndex = 72
        Me.btZ.Text = "z"
        Me.btZ.UseVisualStyleBackColor = False
        '
        'btX
        '
        Me.btX.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btX, 2)
        Me.btX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btX.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btX.ForeColor = System.Drawing.Color.White
        Me.btX.Location = New System.Drawing.Point(252, 244)
        Me.btX.Margin = New System.Windows.Forms.Padding(4)
        Me.btX.Name = "btX"
        Me.btX.Size = New System.Drawing.Size(116, 112)
        Me.btX.TabIndex = 73
        Me.btX.Text = "x"
        Me.btX.UseVisualStyleBackColor = False
        '
        'btEnter
        '
        Me.btEnter.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btEnter.BackgroundImage = CType(resources.GetObject("btEnter.BackgroundImage"), System.Drawing.Image)
        Me.btEnter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TableLayoutPanel1.SetColumnSpan(Me.btEnter, 3)
        Me.btEnter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btEnter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btEnter.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btEnter.ForeColor = System.Drawing.Color.White
        Me.btEnter.Location = New System.Drawing.Point(1306, 124)
        Me.btEnter.Margin = New System.Windows.Forms.Padding(4)
        Me.btEnter.Name = "btEnter"
        Me.btEnter.Size = New System.Drawing.Size(190, 112)
        Me.btEnter.TabIndex = 60
        Me.btEnter.UseVisualStyleBackColor = False
        '
        'btBackSpace
        '
        Me.btBackSpace.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btBackSpace.BackgroundImage = CType(resources.GetObject("btBackSpace.BackgroundImage"), System.Drawing.Image)
        Me.btBackSpace.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TableLayoutPanel1.SetColumnSpan(Me.btBackSpace, 4)
        Me.btBackSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btBackSpace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btBackSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btBackSpace.ForeColor = System.Drawing.Color.White
        Me.btBackSpace.Location = New System.Drawing.Point(1244, 4)
        Me.btBackSpace.Margin = New System.Windows.Forms.Padding(4)
        Me.btBackSpace.Name = "btBackSpace"
        Me.btBackSpace.Size = New System.Drawing.Size(252, 112)
        Me.btBackSpace.TabIndex = 59
        Me.btBackSpace.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btBackSpace.UseVisualStyleBackColor = False
        '
        'btLShift
        '
        Me.btLShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btLShift.BackgroundImage = CType(resources.GetObject("btLShift.BackgroundImage"), System.Drawing.Image)
        Me.btLShift.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TableLayoutPanel1.SetColumnSpan(Me.btLShift, 2)
        Me.btLShift.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btLShift.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btLShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btLShift.ForeColor = System.Drawing.Color.White
        Me.btLShift.Location = New System.Drawing.Point(4, 244)
        Me.btLShift.Margin = New System.Windows.Forms.Padding(4)
        Me.btLShift.Name = "btLShift"
        Me.btLShift.Size = New System.Drawing.Size(116, 112)
        Me.btLShift.TabIndex = 56
        Me.btLShift.UseVisualStyleBackColor = False
        '
        'btRShift
        '
        Me.btRShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btRShift.BackgroundImage = CType(resources.GetObject("btRShift.BackgroundImage"), System.Drawing.Image)
        Me.btRShift.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TableLayoutPanel1.SetColumnSpan(Me.btRShift, 2)
        Me.btRShift.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btRShift.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btRShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btRShift.ForeColor = System.Drawing.Color.White
        Me.btRShift.Location = New System.Drawing.Point(1368, 244)
        Me.btRShift.Margin = New System.Windows.Forms.Padding(4)
        Me.btRShift.Name = "btRShift"
        Me.btRShift.Size = New System.Drawing.Size(128, 112)
        Me.btRShift.TabIndex = 57
        Me.btRShift.UseVisualStyleBackColor = False
        '
        'btSwitchKeyboard
        '
        Me.btSwitchKeyboard.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btSwitchKeyboard, 3)
        Me.btSwitchKeyboard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btSwitchKeyboard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSwitchKeyboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btSwitchKeyboard.ForeColor = System.Drawing.Color.White
        Me.btSwitchKeyboard.Location = New System.Drawing.Point(4, 364)
        Me.btSwitchKeyboard.Margin = New System.Windows.Forms.Padding(4)
        Me.btSwitchKeyboard.Name = "btSwitchKeyboard"
        Me.btSwitchKeyboard.Size = New System.Drawing.Size(178, 112)
        Me.btSwitchKeyboard.TabIndex = 72
        Me.btSwitchKeyboard.Text = "1,2,3"
        Me.btSwitchKeyboard.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 24
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.166667!))
        Me.TableLayoutPanel1.Controls.Add(Me.btBlank, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btChars, 21, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btQ, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btRShift, 22, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btDash, 20, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btP, 18, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btPeriod, 18, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btW, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btComma, 16, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btM, 14, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btO, 16, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btE, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btN, 12, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btI, 14, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btB, 10, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btV, 8, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btR, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btU, 12, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btC, 6, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btT, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btX, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btZ, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btSwitchKeyboard, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btY, 10, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btLShift, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btBackSpace, 20, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btA, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btQuote, 19, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btEnter, 21, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btS, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btL, 17, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btD, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btK, 15, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btJ, 13, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btF, 7, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btG, 9, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btH, 11, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btSpace, 3, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1500, 500)
        Me.TableLayoutPanel1.TabIndex = 82
        '
        'btBlank
        '
        Me.btBlank.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btBlank.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btBlank.Enabled = False
        Me.btBlank.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btBlank.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btBlank.ForeColor = System.Drawing.Color.White
        Me.btBlank.Location = New System.Drawing.Point(4, 124)
        Me.btBlank.Margin = New System.Windows.Forms.Padding(4)
        Me.btBlank.Name = "btBlank"
        Me.btBlank.Size = New System.Drawing.Size(54, 112)
        Me.btBlank.TabIndex = 83
        Me.btBlank.UseVisualStyleBackColor = False
        '
        'btChars
        '
        Me.btChars.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.btChars, 3)
        Me.btChars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btChars.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btChars.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btChars.ForeColor = System.Drawing.Color.White
        Me.btChars.Location = New System.Drawing.Point(1306, 364)
        Me.btChars.Margin = New System.Windows.Forms.Padding(4)
        Me.btChars.Name = "btChars"
        Me.btChars.Size = New System.Drawing.Size(190, 112)
        Me.btChars.TabIndex = 82
        Me.btChars.Text = "?,*,%,$"
        Me.btChars.UseVisualStyleBackColor = False
        '
        'KeyBoard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "KeyBoard"
        Me.Size = New System.Drawing.Size(1500, 500)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btE As System.Windows.Forms.Button
    Private WithEvents btQ As System.Windows.Forms.Button
    Private WithEvents btW As System.Windows.Forms.Button
    Private WithEvents btY As System.Windows.Forms.Button
    Private WithEvents btR As System.Windows.Forms.Button
    Private WithEvents btT As System.Windows.Forms.Button
    Private WithEvents btO As System.Windows.Forms.Button
    Private WithEvents btU As System.Windows.Forms.Button
    Private WithEvents btI As System.Windows.Forms.Button
    Private WithEvents btP As System.Windows.Forms.Button
    Private WithEvents btLShift As System.Windows.Forms.Button
    Private WithEvents btRShift As System.Windows.Forms.Button
    Private WithEvents btBackSpace As System.Windows.Forms.Button
    Private WithEvents btEnter As System.Windows.Forms.Button
    Private WithEvents btSpace As System.Windows.Forms.Button
    Private WithEvents btQuote As System.Windows.Forms.Button
    Private WithEvents btL As System.Windows.Forms.Button
    Private WithEvents btJ As System.Windows.Forms.Button
    Private WithEvents btK As System.Windows.Forms.Button
    Private WithEvents btH As System.Windows.Forms.Button
    Private WithEvents btF As System.Windows.Forms.Button
    Private WithEvents btG As System.Windows.Forms.Button
    Private WithEvents btD As System.Windows.Forms.Button
    Private WithEvents btA As System.Windows.Forms.Button
    Private WithEvents btS As System.Windows.Forms.Button
    Private WithEvents btDash As System.Windows.Forms.Button
    Private WithEvents btPeriod As System.Windows.Forms.Button
    Private WithEvents btM As System.Windows.Forms.Button
    Private WithEvents btComma As System.Windows.Forms.Button
    Private WithEvents btN As System.Windows.Forms.Button
    Private WithEvents btV As System.Windows.Forms.Button
    Private WithEvents btB As System.Windows.Forms.Button
    Private WithEvents btC As System.Windows.Forms.Button
    Private WithEvents btZ As System.Windows.Forms.Button
    Private WithEvents btX As System.Windows.Forms.Button
    Private WithEvents btSwitchKeyboard As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents btChars As System.Windows.Forms.Button
    Private WithEvents btBlank As System.Windows.Forms.Button

End Class
End Namespace
