' Batches committable variables for delayed handling. Update queues a variable once and starts a
' timer. When the timer elapses, the whole queue is handed on a new thread to the UpdateProc
' delegate, and then each variable's UpdateToCurrent is called. The timer handler and the worker
' both take the shared committable-variable lock, so no variable changes while a batch is
' collected or processed. Subclasses provide one shared instance each and may change Delay.
Imports RALBETO.Framework.Core.Core
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core.UI

Imports System
Imports System.Collections.Generic
Imports System.Threading
Imports System.Timers
Public MustInherit Class CommittableVarDelayedUpdater
    Implements IDisposable

    Private Shared _updateVariableThreadCount As Integer = 0

    Public Delegate Sub UpdateHandler(ByVal variables() As CommittableVarBase)

    Protected Sub New()
        _timerDelayedOutput = New System.Timers.Timer
    End Sub

    Public ReadOnly Property HasPendingOutputs() As Boolean
        Get
            ' True while variables are queued but not yet handed to a worker thread.
            Return _updateList.Count > 0
        End Get
    End Property

    Public Property UpdateProc() As UpdateHandler
        Get
            Return _updateProc
        End Get
        Set(ByVal value As UpdateHandler)
            _updateProc = value
        End Set
    End Property

    Public Sub Abort()
        _timerDelayedOutput.Stop()
    End Sub

    ''' <summary>
    ''' Duplicate requests are ignored and do not restart the timer.
    ''' </summary>
    Public Sub Update(ByVal cv As CommittableVarBase)
        If Not _updateList.Contains(cv) Then
            _updateList.Add(cv)
            TriggerDelayedOutput()
        End If
    End Sub

    Public Sub Remove(ByVal cv As CommittableVarBase)
        If _updateList.Contains(cv) Then
            _updateList.Remove(cv)
        End If
    End Sub

    Private Sub TriggerDelayedOutput()
        _timerDelayedOutput.Interval = Delay
        _timerDelayedOutput.Start()
    End Sub

    ''' <summary>
    ''' Milliseconds from queuing to dispatch, read each time the timer is started.
    ''' </summary>
    Public Delay As Integer = 10
    Private _updateProc As UpdateHandler = Nothing
    Private _updateList As New List(Of CommittableVarBase)
    Private WithEvents _timerDelayedOutput As System.Timers.Timer

    Private Sub timerDelayedOutput_Elapsed(ByVal sender As Object, ByVal e As EventArgs) Handles _timerDelayedOutput.Elapsed
        SyncLock CommittableVarBase._committableVarLock
            ' Without a handler, the queue is left intact for a later tick.
            If _updateProc Is Nothing Then
                Return
            End If

            _timerDelayedOutput.Stop()

            If _updateList.Count > 0 Then
                ' The batch is copied and the list cleared under the lock, so variables queued
                ' after this point go into the next batch.
                Dim updList(_updateList.Count - 1) As CommittableVarBase
                Array.Copy(_updateList.ToArray, updList, _updateList.Count)

                _updateList.Clear()

                Dim updateVariablesThread As New Thread(AddressOf UpdateVariables)
                updateVariablesThread.Name = String.Format("Update Variables {0}", _updateVariableThreadCount)
                _updateVariableThreadCount += 1
                ' The thread receives the batch and the handler as they are now, so replacing
                ' UpdateProc later does not affect this batch.
                updateVariablesThread.Start(New Object() {updList, _updateProc})
            End If
        End SyncLock
    End Sub

    Private Sub UpdateVariables(ByVal arg As Object)
        SyncLock CommittableVarBase._committableVarLock
            Dim arglist() As Object = DirectCast(arg, Object())
            Dim vars As CommittableVarBase() = DirectCast(arglist(0), CommittableVarBase())
            Dim updateProc As UpdateHandler = DirectCast(arglist(1), UpdateHandler)

            updateProc(vars)

            ' Runs after the handler, so each variable then takes its pending IO value as the
            ' confirmed one.
            For Each cv As CommittableVarBase In vars
                cv.UpdateToCurrent()
            Next
        End SyncLock
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                _timerDelayedOutput.Enabled = False
                _timerDelayedOutput.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region

End Class
