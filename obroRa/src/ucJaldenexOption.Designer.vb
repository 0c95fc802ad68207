<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucJaldenexOption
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
        Me.sngLED_Tol = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblTol = New System.Windows.Forms.Label()
        Me.lblExtendDataCollection = New System.Windows.Forms.Label()
        Me.sngPID_time = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngFull_Flow_Position = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblPIDTime = New System.Windows.Forms.Label()
        Me.sngMaxTravel = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblMaxTravel = New System.Windows.Forms.Label()
        Me.btnImmSim = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHomeMoves = New System.Windows.Forms.Label()
        Me.lblHomeSearchVel = New System.Windows.Forms.Label()
        Me.intHomeSearchVel = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblHomeClosingVel = New System.Windows.Forms.Label()
        Me.intHomeClosingVel = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblHomeMaxAccel = New System.Windows.Forms.Label()
        Me.sngHomeMaxAccel = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblHomeAccelTime = New System.Windows.Forms.Label()
        Me.intHomeAccelTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblAdvancedSettings = New System.Windows.Forms.Label()
        Me.lblInPosTol = New System.Windows.Forms.Label()
        Me.lblWarningFE = New System.Windows.Forms.Label()
        Me.lblFatalFE = New System.Windows.Forms.Label()
        Me.lblIx69 = New System.Windows.Forms.Label()
        Me.intIx69 = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngFatalFE = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngWarningFE = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblPID_Jog_Speed = New System.Windows.Forms.Label()
        Me.sngPID_Jog_Speed = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.cbExtendPreloadLimit = New RALBETO.Framework.Core.UI.CheckBox()
        Me.cbUseMoldMgr = New RALBETO.Framework.Core.UI.CheckBox()
        Me.lblExtendPreloadlimit = New System.Windows.Forms.Label()
        Me.lblUseMoldMgr = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.sngAIFilterTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngCurrentFilterTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngSPFilterTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngDebounceTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.CurrentFilter = New System.Windows.Forms.Label()
        Me.SPFilter = New System.Windows.Forms.Label()
        Me.lblDebounceTime = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbCameraAvailable = New RALBETO.Framework.Core.UI.CheckBox()
        Me.lblHasCamera = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.sngHomeCurrent = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngInPosTol = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbAutoPreloadOnClose = New RALBETO.Framework.Core.UI.CheckBox()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'sngLED_Tol
        '
        Me.sngLED_Tol.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngLED_Tol.BackColor = System.Drawing.Color.White
        Me.sngLED_Tol.DecimalPlaces = 2
        Me.sngLED_Tol.ForeColor = System.Drawing.Color.Black
        Me.sngLED_Tol.IsBinary = False
        Me.sngLED_Tol.IsSelected = False
        Me.sngLED_Tol.iUnits = CType(1, Byte)
        Me.sngLED_Tol.Location = New System.Drawing.Point(1362, 260)
        Me.sngLED_Tol.Margin = New System.Windows.Forms.Padding(0)
        Me.sngLED_Tol.Name = "sngLED_Tol"
        Me.sngLED_Tol.Padding = New System.Windows.Forms.Padding(1)
        Me.sngLED_Tol.Prompt = Nothing
        Me.sngLED_Tol.setPressureUnits = Nothing
        Me.sngLED_Tol.Size = New System.Drawing.Size(240, 56)
        Me.sngLED_Tol.sValue = "1.00"
        Me.sngLED_Tol.TabIndex = 16
        '
        'lblTol
        '
        Me.lblTol.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTol.AutoSize = True
        Me.lblTol.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTol.Location = New System.Drawing.Point(822, 273)
        Me.lblTol.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblTol.Name = "lblTol"
        Me.lblTol.Size = New System.Drawing.Size(327, 29)
        Me.lblTol.TabIndex = 15
        Me.lblTol.Text = "Open / Close LED tolerance"
        Me.lblTol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExtendDataCollection
        '
        Me.lblExtendDataCollection.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblExtendDataCollection.AutoSize = True
        Me.lblExtendDataCollection.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblExtendDataCollection.Location = New System.Drawing.Point(822, 81)
        Me.lblExtendDataCollection.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblExtendDataCollection.Name = "lblExtendDataCollection"
        Me.lblExtendDataCollection.Size = New System.Drawing.Size(209, 29)
        Me.lblExtendDataCollection.TabIndex = 9
        Me.lblExtendDataCollection.Text = "Full Flow position"
        Me.lblExtendDataCollection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sngPID_time
        '
        Me.sngPID_time.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngPID_time.BackColor = System.Drawing.Color.White
        Me.sngPID_time.DecimalPlaces = 3
        Me.sngPID_time.ForeColor = System.Drawing.Color.Black
        Me.sngPID_time.IsBinary = False
        Me.sngPID_time.IsSelected = False
        Me.sngPID_time.iUnits = CType(10, Byte)
        Me.sngPID_time.Location = New System.Drawing.Point(1362, 129)
        Me.sngPID_time.Margin = New System.Windows.Forms.Padding(0)
        Me.sngPID_time.Name = "sngPID_time"
        Me.sngPID_time.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPID_time.Prompt = Nothing
        Me.sngPID_time.setPressureUnits = Nothing
        Me.sngPID_time.Size = New System.Drawing.Size(240, 61)
        Me.sngPID_time.sValue = "1.001"
        Me.sngPID_time.TabIndex = 14
        '
        'sngFull_Flow_Position
        '
        Me.sngFull_Flow_Position.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngFull_Flow_Position.BackColor = System.Drawing.Color.White
        Me.sngFull_Flow_Position.DecimalPlaces = 2
        Me.sngFull_Flow_Position.ForeColor = System.Drawing.Color.Black
        Me.sngFull_Flow_Position.IsBinary = False
        Me.sngFull_Flow_Position.IsSelected = False
        Me.sngFull_Flow_Position.iUnits = CType(1, Byte)
        Me.sngFull_Flow_Position.Location = New System.Drawing.Point(1362, 65)
        Me.sngFull_Flow_Position.Margin = New System.Windows.Forms.Padding(0)
        Me.sngFull_Flow_Position.Name = "sngFull_Flow_Position"
        Me.sngFull_Flow_Position.Padding = New System.Windows.Forms.Padding(1)
        Me.sngFull_Flow_Position.Prompt = Nothing
        Me.sngFull_Flow_Position.setPressureUnits = Nothing
        Me.sngFull_Flow_Position.Size = New System.Drawing.Size(240, 61)
        Me.sngFull_Flow_Position.sValue = "1.00"
        Me.sngFull_Flow_Position.TabIndex = 12
        '
        'lblPIDTime
        '
        Me.lblPIDTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPIDTime.AutoSize = True
        Me.lblPIDTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPIDTime.Location = New System.Drawing.Point(822, 145)
        Me.lblPIDTime.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblPIDTime.Name = "lblPIDTime"
        Me.lblPIDTime.Size = New System.Drawing.Size(172, 29)
        Me.lblPIDTime.TabIndex = 13
        Me.lblPIDTime.Text = "PID frequency"
        Me.lblPIDTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sngMaxTravel
        '
        Me.sngMaxTravel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngMaxTravel.BackColor = System.Drawing.Color.White
        Me.sngMaxTravel.DecimalPlaces = 2
        Me.sngMaxTravel.ForeColor = System.Drawing.Color.Black
        Me.sngMaxTravel.IsBinary = False
        Me.sngMaxTravel.IsSelected = False
        Me.sngMaxTravel.iUnits = CType(1, Byte)
        Me.sngMaxTravel.Location = New System.Drawing.Point(1362, 1)
        Me.sngMaxTravel.Margin = New System.Windows.Forms.Padding(0)
        Me.sngMaxTravel.Name = "sngMaxTravel"
        Me.sngMaxTravel.Padding = New System.Windows.Forms.Padding(1)
        Me.sngMaxTravel.Prompt = Nothing
        Me.sngMaxTravel.setPressureUnits = Nothing
        Me.sngMaxTravel.Size = New System.Drawing.Size(240, 61)
        Me.sngMaxTravel.sValue = "1.00"
        Me.sngMaxTravel.TabIndex = 12
        '
        'lblMaxTravel
        '
        Me.lblMaxTravel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxTravel.AutoSize = True
        Me.lblMaxTravel.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMaxTravel.Location = New System.Drawing.Point(822, 17)
        Me.lblMaxTravel.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblMaxTravel.Name = "lblMaxTravel"
        Me.lblMaxTravel.Size = New System.Drawing.Size(129, 29)
        Me.lblMaxTravel.TabIndex = 9
        Me.lblMaxTravel.Text = "Max travel"
        Me.lblMaxTravel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnImmSim
        '
        Me.btnImmSim.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnImmSim.BackColor = System.Drawing.Color.White
        Me.btnImmSim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImmSim.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnImmSim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnImmSim.Location = New System.Drawing.Point(0, 768)
        Me.btnImmSim.Margin = New System.Windows.Forms.Padding(0)
        Me.btnImmSim.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnImmSim.Name = "btnImmSim"
        Me.btnImmSim.Size = New System.Drawing.Size(205, 60)
        Me.btnImmSim.TabIndex = 26
        Me.btnImmSim.Text = "imm simulation "
        Me.btnImmSim.UseVisualStyleBackColor = False
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 5
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 550.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 550.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.lblHomeMoves, 0, 0)
        Me.tlpMain.Controls.Add(Me.lblHomeSearchVel, 0, 1)
        Me.tlpMain.Controls.Add(Me.intHomeSearchVel, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblHomeClosingVel, 0, 2)
        Me.tlpMain.Controls.Add(Me.intHomeClosingVel, 1, 2)
        Me.tlpMain.Controls.Add(Me.lblHomeMaxAccel, 0, 3)
        Me.tlpMain.Controls.Add(Me.sngHomeMaxAccel, 1, 3)
        Me.tlpMain.Controls.Add(Me.lblHomeAccelTime, 0, 4)
        Me.tlpMain.Controls.Add(Me.intHomeAccelTime, 1, 4)
        Me.tlpMain.Controls.Add(Me.lblAdvancedSettings, 0, 6)
        Me.tlpMain.Controls.Add(Me.lblInPosTol, 0, 7)
        Me.tlpMain.Controls.Add(Me.lblWarningFE, 0, 8)
        Me.tlpMain.Controls.Add(Me.lblFatalFE, 0, 9)
        Me.tlpMain.Controls.Add(Me.lblIx69, 0, 10)
        Me.tlpMain.Controls.Add(Me.intIx69, 1, 10)
        Me.tlpMain.Controls.Add(Me.sngFatalFE, 1, 9)
        Me.tlpMain.Controls.Add(Me.sngWarningFE, 1, 8)
        Me.tlpMain.Controls.Add(Me.lblMaxTravel, 3, 0)
        Me.tlpMain.Controls.Add(Me.sngMaxTravel, 4, 0)
        Me.tlpMain.Controls.Add(Me.lblExtendDataCollection, 3, 1)
        Me.tlpMain.Controls.Add(Me.sngFull_Flow_Position, 4, 1)
        Me.tlpMain.Controls.Add(Me.lblPIDTime, 3, 2)
        Me.tlpMain.Controls.Add(Me.sngPID_time, 4, 2)
        Me.tlpMain.Controls.Add(Me.lblPID_Jog_Speed, 3, 3)
        Me.tlpMain.Controls.Add(Me.sngPID_Jog_Speed, 4, 3)
        Me.tlpMain.Controls.Add(Me.sngLED_Tol, 4, 4)
        Me.tlpMain.Controls.Add(Me.cbExtendPreloadLimit, 4, 5)
        Me.tlpMain.Controls.Add(Me.cbUseMoldMgr, 4, 6)
        Me.tlpMain.Controls.Add(Me.lblTol, 3, 4)
        Me.tlpMain.Controls.Add(Me.lblExtendPreloadlimit, 3, 5)
        Me.tlpMain.Controls.Add(Me.lblUseMoldMgr, 3, 6)
        Me.tlpMain.Controls.Add(Me.btnImmSim, 0, 12)
        Me.tlpMain.Controls.Add(Me.Label4, 3, 12)
        Me.tlpMain.Controls.Add(Me.sngAIFilterTime, 4, 12)
        Me.tlpMain.Controls.Add(Me.sngCurrentFilterTime, 4, 11)
        Me.tlpMain.Controls.Add(Me.sngSPFilterTime, 4, 10)
        Me.tlpMain.Controls.Add(Me.sngDebounceTime, 4, 9)
        Me.tlpMain.Controls.Add(Me.CurrentFilter, 3, 11)
        Me.tlpMain.Controls.Add(Me.SPFilter, 3, 10)
        Me.tlpMain.Controls.Add(Me.lblDebounceTime, 3, 9)
        Me.tlpMain.Controls.Add(Me.Label1, 3, 8)
        Me.tlpMain.Controls.Add(Me.cbCameraAvailable, 4, 7)
        Me.tlpMain.Controls.Add(Me.lblHasCamera, 3, 7)
        Me.tlpMain.Controls.Add(Me.Label3, 0, 5)
        Me.tlpMain.Controls.Add(Me.sngHomeCurrent, 1, 5)
        Me.tlpMain.Controls.Add(Me.sngInPosTol, 1, 7)
        Me.tlpMain.Controls.Add(Me.Label5, 0, 11)
        Me.tlpMain.Controls.Add(Me.cbAutoPreloadOnClose, 1, 11)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 13
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.722484!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.645259!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.407407!))
        Me.tlpMain.Size = New System.Drawing.Size(1602, 830)
        Me.tlpMain.TabIndex = 54
        Me.tlpMain.Visible = False
        '
        'lblHomeMoves
        '
        Me.lblHomeMoves.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHomeMoves.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblHomeMoves, 2)
        Me.lblHomeMoves.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHomeMoves.Location = New System.Drawing.Point(0, 14)
        Me.lblHomeMoves.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHomeMoves.Name = "lblHomeMoves"
        Me.lblHomeMoves.Size = New System.Drawing.Size(188, 36)
        Me.lblHomeMoves.TabIndex = 43
        Me.lblHomeMoves.Text = "Home Moves"
        Me.lblHomeMoves.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHomeSearchVel
        '
        Me.lblHomeSearchVel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHomeSearchVel.AutoSize = True
        Me.lblHomeSearchVel.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHomeSearchVel.Location = New System.Drawing.Point(10, 81)
        Me.lblHomeSearchVel.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblHomeSearchVel.Name = "lblHomeSearchVel"
        Me.lblHomeSearchVel.Size = New System.Drawing.Size(265, 29)
        Me.lblHomeSearchVel.TabIndex = 27
        Me.lblHomeSearchVel.Text = "Home Search Velocity"
        Me.lblHomeSearchVel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'intHomeSearchVel
        '
        Me.intHomeSearchVel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intHomeSearchVel.BackColor = System.Drawing.Color.White
        Me.intHomeSearchVel.DecimalPlaces = 2
        Me.intHomeSearchVel.ForeColor = System.Drawing.Color.Black
        Me.intHomeSearchVel.IsBinary = False
        Me.intHomeSearchVel.IsSelected = False
        Me.intHomeSearchVel.iUnits = CType(3, Byte)
        Me.intHomeSearchVel.Location = New System.Drawing.Point(550, 66)
        Me.intHomeSearchVel.Margin = New System.Windows.Forms.Padding(0)
        Me.intHomeSearchVel.Name = "intHomeSearchVel"
        Me.intHomeSearchVel.Padding = New System.Windows.Forms.Padding(1)
        Me.intHomeSearchVel.Prompt = Nothing
        Me.intHomeSearchVel.setPressureUnits = Nothing
        Me.intHomeSearchVel.Size = New System.Drawing.Size(240, 60)
        Me.intHomeSearchVel.sValue = "1000"
        Me.intHomeSearchVel.TabIndex = 31
        '
        'lblHomeClosingVel
        '
        Me.lblHomeClosingVel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHomeClosingVel.AutoSize = True
        Me.lblHomeClosingVel.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHomeClosingVel.Location = New System.Drawing.Point(10, 145)
        Me.lblHomeClosingVel.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblHomeClosingVel.Name = "lblHomeClosingVel"
        Me.lblHomeClosingVel.Size = New System.Drawing.Size(270, 29)
        Me.lblHomeClosingVel.TabIndex = 30
        Me.lblHomeClosingVel.Text = "Home Closing Velocity"
        Me.lblHomeClosingVel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'intHomeClosingVel
        '
        Me.intHomeClosingVel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intHomeClosingVel.BackColor = System.Drawing.Color.White
        Me.intHomeClosingVel.DecimalPlaces = 2
        Me.intHomeClosingVel.ForeColor = System.Drawing.Color.Black
        Me.intHomeClosingVel.IsBinary = False
        Me.intHomeClosingVel.IsSelected = False
        Me.intHomeClosingVel.iUnits = CType(3, Byte)
        Me.intHomeClosingVel.Location = New System.Drawing.Point(550, 130)
        Me.intHomeClosingVel.Margin = New System.Windows.Forms.Padding(0)
        Me.intHomeClosingVel.Name = "intHomeClosingVel"
        Me.intHomeClosingVel.Padding = New System.Windows.Forms.Padding(1)
        Me.intHomeClosingVel.Prompt = Nothing
        Me.intHomeClosingVel.setPressureUnits = Nothing
        Me.intHomeClosingVel.Size = New System.Drawing.Size(240, 60)
        Me.intHomeClosingVel.sValue = "500"
        Me.intHomeClosingVel.TabIndex = 32
        '
        'lblHomeMaxAccel
        '
        Me.lblHomeMaxAccel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHomeMaxAccel.AutoSize = True
        Me.lblHomeMaxAccel.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHomeMaxAccel.Location = New System.Drawing.Point(10, 209)
        Me.lblHomeMaxAccel.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblHomeMaxAccel.Name = "lblHomeMaxAccel"
        Me.lblHomeMaxAccel.Size = New System.Drawing.Size(429, 29)
        Me.lblHomeMaxAccel.TabIndex = 36
        Me.lblHomeMaxAccel.Text = "Home Acceleration (counts/msec**2)"
        Me.lblHomeMaxAccel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sngHomeMaxAccel
        '
        Me.sngHomeMaxAccel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngHomeMaxAccel.BackColor = System.Drawing.Color.White
        Me.sngHomeMaxAccel.DecimalPlaces = 2
        Me.sngHomeMaxAccel.ForeColor = System.Drawing.Color.Black
        Me.sngHomeMaxAccel.IsBinary = False
        Me.sngHomeMaxAccel.IsSelected = False
        Me.sngHomeMaxAccel.iUnits = CType(0, Byte)
        Me.sngHomeMaxAccel.Location = New System.Drawing.Point(550, 194)
        Me.sngHomeMaxAccel.Margin = New System.Windows.Forms.Padding(0)
        Me.sngHomeMaxAccel.Name = "sngHomeMaxAccel"
        Me.sngHomeMaxAccel.Padding = New System.Windows.Forms.Padding(1)
        Me.sngHomeMaxAccel.Prompt = Nothing
        Me.sngHomeMaxAccel.setPressureUnits = Nothing
        Me.sngHomeMaxAccel.Size = New System.Drawing.Size(240, 60)
        Me.sngHomeMaxAccel.sValue = "500"
        Me.sngHomeMaxAccel.TabIndex = 37
        '
        'lblHomeAccelTime
        '
        Me.lblHomeAccelTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHomeAccelTime.AutoSize = True
        Me.lblHomeAccelTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHomeAccelTime.Location = New System.Drawing.Point(10, 273)
        Me.lblHomeAccelTime.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblHomeAccelTime.Name = "lblHomeAccelTime"
        Me.lblHomeAccelTime.Size = New System.Drawing.Size(377, 29)
        Me.lblHomeAccelTime.TabIndex = 44
        Me.lblHomeAccelTime.Text = "Home Acceleration Time (msec)"
        Me.lblHomeAccelTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'intHomeAccelTime
        '
        Me.intHomeAccelTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intHomeAccelTime.BackColor = System.Drawing.Color.White
        Me.intHomeAccelTime.DecimalPlaces = 2
        Me.intHomeAccelTime.ForeColor = System.Drawing.Color.Black
        Me.intHomeAccelTime.IsBinary = False
        Me.intHomeAccelTime.IsSelected = False
        Me.intHomeAccelTime.iUnits = CType(10, Byte)
        Me.intHomeAccelTime.Location = New System.Drawing.Point(550, 258)
        Me.intHomeAccelTime.Margin = New System.Windows.Forms.Padding(0)
        Me.intHomeAccelTime.Name = "intHomeAccelTime"
        Me.intHomeAccelTime.Padding = New System.Windows.Forms.Padding(1)
        Me.intHomeAccelTime.Prompt = Nothing
        Me.intHomeAccelTime.setPressureUnits = Nothing
        Me.intHomeAccelTime.Size = New System.Drawing.Size(240, 60)
        Me.intHomeAccelTime.sValue = "500"
        Me.intHomeAccelTime.TabIndex = 45
        '
        'lblAdvancedSettings
        '
        Me.lblAdvancedSettings.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAdvancedSettings.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblAdvancedSettings, 2)
        Me.lblAdvancedSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblAdvancedSettings.Location = New System.Drawing.Point(0, 398)
        Me.lblAdvancedSettings.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAdvancedSettings.Name = "lblAdvancedSettings"
        Me.lblAdvancedSettings.Size = New System.Drawing.Size(441, 36)
        Me.lblAdvancedSettings.TabIndex = 38
        Me.lblAdvancedSettings.Text = "Advanced Performance Settings"
        Me.lblAdvancedSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInPosTol
        '
        Me.lblInPosTol.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblInPosTol.AutoSize = True
        Me.lblInPosTol.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblInPosTol.Location = New System.Drawing.Point(10, 465)
        Me.lblInPosTol.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblInPosTol.Name = "lblInPosTol"
        Me.lblInPosTol.Size = New System.Drawing.Size(257, 29)
        Me.lblInPosTol.TabIndex = 39
        Me.lblInPosTol.Text = "In Position Tolerance "
        Me.lblInPosTol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWarningFE
        '
        Me.lblWarningFE.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblWarningFE.AutoSize = True
        Me.lblWarningFE.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblWarningFE.Location = New System.Drawing.Point(10, 529)
        Me.lblWarningFE.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblWarningFE.Name = "lblWarningFE"
        Me.lblWarningFE.Size = New System.Drawing.Size(345, 29)
        Me.lblWarningFE.TabIndex = 40
        Me.lblWarningFE.Text = "Warning Following Error Limit"
        Me.lblWarningFE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFatalFE
        '
        Me.lblFatalFE.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFatalFE.AutoSize = True
        Me.lblFatalFE.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblFatalFE.Location = New System.Drawing.Point(10, 593)
        Me.lblFatalFE.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblFatalFE.Name = "lblFatalFE"
        Me.lblFatalFE.Size = New System.Drawing.Size(307, 29)
        Me.lblFatalFE.TabIndex = 46
        Me.lblFatalFE.Text = "Fatal Following Error Limit"
        Me.lblFatalFE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIx69
        '
        Me.lblIx69.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblIx69.AutoSize = True
        Me.lblIx69.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblIx69.Location = New System.Drawing.Point(10, 657)
        Me.lblIx69.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblIx69.Name = "lblIx69"
        Me.lblIx69.Size = New System.Drawing.Size(351, 29)
        Me.lblIx69.TabIndex = 47
        Me.lblIx69.Text = "Output Command Limit  (Ix69)"
        Me.lblIx69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'intIx69
        '
        Me.intIx69.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.intIx69.BackColor = System.Drawing.Color.White
        Me.intIx69.DecimalPlaces = 2
        Me.intIx69.ForeColor = System.Drawing.Color.Black
        Me.intIx69.IsBinary = False
        Me.intIx69.IsSelected = False
        Me.intIx69.iUnits = CType(0, Byte)
        Me.intIx69.Location = New System.Drawing.Point(550, 642)
        Me.intIx69.Margin = New System.Windows.Forms.Padding(0)
        Me.intIx69.Name = "intIx69"
        Me.intIx69.Padding = New System.Windows.Forms.Padding(1)
        Me.intIx69.Prompt = Nothing
        Me.intIx69.setPressureUnits = Nothing
        Me.intIx69.Size = New System.Drawing.Size(240, 60)
        Me.intIx69.sValue = "1000"
        Me.intIx69.TabIndex = 49
        '
        'sngFatalFE
        '
        Me.sngFatalFE.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngFatalFE.BackColor = System.Drawing.Color.White
        Me.sngFatalFE.DecimalPlaces = 2
        Me.sngFatalFE.ForeColor = System.Drawing.Color.Black
        Me.sngFatalFE.IsBinary = False
        Me.sngFatalFE.IsSelected = False
        Me.sngFatalFE.iUnits = CType(1, Byte)
        Me.sngFatalFE.Location = New System.Drawing.Point(550, 578)
        Me.sngFatalFE.Margin = New System.Windows.Forms.Padding(0)
        Me.sngFatalFE.Name = "sngFatalFE"
        Me.sngFatalFE.Padding = New System.Windows.Forms.Padding(1)
        Me.sngFatalFE.Prompt = Nothing
        Me.sngFatalFE.setPressureUnits = Nothing
        Me.sngFatalFE.Size = New System.Drawing.Size(240, 60)
        Me.sngFatalFE.sValue = "2.00"
        Me.sngFatalFE.TabIndex = 48
        '
        'sngWarningFE
        '
        Me.sngWarningFE.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngWarningFE.BackColor = System.Drawing.Color.White
        Me.sngWarningFE.DecimalPlaces = 2
        Me.sngWarningFE.ForeColor = System.Drawing.Color.Black
        Me.sngWarningFE.IsBinary = False
        Me.sngWarningFE.IsSelected = False
        Me.sngWarningFE.iUnits = CType(1, Byte)
        Me.sngWarningFE.Location = New System.Drawing.Point(550, 514)
        Me.sngWarningFE.Margin = New System.Windows.Forms.Padding(0)
        Me.sngWarningFE.Name = "sngWarningFE"
        Me.sngWarningFE.Padding = New System.Windows.Forms.Padding(1)
        Me.sngWarningFE.Prompt = Nothing
        Me.sngWarningFE.setPressureUnits = Nothing
        Me.sngWarningFE.Size = New System.Drawing.Size(240, 60)
        Me.sngWarningFE.sValue = "1.00"
        Me.sngWarningFE.TabIndex = 42
        '
        'lblPID_Jog_Speed
        '
        Me.lblPID_Jog_Speed.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPID_Jog_Speed.AutoSize = True
        Me.lblPID_Jog_Speed.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPID_Jog_Speed.Location = New System.Drawing.Point(822, 209)
        Me.lblPID_Jog_Speed.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblPID_Jog_Speed.Name = "lblPID_Jog_Speed"
        Me.lblPID_Jog_Speed.Size = New System.Drawing.Size(178, 29)
        Me.lblPID_Jog_Speed.TabIndex = 58
        Me.lblPID_Jog_Speed.Text = "PID Jog speed"
        Me.lblPID_Jog_Speed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sngPID_Jog_Speed
        '
        Me.sngPID_Jog_Speed.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngPID_Jog_Speed.BackColor = System.Drawing.Color.White
        Me.sngPID_Jog_Speed.DecimalPlaces = 2
        Me.sngPID_Jog_Speed.ForeColor = System.Drawing.Color.Black
        Me.sngPID_Jog_Speed.IsBinary = False
        Me.sngPID_Jog_Speed.IsSelected = False
        Me.sngPID_Jog_Speed.iUnits = CType(3, Byte)
        Me.sngPID_Jog_Speed.Location = New System.Drawing.Point(1362, 194)
        Me.sngPID_Jog_Speed.Margin = New System.Windows.Forms.Padding(0)
        Me.sngPID_Jog_Speed.Name = "sngPID_Jog_Speed"
        Me.sngPID_Jog_Speed.Padding = New System.Windows.Forms.Padding(1)
        Me.sngPID_Jog_Speed.Prompt = Nothing
        Me.sngPID_Jog_Speed.setPressureUnits = Nothing
        Me.sngPID_Jog_Speed.Size = New System.Drawing.Size(240, 60)
        Me.sngPID_Jog_Speed.sValue = "1000"
        Me.sngPID_Jog_Speed.TabIndex = 59
        '
        'cbExtendPreloadLimit
        '
        Me.cbExtendPreloadLimit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbExtendPreloadLimit.AutoSize = True
        Me.cbExtendPreloadLimit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cbExtendPreloadLimit.FlatAppearance.BorderSize = 0
        Me.cbExtendPreloadLimit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbExtendPreloadLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExtendPreloadLimit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbExtendPreloadLimit.Location = New System.Drawing.Point(1454, 324)
        Me.cbExtendPreloadLimit.Name = "cbExtendPreloadLimit"
        Me.cbExtendPreloadLimit.Size = New System.Drawing.Size(56, 56)
        Me.cbExtendPreloadLimit.TabIndex = 57
        Me.cbExtendPreloadLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbExtendPreloadLimit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbExtendPreloadLimit.UseVisualStyleBackColor = False
        '
        'cbUseMoldMgr
        '
        Me.cbUseMoldMgr.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbUseMoldMgr.AutoSize = True
        Me.cbUseMoldMgr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cbUseMoldMgr.FlatAppearance.BorderSize = 0
        Me.cbUseMoldMgr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbUseMoldMgr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUseMoldMgr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbUseMoldMgr.Location = New System.Drawing.Point(1454, 388)
        Me.cbUseMoldMgr.Name = "cbUseMoldMgr"
        Me.cbUseMoldMgr.Size = New System.Drawing.Size(56, 56)
        Me.cbUseMoldMgr.TabIndex = 61
        Me.cbUseMoldMgr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbUseMoldMgr.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbUseMoldMgr.UseVisualStyleBackColor = False
        '
        'lblExtendPreloadlimit
        '
        Me.lblExtendPreloadlimit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblExtendPreloadlimit.AutoSize = True
        Me.lblExtendPreloadlimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblExtendPreloadlimit.Location = New System.Drawing.Point(822, 337)
        Me.lblExtendPreloadlimit.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblExtendPreloadlimit.Name = "lblExtendPreloadlimit"
        Me.lblExtendPreloadlimit.Size = New System.Drawing.Size(223, 29)
        Me.lblExtendPreloadlimit.TabIndex = 56
        Me.lblExtendPreloadlimit.Text = "Maximum pre-load"
        Me.lblExtendPreloadlimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUseMoldMgr
        '
        Me.lblUseMoldMgr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblUseMoldMgr.AutoSize = True
        Me.lblUseMoldMgr.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblUseMoldMgr.Location = New System.Drawing.Point(822, 401)
        Me.lblUseMoldMgr.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblUseMoldMgr.Name = "lblUseMoldMgr"
        Me.lblUseMoldMgr.Size = New System.Drawing.Size(384, 29)
        Me.lblUseMoldMgr.TabIndex = 60
        Me.lblUseMoldMgr.Text = "Enable automated recipe loading"
        Me.lblUseMoldMgr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label4.Location = New System.Drawing.Point(822, 784)
        Me.Label4.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(401, 29)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "Filter time for analog imput signals"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sngAIFilterTime
        '
        Me.sngAIFilterTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngAIFilterTime.BackColor = System.Drawing.Color.White
        Me.sngAIFilterTime.DecimalPlaces = 3
        Me.sngAIFilterTime.ForeColor = System.Drawing.Color.Black
        Me.sngAIFilterTime.IsBinary = False
        Me.sngAIFilterTime.IsSelected = False
        Me.sngAIFilterTime.iUnits = CType(2, Byte)
        Me.sngAIFilterTime.Location = New System.Drawing.Point(1362, 768)
        Me.sngAIFilterTime.Margin = New System.Windows.Forms.Padding(0)
        Me.sngAIFilterTime.Name = "sngAIFilterTime"
        Me.sngAIFilterTime.Padding = New System.Windows.Forms.Padding(1)
        Me.sngAIFilterTime.Prompt = Nothing
        Me.sngAIFilterTime.setPressureUnits = Nothing
        Me.sngAIFilterTime.Size = New System.Drawing.Size(240, 61)
        Me.sngAIFilterTime.sValue = "1.001"
        Me.sngAIFilterTime.TabIndex = 70
        '
        'sngCurrentFilterTime
        '
        Me.sngCurrentFilterTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngCurrentFilterTime.BackColor = System.Drawing.Color.White
        Me.sngCurrentFilterTime.DecimalPlaces = 3
        Me.sngCurrentFilterTime.ForeColor = System.Drawing.Color.Black
        Me.sngCurrentFilterTime.IsBinary = False
        Me.sngCurrentFilterTime.IsSelected = False
        Me.sngCurrentFilterTime.iUnits = CType(2, Byte)
        Me.sngCurrentFilterTime.Location = New System.Drawing.Point(1362, 705)
        Me.sngCurrentFilterTime.Margin = New System.Windows.Forms.Padding(0)
        Me.sngCurrentFilterTime.Name = "sngCurrentFilterTime"
        Me.sngCurrentFilterTime.Padding = New System.Windows.Forms.Padding(1)
        Me.sngCurrentFilterTime.Prompt = Nothing
        Me.sngCurrentFilterTime.setPressureUnits = Nothing
        Me.sngCurrentFilterTime.Size = New System.Drawing.Size(240, 61)
        Me.sngCurrentFilterTime.sValue = "1.001"
        Me.sngCurrentFilterTime.TabIndex = 69
        '
        'sngSPFilterTime
        '
        Me.sngSPFilterTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngSPFilterTime.BackColor = System.Drawing.Color.White
        Me.sngSPFilterTime.DecimalPlaces = 3
        Me.sngSPFilterTime.ForeColor = System.Drawing.Color.Black
        Me.sngSPFilterTime.IsBinary = False
        Me.sngSPFilterTime.IsSelected = False
        Me.sngSPFilterTime.iUnits = CType(2, Byte)
        Me.sngSPFilterTime.Location = New System.Drawing.Point(1362, 641)
        Me.sngSPFilterTime.Margin = New System.Windows.Forms.Padding(0)
        Me.sngSPFilterTime.Name = "sngSPFilterTime"
        Me.sngSPFilterTime.Padding = New System.Windows.Forms.Padding(1)
        Me.sngSPFilterTime.Prompt = Nothing
        Me.sngSPFilterTime.setPressureUnits = Nothing
        Me.sngSPFilterTime.Size = New System.Drawing.Size(240, 61)
        Me.sngSPFilterTime.sValue = "1.001"
        Me.sngSPFilterTime.TabIndex = 68
        '
        'sngDebounceTime
        '
        Me.sngDebounceTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngDebounceTime.BackColor = System.Drawing.Color.White
        Me.sngDebounceTime.DecimalPlaces = 3
        Me.sngDebounceTime.ForeColor = System.Drawing.Color.Black
        Me.sngDebounceTime.IsBinary = False
        Me.sngDebounceTime.IsSelected = False
        Me.sngDebounceTime.iUnits = CType(2, Byte)
        Me.sngDebounceTime.Location = New System.Drawing.Point(1362, 577)
        Me.sngDebounceTime.Margin = New System.Windows.Forms.Padding(0)
        Me.sngDebounceTime.Name = "sngDebounceTime"
        Me.sngDebounceTime.Padding = New System.Windows.Forms.Padding(1)
        Me.sngDebounceTime.Prompt = Nothing
        Me.sngDebounceTime.setPressureUnits = Nothing
        Me.sngDebounceTime.Size = New System.Drawing.Size(240, 61)
        Me.sngDebounceTime.sValue = "1.001"
        Me.sngDebounceTime.TabIndex = 62
        '
        'CurrentFilter
        '
        Me.CurrentFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CurrentFilter.AutoSize = True
        Me.CurrentFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.CurrentFilter.Location = New System.Drawing.Point(822, 721)
        Me.CurrentFilter.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.CurrentFilter.Name = "CurrentFilter"
        Me.CurrentFilter.Size = New System.Drawing.Size(333, 29)
        Me.CurrentFilter.TabIndex = 66
        Me.CurrentFilter.Text = "Filter time for current signals"
        Me.CurrentFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SPFilter
        '
        Me.SPFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SPFilter.AutoSize = True
        Me.SPFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.SPFilter.Location = New System.Drawing.Point(822, 657)
        Me.SPFilter.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.SPFilter.Name = "SPFilter"
        Me.SPFilter.Size = New System.Drawing.Size(416, 29)
        Me.SPFilter.TabIndex = 65
        Me.SPFilter.Text = "Filter time for screw position signals"
        Me.SPFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDebounceTime
        '
        Me.lblDebounceTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDebounceTime.AutoSize = True
        Me.lblDebounceTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblDebounceTime.Location = New System.Drawing.Point(822, 593)
        Me.lblDebounceTime.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblDebounceTime.Name = "lblDebounceTime"
        Me.lblDebounceTime.Size = New System.Drawing.Size(356, 29)
        Me.lblDebounceTime.TabIndex = 63
        Me.lblDebounceTime.Text = "Debounce time for SOI signals"
        Me.lblDebounceTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label1.Location = New System.Drawing.Point(812, 526)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(197, 36)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Filter Settings"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbCameraAvailable
        '
        Me.cbCameraAvailable.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbCameraAvailable.AutoSize = True
        Me.cbCameraAvailable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cbCameraAvailable.FlatAppearance.BorderSize = 0
        Me.cbCameraAvailable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCameraAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCameraAvailable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbCameraAvailable.Location = New System.Drawing.Point(1454, 452)
        Me.cbCameraAvailable.Name = "cbCameraAvailable"
        Me.cbCameraAvailable.Size = New System.Drawing.Size(56, 56)
        Me.cbCameraAvailable.TabIndex = 72
        Me.cbCameraAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbCameraAvailable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbCameraAvailable.UseVisualStyleBackColor = False
        '
        'lblHasCamera
        '
        Me.lblHasCamera.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHasCamera.AutoSize = True
        Me.lblHasCamera.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHasCamera.Location = New System.Drawing.Point(822, 465)
        Me.lblHasCamera.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblHasCamera.Name = "lblHasCamera"
        Me.lblHasCamera.Size = New System.Drawing.Size(223, 29)
        Me.lblHasCamera.TabIndex = 71
        Me.lblHasCamera.Text = "Tablet has camera"
        Me.lblHasCamera.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label3.Location = New System.Drawing.Point(10, 337)
        Me.Label3.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(211, 29)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "Home Current (A)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sngHomeCurrent
        '
        Me.sngHomeCurrent.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngHomeCurrent.BackColor = System.Drawing.Color.White
        Me.sngHomeCurrent.DecimalPlaces = 1
        Me.sngHomeCurrent.ForeColor = System.Drawing.Color.Black
        Me.sngHomeCurrent.IsBinary = False
        Me.sngHomeCurrent.IsSelected = False
        Me.sngHomeCurrent.iUnits = CType(16, Byte)
        Me.sngHomeCurrent.Location = New System.Drawing.Point(550, 322)
        Me.sngHomeCurrent.Margin = New System.Windows.Forms.Padding(0)
        Me.sngHomeCurrent.Name = "sngHomeCurrent"
        Me.sngHomeCurrent.Padding = New System.Windows.Forms.Padding(1)
        Me.sngHomeCurrent.Prompt = Nothing
        Me.sngHomeCurrent.setPressureUnits = Nothing
        Me.sngHomeCurrent.Size = New System.Drawing.Size(240, 60)
        Me.sngHomeCurrent.sValue = "2"
        Me.sngHomeCurrent.TabIndex = 74
        '
        'sngInPosTol
        '
        Me.sngInPosTol.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngInPosTol.BackColor = System.Drawing.Color.White
        Me.sngInPosTol.DecimalPlaces = 2
        Me.sngInPosTol.ForeColor = System.Drawing.Color.Black
        Me.sngInPosTol.IsBinary = False
        Me.sngInPosTol.IsSelected = False
        Me.sngInPosTol.iUnits = CType(1, Byte)
        Me.sngInPosTol.Location = New System.Drawing.Point(550, 450)
        Me.sngInPosTol.Margin = New System.Windows.Forms.Padding(0)
        Me.sngInPosTol.Name = "sngInPosTol"
        Me.sngInPosTol.Padding = New System.Windows.Forms.Padding(1)
        Me.sngInPosTol.Prompt = Nothing
        Me.sngInPosTol.setPressureUnits = Nothing
        Me.sngInPosTol.Size = New System.Drawing.Size(240, 60)
        Me.sngInPosTol.sValue = "0.01"
        Me.sngInPosTol.TabIndex = 41
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label5.Location = New System.Drawing.Point(10, 721)
        Me.Label5.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(352, 29)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Automatic preload when close"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'cbAutoPreloadOnClose
        '
        Me.cbAutoPreloadOnClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbAutoPreloadOnClose.AutoSize = True
        Me.cbAutoPreloadOnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cbAutoPreloadOnClose.FlatAppearance.BorderSize = 0
        Me.cbAutoPreloadOnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAutoPreloadOnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoPreloadOnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbAutoPreloadOnClose.Location = New System.Drawing.Point(642, 707)
        Me.cbAutoPreloadOnClose.Name = "cbAutoPreloadOnClose"
        Me.cbAutoPreloadOnClose.Size = New System.Drawing.Size(56, 56)
        Me.cbAutoPreloadOnClose.TabIndex = 76
        Me.cbAutoPreloadOnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbAutoPreloadOnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbAutoPreloadOnClose.UseVisualStyleBackColor = False
        Me.cbAutoPreloadOnClose.Visible = False
        '
        'ucJaldenexOption
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucJaldenexOption"
        Me.Size = New System.Drawing.Size(1602, 830)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblExtendDataCollection As System.Windows.Forms.Label
    Private WithEvents sngFull_Flow_Position As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblMaxTravel As System.Windows.Forms.Label
    Private WithEvents sngMaxTravel As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblPIDTime As System.Windows.Forms.Label
    Private WithEvents sngPID_time As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblTol As System.Windows.Forms.Label
    Private WithEvents sngLED_Tol As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents btnImmSim As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblHomeMoves As System.Windows.Forms.Label
    Private WithEvents lblHomeSearchVel As System.Windows.Forms.Label
    Private WithEvents intHomeSearchVel As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblHomeClosingVel As System.Windows.Forms.Label
    Private WithEvents intHomeClosingVel As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblHomeMaxAccel As System.Windows.Forms.Label
    Private WithEvents sngHomeMaxAccel As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblHomeAccelTime As System.Windows.Forms.Label
    Private WithEvents intHomeAccelTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblAdvancedSettings As System.Windows.Forms.Label
    Private WithEvents lblInPosTol As System.Windows.Forms.Label
    Private WithEvents lblWarningFE As System.Windows.Forms.Label
    Private WithEvents lblFatalFE As System.Windows.Forms.Label
    Private WithEvents lblIx69 As System.Windows.Forms.Label
    Private WithEvents intIx69 As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngFatalFE As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngWarningFE As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngInPosTol As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblExtendPreloadlimit As System.Windows.Forms.Label
    Private WithEvents lblPID_Jog_Speed As System.Windows.Forms.Label
    Private WithEvents sngPID_Jog_Speed As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblUseMoldMgr As System.Windows.Forms.Label
    Private WithEvents cbUseMoldMgr As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents cbExtendPreloadLimit As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents sngDebounceTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblDebounceTime As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents SPFilter As System.Windows.Forms.Label
    Private WithEvents CurrentFilter As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents sngSPFilterTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngCurrentFilterTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents sngAIFilterTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents cbCameraAvailable As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents lblHasCamera As System.Windows.Forms.Label
    Private WithEvents Label3 As Label
    Private WithEvents sngHomeCurrent As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents Label5 As Label
    Private WithEvents cbAutoPreloadOnClose As RALBETO.Framework.Core.UI.CheckBox
End Class
