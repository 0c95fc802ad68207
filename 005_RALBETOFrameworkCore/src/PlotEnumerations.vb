Public Enum PM_EndTime
    EOI
    EndOfMaster
    EndOfProfile
    FixedTime
    ' The same end times under the other names that callers use.
    EndOfInjection = EOI : EOP = EndOfProfile : EndAfterXseconds = FixedTime : EndOfMasterfile = EndOfMaster : EndOfTrace = EndOfMaster
End Enum

Public Enum PM_ScrewIndex
    ScrewPosition_1
    ScrewPosition_2
End Enum

''' <summary>
''' PM_MonitorType and PM_MotorParam have the same members but are distinct types.
''' </summary>
Public Enum PM_MonitorType
    PinPosition
    PressureControl
    ' The same monitor types under the other names that callers use.
    Position = PinPosition : CP = PinPosition : ProcessPM1 = PinPosition : PM_CYCLE_TIME = PinPosition
    PC = PressureControl : PRECNTRL = PressureControl : AntiCavPM1 = PressureControl : PM_TOLERANCE = PressureControl
End Enum

Public Enum PM_MotorParam
    PinPosition
    PressureControl
    ' The same parameters under the other names that callers use.
    Position = PinPosition : CP = PinPosition : ProcessPM = PinPosition
    Pressure = PressureControl : PC = PressureControl : AntiCavPM = PressureControl
End Enum
