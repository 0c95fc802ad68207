' Moves DragData values through Windows Forms drag-and-drop. SetDragData stores the value in a
' DataObject, and GetDragData later reads it back by the same Serializable format. The generic
' helpers test for a typed payload, fetch it, or set the drop effect.
Imports System.Windows.Forms

Public Module DragDropHelpers
	Public Function GetDragData(e As IDataObject) As DragData
		Return e.GetData(DataFormats.Serializable)
	End Function

	Public Function GetDragData(e As DragEventArgs) As DragData
		Return GetDragData(e.Data)
	End Function

	Public Function SetDragData(dragData As DragData) As IDataObject
		Dim data As New DataObject
		data.SetData(DataFormats.Serializable, dragData)
		data.SetData(DataFormats.StringFormat, dragData)
		Return data
	End Function

	Public Function IsDataPresent(Of T)(e As DragEventArgs) As Boolean
		Return e.Data.GetDataPresent(GetType(T))
	End Function

	<System.Runtime.CompilerServices.Extension()>
	Public Function GetData(Of T)(e As DragEventArgs) As T
		If e.Data.GetDataPresent(GetType(T)) Then
			Return e.Data.GetData(GetType(T))
		End If

		' If no payload of type T is present, this returns the default of T instead of throwing.
		Return Nothing
	End Function

	<System.Runtime.CompilerServices.Extension()>
	Public Sub SetEffect(e As DragEventArgs, canDrag As Boolean, Optional goodEffects As DragDropEffects = DragDropEffects.All)
		e.Effect = If(canDrag, goodEffects, DragDropEffects.None)
	End Sub

End Module
