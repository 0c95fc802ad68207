''' <summary>
''' The user that log entries and alarms are written under.
''' </summary>
Public Class User
    Public Property Name As String

    Public Sub New(name As String)
        Me.Name = name
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
