''' <summary>
''' Describes one column of the recipe file list table: its width, alignment, sort state, background
''' and header text. New columns start white and unsorted.
''' </summary>
Public Class RecipeFileListColumnDefinition
    Implements UI.ScrollableTableV2.IColumnDefinition


    Public Sub New(width As Integer, header As String, textAlign As ContentAlignment)
        Me.Width = width
        _header = header
        Me.TextAlign = textAlign

        BackColor = Color.White
        Sorting = SortOrder.None
    End Sub

    ''' <summary>
    ''' Stored as given and passed through Language.sTxt on every read of HeaderValue, so the header
    ''' follows the current language.
    ''' </summary>
    Private ReadOnly _header As String

    Public Property HeaderValue As String Implements UI.ScrollableTableV2.IColumnDefinition.HeaderValue
        Get
            Return Language.sTxt(_header)
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property TextAlign As ContentAlignment _
        Implements UI.ScrollableTableV2.IColumnDefinition.TextAlign

    Public Property Width As Integer _
        Implements UI.ScrollableTableV2.IColumnDefinition.Width

    Public Property Sorting As SortOrder _
        Implements UI.ScrollableTableV2.IColumnDefinition.Sorting

    Public Property BackColor As Color Implements UI.ScrollableTableV2.IColumnDefinition.BackColor

End Class
