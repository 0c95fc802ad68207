' Checks a file name or path against the platform's invalid-character set. When any such
' characters are present, it shows the user a localized message listing them and returns False.
Imports System.IO

Public Class FilePathValidator

    Public Shared Function ValidateFileName(fileName As String) As Boolean
        Return _Validate(fileName, Path.GetInvalidFileNameChars())
    End Function

    Public Shared Function ValidatePathName(filePath As String) As Boolean
        Return _Validate(filePath, Path.GetInvalidPathChars())
    End Function

    Private Shared Function _Validate(fileName As String, invalidChars As IEnumerable(Of Char)) As Boolean
        Dim foundInvalidChars = fileName.Intersect(invalidChars)
        Dim isValid = (foundInvalidChars.Count() = 0)
        If (Not isValid) Then
            ' Intersect yields each offending character once, in order of first appearance, and
            ' Aggregate joins them with commas, so "a<b>" gives "<, >". This only runs when at
            ' least one was found, because Aggregate throws on an empty sequence.
            Dim foundInvalidCharsStr = foundInvalidChars.Select(Function(c) ($"{c}")).Aggregate(Function(p, n) (p + ", " + n))
            Dim msg = String.Format(LanguageI18N.I18N_FileNameInvalidCharsMsg, foundInvalidCharsStr)
            UI.MessageBox.Show($"{LanguageI18N.I18N_InvalidFileName}{vbNewLine}{vbNewLine}{msg}")
        End If

        Return (isValid)
    End Function
End Class
