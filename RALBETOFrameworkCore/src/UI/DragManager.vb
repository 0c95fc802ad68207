Namespace UI
    ''' <summary>
    ''' Watches a control (and, if asked, its child controls) and raises StartDrag once when the
    ''' mouse is pressed on it and moved further than the system drag distance. canStart, when
    ''' given, decides from the press point (in the control's coordinates) whether a drag may
    ''' start there. After a drag, Reset makes it ready for the next one.
    ''' </summary>
    Public Class DragManager
        Public Event StartDrag As EventHandler

        Private ReadOnly _control As Control
        Private ReadOnly _canStart As Func(Of Point, Boolean)
        Private _dragBox As Rectangle = Rectangle.Empty
        Private _started As Boolean

        Public Sub New(control As Control, includeChildren As Boolean, canStart As Func(Of Point, Boolean))
            _control = control
            _canStart = canStart
            _Attach(control)
            If includeChildren Then
                For Each child As Control In control.Controls
                    _Attach(child)
                Next
                AddHandler control.ControlAdded, Sub(s, e) _Attach(e.Control)
            End If
        End Sub

        Public Sub Reset()
            _dragBox = Rectangle.Empty
            _started = False
        End Sub

        Private Sub _Attach(target As Control)
            AddHandler target.MouseDown, AddressOf _MouseDown
            AddHandler target.MouseMove, AddressOf _MouseMove
            AddHandler target.MouseUp, Sub(s, e) Reset()
        End Sub

        Private Sub _MouseDown(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Left Then Return
            Dim screenPoint = CType(sender, Control).PointToScreen(e.Location)
            If _canStart IsNot Nothing AndAlso Not _canStart(_control.PointToClient(screenPoint)) Then Return
            Dim dragSize = SystemInformation.DragSize
            _dragBox = New Rectangle(screenPoint.X - dragSize.Width \ 2, screenPoint.Y - dragSize.Height \ 2, dragSize.Width, dragSize.Height)
            _started = False
        End Sub

        Private Sub _MouseMove(sender As Object, e As MouseEventArgs)
            If _started OrElse _dragBox = Rectangle.Empty OrElse e.Button <> MouseButtons.Left Then Return
            If Not _dragBox.Contains(CType(sender, Control).PointToScreen(e.Location)) Then
                _started = True
                RaiseEvent StartDrag(Me, EventArgs.Empty)
            End If
        End Sub
    End Class
End Namespace
