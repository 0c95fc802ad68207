Imports RALBETO.Framework.Core
Imports Renci.SshNet
Imports RSG

''' <summary>
''' Runs shell commands on the controller over an SSH connection of its own. The promise resolves
''' with the controller's answer (trimmed) in ControllerMessage when the command exits with 0 and
''' is rejected otherwise.
''' </summary>
Public Class RemoteCommand
    Implements IDisposable

    Private ReadOnly _logger As ILoggingSvc
    Private ReadOnly _ssh As SshClient

    Public Sub New(logger As ILoggingSvc, host As String, username As String, password As String)
        _logger = logger
        _ssh = New SshClient(host, username, password)
    End Sub

    ''' <summary>
    ''' arguments, when not empty, follow the command text after a space.
    ''' </summary>
    Public Function ExecuteRemoteCommandAsync(commandText As String, arguments As String) As IPromise(Of UpdateEventArgs)
        Dim promise As New Promise(Of UpdateEventArgs)
        Task.Run(Sub()
                     Dim answer As UpdateEventArgs
                     Try
                         If Not _ssh.IsConnected Then _ssh.Connect()
                         Using command = _ssh.RunCommand($"{commandText} {arguments}".Trim())
                             If command.ExitStatus <> 0 Then Throw New Common.SshException($"{commandText}: exit {command.ExitStatus} {command.Error}")
                             answer = New UpdateEventArgs(commandText, command.Result.Trim())
                         End Using
                     Catch ex As Exception
                         _logger.LogErrorException(commandText, ex)
                         promise.Reject(ex)
                         Return
                     End Try
                     promise.Resolve(answer)
                 End Sub)
        Return promise
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _ssh.Dispose()
    End Sub
End Class
