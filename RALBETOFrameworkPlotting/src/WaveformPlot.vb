Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Y values at evenly spaced X values, drawn as the chart series named Name.
''' WaveformPlotCollection.Add creates that series; before that the settings are only stored.
''' </summary>
Public Class WaveformPlot
    Inherits XYPlot

    Private _lineWidth As Single = 1
    Private _lineStyle As LineStyle = LineStyle.Solid
    Private _visible As Boolean = True
    Private _fillMode As PlotFillMode
    Private _defaultIncrement As Double = 1

    ''' <summary>
    ''' X of the last plotted point. PlotYAppend continues from it, and ClearData sets it back to 0.
    ''' </summary>
    Private _lastX As Double

    ''' <summary>
    ''' Plots show in the cursor readout unless AnnotationEnabled is turned off.
    ''' </summary>
    Public Sub New()
        Name = Guid.NewGuid.ToString
        AnnotationEnabled = True
    End Sub

    <Description("The width of the line connecting the data points of the plot.")>
    Public Property LineWidth As Single
        Get
            Return _lineWidth
        End Get
        Set(value As Single)
            _lineWidth = value
            Dim s = _Series()
            If s IsNot Nothing Then s.BorderWidth = CInt(value)
        End Set
    End Property

    <Description("The style of the line connecting the data points of the plot.")>
    Public Property LineStyle As LineStyle
        Get
            Return _lineStyle
        End Get
        Set(value As LineStyle)
            _lineStyle = value
            Dim s = _Series()
            If s IsNot Nothing Then s.BorderDashStyle = AutoMapperSvc.Mapper.Map(Of ChartDashStyle)(value)
        End Set
    End Property

    <DefaultValue(True)>
    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            _visible = value
            If Graph IsNot Nothing Then Graph.Plot.SetVisibility(Name, value)
        End Set
    End Property

    ''' <summary>
    ''' Any mode other than None and Lines draws the plot as a filled area.
    ''' </summary>
    Public Property FillMode As PlotFillMode
        Get
            Return _fillMode
        End Get
        Set(value As PlotFillMode)
            _fillMode = value
            Dim s = _Series()
            If s IsNot Nothing Then s.ChartType = _ChartType()
        End Set
    End Property

    ''' <summary>
    ''' The fill colour of the points appended from now on, when FillMode fills.
    ''' </summary>
    Public Property FillToBaseColor As Color

    ''' <summary>
    ''' The X step of PlotYAppend calls that give none.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DefaultIncrement As Double
        Get
            Return _defaultIncrement
        End Get
        Set(value As Double)
            _defaultIncrement = value
            If Graph IsNot Nothing Then Graph.Plot.DefaultIncrement = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property InhibitPaint As Boolean

    ''' <summary>
    ''' Replaces the plot's points with yData at start, start + increment … An increment of 0 puts
    ''' every value at start; an empty yData leaves the plot empty.
    ''' </summary>
    Public Sub PlotY(yData As Double(), start As Double, increment As Double)
        If Graph.Plot.InvokeRequired Then
            Graph.Plot.Invoke(CType(Sub() PlotY(yData, start, increment), MethodInvoker))
            Return
        End If

        _lastX = start
        If increment > 0 AndAlso yData.Length > 0 Then
            Graph.Plot.AddData(Name, start, yData, increment, 1)
            _lastX = start + (yData.Length - 1) * increment
        Else
            For Each s In Graph.Plot.ChartMain.Series.Where(Function(c) c.Name = Name OrElse c.Name = "CursorSeries_" & Name).ToList()
                s.Points.Clear()
            Next
            For Each y In yData
                Graph.Plot.AddData(Name, start, y, Color.Empty)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds one point increment past the last one. Example: after PlotY({1, 2}, 0, 0.5) the last X
    ''' is 0.5, so PlotYAppend(3, 0.25) puts 3 at 0.75.
    ''' </summary>
    Public Sub PlotYAppend(yData As Double, increment As Double)
        _lastX += increment
        Graph.Plot.AddData(Name, _lastX, yData, If(_ChartType() = SeriesChartType.Area, FillToBaseColor, Color.Empty))
    End Sub

    Public Sub PlotYAppend(yData As Double)
        PlotYAppend(yData, DefaultIncrement)
    End Sub

    ''' <summary>
    ''' Empties the plot. The chart redraws a live series dashed while overlays are kept;
    ''' otherwise the plot's own LineStyle is put back.
    ''' </summary>
    Public Sub ClearData()
        _lastX = 0
        Graph.Plot.ResetSeries(Name)
        If Graph.Plot.NumberOfOverlays = 0 Then LineStyle = _lineStyle
    End Sub

    Public Sub CacheOverlays()
        Graph.Plot.CacheSeriesOverlays(Name)
    End Sub

    Public Sub AddDummy()
        Graph.Plot.AddDummy(Name)
    End Sub

    Public Sub SetCustomProperty(name As String, value As String)
        _Series()?.SetCustomProperty(name, value)
    End Sub

    ''' <summary>
    ''' Draws marker on the points at the given indices; indices past the last point are skipped.
    ''' </summary>
    Public Sub SetMarkers(indices As IEnumerable(Of Integer), marker As Marker)
        Dim s = _Series()
        If s Is Nothing Then Return

        For Each i In indices.Where(Function(n) n >= 0 AndAlso n < s.Points.Count)
            With s.Points(i)
                .MarkerStyle = marker.Style
                .MarkerSize = marker.Size
                .MarkerColor = marker.Color
                .MarkerBorderColor = marker.BorderColor
                .MarkerBorderWidth = marker.BorderWidth
            End With
        Next
    End Sub

    Public Sub ClearMarkers()
        Dim s = _Series()
        If s Is Nothing Then Return

        For Each p In s.Points
            p.MarkerStyle = MarkerStyle.None
        Next
    End Sub

    ''' <summary>
    ''' Applies the settings that the mapped series does not carry.
    ''' </summary>
    Friend Sub ApplySeries()
        Dim s = _Series()
        If s Is Nothing Then Return
        s.ChartType = _ChartType()
        s.Enabled = _visible
    End Sub

    Private Function _ChartType() As SeriesChartType
        Return If(_fillMode = PlotFillMode.None OrElse _fillMode = PlotFillMode.Lines, SeriesChartType.Line, SeriesChartType.Area)
    End Function

    Private Function _Series() As Series
        If Graph Is Nothing Then Return Nothing
        Return Graph.Plot.ChartMain.Series.FirstOrDefault(Function(s) s.Name = Name)
    End Function
End Class

''' <summary>
''' Add, AddRange, Remove and Clear shadow the list methods, so they only create or remove the
''' chart series when called through this type.
''' </summary>
Public Class WaveformPlotCollection
    Inherits List(Of WaveformPlot)

    Public Sub New(parent As WaveformGraph)
        Graph = parent
    End Sub

    Public Shadows Function Add(item As WaveformPlot) As Integer
        item.Graph = Graph
        MyBase.Add(item)
        Graph.Plot.AddSeries(AutoMapperSvc.Mapper.Map(Of Series)(item))
        item.ApplySeries()
        Return IndexOf(item)
    End Function

    Public Shadows Sub AddRange(collection As IEnumerable(Of WaveformPlot))
        For Each entry In collection
            Add(entry)
        Next
    End Sub

    Public Shadows Function Remove(item As WaveformPlot) As Boolean
        If item IsNot Nothing Then Graph.Plot.RemoveSeries(item.Name)
        Return MyBase.Remove(item)
    End Function

    Public Shadows Sub Clear()
        For Each entry In Me
            Graph.Plot.RemoveSeries(entry.Name)
        Next
        MyBase.Clear()
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph
End Class
