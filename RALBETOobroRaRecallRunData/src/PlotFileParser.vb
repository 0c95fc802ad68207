' Loads a JSON plotting capture from disk and gives every trace that holds values a new waveform
' plot, styled by the trace's name through the color, width and line-style lookups.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting

'PLOT FILE PARSER



Public Class PlotFileParser
    Public Shared Function ReadFile(filePath As String) As PlottingCapture
        Dim FileInfo As New IO.FileInfo(filePath)
        ' An empty file is rejected before deserialization is attempted, with a localized message.
        If FileInfo.Length = 0 Then
            Throw New Exception(LanguageI18N.I18N_InvalidSampleFileNoContent)
        End If
        Dim Capture = DataSerializer.Read(Of PlottingCapture)(filePath, DataSerializerType.Json)

        ' Traces without values are skipped and keep whatever Plot they were deserialized with.
        For Each Plot In Capture.Zones.SelectMany(Function(z) z.Plots.Select(Function(p) p).Where(Function(t) t.Values.Count > 0))
            With Plot
                Dim WavePlot As New WaveformPlot
                WavePlot.LineColor = PlottingTraceColors.GetColor(Plot.Name)
                WavePlot.LineWidth = PlottingTraceWidths.GetWidth(Plot.Name)
                WavePlot.LineStyle = PlottingTraceLines.GetLineStyle(Plot.Name)
                .Plot = WavePlot
            End With
        Next

        Return Capture
    End Function

End Class
