<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<Global.System.ComponentModel.DesignTimeVisible(False)>
Partial Class Plot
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
        Me.ChartMain = New System.Windows.Forms.DataVisualization.Charting.Chart()
        CType(Me.ChartMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChartMain
        '
        Me.ChartMain.BorderlineColor = System.Drawing.Color.LightGray
        Me.ChartMain.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.ChartMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartMain.Location = New System.Drawing.Point(0, 0)
        Me.ChartMain.Margin = New System.Windows.Forms.Padding(0)
        Me.ChartMain.Name = "ChartMain"
        Me.ChartMain.Size = New System.Drawing.Size(500, 400)
        Me.ChartMain.TabIndex = 1
        Me.ChartMain.Text = "Chart1"
        '
        'Plot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ChartMain)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "Plot"
        Me.Size = New System.Drawing.Size(500, 400)
        CType(Me.ChartMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChartMain As System.Windows.Forms.DataVisualization.Charting.Chart

End Class
