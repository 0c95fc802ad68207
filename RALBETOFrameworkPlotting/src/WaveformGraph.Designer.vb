Partial Public Class WaveformGraph

	<DebuggerNonUserCode>
	Protected Overrides Sub Dispose(disposing As Boolean)
		Try
			If disposing Then
				If components IsNot Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	Private components As System.ComponentModel.IContainer

	<DebuggerStepThrough>
	Private Sub InitializeComponent()
		Me.Plot = New RALBETO.Framework.Plotting.Plot()
		Me.SuspendLayout()
		'
		'WaveformGraph
		'
		Me.Border = RALBETO.Framework.Plotting.Border.None
		Me.Caption = Nothing
		Me.CaptionBackColor = System.Drawing.Color.LightGray
		Me.CaptionFont = New System.Drawing.Font("Source Sans Pro", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CaptionForeColor = System.Drawing.Color.Black
		Me.CaptionVisible = False
		Me.PlotAreaBorder = RALBETO.Framework.Plotting.Border.None
		Me.PlotAreaColor = System.Drawing.Color.Black
		Me.TabIndex = 0
		'
		'Plot
		'
		Me.Plot.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Plot.Location = New System.Drawing.Point(0, 0)
		Me.Plot.MultiYAxisLabelHeightScale = 0.9!
		Me.Plot.MultiYAxisLabelWidth = 20
		Me.Plot.Name = "Plot"
		Me.Plot.Size = New System.Drawing.Size(400, 300)
		Me.Plot.TabIndex = 0
		Me.Controls.Add(Me.Plot)
		Me.Name = "WaveformGraph"
		Me.Size = New System.Drawing.Size(400, 300)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents Plot As Plot

End Class
