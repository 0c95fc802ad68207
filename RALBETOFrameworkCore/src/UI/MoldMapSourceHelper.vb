Namespace UI
    ''' <summary>
    ''' Places nozzles of a mold map source in an even grid over the mold picture.
    ''' </summary>
    Public Module MoldMapSourceHelper

        ''' <summary>
        ''' Moves the nozzles with the given indices (all when Nothing) to the centres of the cells of
        ''' a square grid over the picture, in index order, row by row. A location is the nozzle's
        ''' top-left corner in the map's square space (MoldMap.StdSize), which spans the picture.
        ''' </summary>
        Public Sub ResetNozzleLocations(source As IMoldMapSource, indices As Integer())
            If source Is Nothing Then Return
            If indices Is Nothing Then indices = Enumerable.Range(0, source.GetCount()).ToArray()
            If indices.Length = 0 Then Return
            Dim area = MoldMap.StdSize
            Dim columns = CInt(Math.Ceiling(Math.Sqrt(indices.Length)))
            Dim rows = CInt(Math.Ceiling(indices.Length / columns))
            For i = 0 To indices.Length - 1
                Dim column = i Mod columns, row = i \ columns
                source.GetNozzle(indices(i)).NozzleLocation = New Point(CInt((column + 0.5) * area.Width / columns) - MoldMapNozzle.StdDimension \ 2, CInt((row + 0.5) * area.Height / rows) - MoldMapNozzle.StdDimension \ 2)
            Next
        End Sub
    End Module
End Namespace
