''' <summary>
''' Sole instance of the IO batch updater, using the default 10 ms delay.
''' </summary>
Public Class IoVarDelayedUpdater
    Inherits CommittableVarDelayedUpdater

    Public Shared TheUpdater As IoVarDelayedUpdater = New IoVarDelayedUpdater

    Private Sub New()
    End Sub
End Class
