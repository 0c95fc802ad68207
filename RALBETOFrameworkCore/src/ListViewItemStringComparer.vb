''' <summary>
''' Orders ListView items by the text of one subitem column, with the column and direction set by
''' the constructor, defaulting to the first column, ascending.
''' </summary>
Public Class ListViewItemStringComparer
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
        ' String.Compare uses the current culture, so "apple" comes before "Banana" in ascending
        ' order.
        returnVal = String.Compare(CType(x, ListViewItem).SubItems(col).Text(),
                            CType(y, ListViewItem).SubItems(col).Text())
        If order = Windows.Forms.SortOrder.Descending Then
            ' Flip the sort order for descending.
            returnVal *= -1
        End If

        Return returnVal
    End Function
End Class
