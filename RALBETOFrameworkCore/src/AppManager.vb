' Creates a Form from a class name inside an assembly file and runs it as the main window of its
' own message loop on a new STA thread, so Run returns at once. Run puts the AppFactoryOptions
' into the form's Tag and sets its startup location and size from it. When the form closes,
' Options is reread from Tag and the msgBack callback fires. IsCancelled is false while the loaded
' form runs and true once the thread's work ends. Cancel asks Windows Forms to exit and waits a
' bounded time for that work to finish.
Imports System.Security.Permissions
Imports System.Threading

<Serializable()>
Public MustInherit Class AppManager
    Inherits MarshalByRefObject

    Private _runTask As Task
    Private _form As Form

    Public Property Context As ApplicationContext

    Public Event Cancelled As RemoteEventHandler
    Public Event Created As RemoteEventHandler

    <SecurityPermission(SecurityAction.Demand, Flags:=SecurityPermissionFlag.ControlAppDomain)>
    Public Sub Run(ByVal assemblyFilePath As String, ByVal mainClassName As String, ByVal parameter As Object, ByVal msgBack As Action(Of Object))
        ' Runs on the caller's thread, so a parameter that is not AppFactoryOptions throws here,
        ' before any thread starts.
        Dim appOptions As AppFactoryOptions = CType(parameter, AppFactoryOptions)
        ' Everything in this lambda runs later on the STA thread; its exceptions stop at the Catch
        ' blocks below and never reach Run's caller.
        _runTask = _StartSTATask(
            Sub()
                Try
                    AddHandler Application.ThreadException,
                        Sub(s As Object, ev As ThreadExceptionEventArgs)
                            _ConsoleWrite(String.Format("AppManager task ThreadException '{0}'", ev.Exception.Message))
                        End Sub
                    AddHandler AppDomain.CurrentDomain.UnhandledException,
                        Sub(s As Object, ev As UnhandledExceptionEventArgs)
                            _ConsoleWrite(String.Format("AppManager has encountered an UnhandledException '{0}'", ev.ExceptionObject.Message))
                        End Sub
                    ' Loads the assembly from the path and calls the named class's parameterless
                    ' constructor; if the result is not a Form, the cast throws and the thread
                    ' ends through Finally.
                    _form = CType(Activator.CreateInstanceFrom(assemblyFilePath, mainClassName).Unwrap(), Form)
                    Options = appOptions
                    ' Tag carries the options into the form, which may replace them before
                    ' closing.
                    _form.Tag = Options
                    _form.Location = Options.StartupLocation
                    _form.Size = Options.StartupSize
                    Context = New ApplicationContext(_form)
                    AddHandler _form.FormClosing,
                        Sub(sender As Object, e As FormClosingEventArgs)
                            ' msgBack receives the original parameter object, so a new instance
                            ' the form put in Tag shows only through Options.
                            Options = CType(_form.Tag, AppFactoryOptions)
                            If msgBack IsNot Nothing Then
                                msgBack.Invoke(parameter)
                            End If
                        End Sub
                    AddHandler _form.Load,
                        Sub(s As Object, e As EventArgs)
                            ' Cleared on load, so IsCancelled reads false only while the form is
                            ' up.
                            IsCancelled = False
                        End Sub
                    _ConsoleWrite("AppManager task starting...")
                    If _form IsNot Nothing Then
                        ' Blocks this thread until the context's form closes or Application.Exit
                        ' ends the loop.
                        Application.Run(Context)
                    End If
                    _ConsoleWrite("AppManager task stopping...")
                Catch ex As OperationCanceledException
                    _ConsoleWrite(String.Format("AppManager task OperationCanceledException: {0}", ex.Message))
                Catch ex As Exception
                    _ConsoleWrite(String.Format("AppManager task Exception: {0}", ex.Message))
                Finally
                    _ConsoleWrite("AppManager task Finally A")
                    ' Reached on normal close, on failure and after Cancel alike.
                    IsCancelled = True
                    _ConsoleWrite("AppManager task Finally B")
                End Try
            End Sub)
    End Sub

    Public Property IsCancelled As Boolean

    Public Property Options As AppFactoryOptions

    ''' <summary>
    ''' Wraps a dedicated thread in a Task through a TaskCompletionSource, because Windows Forms
    ''' needs an STA thread and pool threads are MTA.
    ''' </summary>
    Private Function _StartSTATask(ByVal taskAction As Action) As Task
        Dim tcs As New TaskCompletionSource(Of Object)()
        Dim staThread As New Thread(
            Sub()
                Try
                    taskAction.Invoke()
                    ' SetResult and SetException throw on an already completed task, hence the
                    ' status check.
                    If tcs.Task.Status <> TaskStatus.RanToCompletion Then
                        tcs.SetResult(Nothing)
                    End If
                Catch ex As Exception
                    If tcs.Task.Status <> TaskStatus.RanToCompletion Then
                        tcs.SetException(ex)
                    End If
                End Try
            End Sub)
        ' The apartment state must be set before Start, or it cannot be changed.
        staThread.SetApartmentState(ApartmentState.STA)
        staThread.Start()
        Return tcs.Task
    End Function

    Public Sub Cancel()
        Try
            ' Does nothing if Run was never called or the thread has not created the form yet.
            If _runTask Is Nothing Then
                Return
            End If
            If _form Is Nothing Then
                Return
            End If
            Application.Exit()
            Dim count As Integer = 0
            ' Polls every 100 ms for at most 101 rounds, about ten seconds, then Wait adds up to
            ' one more second.
            While _runTask.Status <> TaskStatus.RanToCompletion
                Thread.Sleep(100)
                If count = 100 Then
                    Exit While
                End If
                count += 1
            End While
            ' Wait rethrows a faulted task's exception as AggregateException, which the Catch
            ' below logs.
            _runTask.Wait(1000)
            If _runTask.Status = TaskStatus.RanToCompletion Then
                ' A Task can be disposed only once it has completed.
                _runTask.Dispose()
            End If
            _ConsoleWrite("AppManager task Cancelled")
        Catch ex As Exception
            _ConsoleWrite(String.Format("AppManager exception in Cancel: {0}", ex.Message))
        Finally
            ' Always cleared, so a second Cancel returns at the first check.
            _runTask = Nothing
        End Try
    End Sub

    Private Sub _ConsoleWrite(ByVal msg As String)
    End Sub

    Public Delegate Sub RemoteEventHandler(ByVal sender As Object, ByVal args As RemoteEventArgs)

End Class
