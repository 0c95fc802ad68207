Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Grid lines and tick marks of one axis. The owning XAxis or YAxis binds Axis and Graph when its
''' MajorDivisions is read with a Graph present; until then the settings are only stored. Each
''' setter applies at once to the bound chart axis.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))>
Public Class AxisDivisions
    Private ReadOnly _owner As Component
    Private _gridColor As Color = Color.Gray
    Private _gridLineStyle As LineStyle
    Private _gridVisible As Boolean
    Private _interval As Double
    Private _tickVisible As Boolean

    Public Sub New(owner As Component)
        _owner = owner
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Axis As DataVisualization.Charting.Axis

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Graph As WaveformGraph

    Public Property GridColor As Color
        Get
            Return _gridColor
        End Get
        Set(value As Color)
            _gridColor = value
            UpdateGrid()
        End Set
    End Property

    Public Property GridLineStyle As LineStyle
        Get
            Return _gridLineStyle
        End Get
        Set(value As LineStyle)
            _gridLineStyle = value
            UpdateGrid()
        End Set
    End Property

    ''' <summary>
    ''' The grid shows only while WaveformGraph.DisplayGrid is on as well.
    ''' </summary>
    Public Property GridVisible As Boolean
        Get
            Return _gridVisible
        End Get
        Set(value As Boolean)
            _gridVisible = value
            UpdateGrid()
        End Set
    End Property

    ''' <summary>
    ''' Distance between grid lines, ticks and labels. 0 leaves the spacing to the chart.
    ''' </summary>
    Public Property Interval As Double
        Get
            Return _interval
        End Get
        Set(value As Double)
            _interval = value
            _UpdateInterval()
        End Set
    End Property

    Public Property TickVisible As Boolean
        Get
            Return _tickVisible
        End Get
        Set(value As Boolean)
            _tickVisible = value
            UpdateGrid()
        End Set
    End Property

    Public Sub UpdateGrid()
        If Axis Is Nothing Then Return

        Axis.MajorGrid.Enabled = _gridVisible AndAlso (Graph Is Nothing OrElse Graph.DisplayGrid)
        Axis.MajorGrid.LineColor = _gridColor
        Axis.MajorGrid.LineDashStyle = AutoMapperSvc.Mapper.Map(Of ChartDashStyle)(_gridLineStyle)
        Axis.MajorTickMark.Enabled = _tickVisible
    End Sub

    Public Sub UpdateXAxisInterval()
        _UpdateInterval()
    End Sub

    Public Sub UpdateYAxisInterval()
        _UpdateInterval()
    End Sub

    ''' <summary>
    ''' Lines fall on whole multiples of Interval, whatever the range minimum. Example: a range
    ''' starting at -1.2 with interval 1 gives an offset of 0.2, so lines at -1, 0, 1 …
    ''' </summary>
    Private Sub _UpdateInterval()
        If Axis Is Nothing OrElse _interval <= 0 Then Return

        Dim range As Range = If(TypeOf _owner Is XAxis, DirectCast(_owner, XAxis).Range, DirectCast(_owner, YAxis).Range)
        Axis.Interval = _interval
        Axis.IntervalOffset = If(range Is Nothing, 0, IntervalOffset(-range.Minimum / _interval) * _interval)
    End Sub
End Class

''' <summary>
''' Axis divisions that also carry value labels.
''' </summary>
Public Class AxisLabeledDivisions
    Inherits AxisDivisions

    Private _labelFormat As New FormatString(FormatStringMode.Auto, String.Empty)

    Public Sub New(owner As Component)
        MyBase.New(owner)
    End Sub

    Public Property LabelFormat As FormatString
        Get
            Return _labelFormat
        End Get
        Set(value As FormatString)
            _labelFormat = value
            If Axis IsNot Nothing AndAlso value IsNot Nothing Then
                Axis.LabelStyle.Format = value.Format
            End If
        End Set
    End Property

    Public Property LabelFont As Font

    Public Property LabelVisible As Boolean = True

    Public Property LabelBackColor As Color
End Class
