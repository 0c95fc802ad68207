''' <summary>
''' Contract for objects that raise a Close event carrying a sender and EventArgs.
''' </summary>
Public Interface IOutOfWorkspace
	Delegate Sub CloseEventHandler(sender As Object, e As EventArgs)
	Event Close As CloseEventHandler
End Interface
