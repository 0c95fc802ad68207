' Builds the HTML mold setup report. A private ReportGenerator subclass supplies the output
' directory, a fixed file name and the page body. The shared members create a new generator on
' each use, and GenerateReport passes the setup name to the inherited Generate and returns its
' ReportWriter. The overridden GenerateReport(Setup) writes a table pairing one mold image with
' one row per nozzle.
Option Strict On
Option Explicit On


Public Class MoldReport

    Private Class MoldReportGenerator
        Inherits ReportGenerator

        Protected Overrides ReadOnly Property DirectoryPath() As String
            Get
                Return sSystemActiveReports
            End Get
        End Property

        Public Overrides ReadOnly Property FileName() As String
            Get
                Return "LastMoldReport"
            End Get
        End Property

        ''' <summary>
        ''' The order is header, body start, standard report header, table, then body end, so the
        ''' table sits inside a complete page.
        ''' </summary>
        Protected Overrides Sub GenerateReport(ByVal setup As Setup)
            WriteHtmlHeader(I18N_rptMoldSetup, False)
            WriteHtmlBodyStart()
            WriteStdReportHeader(setup, I18N_rptMoldSetup)

            Writer.Write("<table class='ralbetoTable'>")
            'Write title
            Writer.Write(String.Format("<caption>{0}</caption>", I18N_rptImgAndNozzDesc))
            'Write column headers
            Writer.Write("<tr>")
            Writer.Write(String.Format("<th style='width:65%'>{0}</th>", I18N_rptImage))
            Writer.Write(String.Format("<th style='width:5%'>{0}</th>", I18N_rptNozz))
            Writer.Write(String.Format("<th style='width:30%'>{0}</th>", I18N_rptNozzDesc))
            Writer.Write("</tr>")

            ' There is one row per motor. When PendingUserValue is zero, only the caption and
            ' column headers are written.
            For i As Integer = 0 To setup.NumMotors.PendingUserValue - 1
                Writer.Write("<tr>")
                ' The image cell is written only in the first row and spans all rows. For example,
                ' with 3 motors, rowspan is 3 and rows two and three hold only the number and
                ' description.
                If i = 0 Then
                    Writer.Write(String.Format("<td rowspan='{0}'>", setup.NumMotors.PendingUserValue))
                    Dim imagePath = setup.GetMoldImageWithNozzlesString()
                    Writer.Write(String.Format("<img style='width:100%;height:auto;' src='{0}' alt='NoImage'>", imagePath))
                    Writer.Write("</td>")
                End If
                ' Nozzle numbers are shown 1-based, while GetNozzleDescription takes the 0-based
                ' index.
                Writer.Write(String.Format("<td>{0}</td>", i + 1))
                Dim nozzleDescription = setup.GetNozzleDescription(i)
                ' A blank or whitespace description becomes a non-breaking space, so the cell is
                ' never empty.
                If String.IsNullOrWhiteSpace(nozzleDescription) Then
                    nozzleDescription = "&nbsp;"
                End If
                Writer.Write(String.Format("<td>{0}</td></tr>", nozzleDescription))
            Next
            Writer.Write("</table>")

            WriteHtmlBodyEnd()
        End Sub

    End Class

    Public Sub New()
    End Sub

    Public Shared Function GenerateReport(ByVal setupName As String) As ReportWriter
        Dim generator As New MoldReportGenerator
        Return generator.Generate(setupName)
    End Function

    ''' <summary>
    ''' A generator is created only to read FileName, so this name always matches the one the
    ''' generator uses.
    ''' </summary>
    Public Shared ReadOnly Property ReportFileName() As String
        Get
            Dim generator As New MoldReportGenerator
            Return generator.FileName
        End Get
    End Property

End Class
