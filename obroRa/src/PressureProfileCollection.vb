' Holds a pressure-versus-time profile of up to 15 points for each of 24 motors; each point
' carries both a live controller value and a pending user value. Initialize loads live points from
' the device server. FromPointArray and Recall load pending points from callers or XML, and
' ToPointArray and Save read pending points back out. A successfully loaded motor is finished by
' Normalize, which cuts the list at the first invalid point by writing -1 markers through
' SetEndOfList. The shared helpers do not touch the instance data: they read
' Controller.ActiveProfile, turn absolute times into gaps, and draw or autoscale a plot from them.
Imports System.Drawing
Imports System.Xml
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.Core
Imports obroRa.XML

Public Class PressureProfileCollection : Implements IRecallSave

#Region " Constants "

    ''' <summary>
    ''' Points per motor profile. Each point uses two controller addresses (time and pressure), so
    ''' ProfileAddressesPerMotor is twice this.
    ''' </summary>
    Public Const MaxProfilePoints As Integer = 15
    Public Shared ReadOnly DefaultPID As New SensitivityData(1, 10, 0)

    ''' <summary>
    ''' Each motor's points occupy a block of ProfileAddressesPerMotor "p" addresses starting here.
    ''' Motor n starts at 7000 + 30n, so motor 2 starts at 7060; point i's time is at offset 2i and
    ''' its pressure at 2i + 1.
    ''' </summary>
    Public Const ProfileBaseAddress As Integer = 7000
    Public Const ProfileAddressesPerMotor As Integer = 30

    ' The plotting margins around our data
    Const PlotMargin As Single = 20

#End Region

#Region " Properties "

    ''' <summary>
    ''' Indexed (point, motor), with 15 rows by 24 motor columns once the constructor runs. Entries
    ''' start as Nothing and are created on demand by Initialize, FromPointArray and SetEndOfList.
    ''' </summary>
    Private _activeProfile(,) As PressureProfilePoint

    ''' <summary>
    ''' Returns a new array copying one motor's column, so replacing elements of the result does not
    ''' change the collection, although the point objects themselves are shared. Elements are
    ''' Nothing for a motor that was never loaded.
    ''' </summary>
    Default Public ReadOnly Property Profile(ByVal motor As Integer) As PressureProfilePoint()
        Get
            Dim result(MaxProfilePoints - 1) As PressureProfilePoint
            For i As Integer = 0 To MaxProfilePoints - 1
                result(i) = _activeProfile(i, motor)
            Next
            Return result
        End Get
    End Property

#End Region

#Region " Shared Plotting Helper's "

    ''' <summary>
    ''' Draws a motor's profile into cwPlot, starting at the controller offset plus offset. Points
    ''' come from GetProfile as time gaps: the first is plotted at the start time and later points
    ''' are appended with their gap as the X step. The axis maximum is widened if the start lies
    ''' past it, and drawing stops at the axis maximum.
    ''' </summary>
    Public Shared Sub PlotProfile(ByVal motorID As Integer, ByVal cwPlot As RALBETO.Framework.Plotting.WaveformPlot, Optional ByVal useControllerOffset As Boolean = True, Optional ByVal offset As Single = 0)

        cwPlot.SetCustomProperty("OverrideAnnotationColor", "Red")
        Dim ppp As PressureProfilePlot = GetProfile(motorID, useControllerOffset)
        ppp.OffsetElapsedTime = ppp.OffsetElapsedTime + offset

        ' Widen the axis to one unit past the start so the first point is visible.
        If ppp.OffsetElapsedTime > cwPlot.XAxis.Range.Maximum Then
            cwPlot.XAxis.Range = New Range(cwPlot.XAxis.Range.Minimum, ppp.OffsetElapsedTime + 1)
        End If

        Dim elapsedTime As Single = ppp.OffsetElapsedTime
        Dim OffsetAdjCusion As Single = 0
        ' Needs at least one point; an empty profile draws nothing.
        If ppp.Pressures.Count = 0 Then Exit Sub
        Dim sampleStart As Double = ppp.Pressures.Item(0).Y
        Dim startIndex As Integer = 1

        Dim slope As Single
        Dim yPoint As Double

        ' A negative start means the profile begins before time zero. The loop skips past points
        ' whose gap is shorter than this lead-in, then interpolates the pressure at time zero from
        ' the surrounding pair and plots it at zero. The lead-in is carried as a cushion added to
        ' the next appended step.
        If ppp.OffsetElapsedTime < 0 Then
            startIndex = 0
            Do While ppp.Pressures(startIndex).X < -ppp.OffsetElapsedTime And (startIndex + 1) < ppp.Pressures.Count
                startIndex += 1
            Loop

            ' Adding 0.01 to the denominator keeps it from reaching zero when the gap is
            ' zero.
            slope = (ppp.Pressures(startIndex).Y - ppp.Pressures(startIndex - 1).Y) / (ppp.Pressures(startIndex).X + 0.01F)
            yPoint = ppp.Pressures(startIndex).Y
            If slope < 0 Then
                yPoint = ppp.Pressures(startIndex - 1).Y + slope * -ppp.OffsetElapsedTime
            Else
                yPoint = ppp.Pressures(startIndex - 1).Y + slope * -ppp.OffsetElapsedTime
            End If
            cwPlot.PlotY(New Double() {yPoint}, 0, 0)
            OffsetAdjCusion = -ppp.OffsetElapsedTime
        Else
            cwPlot.PlotY(New Double() {sampleStart}, ppp.OffsetElapsedTime, 0)
            elapsedTime += ppp.Pressures.Item(0).X
        End If

        ' elapsedTime tracks the absolute time of the current point. OffsetAdjCusion is non-zero
        ' only on the first pass, and only after the negative-start branch.
        For index As Integer = startIndex To ppp.Pressures.Count - 1
            elapsedTime += ppp.Pressures(index).X + OffsetAdjCusion
            ' normalize x axis
            If elapsedTime > cwPlot.XAxis.Range.Maximum Then

                ' When a point would land past the axis maximum, interpolate along the segment
                ' from the previous point up to the time left before the maximum, append that
                ' single point and stop, so nothing is drawn beyond the axis.
                slope = (ppp.Pressures(index).Y - ppp.Pressures(index - 1).Y) / (ppp.Pressures(index).X + 0.01F)
                Dim tmpTime As Single = elapsedTime - ppp.Pressures(index).X + 0.4F
                yPoint = (slope * (cwPlot.XAxis.Range.Maximum - tmpTime)) + ppp.Pressures(index - 1).Y
                cwPlot.PlotYAppend(yPoint, cwPlot.XAxis.Range.Maximum - tmpTime)
                Exit For
            Else
                cwPlot.PlotYAppend(ppp.Pressures.Item(index).Y, ppp.Pressures.Item(index).X + OffsetAdjCusion)
            End If
            ' The cushion applies only to the first appended step.
            OffsetAdjCusion = 0
        Next

    End Sub

    ''' <summary>
    ''' This function should not be used anymore
    ''' </summary>
    Public Shared Sub GetProfile(motorID As Integer, ByRef values As List(Of Double), ByRef startOffset As Double, ByRef profileValues As List(Of PointF))

        ' Expands the profile into evenly spaced samples: values starts with the first pressure,
        ' then each segment adds CInt(gap / Increment) linearly interpolated samples that end at
        ' that point's pressure. For example, with Increment 0.1, previous pressure 100, a gap of
        ' 0.5 and pressure 200, the segment adds 120, 140, 160, 180, 200. A zero gap adds no
        ' samples, and CInt rounds half to even, so a 0.25 gap at 0.1 yields 2 samples.
        Dim ppp As PressureProfilePlot = GetProfile(motorID)
        ' For an empty profile both lists come back empty and startOffset is left as the caller
        ' passed it.
        If ppp.Pressures.Count = 0 Then
            values = New List(Of Double)
            profileValues = New List(Of PointF)
            Exit Sub
        Else
            ' profileValues receives the gap-form points from GetProfile, not absolute times.
            profileValues = New List(Of PointF)(ppp.Pressures)
        End If
        Dim data As PMAC.GatheredData = _pmac.LastGatheredData

        Dim Increment As Double = PlotHelper.GetSampleIncrement()
        values = New List(Of Double)
        ' startOffset is the offset GetProfile chose, using its default of applying the controller
        ' offset.
        startOffset = ppp.OffsetElapsedTime
        values.Add(ppp.Pressures(0).Y)

        Dim oldY As Single = ppp.Pressures(0).Y

        ' move 15 data sets into data point for plotting
        For Each p As PointF In ppp.Pressures.Skip(1)

            Dim x = p.X
            Dim y = p.Y
            Dim diff As Integer = CInt(x / Increment)
            Dim dataStartPressure As Double = (y - oldY) / x
            For i As Integer = 1 To diff

                values.Add(dataStartPressure * (Increment * i) + oldY)
            Next

            oldY = y
        Next

    End Sub

    ''' <summary>
    ''' Converts Controller.ActiveProfile's absolute-time points into gaps. The first point gets X 0
    ''' whatever its absolute time, and each later X is the difference from the previous absolute
    ''' time; pressures are unchanged. For example, (0, 50), (2, 80), (5, 80) becomes (0, 50), (2,
    ''' 80), (3, 80). The offset comes from _pmac.LastProfileOffset only when requested and present,
    ''' otherwise it is 0. An empty profile returns before any offset is set.
    ''' </summary>
    Public Shared Function GetProfile(ByVal motorID As Integer, Optional ByVal useControllerOffset As Boolean = True) As PressureProfilePlot
        Dim result As New PressureProfilePlot
        Dim pressures() As PointF = Controller.ActiveProfile(motorID)
        If pressures.Count = 0 Then Return result

        If useControllerOffset AndAlso Not IsNothing(_pmac.LastProfileOffset(motorID)) Then
            result.OffsetElapsedTime = _pmac.LastProfileOffset(motorID)
        Else
            result.OffsetElapsedTime = 0
        End If

        Dim lastP As PointF? = Nothing

        For Each p As PointF In pressures
            If lastP Is Nothing Then
                result.Pressures.Add(New PointF(0, p.Y))
            Else
                result.Pressures.Add(New PointF(p.X - lastP.Value.X, p.Y))
            End If
            lastP = p
        Next

        Return result

    End Function

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Sizes the grid to 15 points by 24 motor columns; no point objects are created here.
    ''' </summary>
    Public Sub New()
        ReDim _activeProfile(MaxProfilePoints - 1, 23)
    End Sub

#End Region

#Region " Recall / Save "

    ''' <summary>
    ''' Reads Point children that have both X and Y attributes, converting Y from the file's
    ''' pressureUnits to the current PressureUnits setting; X is kept as read. Elements with other
    ''' names or missing either attribute are skipped. A parse failure is logged and stops reading,
    ''' but the points already read are kept. owner must be a SetupMotor, whose ID selects the
    ''' motor.
    ''' </summary>
    Public Sub Recall(ByVal elem As XmlElement, ByVal suppressPrompt As Boolean, ByVal owner As Object, ByVal pressureUnits As Globals.PressureUnitsType) Implements IRecallSave.Recall
        Dim points As New List(Of PointF)
        Try
            For Each node As XmlNode In elem.ChildNodes
                If node.NodeType = XmlNodeType.Element Then
                    Dim pointElem As XmlElement = CType(node, XmlElement)
                    If pointElem.Name = "Point" AndAlso pointElem.HasAttribute("X") AndAlso pointElem.HasAttribute("Y") Then
                        Dim y As Single = Globals.ConvertPressureUnits(Serializer.FromFile(Of Single)(pointElem.GetAttribute("Y")), pressureUnits, CType(My.Settings.PressureUnits, Globals.PressureUnitsType), Nothing)
                        points.Add(New PointF(Serializer.FromFile(Of Single)(pointElem.GetAttribute("X")), y))
                    End If
                End If
            Next
        Catch ex As Exception
            Globals.DebugItNow(ex)
        End Try
        ' Append a (-1, -1) point so that Normalize, run by FromPointArray, ends the list right
        ' after the recalled points. With 15 recalled points this marker falls outside the copied
        ' range and the list is simply full.
        points.Add(New PointF(-1, -1))
        FromPointArray(CType(owner, SetupMotor).ID, points.ToArray)
    End Sub

    ''' <summary>
    ''' Writes NumberOfPoints as an attribute on the element the caller has already opened, then one
    ''' Point element per pending point. An XmlWriter attribute must come before child elements, so
    ''' this order matters. A motor with no profile or a lone point writes 0 and no children.
    ''' </summary>
    Public Sub Save(ByVal writer As XmlWriter, ByVal owner As Object) Implements IRecallSave.Save
        Dim motorId As Integer = CType(owner, SetupMotor).ID
        Dim points As PointF() = ToPointArray(motorId)
        writer.WriteAttributeString("NumberOfPoints", points.Count.ToString)
        For Each p As PointF In points
            writer.WriteStartElement("Point")
            writer.WriteAttributeString("X", p.X.ToString)
            writer.WriteAttributeString("Y", p.Y.ToString)
            writer.WriteEndElement()
        Next
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Loads live values for motors first through last, creating any missing point objects first. A
    ''' failed or short read logs a message and ends the whole loop, leaving that motor and all
    ''' later ones unloaded. Within a motor, reading stops at the first terminator point, or at a
    ''' value that cannot be converted, which is marked -2 live and -1 pending IO. Each loaded motor
    ''' is then normalized on live values.
    ''' </summary>
    Public Sub Initialize(ByVal first As Integer, ByVal last As Integer)

        For iMotor As Integer = first To last

            For j As Integer = 0 To MaxProfilePoints - 1
                If _activeProfile(j, iMotor) Is Nothing Then _activeProfile(j, iMotor) = New PressureProfilePoint(iMotor, j)
            Next

            Dim startAddress As Integer = ProfileBaseAddress + (iMotor * ProfileAddressesPerMotor)
            ' The ?. operator makes a missing DeviceServer yield Nothing, which the check below
            ' treats as a failed read.
            Dim values As Double() = ConnectionMgr.Current.DeviceServer?.GetValue("p", startAddress, ProfileAddressesPerMotor)

            If values Is Nothing OrElse Not values.Length = ProfileAddressesPerMotor Then
                Globals.DebugItNow(I18N_FailedtoReadProfiles)
                Exit For
            End If

            For i As Integer = 0 To MaxProfilePoints - 1

                Dim addr As Integer = i * 2

                Dim ppp As PressureProfilePoint = _activeProfile(i, iMotor)
                Try
                    ppp.Time.Initialize(CSng(values(addr)))
                    ppp.Pressure.Initialize(CSng(values(addr + 1)))

                    If ppp.IsTerminator(ValueSelector.LiveValue) Then
                        Exit For
                    End If

                Catch ex As Exception ' bad values coming in from the controller
                    ppp.Time.Initialize(-2)
                    ppp.Time.PendingIoValue = -1
                    ppp.Pressure.Initialize(-2)
                    ppp.Pressure.PendingIoValue = -1
                    Exit For
                End Try

            Next

            Normalize(iMotor, ValueSelector.LiveValue)

        Next

    End Sub

    ''' <summary>
    ''' Empties a motor's pending profile by writing -1 markers into every pending point, starting
    ''' at index 0.
    ''' </summary>
    Public Sub Clear(ByVal iMotor As Integer)
        SetEndOfList(iMotor, 0, ValueSelector.PendingValue)
    End Sub

    ''' <summary>
    ''' Wipe out all profile[] addresses for active profiles, starting at index passed in
    ''' </summary>
    ''' <param name="start"></param>
    ''' <remarks></remarks>
    Public Sub Shrink(ByVal start As Integer)

        ' start is compared against motor columns: every point of every motor from start to the
        ' last column is disengaged. All those point objects must already exist, because they are
        ' dereferenced without a check.
        For iMotor As Integer = start To _activeProfile.GetLength(1) - 1
            For iProfile As Integer = 0 To MaxProfilePoints - 1

                _activeProfile(iProfile, iMotor).Time.Disengage()
                _activeProfile(iProfile, iMotor).Pressure.Disengage()
            Next
        Next

    End Sub

    ''' <summary>
    ''' Turns the list of profile points for a given motor into an array of PointF 
    ''' (this can be used for drawing the profile)
    ''' </summary>
    ''' <param name="iMotor"></param>
    ''' <returns></returns>
    Public Function ToPointArray(ByVal iMotor As Integer) As PointF()
        ' Collects pending points in order, up to the first missing or terminator point. This
        ' happens only when the controller reports that this motor needs a profile on pending
        ' values; otherwise the result is empty.
        Dim list As New List(Of PointF)

        ' only look at pressure profile if have an override, other-wise use pin speed 
        If Controller.ProfileNeeded(iMotor, ValueSelector.PendingValue) Then

            For j As Integer = 0 To MaxProfilePoints - 1

                If _activeProfile(j, iMotor) Is Nothing OrElse _activeProfile(j, iMotor).IsTerminator(ValueSelector.PendingValue) Then Exit For
                list.Add(New PointF(_activeProfile(j, iMotor).Time.PendingUserValue, _activeProfile(j, iMotor).Pressure.PendingUserValue))

            Next
        End If
        ' A lone point is not a usable profile, so it is returned as empty. This matches
        ' SetEndOfList, which clears from index 0 when asked to end at index 1.
        If list.Count = 1 Then list.Clear()
        Return list.ToArray
    End Function

    ''' <summary>
    ''' Take an array of points and turn into profiles for a given motor
    ''' </summary>
    ''' <param name="iMotor"></param>
    ''' <param name="values"></param>
    Public Sub FromPointArray(ByVal iMotor As Integer, ByVal values() As PointF)
        ' Copies at most 15 points into pending user values, marks everything from values.Length
        ' onward as ended, then normalizes. With 15 or more values SetEndOfList has nothing to
        ' mark, so only Normalize can cut the list.
        For j As Integer = 0 To Math.Min(MaxProfilePoints, values.Length) - 1
            If _activeProfile(j, iMotor) Is Nothing Then _activeProfile(j, iMotor) = New PressureProfilePoint(iMotor, j)
            _activeProfile(j, iMotor).Time.PendingUserValue = values(j).X
            _activeProfile(j, iMotor).Pressure.PendingUserValue = values(j).Y
        Next
        SetEndOfList(iMotor, values.Length, ValueSelector.PendingValue)
        Normalize(iMotor, ValueSelector.PendingValue)
    End Sub

    ''' <summary>
    ''' Cuts the list at the first point whose time or pressure is negative, whose time is below the
    ''' previous point's time, or that is the third in a row with the same time. For example, times
    ''' 0, 1, 1, 1 keep 0, 1, 1 and end at index 3. A cut at index 1 empties the whole list through
    ''' SetEndOfList. All 15 point objects must exist. For live values, the end marker is written to
    ''' PendingIoValue while the checks read IoValue.
    ''' </summary>
    Private Sub Normalize(ByVal iMotor As Integer, ByVal selector As ValueSelector)

        Dim identicalAdjacent As Integer = 0 ' if multiple identical adjacent entries, truncate at second but mark as last entry
        Dim tPrevious As Single
        For i As Integer = 0 To MaxProfilePoints - 1
            Dim t As Single = GetTime(i, iMotor, selector)
            Dim p As Single = GetPressure(i, iMotor, selector)

            If (t < 0 OrElse p < 0) Then
                SetEndOfList(iMotor, i, selector)
                Exit For
            End If

            ' this condition confused me (it failed for non-suitable conditions) 	
            ' coments and usage of variable names should aid in unraveling my meaning...
            If i > 0 Then
                tPrevious = GetTime(i - 1, iMotor, selector)
                If tPrevious > t Then
                    SetEndOfList(iMotor, i, selector)
                    Exit For
                Else
                    If tPrevious = t Then
                        identicalAdjacent += 1
                        If identicalAdjacent = 2 Then
                            SetEndOfList(iMotor, i, selector)
                            Exit For
                        End If
                    Else
                        identicalAdjacent = 0
                    End If
                End If
            End If
        Next
    End Sub

    Private Function GetTime(ByVal iProfile As Integer, ByVal iMotor As Integer, ByVal selector As ValueSelector) As Single
        Return GetValue(_activeProfile(iProfile, iMotor).Time, selector)
    End Function

    Private Function GetPressure(ByVal iProfile As Integer, ByVal iMotor As Integer, ByVal selector As ValueSelector) As Single
        Return GetValue(_activeProfile(iProfile, iMotor).Pressure, selector)
    End Function

    ''' <summary>
    ''' Live selection reads the controller's IoValue; pending selection reads the user's
    ''' PendingUserValue.
    ''' </summary>
    Private Function GetValue(ByVal value As IoVar(Of Single), ByVal selector As ValueSelector) As Single
        If selector = ValueSelector.LiveValue Then Return value.IoValue
        Return value.PendingUserValue
    End Function

    ''' <summary>
    ''' Writes -1 time and pressure, the end marker, into every point from index to the end,
    ''' creating any missing point objects. Live selection writes PendingIoValue and pending
    ''' selection writes PendingUserValue. An index of 15 or more marks nothing.
    ''' </summary>
    Private Sub SetEndOfList(ByVal motor As Integer, ByVal index As Integer, ByVal selector As ValueSelector)
        If index = 1 Then index = 0 'Hidden rule in Service 100 value for second point and don't split hairs setting points twoo and onward still which frst point fixed in v4 move to v5
        For i As Integer = index To MaxProfilePoints - 1
            If _activeProfile(i, motor) Is Nothing Then _activeProfile(i, motor) = New PressureProfilePoint(motor, i)
            Dim ppp As PressureProfilePoint = _activeProfile(i, motor)
            If selector = ValueSelector.LiveValue Then
                ppp.Time.PendingIoValue = -1
                ppp.Pressure.PendingIoValue = -1
            Else
                ppp.Time.PendingUserValue = -1
                ppp.Pressure.PendingUserValue = -1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pads a range on each side by a twentieth of its span, with a minimum of 0.5; when the span
    ''' is zero, it uses a twentieth of min instead. For example, 0 to 30 gives -1.5 to 31.5, and 4
    ''' to 4 gives 3.5 to 4.5.
    ''' </summary>
    Public Shared Function GetDefaultRange(ByVal min As Double, ByVal max As Double) As Range

        Dim d As Double
        If min = max Then
            d = Math.Max(0.5, min / PlotMargin)
        Else
            d = Math.Max(0.5, (max - min) / PlotMargin)
        End If
        Return New Range(min - d, max + d)

    End Function

    ''' <summary>
    ''' Sizes the time axis to cover the largest of three needs: the sum of the stage 1, stage 2 and
    ''' pack times from settings (10 when they sum to 0), the latest end time among all motors'
    ''' active profiles, and the largest extra X value. For example, times 2 + 3 + 5 = 10, a profile
    ''' ending at 12 and extra values up to 8 give 12, which pads from minimum 0 to a range of -0.6
    ''' to 12.6.
    ''' </summary>
    Public Shared Sub AutoscaleTimeAxis(ByVal timeAxis As XAxis, ByVal minimum As Double, ByVal xValues As IEnumerable(Of Double))

        Dim Stage1InjectionTime As Single = My.Settings.Stage1InjectionTime
        Dim Stage2InjectionTime As Single = My.Settings.Stage2InjectionTime
        Dim packTime As Single = My.Settings.PackTime

        ' Stage1InjectionTime is reused here to hold the total of all three times.
        Stage1InjectionTime = Stage1InjectionTime + Stage2InjectionTime + packTime
        Stage1InjectionTime = If(Stage1InjectionTime = 0, 10, Stage1InjectionTime)

        Dim ProfileMaxTimeList As New List(Of Single)
        For MotorIndex As Integer = 0 To giNumMotorsMinusOne
            Dim ProfileTimeList As New List(Of Single)
            ' Controller.ActiveProfile times are absolute, so the largest X is the profile's end
            ' time.
            For Each profilepoint In Controller.ActiveProfile(MotorIndex)
                ProfileTimeList.Add(profilepoint.X)
            Next
            If ProfileTimeList.Count > 0 Then
                ProfileMaxTimeList.Add(ProfileTimeList.Max)
            End If
        Next
        Dim ProfileMaxTime As Single = If(ProfileMaxTimeList.Count > 0, ProfileMaxTimeList.Max, 0)

        Dim additionalXValues As Double = If(xValues Is Nothing OrElse xValues.Count <= 0, 0, xValues.Max)

        Dim totalTimeNeeded = Math.Max(ProfileMaxTime, additionalXValues)

        timeAxis.Range = GetDefaultRange(minimum, Math.Max(Stage1InjectionTime, totalTimeNeeded))

    End Sub

#End Region

End Class
