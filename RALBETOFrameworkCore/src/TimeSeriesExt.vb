Imports System.Runtime.CompilerServices

Public Module TimeSeriesExt

	<Extension()>
	Public Function TimeLength(time_series As ITimeSeries) As Double
		' SampleRate is used as the time between samples, so the length is the interval times the
		' count. An interval of 0.5 with 10 values gives 5.0, and a single sample still spans one
		' interval.
		Return time_series.SampleRate * time_series.Values.Count
	End Function

	<Extension()>
	Public Function StartTime(time_series As ITimeSeries) As Double
		' An empty series gives NaN. Every comparison with NaN is False, so InRange is False and
		' the early return in TimeBound is skipped.
		If (time_series.Values.Count = 0) Then Return Double.NaN

		Return time_series.StartOffset
	End Function

	<Extension()>
	Public Function EndTime(time_series As ITimeSeries) As Double
		If (time_series.Values.Count = 0) Then Return Double.NaN

		' The end lies one interval past the last sample. With offset 1, interval 0.5 and 4
		' values, the last sample is at 2.5 and EndTime is 3.0.
		Return time_series.StartOffset + time_series.TimeLength()
	End Function

	<Extension()>
	Public Function TimeForIndex(time_series As ITimeSeries, index As Integer) As Double
		' The index is not checked, so indexes outside Values still map to a time.
		Return time_series.StartOffset + (time_series.SampleRate * index)
	End Function

	''' <summary>
	''' Bounds the time series to only keep values between min and max time.
	''' </summary>
	''' <param name="time_series">The time series to be bounded</param>
	''' <param name="minTime">The minimum time that is in range</param>
	''' <param name="maxTime">The maximum time that is in range</param>
	''' <returns>A new time series which is only contains elements between min and max time</returns>
	<Extension()>
	Public Function TimeBound(time_series As ITimeSeries, minTime As Double, maxTime As Double) As ITimeSeries
		' minTime equal to maxTime is allowed.
		If (minTime > maxTime) Then Throw New ArgumentException()

		' A series already inside the window is returned as the same instance.
		If (time_series.StartTime() >= minTime And time_series.EndTime() <= maxTime) Then Return time_series

		' If no sample fits, the result is empty and starts at minTime.
		Dim new_start As Double = minTime
		Dim new_values_list As New List(Of Double)()

		For i As Integer = 0 To time_series.Values.Count - 1

			Dim v As Double = time_series.Values(i)
			Dim t As Double = time_series.TimeForIndex(i)
			' A sample is kept only if its whole interval fits in the window. With interval 1 and
			' a window of 0 to 5, the samples at 0 to 4 are kept and the one at 5 is dropped.
			If (t >= minTime And t + time_series.SampleRate <= maxTime) Then
				' The result starts at the first kept sample's time, so it stays on the original
				' time grid.
				If (new_values_list.Count = 0) Then new_start = time_series.StartTime() + (i * time_series.SampleRate)
				new_values_list.Add(v)
			End If
		Next
		Return New TimeSeries(new_start, time_series.SampleRate, new_values_list)
	End Function

	''' <summary>
	''' Determines if the time stamp is in range of the time series timing
	''' </summary>
	''' <param name="time_series">The time series to be checked for inclusion.</param>
	''' <param name="time_value">The time stamp to be validated as inside the time series's time range</param>
	<Extension()>
	Public Function InRange(time_series As ITimeSeries, time_value As Double) As Boolean
		Return time_value >= time_series.StartTime() And time_value <= time_series.EndTime()
	End Function

	''' <summary>
	''' True if any series covers the time. An empty list gives False.
	''' </summary>
	<Extension()>
	Public Function AnyInRange(time_series As List(Of ITimeSeries), time_value As Double) As Boolean
		'We can sacrafice a bit of performace for ease of use
		Return time_series.Any(Function(ts) ts.InRange(time_value))
	End Function


	''' <summary>
	''' This is the best way to get the value for a point which is in between two time coordinates.
	''' </summary>
	''' <param name="time_value">The time coordinate for which you want to know the value.</param>
	<Extension()>
	Public Function Interpolate(time_series As ITimeSeries, time_value As Double) As InterpolationResult
		' Times outside StartTime to EndTime return a result flagged as out of range, with value
		' 0.
		If (time_series.Values.Count = 0 Or time_value < time_series.StartTime() Or time_value > time_series.EndTime()) Then Return New InterpolationResult(0, True)

		'Actually need float over int so that we can have ranges from 
		'	Say that a series has sample rate such that there is a value every .75 microseconds
		'	so while we will only look up whole number indexes, those indexes were selected
		'	using a floating point time.
		Dim floating_index As Double = (time_value - time_series.StartOffset) / time_series.SampleRate
		' Between the last sample and EndTime, the ceiling would pass the last index, so it is
		' clamped. The value then holds flat at the last sample.
		Dim lower_index As Double = Math.Min(Math.Max(Math.Floor(floating_index), 0), time_series.Values.Count - 1)
		Dim upper_index As Double = Math.Min(Math.Ceiling(floating_index), time_series.Values.Count - 1)

		Dim lower As Double = time_series.Values(lower_index)
		Dim upper As Double = time_series.Values(upper_index)
		' The two neighbours are blended linearly by the fractional part. With values 10 and 20 at
		' a floating index of 2.25, the result is 12.5.
		Dim value As Double = lower + ((upper - lower) * (floating_index - lower_index))
		Return New InterpolationResult(value, False)

	End Function

	''' <summary>
	''' Use this way of simplifying your code so that you don't have to wrap every
	''' interpolation in an if check.
	''' 	-Personally, I think we should just get rid of the if checks when
	'''		we would get a value that would not make sense for a given property.
	'''	If the force property is the comp_series, it does not make sense 
	'''	to just set it to 0 if there is no value, plus there is no check, 
	'''	though maybe there should be a fault log. 
	'''	-For the base series, the case is more complicated. I imagined it would make sense to
	'''	just skip the value for any case where the base parameter is not defined.
	''' </summary>
	<Extension()>
	Public Function OutOfRangeToValue(terp_res As InterpolationResult, value As Double) As Double
		' The fallback replaces out-of-range results, and the 0 carried in the result is
		' discarded.
		If (terp_res.OutOfRange()) Then Return value

		Return terp_res.Value
	End Function


	'Generic to all ts operations.
	'	-Get value at (indexOf basing_series, for value type, at some given time)
	<Extension()>
	Public Function ChangeFormat(time_series As ITimeSeries, newOffset As Double, newSampleRate As Double, newCount As Integer) As ITimeSeries


		' Resamples onto a new grid by interpolation, and points the source does not cover become
		' 0. With offset 0, rate 0.5 and count 4, the sample times are 0, 0.5, 1 and 1.5.
		Return New TimeSeries(newOffset, newSampleRate, Enumerable.Range(0, newCount).
							  Select(Function(dex) time_series.Interpolate(newOffset + (newSampleRate * dex)).OutOfRangeToValue(0)))
	End Function

	''' <summary>
	''' Add the values of two time series together.
	'''	^ This allows you to combine two wave forms timewise.
	'''	-In perticular, though, I think that this is useful in absolute positioning,
	'''	so that you can convert positions into wave forms which can then
	'''	be added to the position to create a new aboslute position time series.
	''' </summary>
	''' <param name="tsA">The time series whose timing and values are the base of the result</param>
	''' <param name="tsB">The time series whose interpolated values are added</param>
	<Extension()>
	Public Function Add(tsA As ITimeSeries, tsB As ITimeSeries) As ITimeSeries


		' The result keeps tsA's grid and length. Where tsB has no value, tsA's value passes
		' through unchanged.
		Return New TimeSeries(tsA.StartOffset, tsA.SampleRate, Enumerable.Range(0, tsA.Values.Count).
							  Select(Function(dex) tsA.Values(dex) + tsB.Interpolate(tsA.TimeForIndex(dex)).OutOfRangeToValue(0)))
	End Function

	''' <summary>
	''' This function will take tsB and superimpose it onto tsA so that they start with the same time point, so that when subtracted,
	''' all of the relative motion and force is seperated from the perfect cycle.
	'''	**This makes sence to do in the sample time series case, where there would be the shape of the sample wave form only with
	'''	the values being the difference between the two graphs and values outside of the shape of the sample wave form being marked
	'''	by zero delta. -Of course, if you do comp = comp.diff(sample), that is what you get... GIVE IT A TRY?
	'''	In cases where the sample wave form is significantly differnt from the general position (i.e., when a normal cycle
	'''	is significantly differnt from when a fault occurs but the fault affects the position of a robot halfway through the cycle),
	'''	the Other way makes more sence (i.e., time stamping, and then subtracting out the overall wave is the best way to see
	'''	what is happening.) -Though I suppose that you should be able to converge on whatever you want to see, but 
	'''	translating that into a formula would be another matter altogether. Thus, we need both. =D
	''' </summary>
	<Extension()>
	Public Function Subtract(tsA As ITimeSeries, tsB As ITimeSeries) As ITimeSeries


		' The result keeps tsA's grid. Where tsB has no value, nothing is subtracted.
		Return New TimeSeries(tsA.StartOffset, tsA.SampleRate, Enumerable.Range(0, tsA.Values.Count).
							  Select(Function(dex) tsA.Values(dex) - tsB.Interpolate(tsA.TimeForIndex(dex)).OutOfRangeToValue(0)))
	End Function

	''' <summary>
	''' When a sample is taken, the length of time is only specified once.
	''' This means that it does not make much sense to iterate over a
	''' whole time series for a tool travel time, cycle time, etc... 
	''' </summary>
	<Extension()>
	Public Function GetLastNValues(time_series As ITimeSeries, num_values As Integer) As ITimeSeries
		' The start is shifted so the remaining samples keep their times. With 10 values and 3
		' kept, 7 are skipped and the start moves by 7 intervals.
		Dim new_start_pt_dex As Integer = time_series.Values.Count - num_values
		' When num_values is at least the count, the same instance comes back uncut.
		If (new_start_pt_dex < 1) Then Return time_series

		Return New TimeSeries(time_series.StartOffset + (time_series.SampleRate * new_start_pt_dex),
							  time_series.SampleRate,
							 time_series.Values.Skip(new_start_pt_dex))

	End Function

	''' <summary>
	''' This only works on a series coordinates. Give it a point in the coordinate space to center a window on,
	''' and the radious in number of points, and it will give you all of the point indexes which are on or in
	''' the window.
	''' </summary>
	''' <param name="time_series"></param>
	''' <param name="x_index">The index in the time series coordinates which represents the 'Time Stamp' for the window.</param>
	''' <param name="window_radius">The number of points which will be used to calculate the window.</param>
	''' <returns>The indexes which are in the window on the center point</returns>
	<Extension()>
	Public Function PointsInWindow(time_series As ITimeSeries, x_index As Integer, window_radius As Integer) As IEnumerable(Of Integer)
		' The window is clipped to the valid indexes, so fewer points are returned near the edges.
		' With count 10, index 1 and radius 3, the indexes are 0 to 4. An empty series gives none.
		Dim s As Integer = Math.Max(0, x_index - window_radius)
		Dim e As Integer = Math.Min(time_series.Values.Count - 1, x_index + window_radius)
		Return Enumerable.Range(s, e - s + 1)
	End Function

	''' <summary>
	''' This is a good way to normalize plots, so that you can see how close
	''' they are to each other in shape instead of absolute position.
	''' 	-Really there should be a way to get an order one read on a time series,
	'''		and then another way to normalize it to do the same read from the
	'''		origin so that you can then plot them on top of each other and 
	'''		compare the shape.
	''' </summary>
	''' <param name="time_series">The time series for which every value will be replaced by a new value with a smooth relationship to every value around it</param>
	''' <param name="smoothing_radius">The time in seconds from a given x index used to calculate the new value of the time series for a given x index.</param>
	''' <returns>A time series in which each value is the average of the values in the window around its x-index.</returns>
	<Extension()>
	Public Function Smooth(time_series As ITimeSeries, smoothing_radius As Double) As ITimeSeries
		' A radius of 0 returns the input instance unsmoothed.
		If (smoothing_radius = 0) Then Return time_series
		' Seconds are converted to a whole sample count by rounding. A radius of 1.0 with interval
		' 0.25 gives 4 samples on each side. A radius under half an interval gives 0, and every
		' value is left as it is.
		Dim smoothing_radius_as_sample_count As Integer = smoothing_radius / time_series.SampleRate

		' This is a moving average. Windows near the ends are shorter, so edge values average
		' fewer points.
		Dim new_values As IEnumerable(Of Double) = Enumerable.Range(0, time_series.Values.Count).
			Select(Function(dex) time_series.PointsInWindow(dex, smoothing_radius_as_sample_count)).
				Select(Function(pts) pts.Select(Function(pt) time_series.Values(pt)).Average())

		Return New TimeSeries(time_series.StartOffset, time_series.SampleRate, new_values)
	End Function

	''' <summary>
	''' Subtracts from each value of base_series the value of comp_series interpolated at the same time.
	''' Where comp_series has no value, the difference is zero.
	''' </summary>
	''' <param name="base_series">The time series whose values will be diffed with comp_series</param>
	''' <param name="comp_series">The time series which will have values subtracted from the same x-coordinate of base_series</param>
	<Extension()>
	Public Function Diff(base_series As ITimeSeries, comp_series As ITimeSeries) As ITimeSeries
		'We can allow Diffs which do not have values for every point on base_series
		'so that we don't have to assume that you want to measure the distance
		'between the things regardless of their not overlapping unless it is
		'a very specific argument that you have in your own code, in which case
		'you can extend this method in your own code. :)
		Dim ts_list As List(Of Double) = Enumerable.Range(0, base_series.Values.Count).
			Select(Function(dex) base_series.Values(dex) - comp_series.Interpolate(base_series.TimeForIndex(dex)).OutOfRangeToValue(base_series.Values(dex))).ToList()

		' The result keeps base_series' timing and length, however far comp_series extends.
		Return New TimeSeries(base_series.StartOffset, base_series.SampleRate, ts_list)
	End Function


	<Extension()>
	Public Function RMS(baseSeries As ITimeSeries, compSeries As ITimeSeries, minTime As Double, maxTime As Double) As Double
		' Both series are trimmed to the window first, and base points with no comp value add
		' zero. Differences of 3 and -4 give sqrt((9+16)/2), about 3.54.
		Dim bts = baseSeries.TimeBound(minTime, maxTime)
		Dim cts = compSeries.TimeBound(minTime, maxTime)
		Dim ts_list As List(Of Double) = Enumerable.Range(0, bts.Values.Count).
			Select(Function(dex) bts.Values(dex) - cts.Interpolate(bts.TimeForIndex(dex)).OutOfRangeToValue(bts.Values(dex))).ToList()
		' An empty window returns 0, because Average throws on an empty list.
		If (ts_list.Count = 0) Then Return 0.0
		Return Math.Sqrt(ts_list.Average(Function(v) v * v))
	End Function

	<Extension()>
	Public Function WeightedRMS(baseSeries As ITimeSeries, compSeries As ITimeSeries, high_tol As Double, low_tol As Double, minTime As Double, maxTime As Double) As Double
		Dim bts = baseSeries.TimeBound(minTime, maxTime)
		Dim cts = compSeries.TimeBound(minTime, maxTime)
		Dim ts_list As List(Of Double) = Enumerable.Range(0, bts.Values.Count).
			Select(Function(dex) bts.Values(dex) - cts.Interpolate(bts.TimeForIndex(dex)).OutOfRangeToValue(bts.Values(dex))).ToList()
		If (ts_list.Count = 0) Then Return 0.0

		'do assymetric RMS
		Return Math.Sqrt(ts_list.Average(Function(v) As Double
											 ' Each difference is divided by the tolerance on its
											 ' own side and squared. A difference of -2 with low_tol 4
											 ' gives 0.25. A zero tolerance gives Infinity, or NaN for a
											 ' zero difference, rather than an exception.
											 If (v < 0) Then Return (-v / low_tol) * (-v / low_tol)
											 Return (v / high_tol) * (v / high_tol)
										 End Function))
	End Function

	<Extension()>
	Public Function Derrivative(series As ITimeSeries) As ITimeSeries
		Return Nothing
	End Function

	<Extension()>
	Public Function ToConstant(base_series As ITimeSeries, const_val As Double) As ITimeSeries
		' Keeps base_series' timing and length, with every value set to const_val.
		Return New TimeSeries(base_series.StartOffset, base_series.SampleRate, Enumerable.Repeat(const_val, base_series.Values.Count))
	End Function

	''' <summary>
	''' This method with return the consecutive sections of the difference between two series which do not fall between the negative (minTolerance)
	''' and plus (maxTolerance) for the sample series. This method is not in any way to be assumed
	''' to be the end all be all of all series based closeness of fit checks. We likely should have one which detects whether the curves have the same general shape
	''' and then consider what the implications are if the shape is not the same.
	''' </summary>
	<Extension()>
	Public Function CollectOutOfToleranceBands(base_series As ITimeSeries, comp_series As ITimeSeries, minTolerance As Double, maxTolerance As Double) As List(Of ITimeSeries)
		'take the diff of compSeries and baseSeries
		Dim retVal As New List(Of ITimeSeries)()
		' The difference is base minus comp. Points comp does not cover give zero and are never
		' out of tolerance.
		Dim diff_series As ITimeSeries = base_series.Diff(comp_series)

		'Collect each consecutive run of out of tolerance points (either direction) as a new time series.
		Dim incomp_runs As New List(Of Double)
		For i As Integer = 0 To diff_series.Values.Count - 1

			Dim diff_val As Double = diff_series.Values(i)
			' Both tolerances are positive magnitudes, and a value exactly at a tolerance counts
			' as in. With minTolerance 2 and maxTolerance 3, -2.5 is out, 3 is in and 3.1 is out.
			If (diff_val < 0 And diff_val * -1 > minTolerance) Then
				incomp_runs.Add(diff_val)
			ElseIf (diff_val > 0 And diff_val > maxTolerance) Then
				incomp_runs.Add(diff_val)
			ElseIf (incomp_runs.Count > 0) Then
				' The run starts at i minus the run length. Out points at 4, 5 and 6 ending at i =
				' 7 give a start index of 4.
				retVal.Add(New TimeSeries(base_series.StartOffset + (base_series.SampleRate * (i - incomp_runs.Count)),
							base_series.SampleRate, incomp_runs))
				' A fresh list is started instead of clearing, so the list just passed to the
				' added series is left untouched.
				incomp_runs = New List(Of Double)
			End If
		Next
		' A run that lasts through the last sample is closed here, starting at the count minus the
		' run length.
		If (incomp_runs.Count > 0) Then
			retVal.Add(New TimeSeries(base_series.StartOffset + (base_series.SampleRate * (diff_series.Values.Count - incomp_runs.Count)),
				base_series.SampleRate, incomp_runs))
		End If

		Return retVal
	End Function

	<Extension()>
	Public Function RunToleranceCheck(test_series As ITimeSeries, master_series As ITimeSeries, min_time As Double, max_time As Double,
									  minTolerance As Double, maxTolerance As Double, time_filter As Double, smooth_radius As Double) As List(Of ITimeSeries)
		' Both series are trimmed before smoothing, so smoothing near the window edges only
		' averages samples inside the window.
		Dim test_ts = test_series.TimeBound(min_time, max_time)
		Dim ms = master_series.TimeBound(min_time, max_time)
		' The test series is smoothed and the master is not. The difference is test minus master,
		' so values above the master are checked against maxTolerance. A band must be strictly
		' longer than time_filter: with interval 0.1 and a filter of 0.25, 3 samples are kept and
		' 2 are dropped.
		Return test_ts.Smooth(smooth_radius).CollectOutOfToleranceBands(ms, minTolerance, maxTolerance).
			Where(Function(b) b.TimeLength > time_filter).Select(Function(ts) ts.TimeBound(min_time, max_time)).ToList
	End Function

End Module
