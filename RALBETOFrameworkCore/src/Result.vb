''' <summary>
''' Holds an operation's value, a message and a success flag, all fixed by the constructor and
''' exposed read-only. Value is stored whatever the Success flag says.
''' </summary>
Public Class Result(Of T)
    Public ReadOnly Property Value As T
        Get
            Return _value
        End Get
    End Property
    Public ReadOnly Property Message As String
        Get
            Return _message
        End Get
    End Property
    Public ReadOnly Property Success As Boolean
        Get
            Return _success
        End Get
    End Property
    Private _value As T
    Private _message As String
    Private _success As Boolean

    Public Sub New(val As T, msg As String, success As Boolean)
        _value = val
        _success = success
        _message = msg
    End Sub
End Class
