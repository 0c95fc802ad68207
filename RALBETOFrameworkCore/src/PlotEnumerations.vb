''' <summary>
''' Plot option enums: end time, screw position, monitor type and motor parameter.
''' </summary>
Public Enum PM_EndTime
    EOI
    EndOfMaster
    EndOfProfile
    FixedTime
End Enum

Public Enum PM_ScrewIndex
    ScrewPosition_1
    ScrewPosition_2
End Enum

Public Enum PM_MonitorType
    PinPosition
    PressureControl
End Enum

Public Enum PM_MotorParam
    PinPosition
    PressureControl
End Enum
