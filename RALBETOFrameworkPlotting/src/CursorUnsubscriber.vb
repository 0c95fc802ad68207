''' <summary>
''' Removal handle returned by CursorUpdater.Subscribe. Dispose takes its observer out of the
''' updater's observer list, so no further CursorInfo reaches that observer; a second Dispose
''' changes nothing.
''' </summary>
Public Class CursorUnsubscriber
    Implements IDisposable

    Private _cursorObservers As List(Of IObserver(Of CursorInfo))

    Private _currentObserver As IObserver(Of CursorInfo)

    Public Sub New(cursorObservers As List(Of IObserver(Of CursorInfo)), currentObserver As IObserver(Of CursorInfo))
        Me._cursorObservers = cursorObservers
        Me._currentObserver = currentObserver
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Me._cursorObservers.Contains(Me._currentObserver) Then
            Me._cursorObservers.Remove(Me._currentObserver)
        End If
    End Sub
End Class
