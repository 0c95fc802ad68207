''' <summary>
''' Holds one shared routine whose body is empty, so calls have no effect.
''' </summary>
Friend Class PlotHelpers

    ''' <summary>
    ''' The optional start defaults to NaN when omitted.
    ''' </summary>
    Public Shared Sub PrintPlot(ByVal msg As String, ByVal plotData() As Double, ByVal increment As Double, Optional ByVal start As Double = Double.NaN)
    End Sub
End Class
