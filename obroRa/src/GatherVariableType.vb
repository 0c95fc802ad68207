''' <summary>
''' Numbers the kinds of gathered signals, from Position at 0 to Current at 6.
''' </summary>
Public Enum GatherVariableType
    Position = 0
    FollowingError = 1
    AnalogInput = 2
    StartOfInjection = 3
    ExtraAnalogInput = 4
    Pressure = 5
    Current = 6
End Enum
