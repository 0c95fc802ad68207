''' <summary>
''' Serializable event payload carrying a single cancellation flag set at construction.
''' </summary>
<Serializable()>
Public Class RemoteEventArgs
    Public Sub New(isCancelled As Boolean)
        Me.IsCancelled = isCancelled
    End Sub
    Public Property IsCancelled As Boolean
End Class
