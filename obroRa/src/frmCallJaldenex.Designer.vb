<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCallJaldenex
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
        Me.lblReason = New System.Windows.Forms.Label()
        Me.lblRegion3 = New System.Windows.Forms.Label()
        Me.lblCallJaldenex = New System.Windows.Forms.Label()
        Me.lblRegion1 = New System.Windows.Forms.Label()
        Me.lblRegion2 = New System.Windows.Forms.Label()
        Me.lblPhone1 = New System.Windows.Forms.Label()
        Me.lblPhone2 = New System.Windows.Forms.Label()
        Me.lblPhone3 = New System.Windows.Forms.Label()
        Dim flpButtons As System.Windows.Forms.FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Dim tlpMain As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Dim tlpSupportNumbers As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        flpButtons.SuspendLayout()
        tlpMain.SuspendLayout()
        tlpSupportNumbers.SuspendLayout()
        Me.SuspendLayout()
        '
        'flpButtons
        '
        flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        flpButtons.AutoSize = True
        flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        flpButtons.Controls.Add(Me.btnExit)
        flpButtons.Controls.Add(Me.btnExitToWin)
        flpButtons.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        flpButtons.Location = New System.Drawing.Point(933, -4)
        flpButtons.Name = "flpButtons"
        flpButtons.Size = New System.Drawing.Size(290, 180)
        flpButtons.TabIndex = 73
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackColor = System.Drawing.Color.White
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnExit.Location = New System.Drawing.Point(20, 20)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.btnExit.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(250, 60)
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
        Me.btnExitToWin.Size = New System.Drawing.Size(250, 60)
        Me.btnExitToWin.TabIndex = 81
        Me.btnExitToWin.Text = "Exit to windows "
        Me.btnExitToWin.UseVisualStyleBackColor = False
        '
        'tlpMain
        '
        tlpMain.ColumnCount = 1
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.Controls.Add(Me.lblReason, 0, 1)
        tlpMain.Controls.Add(Me.lblCallJaldenex, 0, 3)
        tlpMain.Controls.Add(tlpSupportNumbers, 0, 5)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 7
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpMain.Size = New System.Drawing.Size(1220, 560)
        tlpMain.TabIndex = 74
        '
        'lblReason
        '
        Me.lblReason.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblReason.AutoSize = True
        Me.lblReason.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReason.ForeColor = System.Drawing.Color.Red
        Me.lblReason.Location = New System.Drawing.Point(552, 122)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(116, 40)
        Me.lblReason.TabIndex = 0
        Me.lblReason.Text = "Reason"
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRegion3
        '
        Me.lblRegion3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblRegion3.AutoSize = True
        Me.lblRegion3.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegion3.ForeColor = System.Drawing.Color.White
        Me.lblRegion3.Location = New System.Drawing.Point(13, 160)
        Me.lblRegion3.Name = "lblRegion3"
        Me.lblRegion3.Size = New System.Drawing.Size(210, 40)
        Me.lblRegion3.TabIndex = 1
        Me.lblRegion3.Text = "North America"
        Me.lblRegion3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCallJaldenex
        '
        Me.lblCallJaldenex.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCallJaldenex.AutoSize = True
        Me.lblCallJaldenex.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCallJaldenex.ForeColor = System.Drawing.Color.White
        Me.lblCallJaldenex.Location = New System.Drawing.Point(405, 182)
        Me.lblCallJaldenex.Name = "lblCallJaldenex"
        Me.lblCallJaldenex.Size = New System.Drawing.Size(409, 40)
        Me.lblCallJaldenex.TabIndex = 2
        Me.lblCallJaldenex.Text = "Call Jaldenex for support at"
        Me.lblCallJaldenex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRegion1
        '
        Me.lblRegion1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblRegion1.AutoSize = True
        Me.lblRegion1.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegion1.ForeColor = System.Drawing.Color.White
        Me.lblRegion1.Location = New System.Drawing.Point(152, 20)
        Me.lblRegion1.Name = "lblRegion1"
        Me.lblRegion1.Size = New System.Drawing.Size(71, 40)
        Me.lblRegion1.TabIndex = 3
        Me.lblRegion1.Text = "Asia"
        Me.lblRegion1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRegion2
        '
        Me.lblRegion2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblRegion2.AutoSize = True
        Me.lblRegion2.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegion2.ForeColor = System.Drawing.Color.White
        Me.lblRegion2.Location = New System.Drawing.Point(3, 100)
        Me.lblRegion2.Name = "lblRegion2"
        Me.lblRegion2.Size = New System.Drawing.Size(220, 40)
        Me.lblRegion2.TabIndex = 4
        Me.lblRegion2.Text = "Europe && Africa"
        Me.lblRegion2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhone1
        '
        Me.lblPhone1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPhone1.AutoSize = True
        Me.lblPhone1.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone1.ForeColor = System.Drawing.Color.White
        Me.lblPhone1.Location = New System.Drawing.Point(249, 0)
        Me.lblPhone1.Name = "lblPhone1"
        Me.lblPhone1.Size = New System.Drawing.Size(559, 80)
        Me.lblPhone1.TabIndex = 5
        Me.lblPhone1.Text = "+86 512 55501000-100 (8:30am - 5:00pm)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "+86 13800000001 after hours"
        Me.lblPhone1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPhone2
        '
        Me.lblPhone2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPhone2.AutoSize = True
        Me.lblPhone2.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone2.ForeColor = System.Drawing.Color.White
        Me.lblPhone2.Location = New System.Drawing.Point(249, 80)
        Me.lblPhone2.Name = "lblPhone2"
        Me.lblPhone2.Size = New System.Drawing.Size(929, 80)
        Me.lblPhone2.TabIndex = 6
        Me.lblPhone2.Text = "+49 6251 55500 (Mon. to Fri.: 8:00am - 12:00am and 1:00pm - 5:00pm CET)"
        Me.lblPhone2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPhone3
        '
        Me.lblPhone3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPhone3.AutoSize = True
        Me.lblPhone3.Font = New System.Drawing.Font("Source Sans Pro", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone3.ForeColor = System.Drawing.Color.White
        Me.lblPhone3.Location = New System.Drawing.Point(249, 160)
        Me.lblPhone3.Name = "lblPhone3"
        Me.lblPhone3.Size = New System.Drawing.Size(614, 40)
        Me.lblPhone3.TabIndex = 7
        Me.lblPhone3.Text = "1-800-555-0100 – Press 4 from the Main Menu"
        Me.lblPhone3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpSupportNumbers
        '
        tlpSupportNumbers.Anchor = System.Windows.Forms.AnchorStyles.None
        tlpSupportNumbers.AutoSize = True
        tlpSupportNumbers.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpSupportNumbers.ColumnCount = 3
        tlpSupportNumbers.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        tlpSupportNumbers.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tlpSupportNumbers.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpSupportNumbers.Controls.Add(Me.lblRegion1, 0, 0)
        tlpSupportNumbers.Controls.Add(Me.lblRegion3, 0, 2)
        tlpSupportNumbers.Controls.Add(Me.lblPhone3, 2, 2)
        tlpSupportNumbers.Controls.Add(Me.lblPhone2, 2, 1)
        tlpSupportNumbers.Controls.Add(Me.lblPhone1, 2, 0)
        tlpSupportNumbers.Controls.Add(Me.lblRegion2, 0, 1)
        tlpSupportNumbers.Location = New System.Drawing.Point(3, 235)
        tlpSupportNumbers.Name = "tlpSupportNumbers"
        tlpSupportNumbers.RowCount = 3
        tlpSupportNumbers.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSupportNumbers.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSupportNumbers.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tlpSupportNumbers.Size = New System.Drawing.Size(1214, 200)
        tlpSupportNumbers.TabIndex = 8
        '
        'frmCallJaldenex
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1220, 560)
        Me.Controls.Add(flpButtons)
        Me.Controls.Add(tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCallJaldenex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmCallJaldenex"
        flpButtons.ResumeLayout(False)
        flpButtons.PerformLayout()
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        tlpSupportNumbers.ResumeLayout(False)
        tlpSupportNumbers.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnExit As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnExitToWin As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblReason As Label
    Private WithEvents lblRegion3 As Label
    Private WithEvents lblCallJaldenex As Label
    Private WithEvents lblRegion1 As Label
    Private WithEvents lblRegion2 As Label
    Private WithEvents lblPhone1 As Label
    Private WithEvents lblPhone2 As Label
    Private WithEvents lblPhone3 As Label
End Class
