<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucZonePinType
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
        Me.lblZoneNumber = New System.Windows.Forms.Label()
        Me.lblZoneType = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblZoneNumber
        '
        Me.lblZoneNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblZoneNumber.Font = New System.Drawing.Font("Source Sans Pro", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoneNumber.Location = New System.Drawing.Point(82, 23)
        Me.lblZoneNumber.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblZoneNumber.Name = "lblZoneNumber"
        Me.lblZoneNumber.Size = New System.Drawing.Size(143, 110)
        Me.lblZoneNumber.TabIndex = 54
        Me.lblZoneNumber.Text = "(24)"
        Me.lblZoneNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZoneType
        '
        Me.lblZoneType.AutoSize = True
        Me.lblZoneType.BackColor = System.Drawing.Color.White
        Me.lblZoneType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZoneType.Font = New System.Drawing.Font("Source Sans Pro", 19.875!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoneType.Location = New System.Drawing.Point(223, 46)
        Me.lblZoneType.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblZoneType.Name = "lblZoneType"
        Me.lblZoneType.Size = New System.Drawing.Size(291, 68)
        Me.lblZoneType.TabIndex = 56
        Me.lblZoneType.Text = "Straight Pin"
        '
        'ucZonePinType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblZoneType)
        Me.Controls.Add(Me.lblZoneNumber)
        Me.Margin = New System.Windows.Forms.Padding(10, 10, 20, 10)
        Me.Name = "ucZonePinType"
        Me.Size = New System.Drawing.Size(640, 163)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblZoneNumber As System.Windows.Forms.Label
    Friend WithEvents lblZoneType As System.Windows.Forms.Label

End Class
