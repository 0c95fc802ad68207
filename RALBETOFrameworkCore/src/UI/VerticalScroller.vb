Namespace UI

''' <summary>
''' Enables vertical scrolling on the container control.
''' </summary>
Public Class VerticalScroller
	''' <summary>
	''' Minimum vertical spacing between controls, also used as a scrolling deadband.
	''' </summary>
	Public Const scrollingDeadband As Integer = 10

	Private ReadOnly container As Control
	Private minScrollDisplacement As Integer
	Private maxScrollDisplacement As Integer
	Private currentScrollDisplacement As Integer
	Private _accumulatedDisplacement As Int32 = 0
	Private lastMouseY As Integer
	Private isMouseDown As Boolean = False
	Private isScrolling As Boolean = False
	Private restoreState As New Dictionary(Of Control, Boolean)
	Private _enabled As Boolean = True

	Public Event VerticalScrollStarted(ByVal sender As Object, ByVal e As EventArgs)

	Public Property Enabled As Boolean
		Get
			Return _enabled
		End Get
		Set(ByVal value As Boolean)
			' Without this guard, setting the same value twice would attach the handlers twice,
			' and each move would be applied twice.
			If _enabled <> value Then
				_enabled = value
				If value Then
					AddDeepHandlers(container)
				Else
					RemoveDeepHandlers(container)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Size() As Size
		Get
			Return container.Size
		End Get
	End Property

	Public Shared Function EnableScrolling(ByVal container As Control) As VerticalScroller
		Return New VerticalScroller(container)
	End Function

	''' <summary>
	''' Enables scrolling on the container control.
	''' </summary>
	''' <param name="container"></param>
	''' <remarks></remarks>
	Public Sub New(ByVal container As Control)
		Me.container = container
		' Mouse events go to the control under the pointer, so every descendant gets the handlers,
		' and ControlAdded covers children added later.
		AddDeepHandlers(container)
	End Sub

	Public Sub MakeVisible(ByVal control As Control)
		' Going through screen coordinates also works for controls nested below the direct
		' children.
		Dim containerCoordinates As Rectangle = control.RectangleToScreen(control.ClientRectangle)
		Dim clientCoordinates As Rectangle = container.RectangleToClient(containerCoordinates)
		If clientCoordinates.Top < 0 Then
			' Example: Top -30 shifts by +30; Bottom 250 in a 200-high container shifts by -50.
			ShiftChildren(-clientCoordinates.Top)
		ElseIf clientCoordinates.Bottom > container.Height Then
			ShiftChildren(container.Height - clientCoordinates.Bottom)
		End If
	End Sub

	Public ReadOnly Property LastScrolledOffset() As Integer
		Get
			Return _accumulatedDisplacement
		End Get
	End Property

	''' <summary>
	''' Scroll back to top.
	''' </summary>
	''' <remarks></remarks>
	Public Sub ScrollToTop()
		ShiftChildren(-_accumulatedDisplacement)
	End Sub

	Public Sub Scroll(ByVal yDisplacement As Integer)
		ShiftChildren(yDisplacement)
	End Sub

	''' <summary>
	''' Scroll to top and clear the accumulated scroll offset.
	''' </summary>
	Public Sub Reset()
		ScrollToTop()
		_accumulatedDisplacement = 0
	End Sub

	''' <summary>
	''' Adds our event handlers to the comtainer and its child controls.
	''' </summary>
	''' <param name="control"></param>
	''' <remarks></remarks>
	Private Sub AddDeepHandlers(ByVal control As Control)
		AddHandler control.ControlAdded, AddressOf ControlAddedHandler
		AddHandler control.MouseDown, AddressOf MouseDownHandler
		AddHandler control.MouseLeave, AddressOf MouseLeaveHandler
		AddHandler control.MouseMove, AddressOf MouseMoveHandler
		AddHandler control.MouseUp, AddressOf MouseUpHandler
		For Each ctl As Control In control.Controls
			AddDeepHandlers(ctl)
		Next
	End Sub

	''' <summary>
	''' Removes our event handlers from the container and its child controls.
	''' </summary>
	''' <param name="control"></param>
	''' <remarks></remarks>
	Private Sub RemoveDeepHandlers(ByVal control As Control)
		RemoveHandler control.ControlAdded, AddressOf ControlAddedHandler
		RemoveHandler control.MouseDown, AddressOf MouseDownHandler
		RemoveHandler control.MouseLeave, AddressOf MouseLeaveHandler
		RemoveHandler control.MouseMove, AddressOf MouseMoveHandler
		RemoveHandler control.MouseUp, AddressOf MouseUpHandler
		For Each ctl As Control In control.Controls
			RemoveDeepHandlers(ctl)
		Next
	End Sub

	''' <summary>
	''' Adds handlers when a new child control is added to the container.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub ControlAddedHandler(ByVal sender As Object, ByVal e As ControlEventArgs)
		AddDeepHandlers(e.Control)
	End Sub

	''' <summary>
	''' Handle MouseDown event.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub MouseDownHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
		' Events from nested children can repeat the press, so only the first one starts a drag.
		' When the content fits, no drag starts and later moves are ignored.
		If Not isMouseDown Then
			If ComputeDisplacementLimits(True) Then
				lastMouseY = GetMouseLocation.Y
				isMouseDown = True
				isScrolling = False
				currentScrollDisplacement = 0
			End If
		End If
	End Sub

	''' <summary>
	''' If the mouse has left the container, stop scrolling.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub MouseLeaveHandler(ByVal sender As Object, ByVal e As EventArgs)
		' Leaves raised by children are ignored, since moving between children stays inside the
		' panel.
		If sender Is container Then
			StopScrolling()
		End If
	End Sub

	''' <summary>
	''' Handle MouseMove event.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub MouseMoveHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
		If isMouseDown Then
			Dim mouseP As Point = GetMouseLocation()
			' Ends the drag once the pointer is outside the container's client area, even when the
			' event came from a child.
			If mouseP.X < 0 Or mouseP.Y < 0 Or mouseP.X >= container.Width Or mouseP.Y >= container.Height Then
				' Mouse has left our panel.
				StopScrolling()
				Exit Sub
			End If

			Dim n As Integer
			Dim d As Integer = mouseP.Y - lastMouseY
			' Until the pointer has moved more than scrollingDeadband pixels from the press point,
			' nothing scrolls, so a short tap still reaches the control under it. lastMouseY is
			' not updated before then, so the first shift includes the whole deadband distance.
			If Not isScrolling AndAlso Math.Abs(d) > scrollingDeadband Then
				' Scrolling may have just started; check if we should disable the container's controls.
				isScrolling = True
				restoreState.Clear()
				' Only direct children are disabled and recorded. A child added during the drag is
				' not restored by StopScrolling.
				For Each ctrl As Control In container.Controls
					' Disable the control and remember its previous state.
					restoreState.Add(ctrl, ctrl.Enabled)
					ctrl.Enabled = False
				Next
				RaiseEvent VerticalScrollStarted(Me, New EventArgs())
			End If
			If isScrolling Then
				' Apply deadband/bounds logic.
				n = currentScrollDisplacement + d
				' Clamps this step to the limits. Example: min -300, current -290, d -25 gives n
				' -315, so d becomes -10.
				If n < minScrollDisplacement Then
					d = minScrollDisplacement - currentScrollDisplacement
				ElseIf n > maxScrollDisplacement Then
					d = maxScrollDisplacement - currentScrollDisplacement
				End If
			End If
			If isScrolling AndAlso d <> 0 Then
				' lastMouseY only moves when the content moves. While pinned at a limit, the
				' pointer must come back to where the limit was hit before the content moves
				' again.
				lastMouseY = mouseP.Y
				currentScrollDisplacement += d
				ShiftChildren(d)
			End If
		End If
	End Sub

	''' <summary>
	''' Handle MouseUp event.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub MouseUpHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
		StopScrolling()
	End Sub

	''' <summary>
	''' Computes min/max scrolling limits.
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function ComputeDisplacementLimits(ByVal setMax As Boolean) As Boolean
		' Compute min/max scroll limits.
		Dim min As Integer = Integer.MaxValue
		Dim max As Integer = Integer.MinValue
		For Each ctl As Control In container.Controls
			' Hidden children do not count toward the limits.
			If ctl.Visible Then
				' It's tempting to restrict the max check to 
				' non-decending controls only, but I'll leave it be.
				If ctl.Top < min Then
					min = ctl.Top
				End If
				If ctl.Bottom > max Then
					max = ctl.Bottom
				End If
			End If
		Next
		' No visible children.
		If max = Integer.MinValue Then
			Return False
		ElseIf max - min <= container.Height Then
			' No scope for scrolling.
			Return False
		Else
			If setMax Then
				' Limits are relative to where the children are at mouse down, because
				' currentScrollDisplacement restarts at 0. Example: top child at -40 and bottom at
				' 500 in a 200-high container gives max 40 and min -300.
				maxScrollDisplacement = -min  ' Minimum deadband from the top.
			End If
			minScrollDisplacement = container.Height - max  ' Minimum deadband from the bottom.
			Return True
		End If
	End Function

	''' <summary>
	''' Returns mouse location relative to the parent control.
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetMouseLocation() As Point
		' Screen position mapped to the container gives the same coordinates whichever child
		' raised the event.
		Return container.PointToClient(System.Windows.Forms.Control.MousePosition)
	End Function

	''' <summary>
	''' Shift all children by deltaY pixels.
	''' </summary>
	''' <param name="deltaY"></param>
	''' <remarks></remarks>
	Private Sub ShiftChildren(ByVal deltaY As Integer)
		For Each ctrl As Control In container.Controls
			ctrl.Location = New Point(ctrl.Location.X, ctrl.Location.Y + deltaY)
		Next
		' Every shift is counted, including those from Scroll and MakeVisible, so ScrollToTop can
		' undo them all.
		_accumulatedDisplacement += deltaY
	End Sub

	''' <summary>
	''' Disable scrolling and re-enable the container's controls.
	''' </summary>
	Public Sub StopScrolling()
		' Calling this with no drag under way does nothing. Enabled states are restored only if
		' the deadband was passed.
		If isMouseDown Then
			isMouseDown = False
			If isScrolling Then
				isScrolling = False
				For Each entry As KeyValuePair(Of Control, Boolean) In restoreState
					entry.Key.Enabled = entry.Value
				Next
			End If
		End If
	End Sub

End Class
End Namespace
