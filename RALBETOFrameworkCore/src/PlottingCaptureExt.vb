Imports System.Runtime.CompilerServices

''' <summary>
''' File names and reading of run-data files, and the merging of traces into a trace master.
''' </summary>
Public Module PlottingCaptureExt

    ''' <summary>
    ''' Now, in the TraceFileDateFormat setting (for example "ddd dd-MM-yyyy HH-mm-ss").
    ''' </summary>
    Public Function TraceFileTimeStamp(settingsSvc As ISettingsSvc) As String
        Return Date.Now.ToString(CStr(settingsSvc("TraceFileDateFormat")), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' "&lt;time stamp&gt;.&lt;recipe&gt;.&lt;cycle&gt;", without extension.
    ''' </summary>
    Public Function TraceFileName(settingsSvc As ISettingsSvc, recipeName As String, cycle As Integer) As String
        Return $"{TraceFileTimeStamp(settingsSvc)}.{recipeName}.{cycle}"
    End Function

    Public Function TraceFilePathAndName(settingsSvc As ISettingsSvc, folder As String, recipeName As String, cycle As Integer) As String
        Return IO.Path.Combine(folder, $"{TraceFileName(settingsSvc, recipeName, cycle)}.json")
    End Function

    Public Function ReadPlottingCaptureFromFile(filePath As String) As PlottingCapture
        Return DataSerializer.Read(Of PlottingCapture)(filePath, DataSerializerType.Json)
    End Function

    ''' <summary>
    ''' One trace like the first, whose values are the mean of the traces' values point by point,
    ''' as long as the shortest of them.
    ''' </summary>
    <Extension()>
    Public Function Merge(traces As IEnumerable(Of PlottingTrace)) As PlottingTrace
        Dim merged = traces.First().CopyButNoValues()
        Dim count = traces.Min(Function(t) t.Values.Count)
        For i = 0 To count - 1
            Dim index = i
            merged.Values.Add(traces.Average(Function(t) t.Values(index)))
        Next
        Return merged
    End Function
End Module
