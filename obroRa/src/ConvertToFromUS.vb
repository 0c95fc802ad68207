' Converts numeric text with a period decimal point into the decimal separator given at
' construction, trimming the result.
Option Explicit On
Option Strict On

Public Class ConvertToFromUS

    Private _CurrentDecimalSeparator As String
    Private _CurrentGroupSeparator As String

    Public Sub New(ByVal CurrentDecimalSeparator As String, ByVal CurrentGroupSeparator As String)
        Me._CurrentDecimalSeparator = CurrentDecimalSeparator
        Me._CurrentGroupSeparator = CurrentGroupSeparator
    End Sub
    Public Function ReplaceFromUSToCurrent(ByRef text As String) As String
        ' With a period decimal separator and no group separator, the text is returned unchanged,
        ' without trimming.
        If _CurrentDecimalSeparator = "." And _CurrentGroupSeparator = "" Then
            Return text
        End If
        Dim textToChange As String = text
        textToChange = textToChange.Replace(".", _CurrentDecimalSeparator)
        textToChange = textToChange.Trim
        ' A lone period such as " . " becomes an empty string rather than a bare separator.
        If Trim(text) = "." Then textToChange = ""
        Return Trim(textToChange)
    End Function

End Class
