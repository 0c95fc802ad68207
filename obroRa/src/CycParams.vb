''' <summary>
''' The cycle parameter sets, by index; a set is made when it is first asked for.
''' </summary>
Public Class CycleParams
    Public Class ParamSet
        Public Property ProfileName As String = String.Empty
    End Class

    Private ReadOnly _sets As New Dictionary(Of Integer, ParamSet)

    Public Function GetParam(index As Integer) As ParamSet
        If Not _sets.ContainsKey(index) Then _sets.Add(index, New ParamSet)
        Return _sets(index)
    End Function

    Public Sub SetParam(index As Integer)
        GetParam(index)
    End Sub
End Class

Partial Module Globals
    Public CycParams As New CycleParams
End Module
