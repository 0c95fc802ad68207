' Abstract base for one data series on a WaveformGraph, identified in the chart by its Name.
' Assigning YAxis or XAxis while Graph is set copies that axis's range, captions, label formats
' and grid styles onto the chart. Graph and Name must therefore be set before the axes; before
' that the setters only store the axis. _plotAccessLock is shared with derived classes, and
' BaseYValue writes under it.
Imports System.ComponentModel

Public MustInherit Class XYPlot
    Inherits Component
    Implements ISupportInitialize

    Private _lineColor As Color
    Private _yAxis As YAxis
    Private _xAxis As XAxis
    Private _baseYValue As Double
    Private _annotationEnabled As Boolean

    ''' <summary>
    ''' Protected so that derived plots can lock on the same object when they touch plot data.
    ''' </summary>
    Protected _plotAccessLock As New Object

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AnnotationEnabled As Boolean
        Get
            Return _annotationEnabled
        End Get
        Set(value As Boolean)
            _annotationEnabled = value

            If Graph IsNot Nothing Then
                ' The flag is passed to the graph's plot under this series' Name, so Name must
                ' already be set for it to reach the right series.
                Graph.Plot(Name) = value
            End If
        End Set
    End Property

    <Description("The color of the line connecting the data points of the plot.")>
    Public Property LineColor As Color
        Get
            Return _lineColor
        End Get
        Set(value As Color)
            _lineColor = value

            If Graph IsNot Nothing Then
                ' The series colour is also applied by Name.
                Graph.Plot.SetSeriesColor(Name, _lineColor)
            End If
        End Set
    End Property

    <Bindable(True)>
    <Localizable(False)>
    <DefaultValue(CType(Nothing, Object))>
    <TypeConverter(GetType(StringConverter))>
    Public Property Tag As Object

    <Category("Axes")>
    <Description("The y-axis for the plot.")>
    Public Property YAxis As YAxis
        Get
            Return _yAxis
        End Get
        Set(value As YAxis)
            _yAxis = value

            If Graph IsNot Nothing Then
                ' With a graph attached, the new axis must not be Nothing, since its Plot is set
                ' straight away.
                _yAxis.Plot = Me

                'Setup
                Dim plotSeries = Graph.Plot.ChartMain.Series.FirstOrDefault(Function(s) s.Name = Name)

                ' If no chart series has this plot's Name, the axis is only linked back to the
                ' plot and no chart setting changes.
                If plotSeries IsNot Nothing Then
                    ' Per-axis areas are named after the axis. An axis named Y1 moves this series
                    ' into the area "PlotArea_Y1", and its caption settings live under
                    ' "AxisArea_Y1".
                    Dim yChartArea = Graph.Plot.ChartMain.ChartAreas($"PlotArea_{_yAxis.Name}")
                    plotSeries.ChartArea = yChartArea.Name
                    plotSeries.Color = LineColor

                    ' Re-applies the annotation flag once the series sits in its new area.
                    Graph.Plot(Name) = Me.AnnotationEnabled

                    ' Suffix match on "_" plus the axis name, so every area carrying it, whatever its
                    ' prefix, gets the range and label format.
                    Dim yPlotAreas = Graph.Plot.ChartMain.ChartAreas.Where(Function(a) a.Name.EndsWith("_" & _yAxis.Name, StringComparison.Ordinal)).ToList()

                    For Each area In yPlotAreas
                        area.AxisY.Minimum = _yAxis.Range.Minimum
                        area.AxisY.Maximum = _yAxis.Range.Maximum
                        area.AxisY.LabelStyle.Format = _yAxis.MajorDivisions.LabelFormat.Format
                    Next

                    Dim yAxisArea = "AxisArea_" & _yAxis.Name
                    Graph.Plot.Axes(yAxisArea).Caption = _yAxis.Caption
                    Graph.Plot.Axes(yAxisArea).CaptionBackColor = _yAxis.CaptionBackColor
                    Graph.Plot.Axes(yAxisArea).Visible = _yAxis.Visible
                    ' Grid interval, colour and dash style go to the default area's Y axis, not to
                    ' the per-axis areas above. AutoMapper converts the divisions' line style into
                    ' the chart's dash style.
                    Graph.Plot.DefaultArea.AxisY.MajorGrid.Interval = _yAxis.MajorDivisions.Interval
                    Graph.Plot.DefaultArea.AxisY.MajorGrid.LineColor = _yAxis.MajorDivisions.GridColor
                    Graph.Plot.DefaultArea.AxisY.MajorGrid.LineDashStyle =
                        AutoMapperSvc.Mapper.Map(Of DataVisualization.Charting.ChartDashStyle)(_yAxis.MajorDivisions.GridLineStyle)
                    ' The interval is recalculated before the grid is redrawn. RelocateAxes comes
                    ' last so the layout reflects the new caption and visibility.
                    _yAxis.MajorDivisions.UpdateYAxisInterval()
                    _yAxis.MajorDivisions.UpdateGrid()
                    Graph.Plot.SetCursor(Name, _yAxis.Range.Minimum, _yAxis.Range.Maximum)
                    Graph.Plot.RelocateAxes()
                End If
            End If
        End Set
    End Property

    <Category("Axes")>
    <Description("The x-axis for the plot.")>
    Public Property XAxis As XAxis
        Get
            Return _xAxis
        End Get
        Set(value As XAxis)
            _xAxis = value

            ' With a graph attached, the new axis must not be Nothing. Every write goes to the
            ' default area's X axis, which all plots on the graph share, so the plot whose XAxis
            ' was assigned last decides its look.
            If Graph IsNot Nothing Then
                With Graph.Plot.DefaultArea.AxisX
                    ' Caption reads empty while the axis caption is hidden, so the title is
                    ' cleared then.
                    .Title = _xAxis.Caption
                    .TitleFont = _xAxis.CaptionFont
                    .LabelStyle.Format = _xAxis.MajorDivisions.LabelFormat.Format
                    Dim gridColor = _xAxis.MajorDivisions.GridColor
                    Dim minorColor = gridColor
                    .MajorGrid.LineColor = gridColor
                    ' Major grid lines are 2 wide and minor ones 1 wide, both in the major
                    ' divisions' colour and dash style. Minor ticks follow the major TickVisible
                    ' flag.
                    .MajorGrid.LineWidth = 2
                    .MajorGrid.LineDashStyle = AutoMapperSvc.Mapper.Map(Of DataVisualization.Charting.ChartDashStyle)(_xAxis.MajorDivisions.GridLineStyle)
                    .MajorTickMark.Enabled = _xAxis.MajorDivisions.TickVisible

                    .MinorGrid.LineColor = minorColor
                    .MinorGrid.LineWidth = 1
                    .MinorGrid.LineDashStyle = AutoMapperSvc.Mapper.Map(Of DataVisualization.Charting.ChartDashStyle)(_xAxis.MajorDivisions.GridLineStyle)
                    .MinorTickMark.Enabled = _xAxis.MajorDivisions.TickVisible
                    ' AutoMapper turns the Boolean Visible into the chart's AxisEnabled value.
                    .Enabled = AutoMapperSvc.Mapper.Map(Of DataVisualization.Charting.AxisEnabled)(_xAxis.Visible)
                End With

                ' The interval is recalculated before the grid update that uses it.
                _xAxis.MajorDivisions.UpdateXAxisInterval()
                Graph.Plot.XAxisVisible = _xAxis.Visible
                _xAxis.MajorDivisions.UpdateGrid()
                Graph.Plot.MultiYAxisRange = _xAxis.Range
                Graph.Plot.PlotMode = _xAxis.Mode

                ' Strip-chart length is pushed in any mode, as XAxis.StripChartCount does, because
                ' filled (area) plots trim by it whatever the mode.
                Graph.Plot.MultiYAxisMaximumNumberOfPoints = _xAxis.StripChartCount
            End If
        End Set
    End Property

    ' This can be called publicly to force a grid refresh
    Public Sub UpdateGrid()
        ' Does nothing on a detached plot and skips whichever axis is unset, so it can be called
        ' before both axes are assigned.
        If Graph IsNot Nothing Then
            If _xAxis IsNot Nothing AndAlso _xAxis.MajorDivisions IsNot Nothing Then
                ' Reading XAxis.MajorDivisions also rebinds the divisions to that axis's graph
                ' before the grid is redrawn.
                _xAxis.MajorDivisions.UpdateGrid()
            End If

            If _yAxis IsNot Nothing AndAlso _yAxis.MajorDivisions IsNot Nothing Then
                _yAxis.MajorDivisions.UpdateGrid()
            End If
        End If
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BaseXValue As Double

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BaseYValue() As Double
        Get
            Return _baseYValue
        End Get
        Set(ByVal value As Double)
            ' The write is serialized with any code holding _plotAccessLock, so the value does not
            ' change partway through such a section.
            SyncLock _plotAccessLock
                _baseYValue = value
            End SyncLock
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Name As String

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
