''' <summary>
''' Pairs a CursorId with a Boolean State value.
''' </summary>
Public Class CursorState
    Public Property Id As CursorId
    Public Property State As Boolean
End Class
