' A Panel that attaches a VerticalScroller, which drags the panel's child controls up and down,
' once its window handle exists and only outside design mode. The Scrollable setting is stored in
' _scrollable and handed to the scroller when it is created. MakeVisible and ScrollToTop do
' nothing until then.
Namespace UI

<System.ComponentModel.ToolboxItem(True)>
Public Class VerticalScrollPanel
	Inherits System.Windows.Forms.Panel

	Private _verticalScroller As VerticalScroller = Nothing

	Private _scrollable As Boolean = True

	Protected Overrides Sub OnHandleCreated(e As EventArgs)
		MyBase.OnHandleCreated(e)
		' The null check stops a re-created handle from attaching a second scroller with a second
		' set of mouse handlers.
		If Not Helper.DesignMode AndAlso _verticalScroller Is Nothing Then
			_verticalScroller = New VerticalScroller(Me)
			_verticalScroller.Enabled = _scrollable
		End If
	End Sub

	Public Property Scrollable As Boolean
		Get
			' The value comes from the scroller, not _scrollable, so it reads False before the
			' handle exists even after setting True.
			Return If(_verticalScroller Is Nothing, False, _verticalScroller.Enabled)
		End Get
		Set(value As Boolean)
			If _scrollable <> value Then
				_scrollable = value
				If _verticalScroller IsNot Nothing Then
					_verticalScroller.Enabled = value
				End If
			End If
		End Set
	End Property

	Public Sub MakeVisible(ByVal control As Control)
		If _verticalScroller IsNot Nothing Then
			_verticalScroller.MakeVisible(control)
		End If
	End Sub

	Public Sub ScrollToTop()
		If _verticalScroller IsNot Nothing Then
			_verticalScroller.ScrollToTop()
		End If
	End Sub

	''' <summary>
	''' After insertion control's location is {0, 0}.
	''' </summary>
	''' <param name="control"></param>
	''' <returns></returns>
	Public Shared Function Insert(ByVal control As Control) As VerticalScrollPanel
		Dim panel As New VerticalScrollPanel
		panel.Parent = control.Parent
		control.Parent = Nothing
		' The panel takes the control's old bounds in the old parent, and the control moves to the
		' panel's top-left corner.
		panel.Location = control.Location
		panel.Size = control.Size
		control.Location = New Point(0, 0)
		control.Parent = panel
		Return panel
	End Function

End Class
End Namespace
