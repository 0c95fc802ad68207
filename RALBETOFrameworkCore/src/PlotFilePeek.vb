''' <summary>
''' Parses a trace file name of the form date.name.cycle into PlotFilePeekData. It returns Nothing
''' when the leading part fails TryParseExact against the TraceFileDateFormat setting, or when
''' anything throws, such as a non-numeric cycle. If the name or the format contains a space, its
''' first space-separated word is dropped from both before parsing. With three dot parts, the middle
''' part is the name. With more parts, the middle ones are joined with a trailing space, e.g.
''' "X.a.b.7" gives Name "a b " and cycle 7. With two parts, Name stays Nothing.
''' </summary>
Public Class PlotFilePeek

    Public Shared Function ReadFile(filePath As String) As PlotFilePeekData
        Try
            Dim fileNameNoExt = IO.Path.GetFileNameWithoutExtension(filePath)
            Dim ext = IO.Path.GetExtension(filePath)
            Dim filePeekData As PlotFilePeekData
            Dim fileDate As Date
            Dim dataArray As String() = _GetValueWithoutDayOfWeek(fileNameNoExt).Split(New String() {"."}, StringSplitOptions.RemoveEmptyEntries)
            Dim fileNameDateFormat = CStr(CType(Splat.Locator.Current.GetService(GetType(ISettingsSvc)), ISettingsSvc)("TraceFileDateFormat"))

            If Not Date.TryParseExact(dataArray(0), _GetValueWithoutDayOfWeek(fileNameDateFormat), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fileDate) Then
                Return Nothing
            Else
                filePeekData = New PlotFilePeekData With
                {
                    .FileDate = fileDate,
                    .CycleNumber = Int32.Parse(dataArray.Last())
                }

                If (dataArray.Count = 3) Then
                    filePeekData.Name = dataArray.ElementAt(1)
                    filePeekData.CycleNumber = Int32.Parse(dataArray.ElementAt(2))
                Else
                    For i As Integer = 1 To dataArray.Count - 2
                        filePeekData.Name += $"{dataArray.ElementAt(i)} "
                    Next

                    filePeekData.CycleNumber = Int32.Parse(dataArray.ElementAt(dataArray.Count - 1))
                End If

                filePeekData.FileExtension = ext
                filePeekData.FullName = filePath

                Return filePeekData
            End If

        Catch ex As Exception

        End Try

        Return Nothing
    End Function

    Private Shared Function _GetValueWithoutDayOfWeek(value As String) As String
        Dim dataArray As String() = value.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)

        If (dataArray Is Nothing OrElse dataArray.Count < 2) Then
            Return value
        Else
            Return dataArray.Skip(1).Aggregate(Function(p, n) (p + " " + n))
        End If
    End Function

End Class
