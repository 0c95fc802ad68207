<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NavigationBar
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
        Me.tlpContent = New System.Windows.Forms.TableLayoutPanel()
        Me.btSelection = New System.Windows.Forms.Button()
        Me.btNextZone = New System.Windows.Forms.Button()
        Me.btPreviousZone = New System.Windows.Forms.Button()
        Me.tlpContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpContent
        '
        Me.tlpContent.ColumnCount = 5
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpContent.Controls.Add(Me.btSelection, 2, 0)
        Me.tlpContent.Controls.Add(Me.btNextZone, 4, 0)
        Me.tlpContent.Controls.Add(Me.btPreviousZone, 0, 0)
        Me.tlpContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpContent.Location = New System.Drawing.Point(0, 0)
        Me.tlpContent.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpContent.Name = "tlpContent"
        Me.tlpContent.RowCount = 1
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpContent.Size = New System.Drawing.Size(300, 60)
        Me.tlpContent.TabIndex = 1
        '
        'btSelection
        '
        Me.btSelection.BackColor = System.Drawing.Color.White
        Me.btSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btSelection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSelection.Font = New System.Drawing.Font("Source Sans Pro", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btSelection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btSelection.Location = New System.Drawing.Point(70, 0)
        Me.btSelection.Margin = New System.Windows.Forms.Padding(0)
        Me.btSelection.Name = "btSelection"
        Me.btSelection.Size = New System.Drawing.Size(160, 60)
        Me.btSelection.TabIndex = 29
        Me.btSelection.Text = "Sample"
        Me.btSelection.UseVisualStyleBackColor = False
        '
        'btNextZone
        '
        Me.btNextZone.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btNextZone.FlatAppearance.BorderSize = 0
        Me.btNextZone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btNextZone.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btNextZone.ForeColor = System.Drawing.Color.White
        Me.btNextZone.Location = New System.Drawing.Point(240, 0)
        Me.btNextZone.Margin = New System.Windows.Forms.Padding(0)
        Me.btNextZone.Name = "btNextZone"
        Me.btNextZone.Size = New System.Drawing.Size(60, 60)
        Me.btNextZone.TabIndex = 17
        Me.btNextZone.UseVisualStyleBackColor = False
        '
        'btPreviousZone
        '
        Me.btPreviousZone.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btPreviousZone.FlatAppearance.BorderSize = 0
        Me.btPreviousZone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btPreviousZone.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPreviousZone.ForeColor = System.Drawing.Color.White
        Me.btPreviousZone.Location = New System.Drawing.Point(0, 0)
        Me.btPreviousZone.Margin = New System.Windows.Forms.Padding(0)
        Me.btPreviousZone.Name = "btPreviousZone"
        Me.btPreviousZone.Size = New System.Drawing.Size(60, 60)
        Me.btPreviousZone.TabIndex = 16
        Me.btPreviousZone.UseVisualStyleBackColor = False
        '
        'NavigationBar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpContent)
        Me.Name = "NavigationBar"
        Me.Size = New System.Drawing.Size(300, 60)
        Me.tlpContent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tlpContent As TableLayoutPanel
    Private WithEvents btSelection As Button
    Private WithEvents btNextZone As Button
    Private WithEvents btPreviousZone As Button
End Class
