<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ErrorViewerErrorLog
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CloseButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ClearLogButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.SummaryReportButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.DetailedReportButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ErrorViewer = New ErrorViewerErrors()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CloseButton.Location = New System.Drawing.Point(1486, 0)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.CloseButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(250, 60)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'ClearLogButton
        '
        Me.ClearLogButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearLogButton.BackColor = System.Drawing.Color.White
        Me.ClearLogButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ClearLogButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ClearLogButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ClearLogButton.Location = New System.Drawing.Point(1226, 0)
        Me.ClearLogButton.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ClearLogButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ClearLogButton.Name = "ClearLogButton"
        Me.ClearLogButton.Size = New System.Drawing.Size(250, 60)
        Me.ClearLogButton.TabIndex = 4
        Me.ClearLogButton.Text = "Clear Log"
        Me.ClearLogButton.UseVisualStyleBackColor = False
        '
        'SummaryReportButton
        '
        Me.SummaryReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SummaryReportButton.BackColor = System.Drawing.Color.White
        Me.SummaryReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SummaryReportButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.SummaryReportButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.SummaryReportButton.Location = New System.Drawing.Point(966, 0)
        Me.SummaryReportButton.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.SummaryReportButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.SummaryReportButton.Name = "SummaryReportButton"
        Me.SummaryReportButton.Size = New System.Drawing.Size(250, 60)
        Me.SummaryReportButton.TabIndex = 5
        Me.SummaryReportButton.Text = "Summary Report"
        Me.SummaryReportButton.UseVisualStyleBackColor = False
        '
        'DetailedReportButton
        '
        Me.DetailedReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailedReportButton.BackColor = System.Drawing.Color.White
        Me.DetailedReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DetailedReportButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.DetailedReportButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DetailedReportButton.Location = New System.Drawing.Point(706, 0)
        Me.DetailedReportButton.Margin = New System.Windows.Forms.Padding(0)
        Me.DetailedReportButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.DetailedReportButton.Name = "DetailedReportButton"
        Me.DetailedReportButton.Size = New System.Drawing.Size(250, 60)
        Me.DetailedReportButton.TabIndex = 6
        Me.DetailedReportButton.Text = "Detailed Report"
        Me.DetailedReportButton.UseVisualStyleBackColor = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.CloseButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ClearLogButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.SummaryReportButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.DetailedReportButton)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 722)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1736, 60)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'ErrorViewer
        '
        Me.ErrorViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorViewer.Location = New System.Drawing.Point(4, 4)
        Me.ErrorViewer.Margin = New System.Windows.Forms.Padding(4)
        Me.ErrorViewer.Name = "ErrorViewer"
        Me.ErrorViewer.Size = New System.Drawing.Size(1738, 704)
        Me.ErrorViewer.TabIndex = 5
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ErrorViewer, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1746, 792)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'ErrorViewerErrorLog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ErrorViewerErrorLog"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(1754, 800)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CloseButton As UI.ActionButton
    Friend WithEvents ClearLogButton As UI.ActionButton
    Friend WithEvents SummaryReportButton As UI.ActionButton
    Friend WithEvents DetailedReportButton As UI.ActionButton
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents ErrorViewer As ErrorViewerErrors
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
