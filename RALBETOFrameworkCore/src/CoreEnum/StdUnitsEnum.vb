Namespace CoreEnum
''' <summary>
''' Byte-backed with explicit numbers, so no member's value depends on declaration order.
''' </summary>
Public Enum StdUnitsEnum As Byte
    ''' <summary>
    ''' None is 0, the default of any StdUnitsEnum field left unassigned, and the value behind the
    ''' Text and no-unit aliases below.
    ''' </summary>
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
    ''' <summary>
    ''' The four password kinds, 12 to 15, share the same byte range as the physical units.
    ''' </summary>
    MasterPassword = 12
    ProductionPassword = 13
    SetupPassword = 14
    Password = 15
    Current = 16
    ' The same units under the other names that callers use.
    [Nothing] = None : NoUnits = None : eNoUnits = None : stdNONE = None : Text = None
    ''' <summary>
    ''' Inch names alias Distance as well, so a value alone cannot tell inches from millimetres;
    ''' both are byte 1 and compare equal.
    ''' </summary>
    mm = Distance : Millimeter = Distance : Millimeters = Distance : Millimetres = Distance : Milimeter = Distance
    metric = Distance : MinorLength = Distance : PreLoad = Distance : Inch = Distance : Inches = Distance
    Second = Secs : Seconds = Secs : sec = Secs : stdSEC = Secs : Time = Secs : MinSecTime = Secs
    ''' <summary>
    ''' rpm shares byte 3 with mm per second, so a Speed value does not record which rate it means.
    ''' </summary>
    mmSec = Speed : mm_sec = Speed : MM_Per_Sec = Speed : MillimeterPerSecond = Speed : rpm = Speed
    Bar = Pressure : BarGauge = Pressure : Pressure_BarG = Pressure : Psi = Pressure : PressurePsi = Pressure : PressureUnits = Pressure
    DegreeCelsius = Temperature
    SignedInteger = Number : [Decimal] = Number
    milliseconds = Msecs
    Percentage = Percent : percentReadOnly = Percent
    Amps = Current
End Enum
End Namespace
