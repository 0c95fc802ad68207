Namespace UI
    ''' <summary>
    ''' Places nozzles of a mold map source in an even grid over the mold picture.
    ''' </summary>
    Public Module MoldMapSourceHelper

        ''' <summary>
        ''' Moves the nozzles with the given indices (all when Nothing) to the cells of a square
        ''' grid over the picture (1000 × 1000 without one), in index order, row by row.
        ''' </summary>
        Public Sub ResetNozzleLocations(source As IMoldMapSource, indices As Integer())
            If source Is Nothing Then Return
            If indices Is Nothing Then indices = Enumerable.Range(0, source.GetCount()).ToArray()
            If indices.Length = 0 Then Return
            Dim image = source.GetImage()
            Dim area = If(image Is Nothing, New Size(1000, 1000), image.Size)
            Dim columns = CInt(Math.Ceiling(Math.Sqrt(indices.Length)))
            Dim rows = CInt(Math.Ceiling(indices.Length / columns))
            For i = 0 To indices.Length - 1
                Dim column = i Mod columns, row = i \ columns
                source.GetNozzle(indices(i)).NozzleLocation = New Point(CInt((column + 0.5) * area.Width / columns), CInt((row + 0.5) * area.Height / rows))
            Next
        End Sub
    End Module
End Namespace
