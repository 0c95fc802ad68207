<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cwRmsPlotDisplay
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
        Me.cwPlot = New RALBETO.Framework.Plotting.WaveformGraph()
        Me.plotPinPosRms = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.xCycleAxis = New RALBETO.Framework.Plotting.XAxis()
        Me.yRmsAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.plotYellowLine = New RALBETO.Framework.Plotting.WaveformPlot()
        CType(Me.cwPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.plotPinPosRms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xCycleAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.yRmsAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.plotYellowLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cwPlot
        '
        Me.cwPlot.CaptionFont = New System.Drawing.Font("Source Sans Pro", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cwPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cwPlot.InspectorColor = System.Drawing.Color.White
        Me.cwPlot.Location = New System.Drawing.Point(0, 0)
        Me.cwPlot.Name = "cwPlot"
        Me.cwPlot.Plots.Add(Me.plotPinPosRms)
        Me.cwPlot.Plots.Add(Me.plotYellowLine)
        Me.cwPlot.Size = New System.Drawing.Size(736, 390)
        Me.cwPlot.TabIndex = 0
        Me.cwPlot.XAxes.Add(Me.xCycleAxis)
        Me.cwPlot.YAxes.Add(Me.yRmsAxis)
        '
        'plotPinPosRms
        '
        Me.plotPinPosRms.FillToBaseColor = System.Drawing.Color.Empty
        Me.plotPinPosRms.LineColor = System.Drawing.Color.DimGray
        Me.plotPinPosRms.LineStyle = RALBETO.Framework.Plotting.LineStyle.DottedWidthAdjusted
        Me.plotPinPosRms.LineWidth = 4.0!
        Me.plotPinPosRms.XAxis = Me.xCycleAxis
        Me.plotPinPosRms.YAxis = Me.yRmsAxis
        '
        'xCycleAxis
        '
        Me.xCycleAxis.CaptionFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xCycleAxis.MajorDivisions.GridVisible = True
        Me.xCycleAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xCycleAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.xCycleAxis.StripChartCount = 100
        '
        'yRmsAxis
        '
        Me.yRmsAxis.Caption = "RMS"
        Me.yRmsAxis.CaptionBackColor = System.Drawing.Color.Gray
        Me.yRmsAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yRmsAxis.CaptionForeColor = System.Drawing.Color.Empty
        Me.yRmsAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Source Sans Pro", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yRmsAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.yRmsAxis.Visible = False
        '
        'plotYellowLine
        '
        Me.plotYellowLine.FillToBaseColor = System.Drawing.Color.Empty
        Me.plotYellowLine.LineColor = System.Drawing.Color.Black
        Me.plotYellowLine.LineWidth = 1.0!
        Me.plotYellowLine.XAxis = Me.xCycleAxis
        Me.plotYellowLine.YAxis = Me.yRmsAxis
        '
        'cwRmsPlotDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cwPlot)
        Me.Name = "cwRmsPlotDisplay"
        Me.Size = New System.Drawing.Size(736, 390)
        CType(Me.cwPlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.plotPinPosRms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xCycleAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.yRmsAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.plotYellowLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cwPlot As RALBETO.Framework.Plotting.WaveformGraph
    Friend WithEvents plotPinPosRms As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents xCycleAxis As RALBETO.Framework.Plotting.XAxis
    Friend WithEvents yRmsAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents plotYellowLine As RALBETO.Framework.Plotting.WaveformPlot
End Class
