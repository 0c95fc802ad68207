''' <summary>
''' Pressure units plus conversion factors: multiply PSI by PSIToBAR for bar, so 100 PSI gives about
''' 6.89 bar.
''' </summary>
Public Module Globals
    Public Enum PressureUnit
        PSI
        BAR
    End Enum

    Public Const PSIToBAR As Double = 0.0689475729
    Public Const BARToPSI As Double = 14.503773779685869
End Module
