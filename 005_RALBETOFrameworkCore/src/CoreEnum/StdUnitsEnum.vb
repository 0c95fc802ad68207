Namespace CoreEnum
''' <summary>
''' Byte-backed with explicit numbers, so no member's value depends on declaration order.
''' </summary>
Public Enum StdUnitsEnum As Byte
    None = 0
    Distance = 1
    Secs = 2
    Speed = 3
    Pressure = 4
    Temperature = 5
    Number = 6
    Proportional = 7
    Integral = 8
    Derivative = 9
    Msecs = 10
    Percent = 11
    MasterPassword = 12
    ProductionPassword = 13
    SetupPassword = 14
    Password = 15
    Current = 16
End Enum
End Namespace
