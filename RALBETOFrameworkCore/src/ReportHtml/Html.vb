' Models an HTML report as XmlSerializer-ready classes, where each field's attribute names the tag
' or attribute it becomes, and builds one through Report. Report's constructor creates the root
' Html with an embedded style sheet and three named divs (title, statistics and images), each
' holding a table with class basicStyle. It keeps references to those divs so that AddStatistic
' and AddImages can fill them later. The finished tree is read through Report.Html and handed to a
' serializer, and reference fields left as Nothing are not written out, so a Div emits only the
' children that were set.
Imports System.Xml.Serialization

Namespace ReportHtml

    ''' <summary>
    ''' Each Div in the list is written as a sibling div directly under body, in list order, because
    ''' XmlElement on a list writes its items without a wrapper element.
    ''' </summary>
    Public Class Body
        <XmlElement("div")>
        Public Divs As List(Of Div) = New List(Of Div)
    End Class

    Public Class Div
        <XmlAttribute("class")>
        Public ClassAttr As String

        <XmlElement("h2")>
        Public Heading As Heading

        <XmlElement("p")>
        Public Paragraph As Paragraph

        <XmlElement("table")>
        Public Table As Table

        <XmlElement("img")>
        Public Image As Image

        <XmlAttribute("name")>
        Public Name As String
    End Class

    Public Class Heading
        <XmlText()>
        Public Content As String
    End Class

    Public Class Paragraph
        <XmlText()>
        Public Content As String
    End Class

    <XmlRoot(ElementName:="html")>
    Public Class Html
        <XmlAttribute("lang")>
        Public Lang As String

        <XmlElement("head")>
        Public Head As Head = New Head

        <XmlElement("body")>
        Public Body As Body = New Body

    End Class

    Public Class Head
        <XmlElement("meta")>
        Public Metas As List(Of Meta) = New List(Of Meta)
        <XmlElement("style")>
        Public Style As Style = New Style
        <XmlElement("link")>
        Public Links As List(Of Link) = New List(Of Link)
        <XmlElement("script")>
        Public Scripts As List(Of Script) = New List(Of Script)

        <XmlElement("title")>
        Public Title As Title = New Title
    End Class

    ''' <summary>
    ''' The style text is kept as a list of lines, and AddStyle only appends, so sheets from
    ''' repeated calls accumulate.
    ''' </summary>
    Public Class Style
        <XmlText()>
        Public Lines As List(Of String) = New List(Of String)

        ''' <summary>
        ''' The first call seeds a leading newline so that the rules start on their own line inside
        ''' the style tag. Each closing brace then gets a newline after it, so "a{x}b{y}" is stored
        ''' as "a{x}", newline, "b{y}", newline, plus one more newline from the format.
        ''' </summary>
        Public Sub AddStyle(style As String)
            If (Lines.Count = 0) Then
                Lines.Add(Environment.NewLine)
            End If

            style = style.Replace("}", "}" + Environment.NewLine)
            Lines.Add(String.Format("{0}{1}", style, Environment.NewLine))
        End Sub
    End Class

    Public Class Title
        <XmlText()>
        Public Content As String
    End Class

    Public Class Meta
        <XmlAttribute("name")>
        Public Name As String
        <XmlAttribute("charset")>
        Public CharSet As String
        <XmlAttribute("content")>
        Public Content As String
        <XmlAttribute("http-equiv")>
        Public HttpEquiv As String
    End Class

    Public Class Link
        <XmlAttribute("rel")>
        Public Rel As String
        <XmlAttribute("href")>
        Public Href As String
    End Class

    Public Class Script
        <XmlAttribute("src")>
        Public Src As String
    End Class

    Public Class Image
        <XmlAttribute("src")>
        Public Src As String
    End Class

    ''' <summary>
    ''' Holds the document and direct references to its three divs, which AddStatistic and AddImages
    ''' write into after the constructor has set them up.
    ''' </summary>
    Public Class Report

        Private _html As Html

        Private _titleBlock As Div
        Private _statisticsBlock As Div
        Private _imagesBlock As Div

        Public Sub New(ByVal title As String, ByVal css As String)
            _html = New Html

            _html.Lang = "en"
            ' The head title stays empty, and the title argument appears only in the heading of
            ' the title table.
            _html.Head.Title.Content = String.Empty
            _html.Head.Style.AddStyle(css)

            _titleBlock = New Div With {
                .Name = "title",
                .Table = New Table With {
                    .ClassAttr = "basicStyle"
                }
            }

            Dim titleRow As TableRow = New TableRow
            Dim titleLine = New Heading()
            ' The heading text joins a fixed word, the given title and the current local time,
            ' with a newline between the title and the time.
            titleLine.Content = String.Format("obroRa {0}{1}{2}", title, Environment.NewLine, DateTime.Now)

            titleRow.Cells.Add(New TableCell With {
                .Heading = titleLine
            })

            _titleBlock.Table.Rows.Add(titleRow)

            _html.Body.Divs.Add(_titleBlock)

            _statisticsBlock = New Div With {
                .Name = "statistics",
                .Table = New Table With {
                    .ClassAttr = "basicStyle"
                }
            }

            ' Creates exactly one header row with one header cell, because AddStatistic always
            ' writes into Rows(0).Cells(0) and depends on this setup.
            _statisticsBlock.Table.Header.Rows.Add(New TableHeaderRow)
            _statisticsBlock.Table.Header.Rows(0).Cells.Add(New TableHeaderCell)

            _html.Body.Divs.Add(_statisticsBlock)

            _imagesBlock = New Div With {
                .Name = "images",
                .Table = New Table With {
                    .ClassAttr = "basicStyle"
                }
            }

            _html.Body.Divs.Add(_imagesBlock)

        End Sub

        ''' <summary>
        ''' Read at each AddImages call, so changing it affects only later calls.
        ''' </summary>
        Public Property MaxImagesPerRow As Integer = 2

        Public Sub AddStatistic(statistic As String)
            ' Each statistic becomes another p inside the single th, so all statistics stack in
            ' one cell in call order.
            _statisticsBlock.Table.Header.Rows(0).Cells(0).Paragraphs.Add(New Paragraph With {.Content = statistic})
        End Sub

        Public Sub AddImages(ByVal images As IEnumerable(Of String))

            ' Makes one td per image path and materializes them into an array so the loops below
            ' can pick cells by index.
            Dim tableCells As IEnumerable(Of TableCell) = images.Select(
                Function(i)
                    Return New TableCell With {
                        .Image = New Image With {
                            .Src = i
                        }
                    }
                End Function
            ).ToArray()

            Dim totalNumberOfImages As Integer = images.Count()

            ' Walks the cells in steps of MaxImagesPerRow and makes one tr per step. With four
            ' images and the default of 2, i takes the values 0 and 2, giving rows made of cells
            ' 0,1 and cells 2,3.
            For i As Integer = 0 To totalNumberOfImages - 1 Step MaxImagesPerRow
                Dim row As TableRow = New TableRow

                For j = i To i + MaxImagesPerRow - 1
                    row.Cells.Add(tableCells(j))
                Next

                ' Rows are appended to the images table, so repeated calls add new rows after the
                ' earlier ones.
                _imagesBlock.Table.Rows.Add(row)
            Next

        End Sub

        Public ReadOnly Property Html As Html
            Get
                Return _html
            End Get
        End Property


    End Class

    Public Class Table
        <XmlAttribute("class")>
        Public ClassAttr As String

        ''' <summary>
        ''' Header is created eagerly, so every Table writes a thead element even when it has no
        ''' rows.
        ''' </summary>
        <XmlElement("thead")>
        Public Header As TableHeader = New TableHeader

        '<table class="basicStyle">
        '	<thead>
        '		<tr>
        '			<th>Title</th>
        '			<th>Notes</th>
        '		</tr>
        '	</thead>
        '	<tbody>
        '	</tbody>
        '</table>

        <XmlElement("tbody")>
        Public Body As TableBody

        ''' <summary>
        ''' Rows are written as tr elements directly under table. Report fills these and leaves Body
        ''' as Nothing, so no tbody is written for its tables.
        ''' </summary>
        <XmlElement("tr")>
        Public Rows As List(Of TableRow) = New List(Of TableRow)
    End Class

    Public Class TableHeader
        <XmlElement("tr")>
        Public Rows As List(Of TableHeaderRow) = New List(Of TableHeaderRow)
    End Class

    Public Class TableHeaderRow
        <XmlElement("th")>
        Public Cells As List(Of TableHeaderCell) = New List(Of TableHeaderCell)
    End Class

    ''' <summary>
    ''' A th can carry both plain text and p children, and Report uses only the paragraphs.
    ''' </summary>
    Public Class TableHeaderCell
        <XmlText()>
        Public Content As String

        <XmlElement("p")>
        Public Paragraphs As List(Of Paragraph) = New List(Of Paragraph)
    End Class

    Public Class TableBody
        <XmlElement("tr")>
        Public Rows As List(Of TableRow) = New List(Of TableRow)
    End Class

    Public Class TableRow
        <XmlElement("td")>
        Public Cells As List(Of TableCell) = New List(Of TableCell)
    End Class

    Public Class TableCell

        <XmlText()>
        Public Content As String

        <XmlElement("img")>
        Public Image As Image

        <XmlElement("p")>
        Public Paragraphs As List(Of Paragraph) = New List(Of Paragraph)

        <XmlElement("h2")>
        Public Heading As Heading = New Heading
    End Class

End Namespace
