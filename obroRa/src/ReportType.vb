''' <summary>
''' Numbers the report kinds, from Process at 0 to SoftwareOption at 7.
''' </summary>
Public Enum ReportType
    Process = 0
    Imm = 1
    Mold = 2
    System = 3
    Motor = 4
    Zones = 5
    AnalogInput = 6
    SoftwareOption = 7
End Enum
