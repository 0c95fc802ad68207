Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BaseWorkspaceForm
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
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

#Region "Windows Form Designer generated code"

	''' <summary>
	''' Required method for Designer support - do not modify
	''' the contents of this method with the code editor.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaseWorkspaceForm))
		Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
		Me.MainPanel = New System.Windows.Forms.Panel()
		Me.pnlFooter = New System.Windows.Forms.Panel()
		Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
		Me.btHome = New System.Windows.Forms.PictureBox()
		Me.flpMenuBar = New System.Windows.Forms.FlowLayoutPanel()
		Me.pnlHeaderExtras = New System.Windows.Forms.Panel()
		Me.pnlTitle = New System.Windows.Forms.Panel()
		Me.flpSubmenu = New System.Windows.Forms.FlowLayoutPanel()
		Me.tlpMain.SuspendLayout()
		Me.tlpHeader.SuspendLayout()
		CType(Me.btHome, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tlpMain
		'
		Me.tlpMain.AutoSize = True
		Me.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tlpMain.ColumnCount = 1
		Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpMain.Controls.Add(Me.MainPanel, 0, 2)
		Me.tlpMain.Controls.Add(Me.pnlFooter, 0, 3)
		Me.tlpMain.Controls.Add(Me.tlpHeader, 0, 0)
		Me.tlpMain.Controls.Add(Me.flpSubmenu, 0, 1)
		Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tlpMain.Location = New System.Drawing.Point(0, 0)
		Me.tlpMain.Margin = New System.Windows.Forms.Padding(0)
		Me.tlpMain.Name = "tlpMain"
		Me.tlpMain.RowCount = 4
		Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpMain.Size = New System.Drawing.Size(1932, 1092)
		Me.tlpMain.TabIndex = 12
		'
		'MainPanel
		'
		Me.MainPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MainPanel.ForeColor = System.Drawing.Color.Black
		Me.MainPanel.Location = New System.Drawing.Point(0, 120)
		Me.MainPanel.Margin = New System.Windows.Forms.Padding(0)
		Me.MainPanel.Name = "MainPanel"
		Me.MainPanel.Size = New System.Drawing.Size(1932, 952)
		Me.MainPanel.TabIndex = 11
		'
		'pnlFooter
		'
		Me.pnlFooter.AutoSize = True
		Me.pnlFooter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.pnlFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlFooter.ForeColor = System.Drawing.Color.Black
		Me.pnlFooter.Location = New System.Drawing.Point(0, 1072)
		Me.pnlFooter.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlFooter.MinimumSize = New System.Drawing.Size(20, 20)
		Me.pnlFooter.Name = "pnlFooter"
		Me.pnlFooter.Size = New System.Drawing.Size(1932, 20)
		Me.pnlFooter.TabIndex = 12
		'
		'tlpHeader
		'
		Me.tlpHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
		Me.tlpHeader.ColumnCount = 3
		Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpHeader.Controls.Add(Me.btHome, 0, 0)
		Me.tlpHeader.Controls.Add(Me.flpMenuBar, 1, 1)
		Me.tlpHeader.Controls.Add(Me.pnlHeaderExtras, 2, 0)
		Me.tlpHeader.Controls.Add(Me.pnlTitle, 1, 0)
		Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tlpHeader.ForeColor = System.Drawing.Color.White
		Me.tlpHeader.Location = New System.Drawing.Point(0, 0)
		Me.tlpHeader.Margin = New System.Windows.Forms.Padding(0)
		Me.tlpHeader.Name = "tlpHeader"
		Me.tlpHeader.RowCount = 2
		Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.tlpHeader.Size = New System.Drawing.Size(1932, 100)
		Me.tlpHeader.TabIndex = 13
		'
		'btHome
		'
		Me.btHome.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
		Me.btHome.Dock = System.Windows.Forms.DockStyle.Fill
		Me.btHome.Image = CType(resources.GetObject("btHome.Image"), System.Drawing.Image)
		Me.btHome.Location = New System.Drawing.Point(0, 0)
		Me.btHome.Margin = New System.Windows.Forms.Padding(0)
		Me.btHome.Name = "btHome"
		Me.tlpHeader.SetRowSpan(Me.btHome, 2)
		Me.btHome.Size = New System.Drawing.Size(105, 100)
		Me.btHome.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
		Me.btHome.TabIndex = 0
		Me.btHome.TabStop = False
		'
		'flpMenuBar
		'
		Me.flpMenuBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
		Me.flpMenuBar.Dock = System.Windows.Forms.DockStyle.Left
		Me.flpMenuBar.ForeColor = System.Drawing.Color.White
		Me.flpMenuBar.Location = New System.Drawing.Point(105, 50)
		Me.flpMenuBar.Margin = New System.Windows.Forms.Padding(0)
		Me.flpMenuBar.MinimumSize = New System.Drawing.Size(0, 50)
		Me.flpMenuBar.Name = "flpMenuBar"
		Me.flpMenuBar.Padding = New System.Windows.Forms.Padding(10, 2, 10, 0)
		Me.flpMenuBar.Size = New System.Drawing.Size(1807, 50)
		Me.flpMenuBar.TabIndex = 55
		'
		'pnlHeaderExtras
		'
		Me.pnlHeaderExtras.AutoSize = True
		Me.pnlHeaderExtras.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.pnlHeaderExtras.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(96, Byte), Integer))
		Me.pnlHeaderExtras.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlHeaderExtras.ForeColor = System.Drawing.Color.White
		Me.pnlHeaderExtras.Location = New System.Drawing.Point(1912, 0)
		Me.pnlHeaderExtras.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlHeaderExtras.MinimumSize = New System.Drawing.Size(20, 20)
		Me.pnlHeaderExtras.Name = "pnlHeaderExtras"
		Me.tlpHeader.SetRowSpan(Me.pnlHeaderExtras, 2)
		Me.pnlHeaderExtras.Size = New System.Drawing.Size(20, 100)
		Me.pnlHeaderExtras.TabIndex = 56
		'
		'pnlTitle
		'
		Me.pnlTitle.AutoSize = True
		Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlTitle.Location = New System.Drawing.Point(105, 0)
		Me.pnlTitle.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlTitle.MinimumSize = New System.Drawing.Size(20, 20)
		Me.pnlTitle.Name = "pnlTitle"
		Me.pnlTitle.Padding = New System.Windows.Forms.Padding(0, 10, 0, 10)
		Me.pnlTitle.Size = New System.Drawing.Size(1807, 50)
		Me.pnlTitle.TabIndex = 57
		'
		'flpSubmenu
		'
		Me.flpSubmenu.AutoSize = True
		Me.flpSubmenu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.flpSubmenu.BackColor = System.Drawing.Color.White
		Me.flpSubmenu.Dock = System.Windows.Forms.DockStyle.Top
		Me.flpSubmenu.Location = New System.Drawing.Point(0, 100)
		Me.flpSubmenu.Margin = New System.Windows.Forms.Padding(0)
		Me.flpSubmenu.Name = "flpSubmenu"
		Me.flpSubmenu.Padding = New System.Windows.Forms.Padding(10)
		Me.flpSubmenu.Size = New System.Drawing.Size(1932, 20)
		Me.flpSubmenu.TabIndex = 14
		'
		'BaseWorkspaceForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1932, 1092)
		Me.ControlBox = False
		Me.Controls.Add(Me.tlpMain)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "BaseWorkspaceForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.tlpMain.ResumeLayout(False)
		Me.tlpMain.PerformLayout()
		Me.tlpHeader.ResumeLayout(False)
		Me.tlpHeader.PerformLayout()
		CType(Me.btHome, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Private WithEvents flpMenuBar As FlowLayoutPanel
	Private WithEvents tlpMain As TableLayoutPanel
	Private WithEvents tlpHeader As TableLayoutPanel
	Private WithEvents pnlTitle As Panel
	Private WithEvents pnlHeaderExtras As Panel
	Private WithEvents pnlFooter As Panel
	Private WithEvents btHome As PictureBox
	Protected WithEvents MainPanel As Panel

	Private WithEvents flpSubmenu As FlowLayoutPanel
#End Region
End Class
End Namespace
