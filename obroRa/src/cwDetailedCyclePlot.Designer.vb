<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cwDetailedCyclePlot
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                'detach from all events
                RemoveHandler RALBETO.Framework.Core.Language.LanguageChanged, AddressOf _UpdateLanguage
                RemoveHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringChangedHandler

                If components IsNot Nothing Then components.Dispose()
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
        Me.FeAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.cwPlot = New RALBETO.Framework.Plotting.WaveformGraph()
        Me.VelocityPlot = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.TimeAxis = New RALBETO.Framework.Plotting.XAxis()
        Me.VelocityAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.PositionPlot = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PositionAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.FePlot = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.AtoD1Plot = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.SpAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.AtoD2Plot = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.SOI1 = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.SOI2 = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.SOI3 = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PressurePlot = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.AiAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.CurrentPlot = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.CurrentAxis = New RALBETO.Framework.Plotting.YAxis()
        Me.PmPos = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PmPosPlusTol = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PmPosMinusTol = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PmErrors = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PMPreCntrl = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PMPreCntrlPlus = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.PMPreCntrlMinus = New RALBETO.Framework.Plotting.WaveformPlot()
        Me.TrackAllMotor = New RALBETO.Framework.Plotting.XYCursor()
        CType(Me.FeAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cwPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VelocityPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VelocityAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PositionPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PositionAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FePlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AtoD1Plot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AtoD2Plot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SOI1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SOI2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SOI3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PressurePlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AiAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PmPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PmPosPlusTol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PmPosMinusTol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PmErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMPreCntrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMPreCntrlPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMPreCntrlMinus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackAllMotor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FeAxis
        '
        Me.FeAxis.Caption = "Following Error (mm)"
        Me.FeAxis.CaptionBackColor = System.Drawing.Color.Yellow
        Me.FeAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FeAxis.CaptionForeColor = System.Drawing.Color.Empty
        Me.FeAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FeAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Numeric, "G2")
        Me.FeAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.FeAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'cwPlot
        '
        Me.cwPlot.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cwPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cwPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cwPlot.InspectorColor = System.Drawing.Color.White
        Me.cwPlot.Location = New System.Drawing.Point(0, 0)
        Me.cwPlot.Name = "cwPlot"
        Me.cwPlot.Plots.Add(Me.PositionPlot)
        Me.cwPlot.Plots.Add(Me.VelocityPlot)
        Me.cwPlot.Plots.Add(Me.FePlot)
        Me.cwPlot.Plots.Add(Me.AtoD1Plot)
        Me.cwPlot.Plots.Add(Me.AtoD2Plot)
        Me.cwPlot.Plots.Add(Me.SOI1)
        Me.cwPlot.Plots.Add(Me.SOI2)
        Me.cwPlot.Plots.Add(Me.SOI3)
        Me.cwPlot.Plots.Add(Me.PressurePlot)
        Me.cwPlot.Plots.Add(Me.CurrentPlot)
        Me.cwPlot.Plots.Add(Me.PmPos)
        Me.cwPlot.Plots.Add(Me.PmPosPlusTol)
        Me.cwPlot.Plots.Add(Me.PmPosMinusTol)
        Me.cwPlot.Plots.Add(Me.PmErrors)
        Me.cwPlot.Plots.Add(Me.PMPreCntrl)
        Me.cwPlot.Plots.Add(Me.PMPreCntrlPlus)
        Me.cwPlot.Plots.Add(Me.PMPreCntrlMinus)
        Me.cwPlot.Size = New System.Drawing.Size(739, 397)
        Me.cwPlot.TabIndex = 1
        Me.cwPlot.Tag = ""
        Me.cwPlot.XAxes.Add(Me.TimeAxis)
        Me.cwPlot.YAxes.Add(Me.PositionAxis)
        Me.cwPlot.YAxes.Add(Me.VelocityAxis)
        Me.cwPlot.YAxes.Add(Me.FeAxis)
        Me.cwPlot.YAxes.Add(Me.SpAxis)
        Me.cwPlot.YAxes.Add(Me.AiAxis)
        Me.cwPlot.YAxes.Add(Me.CurrentAxis)
        '
        'VelocityPlot
        '
        Me.VelocityPlot.FillToBaseColor = System.Drawing.Color.Empty
        Me.VelocityPlot.LineColor = System.Drawing.Color.LightGray
        Me.VelocityPlot.XAxis = Me.TimeAxis
        Me.VelocityPlot.YAxis = Me.VelocityAxis
        '
        'TimeAxis
        '
        Me.TimeAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeAxis.MajorDivisions.GridColor = System.Drawing.Color.Olive
        Me.TimeAxis.MajorDivisions.GridLineStyle = RALBETO.Framework.Plotting.LineStyle.Solid
        Me.TimeAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Numeric, "G2")
        Me.TimeAxis.MajorDivisions.LabelVisible = True
        Me.TimeAxis.MajorDivisions.TickVisible = True
        Me.TimeAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.TimeAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        Me.TimeAxis.StripChartCount = 100
        '
        'VelocityAxis
        '
        Me.VelocityAxis.Caption = "Velocity (mm/sec)"
        Me.VelocityAxis.CaptionBackColor = System.Drawing.Color.Aqua
        Me.VelocityAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VelocityAxis.CaptionForeColor = System.Drawing.Color.Empty
        Me.VelocityAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VelocityAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Numeric, "G2")
        Me.VelocityAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.VelocityAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'PositionPlot
        '
        Me.PositionPlot.FillToBaseColor = System.Drawing.Color.Empty
        Me.PositionPlot.LineColor = System.Drawing.Color.LightGray
        Me.PositionPlot.Visible = False
        Me.PositionPlot.XAxis = Me.TimeAxis
        Me.PositionPlot.YAxis = Me.PositionAxis
        '
        'PositionAxis
        '
        Me.PositionAxis.Caption = "Position from Home (mm)"
        Me.PositionAxis.CaptionBackColor = System.Drawing.Color.Violet
        Me.PositionAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PositionAxis.CaptionForeColor = System.Drawing.Color.White
        Me.PositionAxis.MajorDivisions.GridColor = System.Drawing.Color.Olive
        Me.PositionAxis.MajorDivisions.GridLineStyle = RALBETO.Framework.Plotting.LineStyle.Solid
        Me.PositionAxis.MajorDivisions.GridVisible = True
        Me.PositionAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PositionAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Numeric, "G2")
        Me.PositionAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.PositionAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'FePlot
        '
        Me.FePlot.FillToBaseColor = System.Drawing.Color.Empty
        Me.FePlot.LineColor = System.Drawing.Color.LightGray
        Me.FePlot.XAxis = Me.TimeAxis
        Me.FePlot.YAxis = Me.FeAxis
        '
        'AtoD1Plot
        '
        Me.AtoD1Plot.FillToBaseColor = System.Drawing.Color.Empty
        Me.AtoD1Plot.LineColor = System.Drawing.Color.LightGray
        Me.AtoD1Plot.XAxis = Me.TimeAxis
        Me.AtoD1Plot.YAxis = Me.SpAxis
        '
        'SpAxis
        '
        Me.SpAxis.Caption = "Screw Position (mm)"
        Me.SpAxis.CaptionBackColor = System.Drawing.Color.SpringGreen
        Me.SpAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpAxis.CaptionForeColor = System.Drawing.Color.Empty
        Me.SpAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Numeric, "G2")
        Me.SpAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.SpAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'AtoD2Plot
        '
        Me.AtoD2Plot.FillToBaseColor = System.Drawing.Color.Empty
        Me.AtoD2Plot.LineColor = System.Drawing.Color.LightGray
        Me.AtoD2Plot.XAxis = Me.TimeAxis
        Me.AtoD2Plot.YAxis = Me.SpAxis
        '
        'SOI1
        '
        Me.SOI1.FillToBaseColor = System.Drawing.Color.Empty
        Me.SOI1.LineColor = System.Drawing.Color.LightGray
        Me.SOI1.LineStyle = RALBETO.Framework.Plotting.LineStyle.Dot
        Me.SOI1.XAxis = Me.TimeAxis
        Me.SOI1.YAxis = Me.FeAxis
        '
        'SOI2
        '
        Me.SOI2.FillToBaseColor = System.Drawing.Color.Empty
        Me.SOI2.LineColor = System.Drawing.Color.LightGray
        Me.SOI2.LineStyle = RALBETO.Framework.Plotting.LineStyle.Dot
        Me.SOI2.XAxis = Me.TimeAxis
        Me.SOI2.YAxis = Me.FeAxis
        '
        'SOI3
        '
        Me.SOI3.FillToBaseColor = System.Drawing.Color.Empty
        Me.SOI3.LineColor = System.Drawing.Color.LightGray
        Me.SOI3.LineStyle = RALBETO.Framework.Plotting.LineStyle.Dash
        Me.SOI3.XAxis = Me.TimeAxis
        Me.SOI3.YAxis = Me.FeAxis
        '
        'PressurePlot
        '
        Me.PressurePlot.FillToBaseColor = System.Drawing.Color.Empty
        Me.PressurePlot.LineColor = System.Drawing.Color.LightGray
        Me.PressurePlot.LineWidth = 3.0!
        Me.PressurePlot.XAxis = Me.TimeAxis
        Me.PressurePlot.YAxis = Me.AiAxis
        '
        'AiAxis
        '
        Me.AiAxis.Caption = "Analog Input"
        Me.AiAxis.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AiAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AiAxis.CaptionForeColor = System.Drawing.Color.Empty
        Me.AiAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AiAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Numeric, "G2")
        Me.AiAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.AiAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'CurrentPlot
        '
        Me.CurrentPlot.FillToBaseColor = System.Drawing.Color.Empty
        Me.CurrentPlot.LineColor = System.Drawing.Color.LightGray
        Me.CurrentPlot.XAxis = Me.TimeAxis
        Me.CurrentPlot.YAxis = Me.CurrentAxis
        '
        'CurrentAxis
        '
        Me.CurrentAxis.Caption = "Current (A)"
        Me.CurrentAxis.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.CurrentAxis.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentAxis.CaptionForeColor = System.Drawing.Color.Empty
        Me.CurrentAxis.MajorDivisions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentAxis.MajorDivisions.LabelFormat = New RALBETO.Framework.Plotting.FormatString(RALBETO.Framework.Plotting.FormatStringMode.Numeric, "G2")
        Me.CurrentAxis.Mode = RALBETO.Framework.Plotting.AxisMode.Fixed
        Me.CurrentAxis.Range = New RALBETO.Framework.Plotting.Range(0.0R, 10.0R)
        '
        'PmPos
        '
        Me.PmPos.FillToBaseColor = System.Drawing.Color.Empty
        Me.PmPos.LineColor = System.Drawing.Color.LightGray
        Me.PmPos.LineStyle = RALBETO.Framework.Plotting.LineStyle.Dash
        Me.PmPos.XAxis = Me.TimeAxis
        Me.PmPos.YAxis = Me.PositionAxis
        '
        'PmPosPlusTol
        '
        Me.PmPosPlusTol.FillToBaseColor = System.Drawing.Color.Empty
        Me.PmPosPlusTol.LineColor = System.Drawing.Color.LightGray
        Me.PmPosPlusTol.LineStyle = RALBETO.Framework.Plotting.LineStyle.Dash
        Me.PmPosPlusTol.LineWidth = 1.0!
        Me.PmPosPlusTol.XAxis = Me.TimeAxis
        Me.PmPosPlusTol.YAxis = Me.PositionAxis
        '
        'PmPosMinusTol
        '
        Me.PmPosMinusTol.FillToBaseColor = System.Drawing.Color.Empty
        Me.PmPosMinusTol.LineColor = System.Drawing.Color.LightGray
        Me.PmPosMinusTol.LineStyle = RALBETO.Framework.Plotting.LineStyle.Dash
        Me.PmPosMinusTol.LineWidth = 1.0!
        Me.PmPosMinusTol.XAxis = Me.TimeAxis
        Me.PmPosMinusTol.YAxis = Me.PositionAxis
        '
        'PmErrors
        '
        Me.PmErrors.FillToBaseColor = System.Drawing.Color.Empty
        Me.PmErrors.LineColor = System.Drawing.Color.LightGray
        Me.PmErrors.XAxis = Me.TimeAxis
        Me.PmErrors.YAxis = Me.PositionAxis
        '
        'PMPreCntrl
        '
        Me.PMPreCntrl.FillToBaseColor = System.Drawing.Color.Empty
        Me.PMPreCntrl.LineColor = System.Drawing.Color.LightGray
        Me.PMPreCntrl.XAxis = Me.TimeAxis
        Me.PMPreCntrl.YAxis = Me.AiAxis
        '
        'PMPreCntrlPlus
        '
        Me.PMPreCntrlPlus.FillToBaseColor = System.Drawing.Color.Empty
        Me.PMPreCntrlPlus.LineColor = System.Drawing.Color.LightGray
        Me.PMPreCntrlPlus.XAxis = Me.TimeAxis
        Me.PMPreCntrlPlus.YAxis = Me.AiAxis
        '
        'PMPreCntrlMinus
        '
        Me.PMPreCntrlMinus.FillToBaseColor = System.Drawing.Color.Empty
        Me.PMPreCntrlMinus.LineColor = System.Drawing.Color.LightGray
        Me.PMPreCntrlMinus.XAxis = Me.TimeAxis
        Me.PMPreCntrlMinus.YAxis = Me.AiAxis
        '
        'TrackAllMotor
        '
        Me.TrackAllMotor.Color = System.Drawing.Color.Red
        Me.TrackAllMotor.LabelDisplay = RALBETO.Framework.Plotting.XYCursorLabelDisplay.Graduation
        Me.TrackAllMotor.LabelForeColor = System.Drawing.Color.Empty
        Me.TrackAllMotor.LabelVisible = True
        Me.TrackAllMotor.LabelXFormat = Nothing
        Me.TrackAllMotor.LabelYFormat = Nothing
        Me.TrackAllMotor.LineWidth = 0!
        Me.TrackAllMotor.Plot = Me.PositionPlot
        Me.TrackAllMotor.SnapMode = RALBETO.Framework.Plotting.CursorSnapMode.ClosestX
        Me.TrackAllMotor.Visible = False
        Me.TrackAllMotor.XPosition = 0R
        Me.TrackAllMotor.YPosition = 0R
        '
        'cwDetailedCyclePlot
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cwPlot)
        Me.Name = "cwDetailedCyclePlot"
        Me.Size = New System.Drawing.Size(739, 397)
        CType(Me.FeAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cwPlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VelocityPlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VelocityAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PositionPlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PositionAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FePlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AtoD1Plot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AtoD2Plot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SOI1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SOI2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SOI3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PressurePlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AiAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentPlot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentAxis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PmPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PmPosPlusTol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PmPosMinusTol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PmErrors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMPreCntrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMPreCntrlPlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMPreCntrlMinus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackAllMotor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FeAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents cwPlot As RALBETO.Framework.Plotting.WaveformGraph
    Friend WithEvents PositionPlot As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents TimeAxis As RALBETO.Framework.Plotting.XAxis
    Friend WithEvents PositionAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents VelocityPlot As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents VelocityAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents FePlot As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents AtoD1Plot As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents TrackAllMotor As RALBETO.Framework.Plotting.XYCursor
    Friend WithEvents AtoD2Plot As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents SOI1 As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents SOI2 As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents SOI3 As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents SpAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents AiAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents PressurePlot As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents CurrentPlot As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents CurrentAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents PmPos As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents PmPosPlusTol As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents PmPosMinusTol As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents PmErrors As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents PMPreCntrl As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents PMPreCntrlPlus As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents PMPreCntrlMinus As RALBETO.Framework.Plotting.WaveformPlot
End Class
