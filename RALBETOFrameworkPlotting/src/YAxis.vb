Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' One value scale of a WaveformGraph. YAxisCollection.Add gives it the chart areas
''' PlotArea_&lt;Name&gt; (data) and AxisArea_&lt;Name&gt; (labels and caption strip); from then on
''' each setter applies at once.
''' </summary>
Public Class YAxis
    Inherits Component
    Implements ISupportInitialize

    Private _range As Range
    Private _caption As String = String.Empty
    Private _captionBackColor As Color
    Private _visible As Boolean = True
    ''' <summary>
    ''' Owned by this axis, so the divisions read this axis' Range when they work out the grid
    ''' offset.
    ''' </summary>
    Private _majorDivisions As AxisLabeledDivisions

    Public Sub New()
        ' The GUID keeps each axis' chart area names (PlotArea_<Name>, AxisArea_<Name>) unique
        ' within one graph.
        Name = Guid.NewGuid.ToString
        _range = New Range(0, 10)
        _majorDivisions = New AxisLabeledDivisions(Me)
        CaptionFont = New Font("Source Sans Pro", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    ''' <summary>
    ''' Both are empty, so designer initialization changes nothing: settings apply through their
    ''' setters either way.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    <DefaultValue("")>
    <Category("Appearance")>
    <Description("The text of the caption that is displayed by the axis.")>
    Public Property Caption As String
        Get
            Return _caption
        End Get
        Set(value As String)
            _caption = value
            ' Before Attach there is no AxisInfo, so the caption is only stored and Attach applies
            ' it later.
            If _AxisInfo() IsNot Nothing Then
                _AxisInfo().Caption = value
                ' Caption and Visible both relocate the axes before repainting, while
                ' CaptionBackColor only repaints.
                Graph.Plot.RelocateAxes()
                Graph.Plot.Invalidate()
            End If
        End Set
    End Property

    <Category("Appearance")>
    <Description("The color of the strip behind the caption.")>
    Public Property CaptionBackColor As Color
        Get
            Return _captionBackColor
        End Get
        Set(value As Color)
            _captionBackColor = value
            If _AxisInfo() IsNot Nothing Then
                _AxisInfo().CaptionBackColor = value
                Graph.Plot.Invalidate()
            End If
        End Set
    End Property

    Public Property CaptionFont As Font

    Public Property CaptionForeColor As Color

    <Category("Behavior")>
    Public Property Mode As AxisMode

    <Category("Behavior")>
    <Description("The range of the scale.")>
    Public Property Range As Range
        Get
            Return _range
        End Get
        Set(value As Range)
            _range = value
            ' A Nothing range is stored but leaves the chart limits as they were.
            If value IsNot Nothing AndAlso Graph IsNot Nothing Then
                ' The suffix matches both PlotArea_<Name> and AxisArea_<Name>, so the data area
                ' and the label strip get the same limits. For example, Name "a1" updates
                ' PlotArea_a1 and AxisArea_a1.
                For Each area In Graph.Plot.ChartMain.ChartAreas.Where(Function(a) a.Name.EndsWith("Area_" & Name))
                    area.AxisY.Minimum = value.Minimum
                    area.AxisY.Maximum = value.Maximum
                Next
                ' The grid offset depends on the range minimum, so it is recomputed after every
                ' range change.
                MajorDivisions.UpdateYAxisInterval()
                Graph.Plot.RelocateAxes()
            End If
        End Set
    End Property

    <DefaultValue(True)>
    <Category("Appearance")>
    <Description("Determines whether to display the axis scale and caption.")>
    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            _visible = value
            If _AxisInfo() IsNot Nothing Then
                _AxisInfo().Visible = value
                Graph.Plot.RelocateAxes()
                Graph.Plot.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Once Graph is set, each read binds the divisions to this axis' plot area, so the grid lines
    ''' follow this axis' range.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Divisions")>
    Public ReadOnly Property MajorDivisions As AxisLabeledDivisions
        Get
            If Graph IsNot Nothing Then
                Dim area = Graph.Plot.ChartMain.ChartAreas.FirstOrDefault(Function(a) a.Name = "PlotArea_" & Name)
                ' If no plot area has this name, Axis becomes Nothing and the division setters
                ' only store their values.
                _majorDivisions.Axis = area?.AxisY
                _majorDivisions.Graph = Graph
            End If
            Return _majorDivisions
        End Get
    End Property

    ''' <summary>
    ''' Set by XYPlot when this axis is given to a plot.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Plot As XYPlot

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph

    ''' <summary>
    ''' Areas and AxisInfo are looked up by the current Name, so renaming an axis after Attach makes
    ''' those lookups find nothing.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Name As String

    Private Function _AxisInfo() As AxisInfo
        If Graph Is Nothing Then Return Nothing
        Dim info As AxisInfo = Nothing
        ' TryGetValue leaves info as Nothing when the key is absent, so callers treat that as "not
        ' attached yet".
        Graph.Plot.Axes.TryGetValue("AxisArea_" & Name, info)
        Return info
    End Function

    ''' <summary>
    ''' Builds the chart areas for this axis and applies the settings made before it joined the
    ''' graph.
    ''' </summary>
    Friend Sub Attach(graph As WaveformGraph)
        ' Graph must be set before the setters below run, because they apply to the chart only
        ' when Graph or AxisInfo exists.
        Me.Graph = graph
        graph.Plot.CreateYAxis(Name, _caption, _range.Minimum, _range.Maximum, _captionBackColor, _visible)
        ' The setters run again with the stored values, now that Graph and AxisInfo exist, so the
        ' same steps as a later change run.
        Caption = _caption
        CaptionBackColor = _captionBackColor
        Visible = _visible
        ' Reading MajorDivisions binds it to the new plot area first, so both calls reach the
        ' chart axis.
        MajorDivisions.UpdateGrid()
        MajorDivisions.UpdateYAxisInterval()
    End Sub
End Class

''' <summary>
''' Add and AddRange shadow the list methods: adds through a List(Of YAxis) reference build no
''' chart areas.
''' </summary>
Public Class YAxisCollection
    Inherits List(Of YAxis)

    Public Sub New(parent As WaveformGraph)
        Graph = parent
    End Sub

    Public Shadows Function Add(item As YAxis) As Integer
        ' The axis goes into the list before Attach, so it is listed even if building its areas
        ' throws.
        MyBase.Add(item)
        item.Attach(Graph)
        ' IndexOf returns the first match, so an axis added twice reports its earlier index.
        Return IndexOf(item)
    End Function

    Public Shadows Sub AddRange(collection As IEnumerable(Of YAxis))
        ' Each entry goes through the shadowing Add, so every axis is attached in order.
        For Each entry In collection
            Add(entry)
        Next
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph
End Class
