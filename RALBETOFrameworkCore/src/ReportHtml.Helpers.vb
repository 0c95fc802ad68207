' Report extension methods that serialize report.Html as XML with an HTML doctype line in front.
' Save writes the result to a file, and GetContent returns the same text as a string.
Imports System.Runtime.CompilerServices

Public Module ReportHelpers

    <Extension()>
    Public Sub Save(report As ReportHtml.Report, filePath As String)
        DataSerializer.Save(report.Html, filePath, DataSerializerType.Xml, $"<!DOCTYPE html>{vbNewLine}")
    End Sub

    <Extension()>
    Public Function GetContent(report As ReportHtml.Report) As String
        Return DataSerializer.GetContent(report.Html, DataSerializerType.Xml, $"<!DOCTYPE html>{vbNewLine}")
    End Function

End Module
