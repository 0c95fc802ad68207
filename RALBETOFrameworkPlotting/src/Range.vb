''' <summary>
''' A closed span of axis values. Value is the width of the span, so Range(2, 10) has Value 8.
''' </summary>
Public Class Range
    Public Sub New(minimum As Double, maximum As Double)
        Me.Minimum = minimum
        Me.Maximum = maximum
    End Sub

    Public ReadOnly Property Minimum As Double

    Public ReadOnly Property Maximum As Double

    Public ReadOnly Property Value As Double
        Get
            Return Maximum - Minimum
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return String.Format("{0}, {1}", Minimum, Maximum)
    End Function
End Class
