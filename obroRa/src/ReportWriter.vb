' Accumulates report text: each Write appends its value and a line break to one StringBuilder, and
' Content returns everything written so far.
Imports System.Text

Public Class ReportWriter
    Private _stringBuilder As New StringBuilder

    Public ReadOnly Property Content As String
        Get
            Return _stringBuilder.ToString
        End Get
    End Property

    Public Property ReportType As String

    Public Property ReportName As String

    Public Sub Write(value As String)
        _stringBuilder.AppendLine(value)
    End Sub

End Class
