<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductInfo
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
        Me.FirmwareVersionLabel = New System.Windows.Forms.Label()
        Me.ProductVersionLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ControllerIPLabel = New System.Windows.Forms.Label()
        Me.ControllerTypeLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FirmwareVersionLabel
        '
        Me.FirmwareVersionLabel.AutoSize = True
        Me.FirmwareVersionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FirmwareVersionLabel.Font = New System.Drawing.Font("Source Sans Pro", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirmwareVersionLabel.Location = New System.Drawing.Point(0, 20)
        Me.FirmwareVersionLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FirmwareVersionLabel.Name = "FirmwareVersionLabel"
        Me.FirmwareVersionLabel.Size = New System.Drawing.Size(162, 20)
        Me.FirmwareVersionLabel.TabIndex = 56
        Me.FirmwareVersionLabel.Text = "Firmware Version 3.0.2"
        Me.FirmwareVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProductVersionLabel
        '
        Me.ProductVersionLabel.AutoSize = True
        Me.ProductVersionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ProductVersionLabel.Font = New System.Drawing.Font("Source Sans Pro", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductVersionLabel.Location = New System.Drawing.Point(0, 0)
        Me.ProductVersionLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ProductVersionLabel.Name = "ProductVersionLabel"
        Me.ProductVersionLabel.Size = New System.Drawing.Size(152, 20)
        Me.ProductVersionLabel.TabIndex = 55
        Me.ProductVersionLabel.Text = "Product Version 3.0.0"
        Me.ProductVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.ControllerIPLabel, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.ProductVersionLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FirmwareVersionLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ControllerTypeLabel, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(162, 80)
        Me.TableLayoutPanel1.TabIndex = 58
        '
        'ControllerIPLabel
        '
        Me.ControllerIPLabel.AutoSize = True
        Me.ControllerIPLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ControllerIPLabel.Font = New System.Drawing.Font("Source Sans Pro", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControllerIPLabel.ForeColor = System.Drawing.Color.SteelBlue
        Me.ControllerIPLabel.Location = New System.Drawing.Point(0, 60)
        Me.ControllerIPLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ControllerIPLabel.Name = "ControllerIPLabel"
        Me.ControllerIPLabel.Size = New System.Drawing.Size(22, 20)
        Me.ControllerIPLabel.TabIndex = 60
        Me.ControllerIPLabel.Text = "IP"
        Me.ControllerIPLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ControllerTypeLabel
        '
        Me.ControllerTypeLabel.AutoSize = True
        Me.ControllerTypeLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ControllerTypeLabel.Font = New System.Drawing.Font("Source Sans Pro", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControllerTypeLabel.Location = New System.Drawing.Point(0, 40)
        Me.ControllerTypeLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ControllerTypeLabel.Name = "ControllerTypeLabel"
        Me.ControllerTypeLabel.Size = New System.Drawing.Size(103, 20)
        Me.ControllerTypeLabel.TabIndex = 59
        Me.ControllerTypeLabel.Text = "Dynamic Feed"
        Me.ControllerTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucProductInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucProductInfo"
        Me.Size = New System.Drawing.Size(162, 80)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents FirmwareVersionLabel As System.Windows.Forms.Label
    Private WithEvents ProductVersionLabel As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents ControllerTypeLabel As System.Windows.Forms.Label
    Private WithEvents ControllerIPLabel As System.Windows.Forms.Label
End Class
