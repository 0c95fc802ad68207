' Replaces NaN and both infinities with zero and leaves finite values unchanged, so results are
' always finite numbers. For example, Cap(Double.NaN) is 0.0 and Cap(1.5) is 1.5.
Imports System.Runtime.CompilerServices
Imports System
Imports System.Xml.Linq
Imports System.Drawing

Public Module SerializerExtensions

    <Extension>
    Public Function Cap(theValue As Double) As Double
        Return If(Double.IsNaN(theValue),
                  0.0,
                  If(Double.IsNegativeInfinity(theValue),
                     0.0,
                     If(Double.IsPositiveInfinity(theValue),
                        0.0,
                        theValue)))
    End Function

    <Extension>
    Public Function Cap(theValue As Single) As Single
        ' Same as the Double version. The 0.0 literal converts to a Single zero.
        Return If(Single.IsNaN(theValue),
                  0.0,
                  If(Single.IsNegativeInfinity(theValue),
                     0.0,
                     If(Single.IsPositiveInfinity(theValue),
                        0.0,
                        theValue)))
    End Function

    <Extension>
    Public Function Cap(theValue As PointF) As PointF
        ' Caps each coordinate on its own, so PointF(NaN, 2) becomes PointF(0, 2).
        Return New PointF(theValue.X.Cap(), theValue.Y.Cap())
    End Function

End Module
