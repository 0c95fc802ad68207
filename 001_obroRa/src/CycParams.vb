''' <summary>
''' The cycle parameter sets, by index; SetParam makes one the selected set.
''' </summary>
Public Class CycleParams
    Public Class ParamSet
        Public Property ProfileName As String = String.Empty
    End Class

    Private ReadOnly _sets As New Dictionary(Of Integer, ParamSet)

    Public ReadOnly Property SelectedIndex As Integer

    Public Function GetParam(index As Integer) As ParamSet
        If Not _sets.ContainsKey(index) Then _sets.Add(index, New ParamSet)
        Return _sets(index)
    End Function

    Public Sub SetParam(index As Integer)
        GetParam(index)
        _SelectedIndex = index
    End Sub
End Class

Partial Module Globals
    Public CycParams As New CycleParams
End Module
