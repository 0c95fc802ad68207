Public Class ListViewItemDateComparer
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
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim returnVal As Integer = -1
        ' col must be a valid SubItems index for both rows.
        Dim x_TextStr As String = CType(x, ListViewItem).SubItems(col).Text()
        Dim y_TextStr As String = CType(y, ListViewItem).SubItems(col).Text()
        Dim x_Text As DateTime = _GetParsedDate(x_TextStr)
        Dim y_Text As DateTime = _GetParsedDate(y_TextStr)
        ' Two unparseable cells compare equal, and an unparseable cell counts as the latest date,
        ' so it sorts after every valid date in ascending order. A cell holding DateTime.MaxValue
        ' itself is treated the same way.
        If x_Text = DateTime.MaxValue AndAlso y_Text = DateTime.MaxValue Then Return 0
        If x_Text = y_Text Then returnVal = 0
        If x_Text > y_Text Then returnVal = 1
        If x_Text < y_Text Then returnVal = -1
        If order = Windows.Forms.SortOrder.Descending Then
            returnVal *= -1
        End If
        Return returnVal
    End Function

    ''' <summary>
    ''' DateTime.MaxValue marks a parse failure. Parsing follows the current culture's date format.
    ''' </summary>
    Public Shared Function _GetParsedDate(ByVal dateIn As String) As DateTime
        Dim TempDateTime As DateTime = Nothing
        If Not Date.TryParse(dateIn, TempDateTime) Then
            Return DateTime.MaxValue
        End If
        Return TempDateTime
    End Function
End Class
