''' <summary>
''' Shows a status text with one to three dots appended in turn while the program waits. One
''' display runs at a time: starting another stops the previous one. In a ListBox the item that was
''' last when the display started gets the dots; in any other control its Text.
''' </summary>
Public Class DotAppender

    Private Shared ReadOnly _lock As New Object
    Private Shared _timer As Threading.Timer
    Private Shared _control As Control
    Private Shared _text As String
    Private Shared _index As Integer
    Private Shared _dots As Integer

    Public Shared Sub StartWaitDisplay(control As Control, text As String)
        SyncLock _lock
            StopWaitDisplay()
            _control = control
            _text = text
            Dim list = TryCast(control, ListBox)
            _index = If(list Is Nothing, -1, list.Items.Count - 1)
            _Show()
            _timer = New Threading.Timer(Sub()
                                             SyncLock _lock
                                                 _dots = (_dots Mod 3) + 1
                                                 _Show()
                                             End SyncLock
                                         End Sub, Nothing, 500, 500)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Stops the dots and leaves the text as it was given.
    ''' </summary>
    Public Shared Sub StopWaitDisplay()
        SyncLock _lock
            If _timer Is Nothing Then Return
            _timer.Dispose()
            _timer = Nothing
            _dots = 0
            _Show()
        End SyncLock
    End Sub

    Private Shared Sub _Show()
        Dim control = _control
        Dim index = _index
        Dim text = _text & New String("."c, _dots)
        Dim show As Action = Sub()
                                 If control.IsDisposed Then Return
                                 Dim list = TryCast(control, ListBox)
                                 If list Is Nothing Then
                                     control.Text = text
                                 ElseIf index >= 0 AndAlso index < list.Items.Count Then
                                     list.Items(index) = text
                                 End If
                             End Sub
        ' A control whose window has gone (its form closed) takes no more dots.
        If Not control.InvokeRequired Then show() Else If control.IsHandleCreated Then control.BeginInvoke(show)
    End Sub
End Class
