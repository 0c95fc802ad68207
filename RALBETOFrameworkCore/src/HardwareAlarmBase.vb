''' <summary>
''' Base alarm record that starts with empty text, an "unknown" user and its creation time.
''' </summary>
Public Class HardwareAlarmBase
  Public Sub New()
    Text = String.Empty
    Me.User = New User("unknown")
    TimeStamp = Now()
  End Sub

  Public Property Text As String

  Public Property User As User

  Public Property TimeStamp As DateTime
End Class
