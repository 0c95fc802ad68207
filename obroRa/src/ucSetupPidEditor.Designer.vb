<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetupPidEditor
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
        Dim tlpMain As TableLayoutPanel
        Dim flpButtons As System.Windows.Forms.FlowLayoutPanel
        Me.lblEndD = New System.Windows.Forms.Label()
        Me.lblEndI = New System.Windows.Forms.Label()
        Me.lblEndP = New System.Windows.Forms.Label()
        Me.lblStartD = New System.Windows.Forms.Label()
        Me.lblStartI = New System.Windows.Forms.Label()
        Me.lblStartP = New System.Windows.Forms.Label()
        Me.lblEndSection = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ucStartP = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.ucEndP = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.ucStartI = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.ucStartD = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.ucEndI = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.ucEndD = New RALBETO.Framework.Core.UI.ucSTDNumericInput()
        Me.lblStartSection = New System.Windows.Forms.Label()
        Me.btnCancel = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnOK = New RALBETO.Framework.Core.UI.ActionButton()
        Me.cboxCopyStartToEnd = New RALBETO.Framework.Core.UI.CheckBox()
        tlpMain = New System.Windows.Forms.TableLayoutPanel()
        flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        tlpMain.SuspendLayout()
        flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.AutoSize = True
        tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        tlpMain.ColumnCount = 3
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpMain.Controls.Add(Me.lblEndD, 2, 6)
        tlpMain.Controls.Add(Me.lblEndI, 1, 6)
        tlpMain.Controls.Add(Me.lblEndP, 0, 6)
        tlpMain.Controls.Add(Me.lblStartD, 2, 2)
        tlpMain.Controls.Add(Me.lblStartI, 1, 2)
        tlpMain.Controls.Add(Me.lblStartP, 0, 2)
        tlpMain.Controls.Add(Me.lblEndSection, 0, 5)
        tlpMain.Controls.Add(Me.lblTitle, 0, 0)
        tlpMain.Controls.Add(Me.ucStartP, 0, 3)
        tlpMain.Controls.Add(Me.ucEndP, 0, 7)
        tlpMain.Controls.Add(Me.ucStartI, 1, 3)
        tlpMain.Controls.Add(Me.ucStartD, 2, 3)
        tlpMain.Controls.Add(Me.ucEndI, 1, 7)
        tlpMain.Controls.Add(Me.ucEndD, 2, 7)
        tlpMain.Controls.Add(Me.lblStartSection, 0, 1)
        tlpMain.Controls.Add(flpButtons, 0, 8)
        tlpMain.Controls.Add(Me.cboxCopyStartToEnd, 0, 4)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 9
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.Size = New System.Drawing.Size(736, 614)
        tlpMain.TabIndex = 0
        '
        'lblEndD
        '
        Me.lblEndD.AutoSize = True
        Me.lblEndD.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblEndD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEndD.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndD.Location = New System.Drawing.Point(493, 367)
        Me.lblEndD.Name = "lblEndD"
        Me.lblEndD.Size = New System.Drawing.Size(240, 31)
        Me.lblEndD.TabIndex = 21
        Me.lblEndD.Text = "Derivative"
        Me.lblEndD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndI
        '
        Me.lblEndI.AutoSize = True
        Me.lblEndI.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblEndI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEndI.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndI.Location = New System.Drawing.Point(248, 367)
        Me.lblEndI.Name = "lblEndI"
        Me.lblEndI.Size = New System.Drawing.Size(239, 31)
        Me.lblEndI.TabIndex = 20
        Me.lblEndI.Text = "Integral"
        Me.lblEndI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndP
        '
        Me.lblEndP.AutoSize = True
        Me.lblEndP.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblEndP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEndP.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndP.Location = New System.Drawing.Point(3, 367)
        Me.lblEndP.Name = "lblEndP"
        Me.lblEndP.Size = New System.Drawing.Size(239, 31)
        Me.lblEndP.TabIndex = 19
        Me.lblEndP.Text = "Proportional"
        Me.lblEndP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartD
        '
        Me.lblStartD.AutoSize = True
        Me.lblStartD.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblStartD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStartD.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartD.Location = New System.Drawing.Point(493, 120)
        Me.lblStartD.Name = "lblStartD"
        Me.lblStartD.Size = New System.Drawing.Size(240, 31)
        Me.lblStartD.TabIndex = 18
        Me.lblStartD.Text = "Derivative"
        Me.lblStartD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartI
        '
        Me.lblStartI.AutoSize = True
        Me.lblStartI.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblStartI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStartI.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartI.Location = New System.Drawing.Point(248, 120)
        Me.lblStartI.Name = "lblStartI"
        Me.lblStartI.Size = New System.Drawing.Size(239, 31)
        Me.lblStartI.TabIndex = 17
        Me.lblStartI.Text = "Integral"
        Me.lblStartI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartP
        '
        Me.lblStartP.AutoSize = True
        Me.lblStartP.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblStartP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStartP.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartP.Location = New System.Drawing.Point(3, 120)
        Me.lblStartP.Name = "lblStartP"
        Me.lblStartP.Size = New System.Drawing.Size(239, 31)
        Me.lblStartP.TabIndex = 16
        Me.lblStartP.Text = "Proportional"
        Me.lblStartP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndSection
        '
        Me.lblEndSection.AutoSize = True
        Me.lblEndSection.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        tlpMain.SetColumnSpan(Me.lblEndSection, 3)
        Me.lblEndSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEndSection.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndSection.Location = New System.Drawing.Point(3, 333)
        Me.lblEndSection.Name = "lblEndSection"
        Me.lblEndSection.Size = New System.Drawing.Size(730, 34)
        Me.lblEndSection.TabIndex = 15
        Me.lblEndSection.Text = "Gains at end of motion"
        Me.lblEndSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        tlpMain.SetColumnSpan(Me.lblTitle, 3)
        Me.lblTitle.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(337, 60)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Enter PID Gains"
        '
        'ucStartP
        '
        Me.ucStartP.BackColor = System.Drawing.Color.White
        Me.ucStartP.DecimalPlaces = 3
        Me.ucStartP.IsSelected = False
        Me.ucStartP.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.ucStartP.Location = New System.Drawing.Point(3, 154)
        Me.ucStartP.Name = "ucStartP"
        Me.ucStartP.Padding = New System.Windows.Forms.Padding(1)
        Me.ucStartP.Prompt = Nothing
        Me.ucStartP.setPressureUnits = Nothing
        Me.ucStartP.Size = New System.Drawing.Size(239, 80)
        Me.ucStartP.sValue = "120.45"
        Me.ucStartP.TabIndex = 1
        '
        'ucEndP
        '
        Me.ucEndP.BackColor = System.Drawing.Color.White
        Me.ucEndP.DecimalPlaces = 3
        Me.ucEndP.IsSelected = False
        Me.ucEndP.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.ucEndP.Location = New System.Drawing.Point(3, 401)
        Me.ucEndP.Name = "ucEndP"
        Me.ucEndP.Padding = New System.Windows.Forms.Padding(1)
        Me.ucEndP.Prompt = Nothing
        Me.ucEndP.setPressureUnits = Nothing
        Me.ucEndP.Size = New System.Drawing.Size(239, 80)
        Me.ucEndP.sValue = "120.45"
        Me.ucEndP.TabIndex = 2
        '
        'ucStartI
        '
        Me.ucStartI.BackColor = System.Drawing.Color.White
        Me.ucStartI.DecimalPlaces = 3
        Me.ucStartI.IsSelected = False
        Me.ucStartI.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.ucStartI.Location = New System.Drawing.Point(248, 154)
        Me.ucStartI.Name = "ucStartI"
        Me.ucStartI.Padding = New System.Windows.Forms.Padding(1)
        Me.ucStartI.Prompt = Nothing
        Me.ucStartI.setPressureUnits = Nothing
        Me.ucStartI.Size = New System.Drawing.Size(239, 80)
        Me.ucStartI.sValue = "120.45"
        Me.ucStartI.TabIndex = 3
        '
        'ucStartD
        '
        Me.ucStartD.BackColor = System.Drawing.Color.White
        Me.ucStartD.DecimalPlaces = 3
        Me.ucStartD.IsSelected = False
        Me.ucStartD.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.ucStartD.Location = New System.Drawing.Point(493, 154)
        Me.ucStartD.Name = "ucStartD"
        Me.ucStartD.Padding = New System.Windows.Forms.Padding(1)
        Me.ucStartD.Prompt = Nothing
        Me.ucStartD.setPressureUnits = Nothing
        Me.ucStartD.Size = New System.Drawing.Size(240, 80)
        Me.ucStartD.sValue = "120.45"
        Me.ucStartD.TabIndex = 4
        '
        'ucEndI
        '
        Me.ucEndI.BackColor = System.Drawing.Color.White
        Me.ucEndI.DecimalPlaces = 3
        Me.ucEndI.IsSelected = False
        Me.ucEndI.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.ucEndI.Location = New System.Drawing.Point(248, 401)
        Me.ucEndI.Name = "ucEndI"
        Me.ucEndI.Padding = New System.Windows.Forms.Padding(1)
        Me.ucEndI.Prompt = Nothing
        Me.ucEndI.setPressureUnits = Nothing
        Me.ucEndI.Size = New System.Drawing.Size(239, 80)
        Me.ucEndI.sValue = "120.45"
        Me.ucEndI.TabIndex = 5
        '
        'ucEndD
        '
        Me.ucEndD.BackColor = System.Drawing.Color.White
        Me.ucEndD.DecimalPlaces = 3
        Me.ucEndD.IsSelected = False
        Me.ucEndD.iUnits = RALBETO.Framework.Core.CoreEnum.StdUnitsEnum.Bar
        Me.ucEndD.Location = New System.Drawing.Point(493, 401)
        Me.ucEndD.Name = "ucEndD"
        Me.ucEndD.Padding = New System.Windows.Forms.Padding(1)
        Me.ucEndD.Prompt = Nothing
        Me.ucEndD.setPressureUnits = Nothing
        Me.ucEndD.Size = New System.Drawing.Size(240, 80)
        Me.ucEndD.sValue = "120.45"
        Me.ucEndD.TabIndex = 6
        '
        'lblStartSection
        '
        Me.lblStartSection.AutoSize = True
        Me.lblStartSection.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        tlpMain.SetColumnSpan(Me.lblStartSection, 3)
        Me.lblStartSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStartSection.Font = New System.Drawing.Font("Source Sans Pro", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartSection.Location = New System.Drawing.Point(3, 86)
        Me.lblStartSection.Margin = New System.Windows.Forms.Padding(3, 20, 3, 0)
        Me.lblStartSection.Name = "lblStartSection"
        Me.lblStartSection.Size = New System.Drawing.Size(730, 34)
        Me.lblStartSection.TabIndex = 7
        Me.lblStartSection.Text = "Gains at start of motion"
        Me.lblStartSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flpButtons
        '
        flpButtons.AutoSize = True
        flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        flpButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        tlpMain.SetColumnSpan(flpButtons, 3)
        flpButtons.Controls.Add(Me.btnCancel)
        flpButtons.Controls.Add(Me.btnOK)
        flpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        flpButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        flpButtons.Location = New System.Drawing.Point(3, 524)
        flpButtons.Margin = New System.Windows.Forms.Padding(3, 40, 3, 3)
        flpButtons.Name = "flpButtons"
        flpButtons.Size = New System.Drawing.Size(730, 87)
        flpButtons.TabIndex = 22
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(497, 3)
        Me.btnCancel.MinimumSize = New System.Drawing.Size(230, 81)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(230, 81)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(261, 3)
        Me.btnOK.MinimumSize = New System.Drawing.Size(230, 81)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(230, 81)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'cboxCopyStartToEnd
        '
        Me.cboxCopyStartToEnd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboxCopyStartToEnd.AutoSize = True
        Me.cboxCopyStartToEnd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboxCopyStartToEnd.BackColor = System.Drawing.Color.WhiteSmoke
        tlpMain.SetColumnSpan(Me.cboxCopyStartToEnd, 3)
        Me.cboxCopyStartToEnd.FlatAppearance.BorderSize = 0
        Me.cboxCopyStartToEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboxCopyStartToEnd.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.cboxCopyStartToEnd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboxCopyStartToEnd.Location = New System.Drawing.Point(168, 257)
        Me.cboxCopyStartToEnd.Margin = New System.Windows.Forms.Padding(3, 20, 3, 20)
        Me.cboxCopyStartToEnd.Name = "cboxCopyStartToEnd"
        Me.cboxCopyStartToEnd.Size = New System.Drawing.Size(399, 56)
        Me.cboxCopyStartToEnd.TabIndex = 23
        Me.cboxCopyStartToEnd.Text = "Same gains at start and end"
        Me.cboxCopyStartToEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboxCopyStartToEnd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cboxCopyStartToEnd.UseVisualStyleBackColor = False
        '
        'ucSetupPidEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(tlpMain)
        Me.Name = "ucSetupPidEditor"
        Me.Size = New System.Drawing.Size(736, 614)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        flpButtons.ResumeLayout(False)
        flpButtons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ucStartP As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents ucEndP As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents ucStartI As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents ucStartD As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents ucEndI As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents ucEndD As RALBETO.Framework.Core.UI.ucSTDNumericInput
    Private WithEvents btnCancel As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnOK As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblTitle As Label
    Private WithEvents cboxCopyStartToEnd As RALBETO.Framework.Core.UI.CheckBox
    Private WithEvents lblEndD As System.Windows.Forms.Label
    Private WithEvents lblEndI As System.Windows.Forms.Label
    Private WithEvents lblEndP As System.Windows.Forms.Label
    Private WithEvents lblEndSection As System.Windows.Forms.Label
    Private WithEvents lblStartD As System.Windows.Forms.Label
    Private WithEvents lblStartI As System.Windows.Forms.Label
    Private WithEvents lblStartP As System.Windows.Forms.Label
    Private WithEvents lblStartSection As System.Windows.Forms.Label
End Class
