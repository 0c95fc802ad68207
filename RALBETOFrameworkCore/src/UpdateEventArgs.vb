''' <summary>
''' What the updater reports: Message is the text to show, ControllerMessage what the controller
''' answered to a command (empty where there is none).
''' </summary>
Public Class UpdateEventArgs
    Inherits EventArgs

    Public Sub New(message As String, Optional controllerMessage As String = "")
        Me.Message = message
        Me.ControllerMessage = controllerMessage
    End Sub

    Public ReadOnly Property Message As String
    Public ReadOnly Property ControllerMessage As String
End Class
