''' <summary>
''' One standard actuator: its motor type index (p6672+n), name and resolution in counts per mm.
''' </summary>
Public Class StandardActuatorDefinition
    Public Property Id As Integer
    Public Property Name As String
    Public Property Resolution As Single
End Class
