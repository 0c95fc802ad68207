''' <summary>
''' Values are implicit, 0 to 2 by order; reordering renumbers them.
''' </summary>
Public Enum PM_StartTime
    SOI
    StartOfProfile
    FixedTime
    ' The same start times under the other names that callers use.
    StartOfInjection = SOI : SOP = StartOfProfile : StartDelay = FixedTime : AfterSeconds = FixedTime
End Enum
