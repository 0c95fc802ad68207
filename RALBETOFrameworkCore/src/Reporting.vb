' Builds an HTML report as one growing string, and each Write method appends markup to a shared
' StringBuilder. Calls must come in document order: WriteDocumentStart (or WriteDocumentHeader),
' the report header, then tables opened by WriteTableStart, filled with lines or cells and closed
' by WriteTableEnd, and finally WriteDocumentEnd. ToString returns whatever has been written so
' far. Arguments are inserted verbatim, so they may carry HTML fragments.
Imports System.Resources
Imports System.Drawing
Imports System.Text

Public Class Reporting
    ''' <summary>
    ''' Nothing ever clears this builder, so reusing an instance appends a second document after the
    ''' first.
    ''' </summary>
    Private _stringBuilder As New StringBuilder()
    ''' <summary>
    ''' Read when WriteDocumentStart runs, so set it first or the style block is empty.
    ''' </summary>
    Public Property Css As String
    Public Property LogoPath As String
    Public Property Logo As Bitmap

    Public Sub WriteDocumentHeader(titles As IEnumerable(Of String))
        ' Joins the titles with single spaces. For example, {"Run", "42"} gives the title "Run
        ' 42".
        Me.WriteDocumentStart(Join(titles.ToArray(), " "))
    End Sub

    Public Sub WriteDocumentStart(documentTitle As String)
        ' Leaves body and html open. WriteDocumentEnd closes them.
        _stringBuilder.Append("<!DOCTYPE html>")
        _stringBuilder.Append("<html lang='en'><head><meta http-equiv='Content-Type' content='text/html; charset=utf-8' />")
        _stringBuilder.Append($"<title>{documentTitle}</title>")
        _stringBuilder.Append($"<style>{Me.Css}</style>")
        _stringBuilder.Append("</head>")
        _stringBuilder.Append("<body>")
    End Sub

    Public Sub WriteDocumentEnd()
        _stringBuilder.Append("</body></html>")
    End Sub

    Public Sub WriteReportHeader(title As String)
        ' The shorter overloads pass empty strings and Nothing. Empty left titles and subtitles
        ' are then left out of the full overload's output.
        WriteReportHeader(title, String.Empty, String.Empty, Nothing)
    End Sub

    Public Sub WriteReportHeader(title As String, subTitle As String)
        WriteReportHeader(title, subTitle, String.Empty, Nothing)
    End Sub

    Public Sub WriteReportHeader(title As String, subTitle As String, leftTitle As String)
        WriteReportHeader(title, subTitle, leftTitle, Nothing)
    End Sub

    Public Sub WriteReportHeader(title As String, logo As Bitmap)
        WriteReportHeader(title, String.Empty, String.Empty, logo)
    End Sub

    Public Sub WriteReportHeader(title As String, subTitle As String, logo As Bitmap)
        WriteReportHeader(title, subTitle, String.Empty, logo)
    End Sub

    Public Sub WriteReportHeader(title As String, subTitle As String, leftTitle As String, logo As Bitmap)
        ' Writes one row with an optional left title, the main title stamped with the current
        ' date, and the logo. The optional subtitle row spans three columns.
        _stringBuilder.Append("<table class='ralbetoTable'><tr>")

        If Not String.IsNullOrEmpty(leftTitle) Then
            _stringBuilder.Append($"<td class='centeredCell'><h1>{leftTitle}</h1></td>")
        End If

        _stringBuilder.Append($"<td class='centeredCell'><h1>{title}</h1>")
        ' Now is formatted with the current culture at the moment of the call.
        _stringBuilder.Append($"<p>{LanguageI18N.I18N_Date}:{Now}</p></td>")

        Dim logoImage = ImageHelpers.GetImage(logo)
        ' The logo cell is written even when logo is Nothing. The browser then shows the alt text
        ' if the source does not load.
        _stringBuilder.Append($"<td class='centeredCell'><img alt='NoImage' src='{logoImage}'></td></tr>")

        If Not String.IsNullOrEmpty(subTitle) Then
            _stringBuilder.Append($"<tr><td colspan='3'><h1>{subTitle}</h1></td></tr>")
        End If

        _stringBuilder.Append("</table><br>")
    End Sub

    ''' <summary>
    ''' Repeats the full column list across one header row. For example, {"A","B"} with repeat 2
    ''' gives four headers: A B A B. A repeat below 1 gives an empty header row.
    ''' </summary>
    Public Sub WriteTableStart(columns As String(), Optional repeat As Integer = 1)
        _stringBuilder.Append($"<table class='ralbetoTable'>")

        _stringBuilder.Append("<tr class='centeredCell'>")
        For r As Integer = 1 To repeat
            For Each col As String In columns
                _stringBuilder.Append($"<th>{col}</th>")
            Next
        Next

        _stringBuilder.Append("</tr>")
    End Sub

    Public Sub WriteTableEnd()
        _stringBuilder.Append("</table>")
    End Sub

    ''' <summary>
    ''' Pass the table's header cell count so the label spans the whole row.
    ''' </summary>
    Public Sub WriteTableHeader(columnSpan As Integer, label As String)
        _stringBuilder.Append($"<tr><td class='subHeading' colspan='{columnSpan}'>{label}</td></tr>")
    End Sub

    Public Sub WriteTableBlankLine(columnSpan As Integer)
        _stringBuilder.Append($"<tr><td colspan='{columnSpan}'>&nbsp;</td></tr>")
    End Sub

    ''' <summary>
    ''' Use between WriteTableLineStart and WriteTableLineEnd to build rows with any number of
    ''' cells.
    ''' </summary>
    Public Sub WriteTableCell(text As String)
        _stringBuilder.Append($"<td>{text}</td>")
    End Sub

    Public Overrides Function ToString() As String
        Return _stringBuilder.ToString()
    End Function

    Public Sub WriteTableLineStart()
        _stringBuilder.Append("<tr>")
    End Sub

    Public Sub WriteTableLineEnd()
        _stringBuilder.Append("</tr>")
    End Sub

    ''' <summary>
    ''' Writes a two-cell label and value row in one call.
    ''' </summary>
    Public Sub WriteTableLine(label As String, value As String)
        _stringBuilder.Append("<tr>")
        _stringBuilder.Append($"<td>{label}</td>")
        _stringBuilder.Append($"<td>{value}</td>")
        _stringBuilder.Append("</tr>")
    End Sub

    ''' <summary>
    ''' Writes one cell per value, in enumeration order.
    ''' </summary>
    Public Sub WriteTableLine(values As IEnumerable(Of String))
        _stringBuilder.Append("<tr>")
        For Each value As String In values
            _stringBuilder.Append($"<td>{value}</td>")
        Next
        _stringBuilder.Append("</tr>")
    End Sub

    Public Sub WriteBreak()
        _stringBuilder.Append($"<br>")
    End Sub


End Class
