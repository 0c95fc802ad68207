<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupSettingsSysOpsErrDetection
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
        Me.gbChkError1 = New System.Windows.Forms.GroupBox()
        Me.optSsErrorMO = New RALBETO.Framework.Core.UI.OptionButton()
        Me.optSsErrorEOI = New RALBETO.Framework.Core.UI.OptionButton()
        Me.lblSSDelay = New System.Windows.Forms.Label()
        Me.lbleGateDelay = New System.Windows.Forms.Label()
        Me.gbChkError2 = New System.Windows.Forms.GroupBox()
        Me.optFeSignalMO = New RALBETO.Framework.Core.UI.OptionButton()
        Me.optFeSignalImmediatly = New RALBETO.Framework.Core.UI.OptionButton()
        Me.optFeSignalEOI = New RALBETO.Framework.Core.UI.OptionButton()
        Me.gbSsError = New System.Windows.Forms.Panel()
        Me.sngCheckSSErrorDelay = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.chkClosePinsOnSSError = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkSsErrorSignal = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkSsErrorInjInhibit = New RALBETO.Framework.Core.UI.CheckBox()
        Me.gbFFE = New System.Windows.Forms.Panel()
        Me.sngCheckFEErrorDelay = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.chkEnableFEAutoRecover = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkClosePinsOnFE = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkSetErrorOnFE = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkSetNotReadyOnFE = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkFEEnabled = New RALBETO.Framework.Core.UI.CheckBox()
        Me.chkSsNotDoneEnabled = New RALBETO.Framework.Core.UI.CheckBox()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.gbMotionEnabled = New System.Windows.Forms.Panel()
        Me.lblMaxDelayToOpenFirstPin = New System.Windows.Forms.Label()
        Me.sngMaxDelayToOpenFirstPinNumericInputSec = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.sngCheckMotionDelayDistance = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblsngCheckMotionDelayDistance = New System.Windows.Forms.Label()
        Me.chkMotionEnabled = New RALBETO.Framework.Core.UI.CheckBox()
        Me.gbChkError1.SuspendLayout()
        Me.gbChkError2.SuspendLayout()
        Me.gbSsError.SuspendLayout()
        Me.gbFFE.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.gbMotionEnabled.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbChkError1
        '
        Me.gbChkError1.Controls.Add(Me.optSsErrorMO)
        Me.gbChkError1.Controls.Add(Me.optSsErrorEOI)
        Me.gbChkError1.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbChkError1.Location = New System.Drawing.Point(19, 5)
        Me.gbChkError1.Name = "gbChkError1"
        Me.gbChkError1.Size = New System.Drawing.Size(502, 183)
        Me.gbChkError1.TabIndex = 2
        Me.gbChkError1.TabStop = False
        Me.gbChkError1.Text = "Check for Error on which signal?"
        '
        'optSsErrorMO
        '
        Me.optSsErrorMO.Appearance = System.Windows.Forms.Appearance.Button
        Me.optSsErrorMO.AutoSize = True
        Me.optSsErrorMO.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.optSsErrorMO.BackColor = System.Drawing.Color.Transparent
        Me.optSsErrorMO.FlatAppearance.BorderSize = 0
        Me.optSsErrorMO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optSsErrorMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.optSsErrorMO.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optSsErrorMO.IsSelected = False
        Me.optSsErrorMO.Location = New System.Drawing.Point(37, 95)
        Me.optSsErrorMO.Name = "optSsErrorMO"
        Me.optSsErrorMO.Size = New System.Drawing.Size(224, 56)
        Me.optSsErrorMO.TabIndex = 1
        Me.optSsErrorMO.Text = "Mold Opened"
        Me.optSsErrorMO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.optSsErrorMO.UseVisualStyleBackColor = False
        '
        'optSsErrorEOI
        '
        Me.optSsErrorEOI.Appearance = System.Windows.Forms.Appearance.Button
        Me.optSsErrorEOI.AutoSize = True
        Me.optSsErrorEOI.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.optSsErrorEOI.BackColor = System.Drawing.Color.Transparent
        Me.optSsErrorEOI.FlatAppearance.BorderSize = 0
        Me.optSsErrorEOI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optSsErrorEOI.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.optSsErrorEOI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optSsErrorEOI.IsSelected = False
        Me.optSsErrorEOI.Location = New System.Drawing.Point(37, 33)
        Me.optSsErrorEOI.Name = "optSsErrorEOI"
        Me.optSsErrorEOI.Size = New System.Drawing.Size(247, 56)
        Me.optSsErrorEOI.TabIndex = 0
        Me.optSsErrorEOI.Text = "End of Injection"
        Me.optSsErrorEOI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.optSsErrorEOI.UseVisualStyleBackColor = False
        '
        'lblSSDelay
        '
        Me.lblSSDelay.AutoSize = True
        Me.lblSSDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSSDelay.Location = New System.Drawing.Point(13, 258)
        Me.lblSSDelay.Name = "lblSSDelay"
        Me.lblSSDelay.Size = New System.Drawing.Size(539, 29)
        Me.lblSSDelay.TabIndex = 4
        Me.lblSSDelay.Text = "Delay to check if Sequencer finished all steps?"
        '
        'lbleGateDelay
        '
        Me.lbleGateDelay.AutoSize = True
        Me.lbleGateDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lbleGateDelay.Location = New System.Drawing.Point(11, 351)
        Me.lbleGateDelay.Name = "lbleGateDelay"
        Me.lbleGateDelay.Size = New System.Drawing.Size(290, 29)
        Me.lbleGateDelay.TabIndex = 11
        Me.lbleGateDelay.Text = "Delay to set the signals?"
        '
        'gbChkError2
        '
        Me.gbChkError2.Controls.Add(Me.optFeSignalMO)
        Me.gbChkError2.Controls.Add(Me.optFeSignalImmediatly)
        Me.gbChkError2.Controls.Add(Me.optFeSignalEOI)
        Me.gbChkError2.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbChkError2.Location = New System.Drawing.Point(11, 89)
        Me.gbChkError2.Name = "gbChkError2"
        Me.gbChkError2.Size = New System.Drawing.Size(551, 237)
        Me.gbChkError2.TabIndex = 7
        Me.gbChkError2.TabStop = False
        Me.gbChkError2.Text = "Check for Error on which signal?"
        '
        'optFeSignalMO
        '
        Me.optFeSignalMO.Appearance = System.Windows.Forms.Appearance.Button
        Me.optFeSignalMO.AutoSize = True
        Me.optFeSignalMO.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.optFeSignalMO.BackColor = System.Drawing.Color.Transparent
        Me.optFeSignalMO.FlatAppearance.BorderSize = 0
        Me.optFeSignalMO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optFeSignalMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.optFeSignalMO.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optFeSignalMO.IsSelected = False
        Me.optFeSignalMO.Location = New System.Drawing.Point(47, 160)
        Me.optFeSignalMO.Name = "optFeSignalMO"
        Me.optFeSignalMO.Size = New System.Drawing.Size(224, 56)
        Me.optFeSignalMO.TabIndex = 1
        Me.optFeSignalMO.Text = "Mold Opened"
        Me.optFeSignalMO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.optFeSignalMO.UseVisualStyleBackColor = False
        '
        'optFeSignalImmediatly
        '
        Me.optFeSignalImmediatly.Appearance = System.Windows.Forms.Appearance.Button
        Me.optFeSignalImmediatly.AutoSize = True
        Me.optFeSignalImmediatly.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.optFeSignalImmediatly.BackColor = System.Drawing.Color.Transparent
        Me.optFeSignalImmediatly.FlatAppearance.BorderSize = 0
        Me.optFeSignalImmediatly.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optFeSignalImmediatly.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.optFeSignalImmediatly.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optFeSignalImmediatly.IsSelected = False
        Me.optFeSignalImmediatly.Location = New System.Drawing.Point(47, 36)
        Me.optFeSignalImmediatly.Name = "optFeSignalImmediatly"
        Me.optFeSignalImmediatly.Size = New System.Drawing.Size(211, 56)
        Me.optFeSignalImmediatly.TabIndex = 0
        Me.optFeSignalImmediatly.Text = "Immediately"
        Me.optFeSignalImmediatly.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.optFeSignalImmediatly.UseVisualStyleBackColor = False
        '
        'optFeSignalEOI
        '
        Me.optFeSignalEOI.Appearance = System.Windows.Forms.Appearance.Button
        Me.optFeSignalEOI.AutoSize = True
        Me.optFeSignalEOI.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.optFeSignalEOI.BackColor = System.Drawing.Color.Transparent
        Me.optFeSignalEOI.FlatAppearance.BorderSize = 0
        Me.optFeSignalEOI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optFeSignalEOI.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.optFeSignalEOI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optFeSignalEOI.IsSelected = False
        Me.optFeSignalEOI.Location = New System.Drawing.Point(47, 98)
        Me.optFeSignalEOI.Name = "optFeSignalEOI"
        Me.optFeSignalEOI.Size = New System.Drawing.Size(247, 56)
        Me.optFeSignalEOI.TabIndex = 0
        Me.optFeSignalEOI.Text = "End of Injection"
        Me.optFeSignalEOI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.optFeSignalEOI.UseVisualStyleBackColor = False
        '
        'gbSsError
        '
        Me.gbSsError.Controls.Add(Me.sngCheckSSErrorDelay)
        Me.gbSsError.Controls.Add(Me.lblSSDelay)
        Me.gbSsError.Controls.Add(Me.chkClosePinsOnSSError)
        Me.gbSsError.Controls.Add(Me.chkSsErrorSignal)
        Me.gbSsError.Controls.Add(Me.chkSsErrorInjInhibit)
        Me.gbSsError.Controls.Add(Me.gbChkError1)
        Me.gbSsError.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbSsError.Location = New System.Drawing.Point(6, 105)
        Me.gbSsError.Name = "gbSsError"
        Me.gbSsError.Size = New System.Drawing.Size(545, 703)
        Me.gbSsError.TabIndex = 13
        '
        'sngCheckSSErrorDelay
        '
        Me.sngCheckSSErrorDelay.BackColor = System.Drawing.Color.White
        Me.sngCheckSSErrorDelay.DecimalPlaces = 2
        Me.sngCheckSSErrorDelay.ForeColor = System.Drawing.Color.Black
        Me.sngCheckSSErrorDelay.IsBinary = False
        Me.sngCheckSSErrorDelay.IsSelected = False
        Me.sngCheckSSErrorDelay.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Time
        Me.sngCheckSSErrorDelay.Location = New System.Drawing.Point(115, 313)
        Me.sngCheckSSErrorDelay.Name = "sngCheckSSErrorDelay"
        Me.sngCheckSSErrorDelay.Padding = New System.Windows.Forms.Padding(1)
        Me.sngCheckSSErrorDelay.Prompt = Nothing
        Me.sngCheckSSErrorDelay.setPressureUnits = Nothing
        Me.sngCheckSSErrorDelay.Size = New System.Drawing.Size(240, 60)
        Me.sngCheckSSErrorDelay.sValue = "2"
        Me.sngCheckSSErrorDelay.TabIndex = 5
        '
        'chkClosePinsOnSSError
        '
        Me.chkClosePinsOnSSError.AutoSize = True
        Me.chkClosePinsOnSSError.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkClosePinsOnSSError.FlatAppearance.BorderSize = 0
        Me.chkClosePinsOnSSError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClosePinsOnSSError.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkClosePinsOnSSError.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosePinsOnSSError.Location = New System.Drawing.Point(19, 569)
        Me.chkClosePinsOnSSError.Name = "chkClosePinsOnSSError"
        Me.chkClosePinsOnSSError.Size = New System.Drawing.Size(502, 56)
        Me.chkClosePinsOnSSError.TabIndex = 3
        Me.chkClosePinsOnSSError.Text = "Enable Closing all pins automatically?"
        Me.chkClosePinsOnSSError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosePinsOnSSError.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkClosePinsOnSSError.UseVisualStyleBackColor = False
        '
        'chkSsErrorSignal
        '
        Me.chkSsErrorSignal.AutoSize = True
        Me.chkSsErrorSignal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSsErrorSignal.FlatAppearance.BorderSize = 0
        Me.chkSsErrorSignal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSsErrorSignal.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkSsErrorSignal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSsErrorSignal.Location = New System.Drawing.Point(19, 507)
        Me.chkSsErrorSignal.Name = "chkSsErrorSignal"
        Me.chkSsErrorSignal.Size = New System.Drawing.Size(372, 56)
        Me.chkSsErrorSignal.TabIndex = 3
        Me.chkSsErrorSignal.Text = "Set Error signal on failure?"
        Me.chkSsErrorSignal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSsErrorSignal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSsErrorSignal.UseVisualStyleBackColor = False
        '
        'chkSsErrorInjInhibit
        '
        Me.chkSsErrorInjInhibit.AutoSize = True
        Me.chkSsErrorInjInhibit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSsErrorInjInhibit.FlatAppearance.BorderSize = 0
        Me.chkSsErrorInjInhibit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSsErrorInjInhibit.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkSsErrorInjInhibit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSsErrorInjInhibit.Location = New System.Drawing.Point(19, 445)
        Me.chkSsErrorInjInhibit.Name = "chkSsErrorInjInhibit"
        Me.chkSsErrorInjInhibit.Size = New System.Drawing.Size(485, 56)
        Me.chkSsErrorInjInhibit.TabIndex = 3
        Me.chkSsErrorInjInhibit.Text = "Set Injection Inhibit signal on failure?"
        Me.chkSsErrorInjInhibit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSsErrorInjInhibit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSsErrorInjInhibit.UseVisualStyleBackColor = False
        '
        'gbFFE
        '
        Me.gbFFE.Controls.Add(Me.sngCheckFEErrorDelay)
        Me.gbFFE.Controls.Add(Me.lbleGateDelay)
        Me.gbFFE.Controls.Add(Me.chkEnableFEAutoRecover)
        Me.gbFFE.Controls.Add(Me.chkClosePinsOnFE)
        Me.gbFFE.Controls.Add(Me.chkSetErrorOnFE)
        Me.gbFFE.Controls.Add(Me.chkSetNotReadyOnFE)
        Me.gbFFE.Controls.Add(Me.gbChkError2)
        Me.gbFFE.Location = New System.Drawing.Point(5, 105)
        Me.gbFFE.Name = "gbFFE"
        Me.gbFFE.Size = New System.Drawing.Size(629, 703)
        Me.gbFFE.TabIndex = 14
        '
        'sngCheckFEErrorDelay
        '
        Me.sngCheckFEErrorDelay.BackColor = System.Drawing.Color.White
        Me.sngCheckFEErrorDelay.DecimalPlaces = 2
        Me.sngCheckFEErrorDelay.ForeColor = System.Drawing.Color.Black
        Me.sngCheckFEErrorDelay.IsBinary = False
        Me.sngCheckFEErrorDelay.IsSelected = False
        Me.sngCheckFEErrorDelay.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Time
        Me.sngCheckFEErrorDelay.Location = New System.Drawing.Point(167, 400)
        Me.sngCheckFEErrorDelay.Name = "sngCheckFEErrorDelay"
        Me.sngCheckFEErrorDelay.Padding = New System.Windows.Forms.Padding(1)
        Me.sngCheckFEErrorDelay.Prompt = Nothing
        Me.sngCheckFEErrorDelay.setPressureUnits = Nothing
        Me.sngCheckFEErrorDelay.Size = New System.Drawing.Size(240, 60)
        Me.sngCheckFEErrorDelay.sValue = "1"
        Me.sngCheckFEErrorDelay.TabIndex = 12
        '
        'chkEnableFEAutoRecover
        '
        Me.chkEnableFEAutoRecover.AutoSize = True
        Me.chkEnableFEAutoRecover.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkEnableFEAutoRecover.FlatAppearance.BorderSize = 0
        Me.chkEnableFEAutoRecover.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableFEAutoRecover.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkEnableFEAutoRecover.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableFEAutoRecover.Location = New System.Drawing.Point(2, 5)
        Me.chkEnableFEAutoRecover.Name = "chkEnableFEAutoRecover"
        Me.chkEnableFEAutoRecover.Size = New System.Drawing.Size(638, 56)
        Me.chkEnableFEAutoRecover.TabIndex = 10
        Me.chkEnableFEAutoRecover.Text = "Try to recover from following error(s) automatially?"
        Me.chkEnableFEAutoRecover.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableFEAutoRecover.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkEnableFEAutoRecover.UseVisualStyleBackColor = False
        '
        'chkClosePinsOnFE
        '
        Me.chkClosePinsOnFE.AutoSize = True
        Me.chkClosePinsOnFE.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkClosePinsOnFE.FlatAppearance.BorderSize = 0
        Me.chkClosePinsOnFE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClosePinsOnFE.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkClosePinsOnFE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosePinsOnFE.Location = New System.Drawing.Point(11, 626)
        Me.chkClosePinsOnFE.Name = "chkClosePinsOnFE"
        Me.chkClosePinsOnFE.Size = New System.Drawing.Size(497, 56)
        Me.chkClosePinsOnFE.TabIndex = 9
        Me.chkClosePinsOnFE.Text = "Enable closing all pins automatically?"
        Me.chkClosePinsOnFE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosePinsOnFE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkClosePinsOnFE.UseVisualStyleBackColor = False
        '
        'chkSetErrorOnFE
        '
        Me.chkSetErrorOnFE.AutoSize = True
        Me.chkSetErrorOnFE.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSetErrorOnFE.FlatAppearance.BorderSize = 0
        Me.chkSetErrorOnFE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSetErrorOnFE.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkSetErrorOnFE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSetErrorOnFE.Location = New System.Drawing.Point(11, 564)
        Me.chkSetErrorOnFE.Name = "chkSetErrorOnFE"
        Me.chkSetErrorOnFE.Size = New System.Drawing.Size(372, 56)
        Me.chkSetErrorOnFE.TabIndex = 9
        Me.chkSetErrorOnFE.Text = "Set Error signal on failure?"
        Me.chkSetErrorOnFE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSetErrorOnFE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSetErrorOnFE.UseVisualStyleBackColor = False
        '
        'chkSetNotReadyOnFE
        '
        Me.chkSetNotReadyOnFE.AutoSize = True
        Me.chkSetNotReadyOnFE.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSetNotReadyOnFE.FlatAppearance.BorderSize = 0
        Me.chkSetNotReadyOnFE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSetNotReadyOnFE.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkSetNotReadyOnFE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSetNotReadyOnFE.Location = New System.Drawing.Point(11, 502)
        Me.chkSetNotReadyOnFE.Name = "chkSetNotReadyOnFE"
        Me.chkSetNotReadyOnFE.Size = New System.Drawing.Size(485, 56)
        Me.chkSetNotReadyOnFE.TabIndex = 8
        Me.chkSetNotReadyOnFE.Text = "Set Injection Inhibit signal on failure?"
        Me.chkSetNotReadyOnFE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSetNotReadyOnFE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSetNotReadyOnFE.UseVisualStyleBackColor = False
        '
        'chkFEEnabled
        '
        Me.chkFEEnabled.AutoSize = True
        Me.chkFEEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkFEEnabled.FlatAppearance.BorderSize = 0
        Me.chkFEEnabled.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFEEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkFEEnabled.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFEEnabled.Location = New System.Drawing.Point(4, 15)
        Me.chkFEEnabled.Name = "chkFEEnabled"
        Me.chkFEEnabled.Size = New System.Drawing.Size(509, 56)
        Me.chkFEEnabled.TabIndex = 6
        Me.chkFEEnabled.Text = "Enable Motor Following Error Detection?"
        Me.chkFEEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFEEnabled.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkFEEnabled.UseVisualStyleBackColor = False
        '
        'chkSsNotDoneEnabled
        '
        Me.chkSsNotDoneEnabled.AutoSize = True
        Me.chkSsNotDoneEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkSsNotDoneEnabled.FlatAppearance.BorderSize = 0
        Me.chkSsNotDoneEnabled.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSsNotDoneEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkSsNotDoneEnabled.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSsNotDoneEnabled.Location = New System.Drawing.Point(8, 15)
        Me.chkSsNotDoneEnabled.Name = "chkSsNotDoneEnabled"
        Me.chkSsNotDoneEnabled.Size = New System.Drawing.Size(575, 56)
        Me.chkSsNotDoneEnabled.TabIndex = 1
        Me.chkSsNotDoneEnabled.Text = "Enable Valve Gate Sequencer Error Detection?"
        Me.chkSsNotDoneEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSsNotDoneEnabled.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSsNotDoneEnabled.UseVisualStyleBackColor = False
        '
        'SplitContainer
        '
        Me.SplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.gbSsError)
        Me.SplitContainer.Panel1.Controls.Add(Me.chkSsNotDoneEnabled)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer.Size = New System.Drawing.Size(1783, 822)
        Me.SplitContainer.SplitterDistance = 587
        Me.SplitContainer.TabIndex = 15
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbMotionEnabled)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkMotionEnabled)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkFEEnabled)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbFFE)
        Me.SplitContainer1.Size = New System.Drawing.Size(1192, 822)
        Me.SplitContainer1.SplitterDistance = 519
        Me.SplitContainer1.TabIndex = 16
        '
        'gbMotionEnabled
        '
        Me.gbMotionEnabled.Controls.Add(Me.lblMaxDelayToOpenFirstPin)
        Me.gbMotionEnabled.Controls.Add(Me.sngMaxDelayToOpenFirstPinNumericInputSec)
        Me.gbMotionEnabled.Controls.Add(Me.sngCheckMotionDelayDistance)
        Me.gbMotionEnabled.Controls.Add(Me.lblsngCheckMotionDelayDistance)
        Me.gbMotionEnabled.Location = New System.Drawing.Point(10, 105)
        Me.gbMotionEnabled.Name = "gbMotionEnabled"
        Me.gbMotionEnabled.Size = New System.Drawing.Size(462, 703)
        Me.gbMotionEnabled.TabIndex = 63
        '
        'lblMaxDelayToOpenFirstPin
        '
        Me.lblMaxDelayToOpenFirstPin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxDelayToOpenFirstPin.AutoSize = True
        Me.lblMaxDelayToOpenFirstPin.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblMaxDelayToOpenFirstPin.Location = New System.Drawing.Point(13, 23)
        Me.lblMaxDelayToOpenFirstPin.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblMaxDelayToOpenFirstPin.Name = "lblMaxDelayToOpenFirstPin"
        Me.lblMaxDelayToOpenFirstPin.Size = New System.Drawing.Size(392, 29)
        Me.lblMaxDelayToOpenFirstPin.TabIndex = 63
        Me.lblMaxDelayToOpenFirstPin.Text = "Maximum Delay to Open First Pin"
        Me.lblMaxDelayToOpenFirstPin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sngMaxDelayToOpenFirstPinNumericInputSec
        '
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.BackColor = System.Drawing.Color.White
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.DecimalPlaces = 2
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.ForeColor = System.Drawing.Color.Black
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.IsBinary = False
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.IsSelected = False
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Time
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.Location = New System.Drawing.Point(213, 78)
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.Margin = New System.Windows.Forms.Padding(0)
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.Name = "sngMaxDelayToOpenFirstPinNumericInputSec"
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.Padding = New System.Windows.Forms.Padding(1)
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.Prompt = Nothing
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.setPressureUnits = Nothing
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.Size = New System.Drawing.Size(240, 60)
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.sValue = "0"
        Me.sngMaxDelayToOpenFirstPinNumericInputSec.TabIndex = 64
        '
        'sngCheckMotionDelayDistance
        '
        Me.sngCheckMotionDelayDistance.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.sngCheckMotionDelayDistance.BackColor = System.Drawing.Color.White
        Me.sngCheckMotionDelayDistance.DecimalPlaces = 2
        Me.sngCheckMotionDelayDistance.ForeColor = System.Drawing.Color.Black
        Me.sngCheckMotionDelayDistance.IsBinary = False
        Me.sngCheckMotionDelayDistance.IsSelected = False
        Me.sngCheckMotionDelayDistance.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.MinorLength
        Me.sngCheckMotionDelayDistance.Location = New System.Drawing.Point(213, 160)
        Me.sngCheckMotionDelayDistance.Margin = New System.Windows.Forms.Padding(0)
        Me.sngCheckMotionDelayDistance.Name = "sngCheckMotionDelayDistance"
        Me.sngCheckMotionDelayDistance.Padding = New System.Windows.Forms.Padding(1)
        Me.sngCheckMotionDelayDistance.Prompt = Nothing
        Me.sngCheckMotionDelayDistance.setPressureUnits = Nothing
        Me.sngCheckMotionDelayDistance.Size = New System.Drawing.Size(240, 60)
        Me.sngCheckMotionDelayDistance.sValue = "2.00"
        Me.sngCheckMotionDelayDistance.TabIndex = 62
        '
        'lblsngCheckMotionDelayDistance
        '
        Me.lblsngCheckMotionDelayDistance.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblsngCheckMotionDelayDistance.AutoSize = True
        Me.lblsngCheckMotionDelayDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblsngCheckMotionDelayDistance.Location = New System.Drawing.Point(13, 173)
        Me.lblsngCheckMotionDelayDistance.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblsngCheckMotionDelayDistance.Name = "lblsngCheckMotionDelayDistance"
        Me.lblsngCheckMotionDelayDistance.Size = New System.Drawing.Size(209, 29)
        Me.lblsngCheckMotionDelayDistance.TabIndex = 61
        Me.lblsngCheckMotionDelayDistance.Text = "Distance to travel"
        Me.lblsngCheckMotionDelayDistance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMotionEnabled
        '
        Me.chkMotionEnabled.AutoSize = True
        Me.chkMotionEnabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.chkMotionEnabled.FlatAppearance.BorderSize = 0
        Me.chkMotionEnabled.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMotionEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chkMotionEnabled.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMotionEnabled.Location = New System.Drawing.Point(10, 15)
        Me.chkMotionEnabled.Name = "chkMotionEnabled"
        Me.chkMotionEnabled.Size = New System.Drawing.Size(408, 56)
        Me.chkMotionEnabled.TabIndex = 7
        Me.chkMotionEnabled.Text = "Enable Motion Error Detection?"
        Me.chkMotionEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMotionEnabled.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkMotionEnabled.UseVisualStyleBackColor = False
        '
        'ucSetupSettingsSysOpsErrDetection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.SplitContainer)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucSetupSettingsSysOpsErrDetection"
        Me.Size = New System.Drawing.Size(1783, 822)
        Me.gbChkError1.ResumeLayout(False)
        Me.gbChkError1.PerformLayout()
        Me.gbChkError2.ResumeLayout(False)
        Me.gbChkError2.PerformLayout()
        Me.gbSsError.ResumeLayout(False)
        Me.gbSsError.PerformLayout()
        Me.gbFFE.ResumeLayout(False)
        Me.gbFFE.PerformLayout()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel1.PerformLayout()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.gbMotionEnabled.ResumeLayout(False)
        Me.gbMotionEnabled.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSsNotDoneEnabled As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents gbChkError1 As System.Windows.Forms.GroupBox
    Friend WithEvents optSsErrorEOI As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents optSsErrorMO As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents chkSsErrorInjInhibit As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents chkSsErrorSignal As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents chkClosePinsOnSSError As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents lblSSDelay As System.Windows.Forms.Label
    Friend WithEvents sngCheckSSErrorDelay As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents sngCheckFEErrorDelay As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents lbleGateDelay As System.Windows.Forms.Label
    Friend WithEvents chkEnableFEAutoRecover As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents chkSetErrorOnFE As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents chkSetNotReadyOnFE As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents gbChkError2 As System.Windows.Forms.GroupBox
    Friend WithEvents optFeSignalMO As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents optFeSignalImmediatly As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents optFeSignalEOI As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents chkFEEnabled As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents chkClosePinsOnFE As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents gbSsError As System.Windows.Forms.Panel
    Friend WithEvents gbFFE As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkMotionEnabled As RALBETO.Framework.Core.UI.CheckBox
    Friend WithEvents gbMotionEnabled As System.Windows.Forms.Panel
    Friend WithEvents sngCheckMotionDelayDistance As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Friend WithEvents lblsngCheckMotionDelayDistance As System.Windows.Forms.Label
    Friend WithEvents lblMaxDelayToOpenFirstPin As System.Windows.Forms.Label
    Friend WithEvents sngMaxDelayToOpenFirstPinNumericInputSec As RALBETO.Framework.Core.UI.ucSTDNumericInput

End Class
