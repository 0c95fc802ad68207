''' <summary>
''' Helper to get number of rows based on total of plots.
''' </summary>
''' <remarks>
''' PlotGridLayoutMap.NumberOfRows(4) = 2; this will return 2, then 4/2 = 2 columns
''' </remarks>
Public Class PlotGridLayoutMap
    ''' <summary>
    ''' Built once, on the first call to _Map.
    ''' </summary>
    Private Shared _myMap As Dictionary(Of Integer, Integer)

    ''' Gets number of rows for the given totalPlots.
    '''
    ''' <param name="totalPlots">Total of plots expecting to get grid partitions.</param>
    ''' <returns>Number of rows.</returns>
    Public Shared Function NumberOfRows(totalPlots As Integer) As Integer
        ' Only keys 1 to 256 exist. Any other count throws KeyNotFoundException.
        Return _Map()(totalPlots)
    End Function

    ''' Map to get number of rows per total plots.
    Private Shared Function _Map() As Dictionary(Of Integer, Integer)
        If _myMap Is Nothing Then
            ' each square in next value: max: 16
            _myMap = New Dictionary(Of Integer, Integer) From {
                {1, 1},
                {2, 2},
                {3, 3}
            }
            ' Perfect squares use their root, e.g. 9 gives 3 rows. Other counts use Round(sqrt) +
            ' 1: 5 gives 2.24, which rounds to 2, plus 1 = 3 rows; 7 gives 2.65, which rounds to
            ' 3, plus 1 = 4 rows.
            For i = 4 To 16 * 16
                Dim rowCount = Math.Sqrt(i)
                If Math.Truncate(rowCount) = rowCount Then
                    _myMap.Add(i, rowCount)
                Else
                    _myMap.Add(i, Math.Round(rowCount) + 1)
                End If
            Next
        End If
        Return _myMap
    End Function
End Class
