''' <summary>
''' Reports the HPU's condition as five read-only flags. Each flag is computed on every read as the
''' negation of whether its matching alarm type is active in HardwareAlarmManager.Current. Nothing
''' is cached and the class holds no state of its own, so a flag is True exactly while its alarm is
''' not raised.
''' </summary>
Public Class HPUParameters

    Public ReadOnly Property MotorRunning() As Boolean
        Get
            Return Not HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.HPUMotorNotRuning)
        End Get
    End Property

    Public ReadOnly Property AccumulatorCharged() As Boolean
        Get
            Return Not HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.HPUAccumulatorNotCharged)
        End Get
    End Property

    Public ReadOnly Property FilterOK() As Boolean
        Get
            Return Not HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.HPUFilterClogged)
        End Get
    End Property

    Public ReadOnly Property OilTemperatureOK() As Boolean
        Get
            Return Not HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.HPUOilTempratureHigh)
        End Get
    End Property

    Public ReadOnly Property OilLevelOK() As Boolean
        Get
            Return Not HardwareAlarmManager.Current.IsInAlarm(HardwareAlarm.AlarmType.HPUOilLevelLow)
        End Get
    End Property

End Class
