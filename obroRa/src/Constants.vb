''' <summary>
''' Holds string setting keys for separators, pressure units and AI use, each named after its
''' constant.
''' </summary>
Public Class Constants
    Public Const DecimalSeparator As String = "DecimalSeparator"
    Public Const PressureUnits As String = "PressureUnits"
    Public Const GroupSeparator As String = "GroupSeparator"
    Public Const UseAi As String = "UseAI"
    Public Const PressureUnitsText As String = "PressureUnitsText"
End Class
