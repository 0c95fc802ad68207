''' <summary>
''' A button that items of the recipe lists are dropped on (rename, report, delete). It is
''' highlighted while something is dragged over it; its owner handles DragEnter, DragOver and
''' DragDrop.
''' </summary>
<System.ComponentModel.ToolboxItem(True)>
Public Class DropTarget
    Inherits Button

    Private _normalBackColor As Color

    Public Sub New()
        AllowDrop = True
    End Sub

    Protected Overrides Sub OnDragEnter(drgevent As DragEventArgs)
        _normalBackColor = BackColor
        BackColor = UI.UiStyles.ButtonSelectedColor
        MyBase.OnDragEnter(drgevent)
    End Sub

    Protected Overrides Sub OnDragLeave(e As EventArgs)
        BackColor = _normalBackColor
        MyBase.OnDragLeave(e)
    End Sub

    Protected Overrides Sub OnDragDrop(drgevent As DragEventArgs)
        BackColor = _normalBackColor
        MyBase.OnDragDrop(drgevent)
    End Sub
End Class
