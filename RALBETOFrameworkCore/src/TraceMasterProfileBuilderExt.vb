''' <summary>
''' Builds and saves a trace master from a list of captures, and checks whether captures are
''' compatible. MakeTraceMasterAndSave calls MakeTraceMaster, which treats the first capture as the
''' root and feeds the rest through TraceMasterBuilder, whose checks use CanBeMergedWith. The result
''' is saved as JSON under the trace master folder. A failure anywhere in that path comes back as a
''' failed Result carrying the exception message instead of propagating.
''' </summary>
Public Module TraceMasterProfileBuilderExt

    <Runtime.CompilerServices.Extension()>
    Public Function MakeTraceMasterAndSave(captures As List(Of PlottingCapture),
                                           traceMasterFileInfo As TraceMasterFileInfo,
                                           settingsSvc As ISettingsSvc) As Result(Of PlottingCapture)
        Try
            ' The master is built before the folder is created, so a capture that fails the checks
            ' leaves the disk untouched.
            Dim masterProfile = MakeTraceMaster(captures, PlottingCaptureExt.TraceFileTimeStamp(settingsSvc))

            Dim TraceMasterFolder = IO.Path.Combine(traceMasterFileInfo.TraceMasterFolderRootPath, TraceMasterFileInfo.TraceMasterFolderName)

            If Not IO.Directory.Exists(TraceMasterFolder) Then
                IO.Directory.CreateDirectory(TraceMasterFolder)
            End If

            ' The saved path comes from the file info's own prefix and variable part, not from the
            ' time stamp passed to MakeTraceMaster above.
            masterProfile.FileName = TraceMasterFileInfoExt.FullFilePath(traceMasterFileInfo)

            DataSerializer.Save(masterProfile, masterProfile.FileName, DataSerializerType.Json)

            Return New Result(Of PlottingCapture)(masterProfile, String.Empty, True)

        Catch ex As Exception
            Return New Result(Of PlottingCapture)(Nothing, ex.Message, False)
        End Try
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function MakeTraceMaster(captures As List(Of PlottingCapture), timeStamp As String) As PlottingCapture

        ' The first capture is the root. An empty list throws from this indexer, which
        ' MakeTraceMasterAndSave turns into a failed Result.
        Dim builder = New TraceMasterBuilder(captures(0))
        For Each capture In captures.Skip(1)
            builder.AddPlottingCapture(capture)
        Next
        ' The root is not counted, so a list holding only one capture throws here.
        If builder.PlottingCapturesThatWereUsed.Count = 0 Then
            Throw New Exception(LanguageI18N.I18N_noTraceF)
        End If
        Return builder.MakeMasterProfile(timeStamp)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function IsValid(capture As PlottingCapture) As Boolean
        Try
            ' ToDictionary throws on a repeated DetailedName, so a capture counts as valid only
            ' when all of its trace names are distinct.
            capture.GetPlottingTraces().ToDictionary(Function(p) p.DetailedName, Function(p) p)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function CanBeMergedWith(baseLineCapture As PlottingCapture, testCapture As PlottingCapture) As String

        Try
            ' The checks run in order and the first mismatch is returned; an empty string at the
            ' end means the captures can be merged.
            If testCapture.PressureUnit <> baseLineCapture.PressureUnit Then
                Return String.Format(LanguageI18N.I18N_pressureUnitsDoNotMatch, testCapture.FileName)
            End If

            If testCapture.SampleRate <> baseLineCapture.SampleRate Then
                Return String.Format(LanguageI18N.I18N_sampleRatesDoNotMatch, testCapture.FileName)
            End If

            If testCapture.Zones.Count <> baseLineCapture.Zones.Count Then
                Return String.Format(LanguageI18N.I18N_zoneCountsDoNotMatch, testCapture.FileName)
            End If

            ' Only the baseline's trace master zones are compared, and only in one direction, so
            ' extra plots in the test capture are not reported.
            For Each zone In baseLineCapture.PlottingZonesForTraceMaster

                Dim testZone = testCapture(zone.ZoneNumber)

                If testZone Is Nothing Then
                    Return String.Format(LanguageI18N.I18N_zoneMissingInFile, zone.ZoneNumber, testCapture.FileName)
                End If

                For Each plot As PlottingTrace In zone.Plots
                    If testZone(plot.DetailedName) Is Nothing Then
                        Return String.Format(LanguageI18N.I18N_plotMissingInFile, plot.DetailedName, testCapture.FileName, zone.ZoneNumber)
                    End If
                Next

                ' Duplicate names within a baseline zone are rejected, and only the first
                ' duplicated name is reported.
                Dim duplicateGroups = zone.Plots.GroupBy(Function(plot) plot.DetailedName).Where(Function(g) g.Count() > 1).ToList()

                If duplicateGroups.Any() Then
                    Return String.Format(LanguageI18N.I18N_noGroupsToMerge, duplicateGroups(0).Key)
                End If
            Next

            Return String.Empty

        Catch ex As Exception
            ' Any exception raised during the checks is reported as a generic error naming the
            ' test file.
            Return String.Format(LanguageI18N.I18N_errInTraceFile, testCapture.FileName)
        End Try

    End Function

End Module
