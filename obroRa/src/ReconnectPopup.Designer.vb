<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReconnectPopup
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
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnExit = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btnExitToWindows = New RALBETO.Framework.Core.UI.ActionButton()
        Me.lblReconnecting = New System.Windows.Forms.Label()
        Me.lblPleaseCheckCables = New System.Windows.Forms.Label()
        Dim tlpMain = New System.Windows.Forms.TableLayoutPanel()
        tlpMain.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        tlpMain.AutoSize = True
        tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        tlpMain.ColumnCount = 3
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        tlpMain.Controls.Add(Me.flpButtons, 2, 0)
        tlpMain.Controls.Add(Me.lblReconnecting, 1, 0)
        tlpMain.Controls.Add(Me.lblPleaseCheckCables, 1, 1)
        tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        tlpMain.Location = New System.Drawing.Point(0, 0)
        tlpMain.Margin = New System.Windows.Forms.Padding(0)
        tlpMain.Name = "tlpMain"
        tlpMain.RowCount = 2
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpMain.Size = New System.Drawing.Size(854, 278)
        tlpMain.TabIndex = 0
        '
        'flpButtons
        '
        Me.flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpButtons.AutoSize = True
        Me.flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpButtons.Controls.Add(Me.btnExit)
        Me.flpButtons.Controls.Add(Me.btnExitToWindows)
        Me.flpButtons.Location = New System.Drawing.Point(574, 0)
        Me.flpButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Padding = New System.Windows.Forms.Padding(10)
        Me.flpButtons.Size = New System.Drawing.Size(280, 139)
        Me.flpButtons.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.White
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnExit.Location = New System.Drawing.Point(20, 20)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(10)
        Me.btnExit.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(240, 60)
        Me.btnExit.TabIndex = 0
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnExitToWindows
        '
        Me.btnExitToWindows.BackColor = System.Drawing.Color.White
        Me.btnExitToWindows.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExitToWindows.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnExitToWindows.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnExitToWindows.Location = New System.Drawing.Point(20, 100)
        Me.btnExitToWindows.Margin = New System.Windows.Forms.Padding(10)
        Me.btnExitToWindows.MinimumSize = New System.Drawing.Size(120, 60)
        Me.btnExitToWindows.Name = "btnExitToWindows"
        Me.btnExitToWindows.Size = New System.Drawing.Size(240, 60)
        Me.btnExitToWindows.TabIndex = 1
        Me.btnExitToWindows.Text = "Exit to Windows"
        Me.btnExitToWindows.UseVisualStyleBackColor = False
        '
        'lblReconnecting
        '
        Me.lblReconnecting.AutoSize = True
        Me.lblReconnecting.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblReconnecting.Font = New System.Drawing.Font("Source Sans Pro", 26.25!)
        Me.lblReconnecting.Location = New System.Drawing.Point(320, 31)
        Me.lblReconnecting.Margin = New System.Windows.Forms.Padding(20)
        Me.lblReconnecting.Name = "lblReconnecting"
        Me.lblReconnecting.Size = New System.Drawing.Size(214, 88)
        Me.lblReconnecting.TabIndex = 1
        Me.lblReconnecting.Text = "Reconnecting"
        Me.lblReconnecting.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblPleaseCheckCables
        '
        Me.lblPleaseCheckCables.AutoSize = True
        Me.lblPleaseCheckCables.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPleaseCheckCables.Font = New System.Drawing.Font("Source Sans Pro", 26.25!)
        Me.lblPleaseCheckCables.Location = New System.Drawing.Point(320, 159)
        Me.lblPleaseCheckCables.Margin = New System.Windows.Forms.Padding(20)
        Me.lblPleaseCheckCables.Name = "lblPleaseCheckCables"
        Me.lblPleaseCheckCables.Size = New System.Drawing.Size(214, 88)
        Me.lblPleaseCheckCables.TabIndex = 2
        Me.lblPleaseCheckCables.Text = "Please check cables"
        Me.lblPleaseCheckCables.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ReconnectPopup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(tlpMain)
        Me.Name = "ReconnectPopup"
        Me.Size = New System.Drawing.Size(854, 278)
        tlpMain.ResumeLayout(False)
        tlpMain.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.flpButtons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents lblReconnecting As System.Windows.Forms.Label
    Private WithEvents btnExit As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnExitToWindows As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblPleaseCheckCables As System.Windows.Forms.Label

End Class
