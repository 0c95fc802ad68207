' Holds the settings of a graph's horizontal axis. Once the axis has a Graph, each change is
' copied onto that graph's plot: caption to the default chart area's X title, range, strip-chart
' length, mode and visibility. Until Graph is set the setters only store values, so an axis can be
' configured first and attached later. XAxisCollection.Add does the attaching, and XYPlot's XAxis
' setter then pushes every stored setting at once. Clone builds a detached copy from the fields.
Imports System.ComponentModel

Public Class XAxis
    Inherits Component
    Implements ISupportInitialize

    Private _range As Range
    Private _caption As String
    Private _captionVisible As Boolean
    Private _majorDivisions As AxisLabeledDivisions
    Private _minorDivisions As AxisDivisions
    Private _visible As Boolean
    Private _AutoSpacing As Boolean
    Private _stripChartCount As Integer
    Private _mode As AxisMode

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Sub New()
        ' A fresh GUID string gives each new axis its own Name.
        Name = Guid.NewGuid.ToString
        ' Range is assigned before _majorDivisions exists; this works only because Graph is still
        ' Nothing here, so the Range setter skips its call into MajorDivisions.
        Range = New Range(0, 10)
        StripChartCount = 100
        _majorDivisions = New AxisLabeledDivisions(Me)
        _majorDivisions.GridVisible = True
        _majorDivisions.Interval = 1
        Visible = True
        CaptionFont = New Font("Source Sans Pro", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        CaptionVisible = False
    End Sub

    <DefaultValue(False)>
    <Category("Divisions")>
    <Description("Determines whether the scale automatically calculates the location of tick marks.")>
    Public Property AutoSpacing As Boolean
        Get
            Return _AutoSpacing
        End Get
        Set(value As Boolean)
            _AutoSpacing = value
        End Set
    End Property

    <DefaultValue("")>
    <Category("Appearance")>
    <Description("The text of the caption that is displayed by the axis.")>
    Public Property Caption As String
        Get
            ' A hidden caption reads as empty, but the stored text is kept, so turning
            ' CaptionVisible back on brings it back.
            If Not _captionVisible Then
                Return String.Empty
            End If

            Return _caption
        End Get
        Set(value As String)
            _caption = value

            If Graph IsNot Nothing Then
                ' The chart title gets the text only while the caption is visible, and
                ' RelocateAxes then runs so the layout follows the changed title.
                Graph.Plot.DefaultArea.AxisX.Title = If(_captionVisible, _caption, String.Empty)
                Graph.Plot.RelocateAxes()
            End If
        End Set
    End Property

    <DefaultValue(False)>
    <Category("Appearance")>
    <Description("Determines whether the caption is displayed by the axis.")>
    Public Property CaptionVisible As Boolean
        Get
            Return _captionVisible
        End Get
        Set(value As Boolean)
            _captionVisible = value

            If Graph IsNot Nothing Then
                ' Same push as the Caption setter, so the two properties can be set in either
                ' order. Either way the chart title ends up as the caption when visible and empty
                ' otherwise.
                Graph.Plot.DefaultArea.AxisX.Title = If(_captionVisible, _caption, String.Empty)
                Graph.Plot.RelocateAxes()
            End If
        End Set
    End Property

    Public Overridable Function Clone() As Object
        ' The copy comes from the constructor, so it has a new GUID Name, its own
        ' AxisLabeledDivisions and no Graph. Fields are written directly, so no setter pushes
        ' anything to a chart.
        Dim copy As New XAxis()
        ' Range and CaptionFont are object references, so the copy shares the same Range and Font
        ' instances with the original.
        copy._range = _range
        copy._caption = _caption
        copy._captionVisible = _captionVisible
        copy._visible = _visible
        copy._AutoSpacing = _AutoSpacing
        copy._stripChartCount = _stripChartCount
        copy._mode = _mode
        copy._minorDivisions = _minorDivisions
        ' Only GridVisible and Interval of the major divisions carry over; every other division
        ' setting in the copy keeps its constructor value.
        copy._majorDivisions.GridVisible = _majorDivisions.GridVisible
        copy._majorDivisions.Interval = _majorDivisions.Interval
        copy.CaptionFont = CaptionFont
        Return copy
    End Function

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Divisions")>
    <Description("The axis labeled divisions on the axis. ")>
    Public ReadOnly Property MajorDivisions As AxisLabeledDivisions
        Get
            ' A detached axis gets its divisions back unbound.
            If Graph Is Nothing Then
                Return _majorDivisions
            End If

            ' Rebinding on every read keeps the divisions pointed at the current graph's default X
            ' axis, even if Graph was set or changed after construction.
            _majorDivisions.Axis = Graph.Plot.DefaultArea.AxisX
            _majorDivisions.Graph = Graph
            Return _majorDivisions
        End Get
    End Property

    <Category("Behavior")>
    <Description("The number of samples to display when in StripChart mode.")>
    Public Property StripChartCount As Integer
        Get
            Return _stripChartCount
        End Get
        Set(value As Integer)
            _stripChartCount = value

            If Graph IsNot Nothing Then
                ' The count is handed to the plot as its maximum number of points, unchanged.
                Graph.Plot.MultiYAxisMaximumNumberOfPoints = _stripChartCount
            End If
        End Set
    End Property

    <Category("Behavior")>
    <Description("The update mode for the range of the axis.")>
    Public Property Mode As AxisMode
        Get
            Return _mode
        End Get
        Set(value As AxisMode)
            _mode = value

            If Graph IsNot Nothing Then
                ' Pushed only while attached; otherwise XYPlot's XAxis setter applies the stored
                ' mode later.
                Graph.Plot.PlotMode = _mode
            End If
        End Set
    End Property

    <Category("Behavior")>
    <Description("The range of the scale.")>
    Public Property Range As Range
        Get
            Return _range
        End Get
        Set(value As Range)
            _range = value

            ' A Nothing range is stored but not pushed, so the chart keeps its previous range.
            If value IsNot Nothing AndAlso Graph IsNot Nothing Then
                Graph.Plot.MultiYAxisRange = _range
                ' Going through the MajorDivisions property rather than the field rebinds the
                ' divisions to the graph before the interval is recalculated for the new range.
                MajorDivisions.UpdateXAxisInterval()
            End If
        End Set
    End Property

    <DefaultValue(True)>
    <Category("Appearance")>
    <Description("Determines whether to display the component.")>
    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            _visible = value

            If Graph IsNot Nothing Then
                ' Unlike Caption, visibility goes to the plot's XAxisVisible flag, and then the
                ' axes are relocated.
                Graph.Plot.XAxisVisible = _visible
                Graph.Plot.RelocateAxes()
            End If
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph

    <DefaultValue(GetType(Font), "Source Sans Pro,8.25pt,style=Regular")>
    Public Property CaptionFont As Font

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Name As String
End Class

''' <summary>
''' Keeps the graph reference for its axes and hands it to each axis as it is added. Add and
''' AddRange shadow List's members, so calls made through a List(Of XAxis) reference reach the base
''' versions and leave Graph unset.
''' </summary>
Public Class XAxisCollection
    Inherits List(Of XAxis)

    Public Sub New(parent As WaveformGraph)
        Me.Graph = parent
    End Sub

    Public Shadows Function Add(item As XAxis) As Integer
        ' Setting Graph only attaches the axis. Its stored settings reach the chart when one of
        ' its setters next runs or when a plot's XAxis is assigned.
        item.Graph = Graph
        MyBase.Add(item)
        ' IndexOf finds the first match, so adding the same axis twice returns the earlier index,
        ' e.g. 0 for both adds when the list started empty.
        Return IndexOf(item)
    End Function

    Public Shadows Sub AddRange(collection As IEnumerable(Of XAxis))
        ' Each item goes through Add so that it gets Graph too.
        For Each i In collection
            Me.Add(i)
        Next
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph
End Class
