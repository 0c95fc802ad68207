Imports RALBETO.Framework.Core.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorViewerActiveErrors
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CloseButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ClearErrorsButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.ReportButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ErrorViewer = New RALBETO.Framework.Core.ErrorViewerErrors()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.CloseButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ClearErrorsButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.ReportButton)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 722)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1736, 60)
        Me.FlowLayoutPanel1.TabIndex = 3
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
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'ClearErrorsButton
        '
        Me.ClearErrorsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearErrorsButton.BackColor = System.Drawing.Color.White
        Me.ClearErrorsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ClearErrorsButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ClearErrorsButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ClearErrorsButton.Location = New System.Drawing.Point(1226, 0)
        Me.ClearErrorsButton.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ClearErrorsButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ClearErrorsButton.Name = "ClearErrorsButton"
        Me.ClearErrorsButton.Size = New System.Drawing.Size(250, 60)
        Me.ClearErrorsButton.TabIndex = 3
        Me.ClearErrorsButton.Text = "Clear Errors"
        Me.ClearErrorsButton.UseVisualStyleBackColor = False
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportButton.BackColor = System.Drawing.Color.White
        Me.ReportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReportButton.Font = New System.Drawing.Font("Source Sans Pro", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ReportButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ReportButton.Location = New System.Drawing.Point(966, 0)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ReportButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(250, 60)
        Me.ReportButton.TabIndex = 4
        Me.ReportButton.Text = "Report"
        Me.ReportButton.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ErrorViewer, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1746, 792)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'ErrorViewer
        '
        Me.ErrorViewer.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ErrorViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorViewer.Location = New System.Drawing.Point(4, 4)
        Me.ErrorViewer.Margin = New System.Windows.Forms.Padding(4)
        Me.ErrorViewer.Name = "ErrorViewer"
        Me.ErrorViewer.Size = New System.Drawing.Size(1738, 704)
        Me.ErrorViewer.TabIndex = 4
        '
        'ErrorViewerActiveErrors
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Source Sans Pro", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ErrorViewerActiveErrors"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(1754, 800)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CloseButton As ActionButton
    Friend WithEvents ClearErrorsButton As ActionButton
    Friend WithEvents ReportButton As ActionButton
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents ErrorViewer As ErrorViewerErrors
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
