''' <summary>
''' Integer-based IoVar that gets triggered by I/O updates.
''' </summary>
Partial Public MustInherit Class AlarmValueIoVar
    Inherits IoVar(Of Integer)

    ''' <summary>
    ''' Starts Unknown, so the first non-Unknown state raises an alarm without clearing anything
    ''' first.
    ''' </summary>
    Private _lastAlarmState As HardwareAlarm.AlarmType = HardwareAlarm.AlarmType.Unknown

    Protected MustOverride Function GetAlarmType(value As Integer) As HardwareAlarm.AlarmType

    Public Sub ClearAlarm()
        SetAlarmState(HardwareAlarm.AlarmType.Unknown)
    End Sub

    ''' <summary>
    ''' The alarm state is updated before the base class stores the value.
    ''' </summary>
    Public Overrides Sub Initialize(value As Integer)
        SetAlarmState(GetAlarmType(value))
        MyBase.Initialize(value)
    End Sub

    ''' <summary>
    ''' Acts only on a change: clears the previous alarm unless it was Unknown, then raises the new
    ''' one unless it is Unknown, so repeating a value never raises it again.
    ''' </summary>
    Private Sub SetAlarmState(state As HardwareAlarm.AlarmType)
        If _lastAlarmState <> state Then
            If _lastAlarmState <> HardwareAlarm.AlarmType.Unknown Then
                HardwareAlarmManager.Current.UpdateAlarm(New HardwareAlarm(MajorIndex, _lastAlarmState, HardwareAlarm.AlarmChange.Clear), True)
            End If
            If Not state = HardwareAlarm.AlarmType.Unknown Then
                HardwareAlarmManager.Current.UpdateAlarm(New HardwareAlarm(MajorIndex, state, HardwareAlarm.AlarmChange.Raise), True)
            End If
            _lastAlarmState = state
        End If
    End Sub

End Class
