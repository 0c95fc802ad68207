' Derives axis extents and trace visibility for plotting captures: value ranges from the scaled
' bounds of traces sharing a name, the time extent from sample counts and start offsets, and
' visibility from an injector number.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting

Public Class PlotHelpers
    Public Shared Function GetRange(traces As IEnumerable(Of PlottingTrace), name As String) As Framework.Plotting.Range
        Dim TraceMaxes = From t In traces
                         Where t.Name = name
                         Select t.ScaledMax

        Dim TraceMins = From t In traces
                        Where t.Name = name
                        Select t.ScaledMin

        ' With no trace of that name, both bounds fall back to 0, giving Range(0, 0). Two traces
        ' of that name with ScaledMin -2 and 1 and ScaledMax 5 and 8 give Range(-2, 8).
        Dim LastMax As Double = If(TraceMaxes.Count = 0, 0, TraceMaxes.Max)
        Dim LastMin As Double = If(TraceMins.Count = 0, 0, TraceMins.Min)

        Return New Framework.Plotting.Range(LastMin, LastMax)

    End Function

    Public Shared Function GetTimeScale(captures As IEnumerable(Of PlottingCapture)) As Double

        ' Only traces holding values contribute a start offset, and the latest one is added to
        ' every capture's duration.
        Dim Traces = captures.SelectMany(Function(c) c.Zones.SelectMany(Function(z) z.Plots)).Where(Function(t) t.Values.Count > 0)
        Dim latestStartOffset = (From t In Traces Select t.StartOffset).DefaultIfEmpty().Max
        ' SampleRate × NumberOfSamples plus the latest start offset, with 10% headroom. Rate 0.001
        ' × 5000 samples plus offset 0.5 gives 6.05. Without traces holding values the offset is 0,
        ' and without captures the scale is 0.
        Return captures.Select(Function(c) c.SampleRate * c.NumberOfSamples + latestStartOffset).DefaultIfEmpty().Max * 1.1
    End Function

    Public Shared Function AllowPlotThisPlot(Plot As PlottingTrace, InjectionAssignment As Int32)
        ' Injector 1 hides the second screw position and the second and third start-of-injection
        ' traces, and injector 2 hides the first and third. Any other number shows every trace.
        Select Case InjectionAssignment
            Case 1 'Traces to exclude for Injector 1
                If Plot.Name = "Screw Position 2" Or Plot.Name = "Start of Injection 2" Or Plot.Name = "Start of Injection 3" Then
                    Return False
                End If
            Case 2 'Traces to exclude for Injector 2
                If Plot.Name = "Screw Position 1" Or Plot.Name = "Start of Injection 1" Or Plot.Name = "Start of Injection 3" Then
                    Return False
                End If
            Case Else
        End Select

        Return True

    End Function

End Class
