' Gathers the process-monitoring helpers the screens share. It lazily loads and caches two
' objects: the trace-master plotting capture, read from a file under User/TraceMaster, and the RMS
' history file. From the active setup it derives each motor's tolerances, enable flags and
' comparison window. The plotting routines draw a master trace with its tolerance band, draw the
' RMS history over a colour-coded background, and mark out-of-tolerance regions. RunToleranceCheck
' and SaveToRmsFile compare a captured cycle with the master over the StartTime-to-EndTime window.
' Most getters catch exceptions, log them through the Splat-located ILoggingSvc and return a
' fallback value such as Nothing, 0, 1 or Double.MaxValue.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting
Imports Splat

Public Class PmShare
    ''' <summary>
    ''' The Process Monitor historical RMS values
    ''' </summary>
    Private Shared _pmRmsFile As PmRmsFile
    ''' <summary>
    ''' Built on first access from RmsHistory.txt in the User/TraceMaster folder beside the
    ''' executing assembly, sized to the current NumCyclesInRmsHistory. ClearPmRmsFile drops the
    ''' cache, so the next read builds a fresh object from the file.
    ''' </summary>
    Public Shared ReadOnly Property PmRmsFile As PmRmsFile
        Get
            If (_pmRmsFile Is Nothing) Then
                Dim exeDir = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
                Dim rmsFileName = IO.Path.Combine(exeDir, "User/TraceMaster", "RmsHistory.txt")
                _pmRmsFile = New PmRmsFile(rmsFileName, False, NumCyclesInRmsHistory)
            End If
            Return _pmRmsFile
        End Get
    End Property

    ''' <summary>
    ''' Defaults to 10 cycles. PlotOnedOutOfToleranceHistory also uses it as the number of points in
    ''' the yellow threshold line.
    ''' </summary>
    Private Shared _numCyclesInRmsHistory As Integer = 10
    Public Shared Property NumCyclesInRmsHistory As Integer
        Get
            Return _numCyclesInRmsHistory
        End Get
        Set(value As Integer)
            ' Assigning the same count does nothing. A different count replaces the cached file
            ' with the result of UpdateTargetCycleCount. Reading PmRmsFile here creates the file
            ' first when none is cached, so the conversion always has an object to work on.
            If (Not value = _numCyclesInRmsHistory) Then
                _numCyclesInRmsHistory = value
                _pmRmsFile = PmTimeSeriesFileExt.UpdateTargetCycleCount(PmRmsFile, value)
            End If
        End Set
    End Property

    Private Shared _traceMasterPlottingCapture As PlottingCapture
    ''' <summary>
    ''' Returns the cached capture when there is one. Otherwise it builds the path from the pending
    ''' master file name in the active setup. A missing name or a missing file returns Nothing
    ''' without caching anything, so later calls try the load again. Any exception during the read
    ''' is logged and also gives Nothing.
    ''' </summary>
    Public Shared Function GetTraceMasterPlottingCapture() As PlottingCapture
        Try
            If (_traceMasterPlottingCapture Is Nothing) Then
                '   attempt to reload the Plotting Capture object.   If the file doesn't exist, return Nothing.

                Dim ftmFileName As String = gActiveSetup.ProcessMonitoring.MasterFileName.PendingUserValue
                If (ftmFileName Is Nothing) Then
                    Return Nothing
                End If
                Dim exeDir = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
                Dim masterFileName = IO.Path.Combine(exeDir, "User/TraceMaster", ftmFileName)
                If (Not IO.File.Exists(masterFileName)) Then
                    Return Nothing
                End If

                _traceMasterPlottingCapture = PlottingCaptureExt.ReadPlottingCaptureFromFile(masterFileName)   'Load our saved data points
            End If
            Return _traceMasterPlottingCapture
        Catch ex As Exception
            Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
            logger.LogErrorException("GetTraceMasterPlottingCapture:", ex)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Replaces the cache with a capture read from any path. There is no existence check or Try
    ''' here, so any exception from the read reaches the caller.
    ''' </summary>
    Public Shared Function SetTraceMasterPlottingCapture(ByVal filePath As String) As PlottingCapture
        _traceMasterPlottingCapture = PlottingCaptureExt.ReadPlottingCaptureFromFile(filePath)
        Return _traceMasterPlottingCapture
    End Function
    Public Shared Sub ClearTraceMasterFile()
        _traceMasterPlottingCapture = Nothing
    End Sub

    Public Shared Sub ClearPmRmsFile()
        _pmRmsFile = Nothing
    End Sub

    ''' <summary>
    ''' Draws the master trace and its two tolerance curves on three plots chosen by ToPlotsEnum.
    ''' All three use the same timeOffset and SampleRate, so the band lines up sample for sample
    ''' with the master. The method returns without drawing when the monitor is disabled or no
    ''' master exists.
    ''' </summary>
    Public Shared Sub PlotOutOfToleranceForCycle(ByVal cwPlot As WaveformGraph, ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType, Optional timeOffset As Double = 0, Optional PlotMaster As Boolean = True, Optional PlotTol As Boolean = True)
        Try
            If (Not PmShare.MonitorIsEnabled(MotorIndex, PM_Enums.ToMotorParam(monitorType))) Then
                Return
            End If

            Dim plotTrace As PlottingTrace = CType(PmShare.MasterTrace(MotorIndex, monitorType), PlottingTrace)
            If (plotTrace Is Nothing) Then
                Return
            End If

            Dim PM_PlotTol As List(Of Double)
            If (PlotTol) Then
                ' Shifts each master sample up by TolPlus. For example, a master value of 5.0 with
                ' TolPlus 0.5 is plotted at 5.5.
                PM_PlotTol = (From v In plotTrace.Values Select v + PmShare.TolerancePlus(MotorIndex, monitorType)).ToList
                CType(cwPlot.Plots(monitorType.ToPlotsEnum(PM_Plot_Type.Low)), WaveformPlot).PlotY(PM_PlotTol.ToArray, timeOffset, plotTrace.SampleRate)
            End If

            If (PlotMaster) Then
                CType(cwPlot.Plots(monitorType.ToPlotsEnum(PM_Plot_Type.Nominal)), WaveformPlot).PlotY(plotTrace.Values.ToArray, timeOffset, plotTrace.SampleRate)
            End If

            If (PlotTol) Then
                ' Shifts each master sample down by TolMinus. For example, 5.0 with TolMinus 0.3
                ' gives 4.7.
                PM_PlotTol = (From v In plotTrace.Values Select v - PmShare.ToleranceMinus(MotorIndex, monitorType)).ToList
                CType(cwPlot.Plots(monitorType.ToPlotsEnum(PM_Plot_Type.High)), WaveformPlot).PlotY(PM_PlotTol.ToArray, timeOffset, plotTrace.SampleRate)

            End If
        Catch ex As Exception
            Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
            logger.LogErrorException("PlotOutOfToleranceForCycle:", ex)
            '   When an error occurs with PLot out of tols, well, we just don't plot.
            '   Can't really take action.
        End Try

    End Sub


    ''' <summary>
    ''' Generic routine for plotting RMS error value of a process.
    ''' </summary>
    Public Shared Sub PlotOutOfToleranceHistory(ByVal wfg As WaveformGraph, ByVal MotorIndex As Integer, ByVal rmsReporting As Globals.RmsReporting, Optional plotErrorBounds As Boolean = True)

        ' Plots at most one monitor type per enabled motor. Pin position wins when both are
        ' enabled, and pressure control is drawn only when pin position is off.
        If (Controller._enabled(MotorIndex).PendingUserValue) Then
            If (gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(PM_MotorParam.PinPosition).Enabled.PendingUserValue) Then
                PlotOnedOutOfToleranceHistory(wfg, MotorIndex, PM_MonitorType.PinPosition, rmsReporting, plotErrorBounds)
            ElseIf (gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(PM_MotorParam.PressureControl).Enabled.PendingUserValue) Then
                PlotOnedOutOfToleranceHistory(wfg, MotorIndex, PM_MonitorType.PressureControl, rmsReporting, plotErrorBounds)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This takes the most recent set of rms values for the process and plots them on the plotting
    ''' area of the screen.
    ''' </summary>
    Public Shared Sub PlotOnedOutOfToleranceHistory(ByVal wfg As WaveformGraph, ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType, ByVal rmsReporting As Globals.RmsReporting, Optional plotErrorBounds As Boolean = True)
        '   Now, we'll append one new trace for the resulting error. 
        Dim MonitorTypes As New List(Of PM_MonitorType)
        MonitorTypes.Add(monitorType)

        '   Plot the boundary plots.
        Dim processError As WaveformPlot = wfg.Plots(0)
        Dim processThresh As WaveformPlot = wfg.Plots(1)

        If (plotErrorBounds) Then
            ' The threshold is drawn as a flat series of NumCyclesInRmsHistory equal values. For
            ' example, a maximum tolerance of 2.0 with 10 cycles gives ten points at 1.0. They are
            ' plotted from x = 1 in steps of 1, spanning the same cycle positions as the history.
            Dim yellowThresh = Enumerable.Repeat(PmShare.YellowThreshold(MotorIndex, monitorType), NumCyclesInRmsHistory).ToArray
            wfg.Plots(1).PlotY(yellowThresh, 1, 1)
        End If



        '   Now for defining the long term error trace 
        Dim PmRMSTrace = PmShare.PmRmsFile.PmTimeSeriesCol.GetTimeSeries(monitorType, MotorIndex).Values.ToArray
        ' The background colour is taken from the whole RMS history, using GraphBackgroundColor's
        ' max-or-last rule for the given reporting mode.
        wfg.PlotAreaColor = PmShare.GraphBackgroundColor(MotorIndex, rmsReporting, monitorType)
        Dim timeSeries As ITimeSeries = PmRmsFile.PmTimeSeriesCol.GetTimeSeries(monitorType, MotorIndex)
        If (timeSeries Is Nothing) Then
            Return
        End If
        Dim plottingData As New List(Of Double)
        ' Each RMS value is capped at MaxDisplayValue for this motor and monitor type. A large
        ' error is therefore drawn at the cap instead of rescaling the graph. For example, with a
        ' cap of 3, a value of 7.2 is drawn as 3.
        plottingData.AddRange(From v In timeSeries.Values Select Math.Min(v, cwRmsPlotDisplay.MaxDisplayValue(MotorIndex, MonitorTypes)))
        ' The values are plotted from x = 1 in steps of 1, so the n stored cycles sit at positions
        ' 1 through n.
        processError.PlotY(plottingData.ToArray, 1, 1)
    End Sub

    ''' <summary>
    ''' We need to plot all of the out of tolerance regions on the plot from the result
    ''' of the TCA.   
    ''' </summary>
    Public Shared Sub PlotOOToleranceRegions(ByVal result As List(Of ITimeSeries), ByVal cwPlot As WaveformGraph)
        ' Builds a square wave on Plots(13). It stays at YMin between regions and rises to YMax
        ' over each region. Both levels lie one unit outside the detail position range, so the
        ' edges clear the data.
        Dim YMin As Single = Globals.DetailPosMin - 1
        Dim YMax As Single = Globals.DetailPosMax + 1
        Dim xMin As Double() = {YMin}
        Dim xMax As Double() = {YMax}
        Dim oldTime As Double = 0
        ' Seeds the plot with one point at x = 0, replacing whatever it held. Judging from how it
        ' is used, the second argument of PlotYAppend is the x-spacing from the previous point.
        cwPlot.Plots(13).PlotY(xMin, 0, 0)   '*** Dummy Trace
        ' Example: a region from 2.0 to 3.5 appends a low point at 2.0, a high point at 2.0 (a
        ' vertical edge), a high point at 3.5 and a low point at 3.5. The next region is measured
        ' from 3.5. Regions are expected in time order; an earlier one would give a negative step.
        For Each oot In result
            cwPlot.Plots(13).PlotYAppend(CDbl(YMin), oot.StartTime - oldTime) 'Pre Segment
            cwPlot.Plots(13).PlotYAppend(CDbl(YMax), 0)                 'Post Segment
            cwPlot.Plots(13).PlotYAppend(CDbl(YMax), oot.EndTime - oot.StartTime) 'Post Segment
            cwPlot.Plots(13).PlotYAppend(CDbl(YMin), 0)                 'Post Segment
            oldTime = oot.EndTime
        Next
    End Sub

    ''' <summary>
    ''' Run the tolerance checker using the current defined process monitoring information
    ''' and the current capture process point set.   
    ''' </summary>
    Public Shared Function RunToleranceCheck(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType, ByVal startingOffset As Double, ByVal capturedPoints() As Double, ByVal sampleRate As Double) As List(Of ITimeSeries)
        ' Returns Nothing when the monitor is disabled. It returns an empty list when there is no
        ' master or an error occurs. Callers can therefore tell "not monitored" apart from "no
        ' violations found".
        Try
            If (Not PmShare.MonitorIsEnabled(MotorIndex, PM_Enums.ToMotorParam(monitorType))) Then
                Return Nothing
            End If

            '   Ensure that we have a master to check.   We should!
            If (PmShare.MasterTrace(MotorIndex, monitorType) Is Nothing) Then
                Return New List(Of ITimeSeries)
            End If

            ' The capture becomes a series starting at startingOffset, with samples spaced by
            ' sampleRate.
            Dim capturedTimeSeries As ITimeSeries = New TimeSeries(startingOffset, sampleRate, capturedPoints)
            Dim tol As Double = Math.Min(PmShare.TolerancePlus(MotorIndex, monitorType), PmShare.ToleranceMinus(MotorIndex, monitorType))

            ' Compares the capture with the master only between StartTime and EndTime. It applies
            ' the separate minus and plus tolerances and the motor's time filter from the setup.
            ' The returned series are the out-of-tolerance segments; PlotOOToleranceRegions reads
            ' their StartTime and EndTime.
            Dim result = capturedTimeSeries.RunToleranceCheck(PmShare.MasterTrace(MotorIndex, monitorType),
                                                              PmShare.StartTime(MotorIndex, monitorType),
                                                              PmShare.EndTime(MotorIndex, monitorType),
                                                              PmShare.ToleranceMinus(MotorIndex, monitorType),
                                                              PmShare.TolerancePlus(MotorIndex, monitorType),
                                                              PmShare.TimeFilter(MotorIndex, PM_Enums.ToMotorParam(monitorType)),
                                                              0)

            Dim rms As Double = capturedTimeSeries.RMS(PmShare.MasterTrace(MotorIndex, monitorType),
                                                       PmShare.StartTime(MotorIndex, monitorType),
                                                       PmShare.EndTime(MotorIndex, monitorType))
            For Each v In result
            Next
            Return result
        Catch ex As Exception
            Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
            logger.LogErrorException("RunToleranceCheck:", ex)
            Return New List(Of ITimeSeries)
        End Try

    End Function

    ''' <summary>
    ''' Save the result of this most recent updated trace capture to the RMS file for use in trending
    ''' when directed to.
    ''' </summary>
    Public Shared Sub SaveToRmsFile(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType, ByVal capturedPoints() As Double, ByVal cycleNum As Integer, ByVal sampleRate As Double,
                                    ByVal timeStamp As Date, ByVal oot As Boolean)

        ' Unlike RunToleranceCheck, the capture is assumed to start at time 0 here. The RMS is
        ' taken against the master over the same StartTime-to-EndTime window.
        Dim capturedTimeSeries As ITimeSeries = New TimeSeries(0, sampleRate, capturedPoints)
        Dim rms As Double = capturedTimeSeries.RMS(PmShare.MasterTrace(MotorIndex, monitorType),
                                                   PmShare.StartTime(MotorIndex, monitorType),
                                                   PmShare.EndTime(MotorIndex, monitorType))
        ' A cycle number of zero or less is not recorded in the history.
        If (cycleNum > 0) Then
            PmRmsFile.AppendPmCycleData(New PmCycleData(monitorType, MotorIndex, cycleNum, rms, timeStamp, oot))
        End If
    End Sub

    ''' <summary>
    ''' Motor n is stored in zone n + 1 of the capture. StartOfInjectionTrace reads zone 0
    ''' separately. For types other than the pressure profile, First throws when the zone or trace
    ''' is absent; the Catch logs this and returns Nothing.
    ''' </summary>
    Public Shared ReadOnly Property MasterTrace(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As ITimeSeries
        Get
            Try

                Dim ftm As PlottingCapture = GetTraceMasterPlottingCapture()
                If (ftm Is Nothing) Then
                    Return Nothing
                End If

                ' A pressure profile is converted from the capture's own unit to the user's
                ' PressureUnits setting. "BAR" maps to bar, and any other unit string is treated
                ' as psi.
                If (monitorType.ToPlottingTraceName = "Pressure Profile") Then
                    ' First we have to find the zone that this motor index corresponds to.
                    Dim plotsForOneMotor As List(Of PlottingTrace) = ftm.Zones.First(Function(z) z.ZoneNumber = MotorIndex + 1).Plots
                    If (plotsForOneMotor Is Nothing OrElse plotsForOneMotor.Count <= 0) Then
                        Return Nothing
                    End If

                    If (plotsForOneMotor.Find(Function(p) p.Name = monitorType.ToPlottingTraceName) IsNot Nothing) Then
                        Dim trace As PlottingTrace = plotsForOneMotor.First(Function(p) p.Name = monitorType.ToPlottingTraceName)
                        Return trace.PressureConvert(If(ftm.PressureUnit = "BAR", RALBETO.Framework.Core.Globals.PressureUnit.bar, RALBETO.Framework.Core.Globals.PressureUnit.psi), My.Settings.PressureUnits)
                    Else
                        Return Nothing      '   There is no pressure profile saved for this motor.
                    End If
                Else
                    Return ftm.Zones.First(Function(z) z.ZoneNumber = MotorIndex + 1).Plots.First(Function(p) p.Name = monitorType.ToPlottingTraceName)
                End If

            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.MasterTrace:", ex)

                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reads the trace named "Start of Injection 1" from zone 0. When no capture is loaded, ftm is
    ''' Nothing and the Catch turns the resulting exception into Nothing.
    ''' </summary>
    Public Shared ReadOnly Property StartOfInjectionTrace As PlottingTrace
        Get
            Try
                Dim ftm As PlottingCapture = GetTraceMasterPlottingCapture()
                Dim injectiononZone As PlottingZone = ftm.Zones.FirstOrDefault(Function(z) z.ZoneNumber = 0)
                If (injectiononZone Is Nothing) Then
                    Return Nothing
                Else
                    Dim InjectonTrace As PlottingTrace = injectiononZone.Plots.FirstOrDefault(Function(p) p.Name = "Start of Injection 1")
                    If (InjectonTrace Is Nothing) Then
                        Return Nothing
                    Else
                        Return InjectonTrace
                    End If
                End If
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.InjectionTrace:", ex)
                Return Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Returns the end of injection.
    ''' </summary>
    Public Shared ReadOnly Property EOI As Double
        Get
            Try

                Dim InjectonTrace As PlottingTrace = StartOfInjectionTrace
                If (InjectonTrace Is Nothing) Then
                    Return Double.MaxValue
                Else
                    ' Finds the last sample within 0.001 of 1.0 and converts its index to time as
                    ' StartOffset + SampleRate × index, so SampleRate acts as the time per sample.
                    ' Example: offset 0.1, step 0.01 and last high index 250 give 2.6. When no
                    ' sample qualifies, Last throws and the Catch returns Double.MaxValue.
                    Return InjectonTrace.StartOffset + InjectonTrace.SampleRate * Enumerable.Range(0, InjectonTrace.Values.Count).Last(Function(dex As Integer) Math.Abs(InjectonTrace.Values(dex) - 1.0) < 0.001)
                End If
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.EOI:", ex)
                '   Return Double.MaxValue signifying that the TCA trace is longer than your defined end data point.
                Return Double.MaxValue
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property SOI As Double
        Get
            Try
                Dim InjectonTrace As PlottingTrace = StartOfInjectionTrace
                If (InjectonTrace Is Nothing) Then
                    Return 0
                Else
                    ' Uses the first sample within 0.001 of 1.0, multiplied by SampleRate. This
                    ' does not add StartOffset, unlike EOI. Example: first high index 40 with step
                    ' 0.01 gives 0.4. No qualifying sample leads to the Catch and returns 0.
                    Return InjectonTrace.SampleRate * Enumerable.Range(0, InjectonTrace.Values.Count).First(Function(dex As Integer) Math.Abs(InjectonTrace.Values(dex) - 1.0) < 0.001)
                End If
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.SOI:", ex)
                Return 0
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property ProfileTrace(ByVal MotorIndex As Integer) As PlottingTrace
        Get
            Try
                Dim ftm As PlottingCapture = GetTraceMasterPlottingCapture()
                ' First we have to find the zone that this motor index corresponds to.
                Dim plotsForOneMotor As PlottingZone = ftm.Zones.FirstOrDefault(Function(z) z.ZoneNumber = MotorIndex)
                If (plotsForOneMotor Is Nothing) Then
                    Return Nothing
                End If
                Dim pressureProfileTrace As PlottingTrace = plotsForOneMotor.Plots.FirstOrDefault(Function(p) p.Name = "Pressure Profile")
                If (pressureProfileTrace Is Nothing) Then
                    Return Nothing
                Else
                    Return pressureProfileTrace
                End If
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.InjectionTrace:", ex)
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the end of profile.
    ''' </summary>
    Public Shared ReadOnly Property EOP(ByVal MotorIndex As Integer) As Double
        Get
            Try
                If (ProfileTrace(MotorIndex) Is Nothing) Then
                    Return Double.MaxValue
                Else
                    Dim trace As PlottingTrace = ProfileTrace(MotorIndex)
                    ' Returns the time one step past the last sample. Example: offset 0.5, step
                    ' 0.01 and 200 samples give 2.5.
                    Return trace.StartOffset + trace.SampleRate * trace.Values.Count
                End If
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.EOI:", ex)
                '   Return Double.MaxValue signifying that the TCA trace is longer than your defined end data point.
                Return Double.MaxValue
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property SOP(ByVal MotorIndex As Integer) As Double
        Get
            Try

                ' Taken from the pressure profile collection, not from the trace master. Any
                ' failure returns 0.
                Return PressureProfileCollection.GetProfile(MotorIndex, True).OffsetElapsedTime
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.SOI:", ex)
                Return 0

            End Try


        End Get
    End Property

    ''' <summary>
    ''' ToleranceMinus and TolerancePlus read straight from the active setup. Both return 0 on
    ''' error, which makes the band collapse onto the master.
    ''' </summary>
    Public Shared ReadOnly Property ToleranceMinus(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As Double
        Get
            Try
                Return gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(monitorType.ToMotorParam).TolMinus
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.ToleranceMinus:", ex)
                Return 0
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property TolerancePlus(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As Double
        Get
            Try
                Return gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(monitorType.ToMotorParam).TolPlus
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.TolerancePlus:", ex)
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' RedThreshold is the larger of the two tolerances, and YellowThreshold is half of it.
    ''' Example: plus 0.4 and minus 0.6 give red 0.6 and yellow 0.3.
    ''' </summary>
    Public Shared ReadOnly Property MaxTolerance(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As Double
        Get
            Return System.Math.Max(TolerancePlus(MotorIndex, monitorType), ToleranceMinus(MotorIndex, monitorType))
        End Get
    End Property

    Public Shared ReadOnly Property RedThreshold(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As Double
        Get
            Return MaxTolerance(MotorIndex, monitorType)
        End Get
    End Property

    Public Shared ReadOnly Property YellowThreshold(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As Double
        Get
            Return MaxTolerance(MotorIndex, monitorType) / 2.0
        End Get
    End Property

    ''' <summary>
    ''' With AllReportsInQueue, the colour uses the largest stored RMS and whether any cycle was out
    ''' of tolerance. Otherwise it uses only the latest cycle. An empty history gives gray.
    ''' </summary>
    Public Shared ReadOnly Property GraphBackgroundColor(ByVal MotorIndex As Integer, ByVal rmsReporting As Globals.RmsReporting, ByVal pmMonitorType As PM_MonitorType) As Drawing.Color
        Get
            '   Determine the threshold in which the overall process is.
            Dim PmRMSTrace = PmShare.PmRmsFile.PmTimeSeriesCol.GetTimeSeries(pmMonitorType, MotorIndex).Values.ToArray
            If (PmRMSTrace Is Nothing) Or (PmRMSTrace.Count = 0) Then
                Return Drawing.Color.Gray
            End If

            Dim noWarningThreshold = Drawing.Color.DarkGreen


            Dim rms As Double = 0
            Dim OOT As Boolean = False
            '   Get the flag that determines if this item is OOT or not.
            If (rmsReporting = Globals.RmsReporting.AllReportsInQueue) Then
                rms = PmRMSTrace.Max
                OOT = PmShare.PmRmsFile.PmTimeSeriesCol.AnyOutOfTolerance(pmMonitorType, MotorIndex)
            Else
                rms = PmRMSTrace.Last
                OOT = PmShare.PmRmsFile.PmTimeSeriesCol.LastOutOfTolerance(pmMonitorType, MotorIndex)
            End If

            ' The comparison is strict. Example: yellow threshold 0.3 and RMS 0.35 give yellow,
            ' while exactly 0.3 stays dark green. The out-of-tolerance flag is checked afterwards,
            ' so red overrides yellow.
            If (rms > YellowThreshold(MotorIndex, pmMonitorType)) Then
                noWarningThreshold = Drawing.Color.Yellow
            End If
            If (OOT) Then
                noWarningThreshold = Drawing.Color.Red
            End If
            Return noWarningThreshold
        End Get
    End Property

    Public Shared ReadOnly Property TimeFilter(ByVal MotorIndex As Integer, pm_MotorParam As PM_MotorParam) As Double
        Get
            Try
                Return gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(pm_MotorParam).TimeFilter.PendingUserValue
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.TimeFilter:", ex)
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' SOI and StartOfProfile give those times directly. Any other setting adds StartDelay: to SOI
    ''' for pin position, to SOP for other types. Example: SOP 0.2 plus a delay of 0.05 gives 0.25.
    ''' An error returns 1.
    ''' </summary>
    Public Shared ReadOnly Property StartTime(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As Double
        Get
            Try
                Dim startTimeParam As PM_StartTime = gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(monitorType.ToMotorParam).PM_StartTime.PendingUserValue
                Select Case startTimeParam
                    Case RALBETO.Framework.Core.PM_StartTime.SOI
                        Return PmShare.SOI
                    Case RALBETO.Framework.Core.PM_StartTime.StartOfProfile
                        Return PmShare.SOP(MotorIndex)
                    Case Else
                        If (monitorType = PM_MonitorType.PinPosition) Then
                            Return SOI + gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(monitorType.ToMotorParam).StartDelay.PendingUserValue
                        Else
                            Return SOP(MotorIndex) + gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(monitorType.ToMotorParam).StartDelay.PendingUserValue
                        End If
                End Select
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.StartTime:", ex)
                Return 1
            End Try

        End Get
    End Property

    Public Shared ReadOnly Property EndTime(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As Double
        Get
            Try
                ' EndOfMaster falls back to EOI when no master trace exists. Any other setting
                ' gives a window of fixed length: StartTime plus EndDelay. An error returns
                ' Double.MaxValue, leaving the window open-ended.
                Select Case PmShare.PM_EndTime(MotorIndex, monitorType.ToMotorParam)
                    Case RALBETO.Framework.Core.PM_EndTime.EndOfProfile
                        Return PmShare.EOP(MotorIndex + 1)
                    Case RALBETO.Framework.Core.PM_EndTime.EOI
                        Return PmShare.EOI
                    Case RALBETO.Framework.Core.PM_EndTime.EndOfMaster
                        If (PmShare.MasterTrace(MotorIndex, monitorType) Is Nothing) Then
                            Return PmShare.EOI
                        Else
                            Return PmShare.MasterTrace(MotorIndex, monitorType).EndTime
                        End If
                    Case Else
                        Return PmShare.StartTime(MotorIndex, monitorType) + gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(monitorType.ToMotorParam).EndDelay.PendingUserValue
                End Select
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.EndTime:", ex)
                '   Return Double.MaxValue signifying that the TCA trace is longer than your defined end data point.
                Return Double.MaxValue
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Monitor types that do not map to a motor parameter report SOI. StartTime reads the setting
    ''' from the setup itself, so neither this property nor its StartOfProfile error fallback
    ''' affects StartTime.
    ''' </summary>
    Public Shared ReadOnly Property PM_StartTime(ByVal MotorIndex As Integer, ByVal monitorType As PM_MonitorType) As PM_StartTime
        Get
            Try
                If (PM_Enums.IsMotorParam(monitorType)) Then
                    Dim motorParam = PM_Enums.ToMotorParam(monitorType)
                    Return gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(motorParam).PM_StartTime.PendingUserValue
                Else
                    Return PM_StartTime.SOI
                End If
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.PM_StartTime:", ex)
                Return PM_StartTime.StartOfProfile
            End Try

        End Get
    End Property

    Public Shared ReadOnly Property PM_EndTime(ByVal MotorIndex As Integer, ByVal motorParam As PM_MotorParam) As PM_EndTime
        Get
            '   Default to End of Profile time.
            Try
                Return gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(motorParam).PM_EndTime.PendingUserValue
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.PM_EndTime:", ex)
                Return PM_EndTime.EndOfProfile
            End Try
        End Get
    End Property

    ''' <summary>
    ''' A motor is monitored only when the global UseProcessMonitoring flag and its own Enabled flag
    ''' are both set. Index -1 checks the global flag alone. Any error reports the monitor as
    ''' disabled.
    ''' </summary>
    Public Shared ReadOnly Property MonitorIsEnabled(ByVal MotorIndex As Integer, ByVal motorParam As PM_MotorParam) As Boolean
        Get
            Try
                If (MotorIndex = -1) Then
                    '   The data point -1 refers to the entire system operations.   Here, we'll
                    '   take the top level enabled operation to determine if we should plot or not.
                    Return Controller.UseProcessMonitoring.PendingUserValue
                Else
                    If (Not Controller.UseProcessMonitoring.PendingUserValue) Then
                        Return False
                    End If
                    Return gActiveSetup.ProcessMonitoring.MotorPM(MotorIndex)(motorParam).Enabled.PendingUserValue
                End If
            Catch ex As Exception
                Dim logger As ILoggingSvc = Locator.Current.GetService(Of ILoggingSvc)()
                logger.LogErrorException("PmShare.MonitorIsEnabled:", ex)
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Clears both the pin-position and pressure-control flags for every motor from 0 to
    ''' giNumMotorsMinusOne. It then calls CommittableVarBase.Commit once, after all the flags are
    ''' set.
    ''' </summary>
    Public Shared Sub DisableTheMonitorTypes()
        For i As Integer = 0 To giNumMotorsMinusOne
            gActiveSetup.ProcessMonitoring.MotorPM(i)(PM_MotorParam.PinPosition).Enabled.PendingUserValue = False
            gActiveSetup.ProcessMonitoring.MotorPM(i)(PM_MotorParam.PressureControl).Enabled.PendingUserValue = False
        Next
        CommittableVarBase.Commit()
    End Sub


End Class
