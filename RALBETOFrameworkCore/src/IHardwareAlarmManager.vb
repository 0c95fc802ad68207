' Contract for reading and clearing active hardware alarms and the error log, with change and
' poll-completed events.
Option Explicit On

Public Interface IHardwareAlarmManager
    Event AlarmsChanged As EventHandler
    Event PollCompleted As EventHandler

    Function GetActiveAlarms() As IEnumerable(Of HardwareAlarmBase)
    Function ClearActiveAlarms() As Boolean

    Function GetErrorLog() As IEnumerable(Of HardwareAlarmBase)
    Function ClearErrorLog() As Boolean
End Interface
