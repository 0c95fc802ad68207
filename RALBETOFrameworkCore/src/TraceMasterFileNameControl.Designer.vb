<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TraceMasterFileNameControl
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
        Me.TraceMasterFileNameLabel = New System.Windows.Forms.Label()
        Me.lblTraceMasterFileName = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CancelButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.DoneButton = New RALBETO.Framework.Core.UI.ActionButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TraceMasterFileNameLabel
        '
        Me.TraceMasterFileNameLabel.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.TraceMasterFileNameLabel, 2)
        Me.TraceMasterFileNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TraceMasterFileNameLabel.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TraceMasterFileNameLabel.Location = New System.Drawing.Point(604, 71)
        Me.TraceMasterFileNameLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.TraceMasterFileNameLabel.Name = "TraceMasterFileNameLabel"
        Me.TraceMasterFileNameLabel.Size = New System.Drawing.Size(662, 79)
        Me.TraceMasterFileNameLabel.TabIndex = 95
        Me.TraceMasterFileNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTraceMasterFileName
        '
        Me.lblTraceMasterFileName.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblTraceMasterFileName.Font = New System.Drawing.Font("Source Sans Pro", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblTraceMasterFileName.Location = New System.Drawing.Point(270, 71)
        Me.lblTraceMasterFileName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTraceMasterFileName.Name = "lblTraceMasterFileName"
        Me.lblTraceMasterFileName.Size = New System.Drawing.Size(322, 78)
        Me.lblTraceMasterFileName.TabIndex = 94
        Me.lblTraceMasterFileName.Text = "Trace master file name:_"
        Me.lblTraceMasterFileName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.3913!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.73913!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.73913!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.73913!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.39131!))
        Me.TableLayoutPanel1.Controls.Add(Me.CancelButton, 3, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.DoneButton, 4, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTraceMasterFileName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TraceMasterFileNameLabel, 2, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 14
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.081602!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.873116!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.518189!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.335592!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 3.412616!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.755946!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.335592!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.335592!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.335592!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.335592!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.335592!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.326427!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.8813!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1537, 972)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'CancelButton
        '
        Me.CancelButton.AutoSize = False
        Me.CancelButton.BackColor = System.Drawing.Color.White
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CancelButton.Location = New System.Drawing.Point(938, 847)
        Me.CancelButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(250, 69)
        Me.CancelButton.TabIndex = 92
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'DoneButton
        '
        Me.DoneButton.AutoSize = False
        Me.DoneButton.BackColor = System.Drawing.Color.White
        Me.DoneButton.Enabled = False
        Me.DoneButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DoneButton.Font = New System.Drawing.Font("Source Sans Pro", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DoneButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DoneButton.Location = New System.Drawing.Point(1272, 847)
        Me.DoneButton.MinimumSize = New System.Drawing.Size(120, 60)
        Me.DoneButton.Name = "DoneButton"
        Me.DoneButton.Size = New System.Drawing.Size(251, 69)
        Me.DoneButton.TabIndex = 93
        Me.DoneButton.Text = "Done"
        Me.DoneButton.UseVisualStyleBackColor = False
        '
        'TraceMasterFileNameControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "TraceMasterFileNameControl"
        Me.Size = New System.Drawing.Size(1537, 972)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents CancelButton As UI.ActionButton
    Friend WithEvents DoneButton As UI.ActionButton
    Friend WithEvents lblTraceMasterFileName As Windows.Forms.Label
    Friend WithEvents TraceMasterFileNameLabel As Windows.Forms.Label
End Class
