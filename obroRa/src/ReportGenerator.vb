Imports RALBETO.Framework.Core

''' <summary>
''' Base class for HTML reports. Each Generate call replaces Writer with a new ReportWriter, and
''' GenerateReport writes only through Writer during that call.
''' </summary>
Public MustInherit Class ReportGenerator

    ''' <summary>
    ''' microsoft word is strict about the header being written in the correct way, cheap hack is just to write the entire css here
    ''' </summary>
    Protected Writer As ReportWriter

    Protected MustOverride ReadOnly Property DirectoryPath As String

    Public MustOverride ReadOnly Property FileName As String

    Protected MustOverride Sub GenerateReport(setup As Setup)

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Generate a report based on the setup name provided
    ''' </summary>
    ''' <param name="setupName">Name of the setup for which to generate the report</param>
    ''' <returns>Report write object for writing to the UI and disk</returns>
    Public Function Generate(setupName As String) As ReportWriter
        Dim setup As New Setup(setupName)
        Try
            ' If Recall fails or throws, the result is the error page rather than Nothing.
            Dim bRv As Boolean = setup.Recall(True)
            If Not bRv Then
                Return GenerateError(setupName)
            End If

            ' Errors inside this overload are handled there: a message is shown and Nothing is
            ' returned, not the error page.
            Return Generate(setup)
        Catch ex As Exception
            Return GenerateError(setupName)
        End Try
    End Function

    ''' <summary>
    ''' Generates an error page in cases where Generate fails (e.g. the setup name provided is not available or valid)
    ''' </summary>
    ''' <param name="setupName">The desired setup name to label the error page with</param>
    ''' <returns>Report write object for writing to the UI and disk</returns>
    Public Function GenerateError(setupName As String) As ReportWriter
        Try
            If Not IO.Directory.Exists(DirectoryPath) Then
                IO.Directory.CreateDirectory(DirectoryPath)
            End If

            Writer = New ReportWriter
            _GenerateErrorReport(setupName)
            Return Writer
        Catch ex As Exception
            ' Returns Nothing if even the error page cannot be built, so callers must handle
            ' Nothing.
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
            Return Nothing
        End Try
    End Function

    Private Sub _GenerateErrorReport(setupName As String)
        WriteHtmlHeader(LanguageI18N.I18N_CannotGenerateReport, False)
        WriteHtmlBodyStart()

        ' Generate report header
        _WriteErrReportHeader(setupName, LanguageI18N.I18N_CannotGenerateReport)
        WriteTableEnd()

        WriteHtmlBodyEnd()
    End Sub

    Private Sub _WriteErrReportHeader(setupName As String, title As String)
        ' Report table to make report header
        Writer.Write("<table class='ralbetoTable'>")

        ' Report title
        Writer.Write($"<td class='centeredCell'><h1>{title}</h1>")
        '  Date
        Writer.Write($"<p>{LanguageI18N.I18N_rptDate}:{Now}</p></td>")

        Dim logoInfo As String = ImageHelpers.GetImage(IO.Path.Combine(Globals.sImagePath, "JaldenexLogo.png"))
        Writer.Write($"<td class='centeredCell'><img alt='NoImage' src='{logoInfo}'></td></tr>")

        ' Setup name
        Writer.Write("<tr>")
        Dim reportName = $"{setupName}"
        Writer.Write($"<td colspan='3'><h1>{reportName}</h1></td>")
        ' ReportName is set to the plain setup name, alongside the heading.
        Writer.ReportName = reportName
        Writer.Write("</tr></table><br>")
    End Sub

    ''' <summary>
    ''' Function to generate a report corresponding to a setup name
    ''' </summary>
    ''' <param name="setup">The setup ojbect</param>
    ''' <returns>Report write object for writing to the UI and disk</returns>
    Public Function Generate(Optional setup As Setup = Nothing) As ReportWriter
        ' With no setup given, the report uses the active setup, which may itself be Nothing.
        If setup Is Nothing Then
            setup = Globals.gActiveSetup
        End If

        Try
            ' CreateDirectory also creates any missing parent folders.
            If Not IO.Directory.Exists(DirectoryPath) Then
                IO.Directory.CreateDirectory(DirectoryPath)
            End If

            ' A fresh writer is made on each call; a ReportWriter returned earlier keeps its
            ' content.
            Writer = New ReportWriter

            GenerateReport(setup)

            Return Writer
        Catch ex As Exception
            ' Any failure, including a missing Reporting.css, is shown to the user and Nothing is
            ' returned.
            RALBETO.Framework.Core.UI.MessageBox.WillContinue(ex)
            Return Nothing
        End Try
    End Function

    Protected Sub WriteHtmlBodyStart()
        Writer.Write("<body>")
    End Sub

    Protected Sub WriteHtmlBodyEnd()
        Writer.Write("</body></html>")
    End Sub

    Protected Sub WriteHtmlHeader(title As String, wordBreak As Boolean)
        WriteHtmlHeaderBlock(title, wordBreak)
    End Sub

    Protected Sub WriteHtmlHeader(titles() As String, wordBreak As Boolean)
        ' Join with no delimiter uses a single space.
        WriteHtmlHeaderBlock(Join(titles), wordBreak)
    End Sub

    Private Sub WriteHtmlHeaderBlock(title As String, wordBreak As Boolean)
        Writer.Write("<!DOCTYPE html>")
        Writer.Write("<html lang='en'><head><meta http-equiv='Content-Type' content='text/html; charset=utf-8'>")
        Writer.Write($"<title>{title}</title>")
        ' The page title also becomes ReportType.
        Writer.ReportType = title
        Dim css As String = String.Empty
        ' The CSS is read on every header and inlined into a style block. A missing file throws.
        Using sr As IO.StreamReader = New IO.StreamReader(IO.Path.Combine(Globals.ReportCssPath, "Reporting.css"))
            css = sr.ReadToEnd
        End Using

        Writer.Write($"<style>{css}</style>")
        Writer.Write("</head>")
    End Sub

    Protected Sub WriteStdReportHeader(setup As Setup, title As String)
        ' Report table to make report header
        Writer.Write("<table class='ralbetoTable'>")
        ' Machine
        Writer.Write($"<tr><td class='centeredCell'><h1>{Globals.Controller.Capabilities.Name(ValueSelector.PendingValue)}</h1></td>")

        ' Report title
        Writer.Write($"<td class='centeredCell'><h1>{title}</h1>")
        '  Date
        Writer.Write($"<p>{LanguageI18N.I18N_rptDate}:{Now}</p></td>")

        Dim logoInfo As String = ImageHelpers.GetImage(IO.Path.Combine(Globals.sImagePath, "JaldenexLogo.png"))
        Writer.Write($"<td class='centeredCell'><img alt='NoImage' src='{logoInfo}'></td></tr>")

        ' Setup name
        Writer.Write("<tr>")
        Dim reportName = $"{setup.Name}"
        Writer.Write($"<td colspan='3'><h1>{reportName}</h1></td>")
        Writer.ReportName = reportName
        Writer.Write("</tr></table><br>")
    End Sub

    ''' <summary>
    ''' Header cells repeat: 3 columns with repeat 2 give 6 th cells in one row.
    ''' </summary>
    Protected Sub WriteTableStart(columns() As String, Optional repeat As Integer = 1)
        Writer.Write("<table class='ralbetoTable'>")
        Writer.Write("<tr class='centeredCell'>")
        For i As Integer = 1 To repeat
            For Each titleCol In columns
                Writer.Write($"<th>{titleCol}</th>")
            Next
        Next
        Writer.Write("</tr>")
    End Sub

    Protected Sub WriteTableEnd()
        Writer.Write("</table>")
    End Sub

    Protected Sub WriteContentHeader(columnSpan As Integer, label As String, skipLine As Boolean)
        ' skipLine adds an empty full-width row before the heading.
        If skipLine Then
            WriteBlankLine(columnSpan)
        End If
        WriteTableHeaderLine(columnSpan, label, skipLine)
    End Sub

    Protected Sub WriteContentHeader(columnSpan As Integer, labels() As String, skipLine As Boolean)
        If skipLine Then
            WriteBlankLine(columnSpan)
        End If
        WriteTableHeaderLine(columnSpan, Join(labels), skipLine)
    End Sub

    ''' <summary>
    ''' Adds a label entry where label is in the first column, and value
    ''' is in the second column of the current row.
    ''' </summary>
    ''' <param name="label">Left column value</param>
    ''' <param name="value">Right column value</param>
    Protected Sub WriteLabeledValue(label As String, value As Object)
        WriteNormalCell(label)
        ' value must not be Nothing; ToString is called on it.
        WriteNormalCell(value.ToString)
    End Sub

    Protected Sub WriteLabeledValue(labels As String(), value As Object)
        WriteNormalCell(Join(labels))
        WriteNormalCell(value.ToString)
    End Sub

    Protected Sub WriteBlankCells(count As Integer)
        For i = 1 To count
            ' Each blank cell is a label/value pair, so count 2 writes 4 td cells.
            WriteBlankCell()
        Next
    End Sub

    ''' <summary>
    ''' Add an empty cell without taking a new row.
    ''' </summary>
    Protected Sub WriteBlankCell()
        ' Writes two cells, matching one WriteLabeledValue pair.
        WriteLabeledValue(" ", " ")
    End Sub

    Protected Sub WriteRowStart()
        Writer.Write("<tr>")
    End Sub

    Protected Sub WriteRowEnd()
        Writer.Write("</tr>")
    End Sub

    Private Sub WriteBlankLine(columnSpan As Integer)
        ' The &nbsp; gives the row content so it keeps its height.
        Writer.Write($"<tr><td colspan='{columnSpan}'>&nbsp;</td></tr>")
    End Sub

    Private Sub WriteTableHeaderLine(columnSpan As Integer, label As String, center As Boolean)
        Writer.Write($"<tr><td class='subHeading' colspan='{columnSpan}'>{label}</td></tr>")
    End Sub

    Protected Sub WriteNormalCell(text As String)
        Writer.Write($"<td>{text}</td>")
    End Sub

End Class
