''' <summary>
''' Wi-Fi contract that mostly works asynchronously: find the first adapter, scan, list network
''' names, connect with a password and disconnect. The adapter string is passed to the listing,
''' connect and disconnect calls. It also starts and ends a named process, raises ProcessExited, and
''' reports connection changes.
''' </summary>
Public Interface IwiFi

	Function GetFirstAdapterAsync() As Threading.Tasks.Task(Of String)
	Function GetAvailableNetworkNames(ByVal adapter As String) As IEnumerable(Of String)
	Function ConnectAsync(ByVal availableNetwork As String, ByVal adapter As String, ByVal password As String) As Threading.Tasks.Task(Of Boolean)
	Function DisconnectAsync(ByVal adapter As String) As Threading.Tasks.Task
	Function ScanAsync() As Threading.Tasks.Task
	Function SupportsWiFiAsync() As Threading.Tasks.Task(Of Boolean)

	Sub ProcessStart(ByVal processName As String, Optional ByVal monitorName As String = Nothing)

	Event ProcessExited(ByVal name As String)
	Sub EndProcess()

	Function IsConnected() As Boolean
	Event ConnectionChanged(ByVal connected As Boolean)

End Interface
