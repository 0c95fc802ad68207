''' <summary>
''' This class generates waveforms.
''' </summary>
Public Class WaveformGen

	''' <summary>
	''' It returns the value of a point in a square waveform.
	''' </summary>
	''' <param name="index">The index of the point for which you want to know the value.</param>
	''' <param name="min">The minimum value (trough) of the square waveform.</param>
	''' <param name="max">The maximum value (crest) of the square waveform.</param>
	''' <param name="period">The period of the square waveform (i.e., how often it repeates in terms of index).</param>
	Public Shared Function GetSquare(index As Double, min As Double, max As Double, period As Double) As Double
		' The first half of each period returns max and the second half returns min. With period
		' 10, indexes 0 to 4 give max and 5 to 9 give min. Mod keeps fractional indexes.
		If ((index Mod period) < (period / 2)) Then
			Return max
		Else
			Return min
		End If
	End Function

	''' <summary>
	''' It returns the value of a point in a triangle waveform.
	''' </summary>
	''' <param name="index">The index of the point for which you want to know the value.</param>
	''' <param name="min">The minimum value (trough) of the triangle waveform.</param>
	''' <param name="max">The maximum value (crest) of the triangle waveform.</param>
	''' <param name="period">The period of the triangle waveform (i.e., how often it repeates in terms of index).</param>
	Public Shared Function GetTriangle(index As Double, min As Double, max As Double, period As Double) As Double
		'Slope = rise/run = (max-min)/(period/2).
		Dim x As Double = (index Mod period)
		' The value climbs from min at the start of each period to max at the half period and
		' falls back to min at the end of it. With min 0, max 10,
		' period 4 and index 2, the result is 10.
		Dim y As Double = ((max - min) / (period / 2)) * Math.Min(x, period - x)
		Return y + min
	End Function

	''' <summary>
	''' It returns the value of a point in a sine waveform.
	''' </summary>
	''' <param name="index">The index of the point for which you want to know the value.</param>
	''' <param name="min">The minimum value (trough) of the sine waveform.</param>
	''' <param name="max">The maximum value (crest) of the sine waveform.</param>
	''' <param name="period">The period of the sine waveform (i.e., how often it repeates in terms of index).</param>
	Public Shared Function GetSine(index As Double, min As Double, max As Double, period As Double) As Double
		Dim x As Double = (index Mod period)
		' The angle runs from 360 down toward 0, so each period starts at the midpoint and falls
		' first. A quarter period in, the angle is 270 and the value is min.
		Dim angle As Double = ((period - x) / period) * 360
		Dim ampli = ((max - min) / 2)
		' Adding ampli and min moves sine's range of -1 to 1 onto min to max. With min 2 and max
		' 6, ampli is 2 and sin 0 gives 4.
		Return ((Math.Sin(Math.PI * angle / 180) * ampli) + ampli) + min
	End Function

	''' <summary>
	''' It is a list of all the values in a sine waveform.
	''' </summary>
	''' <param name="min">The minimum value (trough) of the sine waveform.</param>
	''' <param name="max">The maximum value (crest) of the sine waveform.</param>
	''' <param name="numSamples">The number of points in the waveform.</param>
	Public Shared Function GetSine(min As Double, max As Double, numSamples As Integer) As IEnumerable(Of Double)
		Return _GetWaveform(min, max, numSamples, Function(i As Integer, minimum As Double, maximum As Double, numberOfSamples As Double) GetSine(i, minimum, maximum, numberOfSamples))
	End Function

	''' <summary>
	''' It is a list of all the values in a triangle waveform.
	''' </summary>
	''' <param name="min">The minimum value (trough) of the triangle waveform.</param>
	''' <param name="max">The maximum value (crest) of the triangle waveform.</param>
	''' <param name="numSamples">The number of points in the waveform.</param>
	Public Shared Function GetTriangle(min As Double, max As Double, numSamples As Integer) As IEnumerable(Of Double)
		Return _GetWaveform(min, max, numSamples, Function(i As Integer, minimum As Double, maximum As Double, numberOfSamples As Double) GetTriangle(i, minimum, maximum, numberOfSamples))
	End Function

	''' <summary>
	''' It is a list of all the values in a square waveform.
	''' </summary>
	''' <param name="min">The minimum value (trough) of the square waveform.</param>
	''' <param name="max">The maximum value (crest) of the square waveform.</param>
	''' <param name="numSamples">The number of points in the waveform.</param>
	Public Shared Function GetSquare(min As Double, max As Double, numSamples As Integer) As IEnumerable(Of Double)
		Return _GetWaveform(min, max, numSamples, Function(i As Integer, minimum As Double, maximum As Double, numberOfSamples As Double) GetSquare(i, minimum, maximum, numberOfSamples))
	End Function

	''' <summary>
	''' This function calls single waveform functions above and lists points
	''' for whole waveform.
	''' </summary>
	''' <param name="min">The minimum value (trough) of the waveform.</param>
	''' <param name="max">The maximum value (crest) of the waveform.</param>
	''' <param name="numSamples">The number of points in the waveform.</param>
	''' <param name="waveformFunction">"GetSine", "GetSquare", "GetTriangle". These are the different waveform functions.</param>
	Private Shared Function _GetWaveform(min As Double, max As Double, numSamples As Double, waveformFunction As Func(Of Integer, Double, Double, Double, Double)) As IEnumerable(Of Double)
		Dim retVal As New List(Of Double)
		Dim amplitude As Double = Math.Abs(max - min)
		' The samples span min+10% to max-10% of the range, with period numSamples/2, so the list
		' holds two full cycles. With min 0, max 100 and 8 samples, the levels are 10 to 90 and
		' the period is 4. Zero samples gives an empty list.
		For i As Integer = 0 To numSamples - 1
			'Graph as less than max (0.9*max) and more than min (1.1*min) so that the user
			'can easily change off of the default pressure/speed requests.
			retVal.Add(waveformFunction.Invoke(i, min + (amplitude * 0.1), max - (amplitude * 0.1), (numSamples / 2)))
		Next i
		Return retVal
	End Function
End Class
