''' <summary>
''' Rounds val up to the nearest step of increment counted from Math.Floor(val); for example 2.3
''' with increment 0.5 gives 2.5, and 2.0 gives 2.0.
''' </summary>
Public Class MathHelpers
    Public Shared Function Nearest(ByVal val As Double, ByVal increment As Double) As Double
        Dim imprecize = Math.Floor(val)
        Dim i = 0
        While (imprecize + increment * i < val)
            i += 1
        End While
        Return imprecize + increment * i
    End Function

End Class
