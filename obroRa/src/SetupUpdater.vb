''' <summary>
''' Shared setup batch updater that waits 4000 ms before dispatching changes.
''' </summary>
Public Class SetupUpdater
    Inherits CommittableVarDelayedUpdater

    Public Shared TheUpdater As SetupUpdater = New SetupUpdater

    Private Sub New()
        Delay = 4000
    End Sub

End Class
