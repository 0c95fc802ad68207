''' <summary>
''' A series of values sampled at a fixed rate, starting at StartOffset (seconds).
''' TimeSeriesExt works on it.
''' </summary>
Public Interface ITimeSeries
    ReadOnly Property SampleRate As Double
    ReadOnly Property StartOffset As Double
    ReadOnly Property Values As List(Of Double)
End Interface
