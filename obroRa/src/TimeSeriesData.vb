' Builds synthetic time series: flat lines, rectangular spikes, sine-modulated triangular bugs and
' seeded noisy spikes. AddSpike and AddBug build a full-length offset sequence with the Make
' helpers and add it sample by sample onto an existing series, keeping its start offset and sample
' rate. The Make functions return lazy LINQ sequences covering indices 0 to count − 1.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting

Public Module TimeSeriesData
  Public Function FlatLine(start_offset As Double, sample_rate As Double, count As Integer, yVal As Double) As ITimeSeries
    Return New TimeSeries(start_offset, sample_rate, [Enumerable].Repeat(yVal, count))
  End Function

  Public Function AddSpike(time_series As ITimeSeries, starting_index As Integer, width As Integer, height As Double) As ITimeSeries
    Dim spike As IEnumerable(Of Double) = MakeSpike(time_series.Values.Count, starting_index, width, height)

    ' The offset sequence has the same count as the input, so Zip keeps the full series length.
    Return New TimeSeries(time_series.StartOffset, time_series.SampleRate,
                          time_series.Values.Zip(spike, Function(f, s) f + s))
  End Function


  Public Function AddBug(time_series As ITimeSeries, starting_index As Integer, width As Integer, height As Double, segment_count As Integer) As ITimeSeries
    Dim bug As IEnumerable(Of Double) = MakeBug(time_series.Values.Count, starting_index, width, height, segment_count)

    Return New TimeSeries(time_series.StartOffset, time_series.SampleRate,
                          time_series.Values.Zip(bug, Function(f, s) f + s))
  End Function

  Public Function MakeSpike(count As Integer, starting_dex As Integer, width As Integer, height As Double) As IEnumerable(Of Double)
    ' The window is inclusive at both ends, so width + 1 samples are raised: start 10, width 4
    ' sets indices 10 to 14.
    Return Enumerable.Range(0, count).Select(Function(dex) If((dex >= starting_dex And dex <= starting_dex + width), height, 0))
  End Function


  Public Function MakeBug(count As Integer, starting_dex As Integer, width As Integer, height As Double, segemnts As Integer) As IEnumerable(Of Double)
    Dim tents As IEnumerable(Of Double) = MakeTent(count, starting_dex, width, height)
    ' The division is floating point, so width 10 over 4 segments gives a period of 2.5 samples.
    Dim waves As IEnumerable(Of Double) = MakeWaves(count, width / segemnts)

    Return tents.Zip(waves, Function(f, s) f * s)
  End Function

  Public Function MakeTent(count As Integer, starting_dex As Integer, width As Integer, height As Double) As IEnumerable(Of Double)
    ' The tent peaks at starting_dex + width / 2 and falls linearly to 0 at both window ends:
    ' start 10, width 4 gives 0, 0.5 × height, height, 0.5 × height, 0 for indices 10 to 14.
    Return Enumerable.Range(0, count).Select(Function(dex) If((dex >= starting_dex And dex <= starting_dex + width), height * (1 - 2 * Math.Abs(starting_dex + width / 2 - dex) / width), 0))
  End Function

  Public Function MakeWaves(count As Integer, period As Double) As IEnumerable(Of Double)
    Return Enumerable.Range(0, count).Select(Function(dex) Math.Sin(dex * Math.PI * 2 / period))
  End Function

  Public Function MakeNoisySpike(total_length As Integer, base_level As Double,
                                 start_index As Integer, end_index As Integer,
                                 noise_level As Double, seed As Integer) As IEnumerable(Of Double)

    Dim rand As New Random(seed)

    ' Samples lie in base_level ± noise_level / 2 inside the window and are 0 outside it. The one
    ' seeded Random is captured by the lazy sequence, so enumerating it a second time continues
    ' the generator and yields different values.
    Return Enumerable.Range(0, total_length).Select(
      Function(dex) If(dex >= start_index And dex <= end_index, base_level + rand.NextDouble * noise_level - noise_level / 2, 0)
      )
  End Function

End Module
