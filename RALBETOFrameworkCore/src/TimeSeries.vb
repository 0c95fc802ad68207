''' <summary>
''' Two value holders. TimeSeries stores a start offset and a sample rate as given, with no checks.
''' It copies the incoming values into its own list when constructed, so later changes to the source
''' sequence do not reach it. Values returns that same list, though, so callers can still edit the
''' series in place. InterpolationResult pairs a computed double with a flag saying whether the
''' requested point fell out of range.
''' </summary>
Public Class TimeSeries
    Implements ITimeSeries
    Private _sampleRate As Double
    Private _startOffset As Double
    Private _values As List(Of Double)
    Public ReadOnly Property SampleRate As Double Implements ITimeSeries.SampleRate
        Get
            Return _sampleRate
        End Get
    End Property

    Public ReadOnly Property StartOffset As Double Implements ITimeSeries.StartOffset
        Get
            Return _startOffset
        End Get
    End Property

    Public ReadOnly Property Values As List(Of Double) Implements ITimeSeries.Values
        Get
            Return _values
        End Get
    End Property

    Public Sub New(start_offset As Double, sample_rate As Double, values As IEnumerable(Of Double))
        _values = values.ToList
        _sampleRate = sample_rate
        _startOffset = start_offset

    End Sub
End Class

Public Class InterpolationResult
    Private _resultValue As Double
    Private _OutOfRange As Boolean

    Public ReadOnly Property Value As Double
        Get
            Return _resultValue
        End Get
    End Property

    Public ReadOnly Property OutOfRange As Boolean
        Get
            Return _OutOfRange
        End Get
    End Property

    Public Sub New(_value As Double, out_of_range As Boolean)
        _resultValue = _value
        _OutOfRange = out_of_range
    End Sub

End Class
