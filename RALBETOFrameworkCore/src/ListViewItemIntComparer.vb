''' <summary>
''' Orders ListView items by the whole number in one subitem column, for sorting a list by that
''' column; the constructor sets the column and direction, defaulting to the first column,
''' ascending.
''' </summary>
Public Class ListViewItemIntComparer
    Implements IComparer


    Private col As Integer
    Private order As Windows.Forms.SortOrder
    Public Sub New()
        col = 0
        order = Windows.Forms.SortOrder.Ascending
    End Sub

    Public Sub New(ByVal column As Integer, ByVal order As Windows.Forms.SortOrder)
        col = column
        Me.order = order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim returnVal As Integer = -1
        ' Integer.Parse throws on empty, decimal or out-of-range text, so each compared cell must
        ' hold a plain integer such as "42" or "-7".
        Dim x_Text As Integer = Integer.Parse(CType(x, ListViewItem).SubItems(col).Text())
        Dim y_Text As Integer = Integer.Parse(CType(y, ListViewItem).SubItems(col).Text())
        If x_Text = y_Text Then returnVal = 0
        If x_Text > y_Text Then returnVal = 1
        If x_Text < y_Text Then returnVal = -1
        If order = Windows.Forms.SortOrder.Descending Then
            ' Flip the sort order for descending.
            returnVal *= -1
        End If

        Return returnVal
    End Function
End Class
