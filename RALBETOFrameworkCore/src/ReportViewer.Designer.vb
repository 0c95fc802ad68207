<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler Language.LanguageChanged, AddressOf _I18NUpdate
            End If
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CloseButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.BrowserViewportPanel = New System.Windows.Forms.Panel()
        Me.ReportPictureBox = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ExportButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.BrowserViewportPanel.SuspendLayout()
        CType(Me.ReportPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CloseButton, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BrowserViewportPanel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1746, 967)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CloseButton.AutoSize = False
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.CloseButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CloseButton.Location = New System.Drawing.Point(1486, 897)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.CloseButton.MinimumSize = New System.Drawing.Size(90, 60)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(250, 60)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'BrowserViewportPanel
        '
        Me.BrowserViewportPanel.BackColor = System.Drawing.Color.White
        Me.BrowserViewportPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.BrowserViewportPanel, 2)
        Me.BrowserViewportPanel.Controls.Add(Me.ReportPictureBox)
        Me.BrowserViewportPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrowserViewportPanel.Location = New System.Drawing.Point(4, 4)
        Me.BrowserViewportPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.BrowserViewportPanel.Name = "BrowserViewportPanel"
        Me.BrowserViewportPanel.Size = New System.Drawing.Size(1738, 879)
        Me.BrowserViewportPanel.TabIndex = 1
        '
        'ReportPictureBox
        '
        Me.ReportPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.ReportPictureBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ReportPictureBox.Name = "ReportPictureBox"
        Me.ReportPictureBox.Size = New System.Drawing.Size(100, 50)
        Me.ReportPictureBox.TabIndex = 0
        Me.ReportPictureBox.TabStop = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.ExportButton)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(10, 897)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(250, 60)
        Me.FlowLayoutPanel1.TabIndex = 7
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExportButton.BackColor = System.Drawing.Color.White
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ExportButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ExportButton.Location = New System.Drawing.Point(0, 0)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ExportButton.MinimumSize = New System.Drawing.Size(90, 60)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(250, 60)
        Me.ExportButton.TabIndex = 6
        Me.ExportButton.Text = "Export"
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'ReportViewer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ReportViewer"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(1754, 975)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.BrowserViewportPanel.ResumeLayout(False)
        CType(Me.ReportPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents CloseButton As UI.ActionButton
    Private WithEvents BrowserViewportPanel As Panel
    Private WithEvents ReportPictureBox As PictureBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents ExportButton As UI.ActionButton
End Class
