<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupScrewConfiguration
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tboxPackTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblPackTime = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblShotSize = New System.Windows.Forms.Label()
        Me.lblStage1InjectionSpeed = New System.Windows.Forms.Label()
        Me.lblStage1InjectionTime = New System.Windows.Forms.Label()
        Me.lblStage2InjectionSpeed = New System.Windows.Forms.Label()
        Me.lblStage2InjectionTime = New System.Windows.Forms.Label()
        Me.tboxShotSize = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxStage1InjectionSpeed = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxStage1InjectionTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxStage2InjectionSpeed = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.tboxStage2InjectionTime = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.btnOK = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.tboxPackTime, 1, 6)
        Me.tlpMain.Controls.Add(Me.lblPackTime, 0, 6)
        Me.tlpMain.Controls.Add(Me.lblTitle, 0, 0)
        Me.tlpMain.Controls.Add(Me.lblShotSize, 0, 1)
        Me.tlpMain.Controls.Add(Me.lblStage1InjectionSpeed, 0, 2)
        Me.tlpMain.Controls.Add(Me.lblStage1InjectionTime, 0, 3)
        Me.tlpMain.Controls.Add(Me.lblStage2InjectionSpeed, 0, 4)
        Me.tlpMain.Controls.Add(Me.lblStage2InjectionTime, 0, 5)
        Me.tlpMain.Controls.Add(Me.tboxShotSize, 1, 1)
        Me.tlpMain.Controls.Add(Me.tboxStage1InjectionSpeed, 1, 2)
        Me.tlpMain.Controls.Add(Me.tboxStage1InjectionTime, 1, 3)
        Me.tlpMain.Controls.Add(Me.tboxStage2InjectionSpeed, 1, 4)
        Me.tlpMain.Controls.Add(Me.tboxStage2InjectionTime, 1, 5)
        Me.tlpMain.Controls.Add(Me.btnOK, 1, 7)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 8
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(521, 614)
        Me.tlpMain.TabIndex = 0
        '
        'tboxPackTime
        '
        Me.tboxPackTime.BackColor = System.Drawing.Color.White
        Me.tboxPackTime.DecimalPlaces = 2
        Me.tboxPackTime.IsSelected = False
        Me.tboxPackTime.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.seconds
        Me.tboxPackTime.Location = New System.Drawing.Point(281, 464)
        Me.tboxPackTime.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.tboxPackTime.Name = "tboxPackTime"
        Me.tboxPackTime.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxPackTime.Prompt = Nothing
        Me.tboxPackTime.setPressureUnits = Nothing
        Me.tboxPackTime.Size = New System.Drawing.Size(240, 80)
        Me.tboxPackTime.sValue = "120.45"
        Me.tboxPackTime.TabIndex = 14
        '
        'lblPackTime
        '
        Me.lblPackTime.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblPackTime.AutoSize = True
        Me.lblPackTime.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackTime.Location = New System.Drawing.Point(146, 487)
        Me.lblPackTime.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblPackTime.Name = "lblPackTime"
        Me.lblPackTime.Size = New System.Drawing.Size(129, 34)
        Me.lblPackTime.TabIndex = 8
        Me.lblPackTime.Text = "Pack Time"
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTitle.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblTitle, 2)
        Me.lblTitle.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(83, 0)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(355, 46)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Screw Configuration"
        '
        'lblShotSize
        '
        Me.lblShotSize.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblShotSize.AutoSize = True
        Me.lblShotSize.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShotSize.Location = New System.Drawing.Point(157, 72)
        Me.lblShotSize.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblShotSize.Name = "lblShotSize"
        Me.lblShotSize.Size = New System.Drawing.Size(118, 34)
        Me.lblShotSize.TabIndex = 3
        Me.lblShotSize.Text = "Shot Size"
        '
        'lblStage1InjectionSpeed
        '
        Me.lblStage1InjectionSpeed.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblStage1InjectionSpeed.AutoSize = True
        Me.lblStage1InjectionSpeed.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStage1InjectionSpeed.Location = New System.Drawing.Point(0, 155)
        Me.lblStage1InjectionSpeed.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblStage1InjectionSpeed.Name = "lblStage1InjectionSpeed"
        Me.lblStage1InjectionSpeed.Size = New System.Drawing.Size(275, 34)
        Me.lblStage1InjectionSpeed.TabIndex = 4
        Me.lblStage1InjectionSpeed.Text = "Stage 1 Injection Speed"
        '
        'lblStage1InjectionTime
        '
        Me.lblStage1InjectionTime.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblStage1InjectionTime.AutoSize = True
        Me.lblStage1InjectionTime.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStage1InjectionTime.Location = New System.Drawing.Point(14, 238)
        Me.lblStage1InjectionTime.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblStage1InjectionTime.Name = "lblStage1InjectionTime"
        Me.lblStage1InjectionTime.Size = New System.Drawing.Size(261, 34)
        Me.lblStage1InjectionTime.TabIndex = 5
        Me.lblStage1InjectionTime.Text = "Stage 1 Injection Time"
        '
        'lblStage2InjectionSpeed
        '
        Me.lblStage2InjectionSpeed.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblStage2InjectionSpeed.AutoSize = True
        Me.lblStage2InjectionSpeed.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStage2InjectionSpeed.Location = New System.Drawing.Point(0, 321)
        Me.lblStage2InjectionSpeed.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblStage2InjectionSpeed.Name = "lblStage2InjectionSpeed"
        Me.lblStage2InjectionSpeed.Size = New System.Drawing.Size(275, 34)
        Me.lblStage2InjectionSpeed.TabIndex = 6
        Me.lblStage2InjectionSpeed.Text = "Stage 2 Injection Speed"
        '
        'lblStage2InjectionTime
        '
        Me.lblStage2InjectionTime.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblStage2InjectionTime.AutoSize = True
        Me.lblStage2InjectionTime.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStage2InjectionTime.Location = New System.Drawing.Point(14, 404)
        Me.lblStage2InjectionTime.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblStage2InjectionTime.Name = "lblStage2InjectionTime"
        Me.lblStage2InjectionTime.Size = New System.Drawing.Size(261, 34)
        Me.lblStage2InjectionTime.TabIndex = 7
        Me.lblStage2InjectionTime.Text = "Stage 2 Injection Time"
        '
        'tboxShotSize
        '
        Me.tboxShotSize.BackColor = System.Drawing.Color.White
        Me.tboxShotSize.DecimalPlaces = 2
        Me.tboxShotSize.IsSelected = False
        Me.tboxShotSize.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm
        Me.tboxShotSize.Location = New System.Drawing.Point(281, 49)
        Me.tboxShotSize.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.tboxShotSize.Name = "tboxShotSize"
        Me.tboxShotSize.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxShotSize.Prompt = Nothing
        Me.tboxShotSize.setPressureUnits = Nothing
        Me.tboxShotSize.Size = New System.Drawing.Size(240, 80)
        Me.tboxShotSize.sValue = "120.45"
        Me.tboxShotSize.TabIndex = 9
        '
        'tboxStage1InjectionSpeed
        '
        Me.tboxStage1InjectionSpeed.BackColor = System.Drawing.Color.White
        Me.tboxStage1InjectionSpeed.DecimalPlaces = 2
        Me.tboxStage1InjectionSpeed.IsSelected = False
        Me.tboxStage1InjectionSpeed.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm_sec
        Me.tboxStage1InjectionSpeed.Location = New System.Drawing.Point(281, 132)
        Me.tboxStage1InjectionSpeed.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.tboxStage1InjectionSpeed.Name = "tboxStage1InjectionSpeed"
        Me.tboxStage1InjectionSpeed.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage1InjectionSpeed.Prompt = Nothing
        Me.tboxStage1InjectionSpeed.setPressureUnits = Nothing
        Me.tboxStage1InjectionSpeed.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage1InjectionSpeed.sValue = "120.45"
        Me.tboxStage1InjectionSpeed.TabIndex = 10
        '
        'tboxStage1InjectionTime
        '
        Me.tboxStage1InjectionTime.BackColor = System.Drawing.Color.White
        Me.tboxStage1InjectionTime.DecimalPlaces = 2
        Me.tboxStage1InjectionTime.IsSelected = False
        Me.tboxStage1InjectionTime.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.seconds
        Me.tboxStage1InjectionTime.Location = New System.Drawing.Point(281, 215)
        Me.tboxStage1InjectionTime.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.tboxStage1InjectionTime.Name = "tboxStage1InjectionTime"
        Me.tboxStage1InjectionTime.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage1InjectionTime.Prompt = Nothing
        Me.tboxStage1InjectionTime.setPressureUnits = Nothing
        Me.tboxStage1InjectionTime.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage1InjectionTime.sValue = "120.45"
        Me.tboxStage1InjectionTime.TabIndex = 11
        '
        'tboxStage2InjectionSpeed
        '
        Me.tboxStage2InjectionSpeed.BackColor = System.Drawing.Color.White
        Me.tboxStage2InjectionSpeed.DecimalPlaces = 2
        Me.tboxStage2InjectionSpeed.IsSelected = False
        Me.tboxStage2InjectionSpeed.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.mm_sec
        Me.tboxStage2InjectionSpeed.Location = New System.Drawing.Point(281, 298)
        Me.tboxStage2InjectionSpeed.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.tboxStage2InjectionSpeed.Name = "tboxStage2InjectionSpeed"
        Me.tboxStage2InjectionSpeed.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage2InjectionSpeed.Prompt = Nothing
        Me.tboxStage2InjectionSpeed.setPressureUnits = Nothing
        Me.tboxStage2InjectionSpeed.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage2InjectionSpeed.sValue = "120.45"
        Me.tboxStage2InjectionSpeed.TabIndex = 12
        '
        'tboxStage2InjectionTime
        '
        Me.tboxStage2InjectionTime.BackColor = System.Drawing.Color.White
        Me.tboxStage2InjectionTime.DecimalPlaces = 2
        Me.tboxStage2InjectionTime.IsSelected = False
        Me.tboxStage2InjectionTime.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.seconds
        Me.tboxStage2InjectionTime.Location = New System.Drawing.Point(281, 381)
        Me.tboxStage2InjectionTime.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.tboxStage2InjectionTime.Name = "tboxStage2InjectionTime"
        Me.tboxStage2InjectionTime.Padding = New System.Windows.Forms.Padding(1)
        Me.tboxStage2InjectionTime.Prompt = Nothing
        Me.tboxStage2InjectionTime.setPressureUnits = Nothing
        Me.tboxStage2InjectionTime.Size = New System.Drawing.Size(240, 80)
        Me.tboxStage2InjectionTime.sValue = "120.45"
        Me.tboxStage2InjectionTime.TabIndex = 13
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.AutoSize = True
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(327, 554)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.btnOK.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(194, 60)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'ucSetupScrewConfiguration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucSetupScrewConfiguration"
        Me.Size = New System.Drawing.Size(521, 614)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents lblTitle As Label
    Private WithEvents tlpMain As TableLayoutPanel
    Private WithEvents tboxPackTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents lblPackTime As Label
    Private WithEvents lblShotSize As Label
    Private WithEvents lblStage1InjectionSpeed As Label
    Private WithEvents lblStage1InjectionTime As Label
    Private WithEvents lblStage2InjectionSpeed As Label
    Private WithEvents lblStage2InjectionTime As Label
    Private WithEvents tboxShotSize As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxStage1InjectionSpeed As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxStage1InjectionTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxStage2InjectionSpeed As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents tboxStage2InjectionTime As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents btnOK As RALBETO.Framework.Core.UI.ActionButton
End Class
