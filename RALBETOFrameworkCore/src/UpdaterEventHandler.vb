''' <summary>
''' Signature for handlers that receive the sender and an UpdateEventArgs.
''' </summary>
Public Delegate Sub UpdaterEventHandler(sender As Object, e As UpdateEventArgs)
