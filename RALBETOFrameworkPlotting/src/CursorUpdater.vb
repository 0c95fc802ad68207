''' <summary>
''' Publishes CursorInfo to observers. Subscribe adds an observer only once and at once sends it the
''' latest value, and every call returns a fresh removal handle. SetCursorInfo stores the value for
''' later subscribers and forwards it to each observer in subscription order.
''' </summary>
Public Class CursorUpdater
    Implements IObservable(Of CursorInfo)

    Private _cursorSubscribers As New List(Of IObserver(Of CursorInfo))

    Private _cursorInfo As CursorInfo

    Public ReadOnly Property Subscribers As IEnumerable(Of IObserver(Of CursorInfo))
        Get
            Return Me._cursorSubscribers
        End Get
    End Property


    Public Function Subscribe(observer As IObserver(Of CursorInfo)) As IDisposable Implements IObservable(Of CursorInfo).Subscribe
        If Not Me._cursorSubscribers.Contains(observer) Then
            Me._cursorSubscribers.Add(observer)
            observer.OnNext(Me._cursorInfo)
        End If

        Return New CursorUnsubscriber(Me._cursorSubscribers, observer)
    End Function

    Public Sub SetCursorInfo(cursorInfo As CursorInfo)
        Me._cursorInfo = cursorInfo
        For Each observer In Me._cursorSubscribers
            observer.OnNext(cursorInfo)
        Next
    End Sub
End Class
