''' <summary>
''' An axis or cursor label format. Format is a .NET numeric format string such as "G2", handed to
''' the chart's label style.
''' </summary>
Public Class FormatString
    Public Sub New(mode As FormatStringMode, format As String)
        Me.Mode = mode
        Me.Format = format
    End Sub

    Public ReadOnly Property Mode As FormatStringMode

    Public ReadOnly Property Format As String
End Class
