' Keeps a single lock-guarded list of active hardware alarms, with at most one entry per alarm
' type and motor, fed by PMAC alarm reports and by direct calls. Create builds the shared instance
' on first use and registers it with the Splat locator, and its constructor subscribes to PMAC's
' AlarmsChanged and PollCompleted events. Incoming alarms go through UpdateAlarm, which adds or
' removes entries and raises AlarmsChanged. Newly stored alarms are also written to the error log
' service. Clearing active alarms or the error log is refused while the controller is in an active
' cycle.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Threading
Imports obroRa.PMAC

Public Class HardwareAlarmManager
    Implements IHardwareAlarmManager

    ''' <summary>
    ''' Shared, so Create and every instance member lock the same object. SyncLock is reentrant, so
    ''' UpdateAlarm can call _AddAlarm, which locks again, without deadlocking.
    ''' </summary>
    Private Shared _lock As New Object
    Private _settingsSvc As ISettingsSvc
    Private _errorLoggingSvc As ErrorLoggingSvc
    Private Shared _current As HardwareAlarmManager = Nothing

    ''' <summary>
    ''' Reading this property goes through Create, so the first read constructs and registers the
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Current() As HardwareAlarmManager
        Get
            Return HardwareAlarmManager.Create()
        End Get
    End Property
    Public Event AlarmsChanged As EventHandler Implements IHardwareAlarmManager.AlarmsChanged
    Public Event PollCompleted As EventHandler Implements IHardwareAlarmManager.PollCompleted

    Private Sub New()
        _settingsSvc = Splat.Locator.Current.GetService(Of ISettingsSvc)()
        _errorLoggingSvc = Splat.Locator.Current.GetService(Of ErrorLoggingSvc)
        AddHandler PMAC.AlarmsChanged, AddressOf OnAlarmsChanged
        AddHandler PMAC.PollCompleted, AddressOf OnPollCompleted
    End Sub

    Public Function GetAlarms() As HardwareAlarm()
        SyncLock _lock
            ' Entries with null or empty Text are skipped, and ToArray returns a copy that callers
            ' can enumerate without holding the lock.
            Return _activeAlarms.Where(Function(a) Not String.IsNullOrEmpty(a.Text)).ToArray()
        End SyncLock
    End Function

    Public Function IsInAlarm(alarm As HardwareAlarm.AlarmType) As Boolean
        ' Matches only an entry stored with Motor -1; an alarm of the same type on a specific
        ' motor doesn't count.
        Return IsInAlarm(alarm, -1)
    End Function

    Public Function IsInAlarm(alarm As HardwareAlarm.AlarmType, motor As Integer) As Boolean
        SyncLock _lock
            Return _activeAlarms.Any(Function(h) h.Motor = motor And h.Alarm = alarm)
        End SyncLock
    End Function

    ''' <summary>
    ''' Drops alarms whose motor index is at or above numMotors. For example, with numMotors 4,
    ''' alarms on motors 4 and 5 are removed and those on 0 to 3 stay. AlarmsChanged fires only if
    ''' something was removed.
    ''' </summary>
    Public Sub PurgeExcessMotors(numMotors As Integer)
        SyncLock _lock
            Dim toRemove As New List(Of HardwareAlarm)()
            ' Matches are collected first because removing from _activeAlarms while enumerating it
            ' would throw.
            For Each alarm In _activeAlarms
                If alarm.Motor >= numMotors Then
                    toRemove.Add(alarm)
                End If
            Next
            If toRemove.Count > 0 Then
                For Each alarm In toRemove
                    _activeAlarms.Remove(alarm)
                Next
                RaiseEvent AlarmsChanged(Me, EventArgs.Empty)
            End If
        End SyncLock
    End Sub

    Private _activeAlarms As New List(Of HardwareAlarm)()
    Private Sub OnAlarmsChanged(sender As Object, e As PMAC.AlarmsChangedEventArgs)
        SyncLock _lock
            Dim changed As Boolean = False
            For Each alarm In e.Alarms
                ' With generateEvent False, alarms that change nothing raise no event of their
                ' own; one more event follows the loop if any alarm changed the list.
                If UpdateAlarm(alarm, False) Then changed = True
            Next
            If changed Then RaiseEvent AlarmsChanged(Me, EventArgs.Empty)
        End SyncLock
    End Sub

    Private Sub OnPollCompleted(sender As Object, e As EventArgs)
        SyncLock _lock
            ' Re-raised while holding _lock, so subscribers never run at the same time as changes
            ' to the alarm list.
            RaiseEvent PollCompleted(Me, e)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Empties the list without raising AlarmsChanged, unlike PurgeExcessMotors.
    ''' </summary>
    Public Sub RemoveAllAlarm()
        SyncLock _lock
            For x As Integer = _activeAlarms.Count - 1 To 0 Step -1
                _activeAlarms.RemoveAt(x)
            Next
        End SyncLock
    End Sub

    Public Function UpdateAlarm(alarm As HardwareAlarm, Optional generateEvent As Boolean = True) As Boolean
        SyncLock _lock
            Dim updated As Boolean = False
            Dim existing As Integer = -1
            For x As Integer = 0 To _activeAlarms.Count - 1
                ' An alarm is identified by type plus motor; text and timestamp aren't compared,
                ' so a repeated report of an active alarm isn't stored twice.
                If _activeAlarms(x).Alarm = alarm.Alarm AndAlso _activeAlarms(x).Motor = alarm.Motor Then
                    existing = x
                    Exit For
                End If
            Next

            ' A Clear action removes the match if there is one; any other action adds the alarm
            ' only when no match exists, so the first recorded entry is kept.
            If alarm.Action = HardwareAlarm.AlarmChange.Clear Then
                If existing <> -1 Then
                    _activeAlarms.RemoveAt(existing)
                    updated = True
                End If
            Else
                If existing = -1 Then
                    _AddAlarm(alarm)
                    updated = True
                End If
            End If

            ' With the default generateEvent True, the event fires even when nothing changed; the
            ' return value reports only whether the list changed.
            If updated OrElse generateEvent Then
                RaiseEvent AlarmsChanged(Me, EventArgs.Empty)
            End If

            Return updated
        End SyncLock
    End Function


    Private Sub _AddAlarm(alarm As HardwareAlarm)
        ' Alarms with blank text or a DateTime.MinValue timestamp are neither stored nor logged.
        ' The log line holds text, user and timestamp, separated by tabs.
        If alarm IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(alarm.Text) AndAlso alarm.TimeStamp <> DateTime.MinValue Then
            SyncLock _lock
                _activeAlarms.Add(alarm)
            End SyncLock
            If _errorLoggingSvc IsNot Nothing Then
                _errorLoggingSvc.Log(String.Format("{0}{1}{2}{3}{4}", alarm.Text.Trim(), ControlChars.Tab, alarm.User, ControlChars.Tab, alarm.TimeStamp))
            End If
        End If
    End Sub

    Public Shared Function Create() As HardwareAlarmManager
        SyncLock _lock
            ' The check runs inside _lock, so concurrent first calls create and register only one
            ' instance.
            If _current Is Nothing Then
                _current = New HardwareAlarmManager()
                Splat.Locator.CurrentMutable.RegisterConstant(_current, GetType(IHardwareAlarmManager))
            End If
            Return _current
        End SyncLock
    End Function

    Public Function GetActiveAlarms() As IEnumerable(Of HardwareAlarmBase) Implements IHardwareAlarmManager.GetActiveAlarms
        Return GetAlarms().Select(Function(a) DirectCast(a, HardwareAlarmBase))
    End Function

    Public Sub RefreshAlarm()
        RaiseEvent AlarmsChanged(Me, EventArgs.Empty)
    End Sub

    Public Function ClearActiveAlarms() As Boolean Implements IHardwareAlarmManager.ClearActiveAlarms
        ' Don't let operators clear the reason for the red light if we're still running a cycle
        If Globals.Controller.InActiveCycle() Then
            Return False
        End If
        ' Process-monitoring errors are removed first, then the clear-movement-error HMI command
        ' is staged and committed before listeners are notified; _activeAlarms itself isn't
        ' changed here.
        Globals.gActiveSetup.ProcessMonitoring.RemoveAllError()
        Globals.Controller.HmiChanged.PendingUserValue = PMDFunctions.EHmiAutoCmd.ClearMvmntErr
        CommittableVarBase.Commit()
        RaiseEvent AlarmsChanged(Me, EventArgs.Empty)
        Return True
    End Function

    Public Function GetErrorLog() As IEnumerable(Of HardwareAlarmBase) Implements IHardwareAlarmManager.GetErrorLog
        Return _errorLoggingSvc.GetErrorLog()
    End Function

    Public Function ClearErrorLog() As Boolean Implements IHardwareAlarmManager.ClearErrorLog
        Dim retVal As Boolean = False
        SyncLock _lock

            ' Uses the same active-cycle guard as ClearActiveAlarms; while a cycle runs it returns
            ' False and leaves the log as it is.
            If Not Globals.Controller.InActiveCycle() Then
                _errorLoggingSvc.ClearErrorLog()
                retVal = True
            End If
        End SyncLock
        Return retVal
    End Function
End Class
