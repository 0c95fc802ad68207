''' <summary>
''' IntervalOffset returns the part above the floor, so -1.25 gives 0.75.
''' </summary>
Public Module AxisExtensions
    Public Function IntervalOffset(value As Double) As Double
        Dim wholeNumber = System.Math.Floor(value)

        Return value - wholeNumber
    End Function
End Module
