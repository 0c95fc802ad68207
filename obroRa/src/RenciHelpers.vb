Imports Renci.SshNet

Public Module RenciHelpers

    ''' <summary>
    ''' takes a client to kill and kills the connection
    ''' </summary>
    ''' <typeparam name="T">the BaseClient</typeparam>
    ''' <param name="client"></param>
    Public Sub KillConnection(Of T As BaseClient)(ByRef client As T)
        If client Is Nothing Then Return
        If client.IsConnected Then client.Disconnect()
        client = Nothing
    End Sub

End Module
