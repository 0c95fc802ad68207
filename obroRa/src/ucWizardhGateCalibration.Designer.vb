<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWizardhGateCalibration
    Inherits WizardForm.WizardStepControl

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
        Dim lblPosTable3 As System.Windows.Forms.Label
        Dim lblPinTable3 As System.Windows.Forms.Label
        Dim lblPosTable2 As System.Windows.Forms.Label
        Dim lblPinTable2 As System.Windows.Forms.Label
        Me.tlpPinPosition1 = New RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel(Me.components)
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.lblPin = New System.Windows.Forms.Label()
        Me.tlpMain = New RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel(Me.components)
        Me.tlpPinPosition3 = New RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel(Me.components)
        Me.btnHomeMotors = New RALBETO.Framework.Core.UI.ActionButton()
        Me.tlpPinPosition2 = New RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel(Me.components)
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.DelayTimer = New System.Windows.Forms.Timer(Me.components)
        lblPosTable3 = New System.Windows.Forms.Label()
        lblPinTable3 = New System.Windows.Forms.Label()
        lblPosTable2 = New System.Windows.Forms.Label()
        lblPinTable2 = New System.Windows.Forms.Label()
        Me.tlpPinPosition1.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.tlpPinPosition3.SuspendLayout()
        Me.tlpPinPosition2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPosTable3
        '
        lblPosTable3.Anchor = System.Windows.Forms.AnchorStyles.None
        lblPosTable3.AutoSize = True
        lblPosTable3.Location = New System.Drawing.Point(4, 54)
        lblPosTable3.Name = "lblPosTable3"
        lblPosTable3.Size = New System.Drawing.Size(168, 52)
        lblPosTable3.TabIndex = 1
        lblPosTable3.Text = "Pos Test"
        '
        'lblPinTable3
        '
        lblPinTable3.Anchor = System.Windows.Forms.AnchorStyles.None
        lblPinTable3.AutoSize = True
        lblPinTable3.Location = New System.Drawing.Point(7, 1)
        lblPinTable3.Name = "lblPinTable3"
        lblPinTable3.Size = New System.Drawing.Size(161, 52)
        lblPinTable3.TabIndex = 0
        lblPinTable3.Text = "Pin Test"
        '
        'lblPosTable2
        '
        lblPosTable2.Anchor = System.Windows.Forms.AnchorStyles.None
        lblPosTable2.AutoSize = True
        lblPosTable2.Location = New System.Drawing.Point(4, 54)
        lblPosTable2.Name = "lblPosTable2"
        lblPosTable2.Size = New System.Drawing.Size(168, 52)
        lblPosTable2.TabIndex = 1
        lblPosTable2.Text = "Pos Test"
        '
        'lblPinTable2
        '
        lblPinTable2.Anchor = System.Windows.Forms.AnchorStyles.None
        lblPinTable2.AutoSize = True
        lblPinTable2.Location = New System.Drawing.Point(7, 1)
        lblPinTable2.Name = "lblPinTable2"
        lblPinTable2.Size = New System.Drawing.Size(161, 52)
        lblPinTable2.TabIndex = 0
        lblPinTable2.Text = "Pin Test"
        '
        'tlpPinPosition1
        '
        Me.tlpPinPosition1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tlpPinPosition1.AutoSize = True
        Me.tlpPinPosition1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpPinPosition1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpPinPosition1.ColumnCount = 1
        Me.tlpPinPosition1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPinPosition1.Controls.Add(Me.lblPosition, 0, 1)
        Me.tlpPinPosition1.Controls.Add(Me.lblPin, 0, 0)
        Me.tlpPinPosition1.Font = New System.Drawing.Font("Source Sans Pro", 24.75!)
        Me.tlpPinPosition1.Location = New System.Drawing.Point(787, 416)
        Me.tlpPinPosition1.Name = "tlpPinPosition1"
        Me.tlpPinPosition1.RowCount = 2
        Me.tlpPinPosition1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPinPosition1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPinPosition1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpPinPosition1.Size = New System.Drawing.Size(175, 107)
        Me.tlpPinPosition1.TabIndex = 4
        Me.tlpPinPosition1.Visible = False
        '
        'lblPosition
        '
        Me.lblPosition.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPosition.AutoSize = True
        Me.lblPosition.Location = New System.Drawing.Point(4, 54)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(167, 52)
        Me.lblPosition.TabIndex = 1
        Me.lblPosition.Text = "Position"
        '
        'lblPin
        '
        Me.lblPin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPin.AutoSize = True
        Me.lblPin.Location = New System.Drawing.Point(47, 1)
        Me.lblPin.Name = "lblPin"
        Me.lblPin.Size = New System.Drawing.Size(80, 52)
        Me.lblPin.TabIndex = 0
        Me.lblPin.Text = "Pin"
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.Controls.Add(Me.tlpPinPosition3, 0, 7)
        Me.tlpMain.Controls.Add(Me.btnHomeMotors, 0, 2)
        Me.tlpMain.Controls.Add(Me.tlpPinPosition1, 0, 5)
        Me.tlpMain.Controls.Add(Me.tlpPinPosition2, 0, 6)
        Me.tlpMain.Controls.Add(Me.lblMessage, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 9
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1750, 800)
        Me.tlpMain.TabIndex = 5
        '
        'tlpPinPosition3
        '
        Me.tlpPinPosition3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tlpPinPosition3.AutoSize = True
        Me.tlpPinPosition3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpPinPosition3.ColumnCount = 1
        Me.tlpPinPosition3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPinPosition3.Controls.Add(lblPosTable3, 0, 1)
        Me.tlpPinPosition3.Controls.Add(lblPinTable3, 0, 0)
        Me.tlpPinPosition3.Font = New System.Drawing.Font("Source Sans Pro", 24.75!)
        Me.tlpPinPosition3.Location = New System.Drawing.Point(787, 642)
        Me.tlpPinPosition3.Name = "tlpPinPosition3"
        Me.tlpPinPosition3.RowCount = 2
        Me.tlpPinPosition3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPinPosition3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPinPosition3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpPinPosition3.Size = New System.Drawing.Size(176, 107)
        Me.tlpPinPosition3.TabIndex = 6
        Me.tlpPinPosition3.Visible = False
        '
        'btnHomeMotors
        '
        Me.btnHomeMotors.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnHomeMotors.BackColor = System.Drawing.Color.White
        Me.btnHomeMotors.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHomeMotors.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnHomeMotors.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnHomeMotors.Location = New System.Drawing.Point(675, 250)
        Me.btnHomeMotors.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnHomeMotors.Name = "btnHomeMotors"
        Me.btnHomeMotors.Size = New System.Drawing.Size(400, 60)
        Me.btnHomeMotors.TabIndex = 1
        Me.btnHomeMotors.Text = "Home"
        Me.btnHomeMotors.UseVisualStyleBackColor = False
        '
        'tlpPinPosition2
        '
        Me.tlpPinPosition2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tlpPinPosition2.AutoSize = True
        Me.tlpPinPosition2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpPinPosition2.ColumnCount = 1
        Me.tlpPinPosition2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPinPosition2.Controls.Add(lblPosTable2, 0, 1)
        Me.tlpPinPosition2.Controls.Add(lblPinTable2, 0, 0)
        Me.tlpPinPosition2.Font = New System.Drawing.Font("Source Sans Pro", 24.75!)
        Me.tlpPinPosition2.Location = New System.Drawing.Point(787, 529)
        Me.tlpPinPosition2.Name = "tlpPinPosition2"
        Me.tlpPinPosition2.RowCount = 2
        Me.tlpPinPosition2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPinPosition2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPinPosition2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpPinPosition2.Size = New System.Drawing.Size(176, 107)
        Me.tlpPinPosition2.TabIndex = 5
        Me.tlpPinPosition2.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Source Sans Pro", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(788, 0)
        Me.lblMessage.MinimumSize = New System.Drawing.Size(0, 180)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(174, 180)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Message"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DelayTimer
        '
        Me.DelayTimer.Interval = 1000
        '
        'ucWizardhGateCalibration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "ucWizardhGateCalibration"
        Me.Size = New System.Drawing.Size(1750, 800)
        Me.tlpPinPosition1.ResumeLayout(False)
        Me.tlpPinPosition1.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.tlpPinPosition3.ResumeLayout(False)
        Me.tlpPinPosition3.PerformLayout()
        Me.tlpPinPosition2.ResumeLayout(False)
        Me.tlpPinPosition2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents tlpPinPosition1 As RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel
    Private WithEvents lblPosition As System.Windows.Forms.Label
    Private WithEvents lblPin As System.Windows.Forms.Label
    Private WithEvents tlpMain As RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel
    Private WithEvents lblMessage As System.Windows.Forms.Label
    Private WithEvents btnHomeMotors As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents DelayTimer As System.Windows.Forms.Timer
    Private WithEvents tlpPinPosition3 As RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel
    Private WithEvents tlpPinPosition2 As RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel

End Class
