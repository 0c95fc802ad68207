' Wraps one object for drag-and-drop so that a drop target can retrieve it by the container's
' exact generic type.
Namespace UI
Public NotInheritable Class DragDropContainer(Of T)

    Private ReadOnly _draggedObject As T

    Public Sub New(draggedObject As T)
        Me._draggedObject = draggedObject
    End Sub

    Public Shared Function GetDraggedObject(ByVal e As System.Windows.Forms.DragEventArgs) As T

        Dim container = DirectCast(e.Data.GetData(GetType(DragDropContainer(Of T))), DragDropContainer(Of T))
        ' When no matching data is found, the caller gets T's default value.
        If container Is Nothing Then
            Return Nothing
        End If
        Return container._draggedObject

    End Function

End Class
End Namespace
