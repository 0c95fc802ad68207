<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CardDisplay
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CardRowsViewPort = New System.Windows.Forms.Panel()
        Me.CardRowsContentPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.MainHeader = New obroRa.CardRow()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.CardRowsViewPort.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CardRowsViewPort, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.MainHeader, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1353, 650)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'CardRowsViewPort
        '
        Me.CardRowsViewPort.Controls.Add(Me.CardRowsContentPanel)
        Me.CardRowsViewPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CardRowsViewPort.Location = New System.Drawing.Point(0, 80)
        Me.CardRowsViewPort.Margin = New System.Windows.Forms.Padding(0)
        Me.CardRowsViewPort.Name = "CardRowsViewPort"
        Me.CardRowsViewPort.Size = New System.Drawing.Size(1353, 570)
        Me.CardRowsViewPort.TabIndex = 13
        '
        'CardRowsContentPanel
        '
        Me.CardRowsContentPanel.AutoSize = True
        Me.CardRowsContentPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CardRowsContentPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.CardRowsContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.CardRowsContentPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.CardRowsContentPanel.Name = "CardRowsContentPanel"
        Me.CardRowsContentPanel.Size = New System.Drawing.Size(0, 0)
        Me.CardRowsContentPanel.TabIndex = 11
        '
        'MainHeader
        '
        Me.MainHeader.DisplayDivider = True
        Me.MainHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainHeader.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainHeader.IsBold = True
        Me.MainHeader.IsHeader = True
        Me.MainHeader.Location = New System.Drawing.Point(0, 0)
        Me.MainHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.MainHeader.Name = "MainHeader"
        Me.MainHeader.ShowCardName = True
        Me.MainHeader.Size = New System.Drawing.Size(1353, 80)
        Me.MainHeader.TabIndex = 0
        '
        'CardDisplay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Source Sans Pro", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CardDisplay"
        Me.Size = New System.Drawing.Size(1353, 650)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.CardRowsViewPort.ResumeLayout(False)
        Me.CardRowsViewPort.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MainHeader As obroRa.CardRow
    Private WithEvents CardRowsViewPort As System.Windows.Forms.Panel
    Private WithEvents CardRowsContentPanel As System.Windows.Forms.FlowLayoutPanel
End Class
