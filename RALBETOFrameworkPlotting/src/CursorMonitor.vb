''' <summary>
''' Receives CursorInfo from the CursorUpdaters it subscribes to and passes each non-null value to
''' its Plot through SetCursorInfo with False. The null check matters because an updater's Subscribe
''' at once replays its latest value, which is Nothing before any update. UnSubscribe disposes every
''' kept handle and clears the plot's annotations.
''' </summary>
Public Class CursorMonitor
    Implements IObserver(Of CursorInfo)

    Private _cancellers As New List(Of IDisposable)
    Private _name As String = Guid.NewGuid.ToString
    Private _plot As Plot

    Public Sub New(plot As Plot)
        Me._plot = plot
    End Sub

    Public Sub Subscribe(cursorUpdater As CursorUpdater)
        Me._cancellers.Add(cursorUpdater.Subscribe(Me))
    End Sub

    Public Sub UnSubscribe()
        ' Handles are removed from the list once disposed.
        Me._cancellers.ForEach(Sub(c) c.Dispose())
        Me._cancellers.Clear()
        Me._plot?.ClearAnnotation()
    End Sub

    Public Sub OnCompleted() Implements IObserver(Of CursorInfo).OnCompleted

    End Sub

    Public Sub OnError([error] As Exception) Implements IObserver(Of CursorInfo).OnError

    End Sub

    Public Sub OnNext(value As CursorInfo) Implements IObserver(Of CursorInfo).OnNext
        If value IsNot Nothing Then
            Me._plot.SetCursorInfo(value, False)
        End If
    End Sub
End Class
