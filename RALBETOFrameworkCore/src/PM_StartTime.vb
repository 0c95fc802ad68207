''' <summary>
''' Three start-time choices, numbered 0 to 2 in declaration order.
''' </summary>
Public Enum PM_StartTime
    SOI
    StartOfProfile
    FixedTime
End Enum
