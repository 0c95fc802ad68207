' Displays one motor's motion, current, screw and analog traces on a graph. It draws them live
' during a cycle and redraws the whole cycle from the last gathered buffers. Three shared entry
' points pass controller events to every instance. Start of injection arms live plotting and sizes
' the time axis from the previous cycle. Each poll appends one sample per trace and decides
' whether the cycle has ended, and a data-gathering change redraws the full cycle. The
' _plotRealtimeData flag, the stopwatch with its list of elapsed times and the end-of-cycle timer
' are shared by these paths; KillRealtimePlots clears the flag and timer, and _LastCyclePlotData
' also clears the flag once it has drawn.
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.Core

''' <summary>
''' Each instance serves one motor; MotorIndex selects the data column, zone assignment, monitors
''' and pressure offset used in every plotting path below.
''' </summary>
Public Class cwDataPlotDisplay
    Implements Splat.IEnableLogger
    Implements ICoreSettings

#Region "Member Variables"
    ' Member variables.
    Private _settingsSvc As ISettingsSvc
    ''' <summary>
    ''' True from the start of injection until KillRealtimePlots or a completed last-cycle redraw;
    ''' while true, polls append samples and a further start of injection is ignored.
    ''' </summary>
    Private _plotRealtimeData As Boolean = False
    ''' <summary>
    ''' Set at start of injection and cleared at the first poll that sees the controller in cycle;
    ''' until then a poll never ends the cycle, so polls that arrive before the in-cycle flag rises
    ''' cannot stop plotting at once.
    ''' </summary>
    Private _needSOI As Boolean
    ''' <summary>
    ''' Copied from settings in _ApplyPlotOptions and passed to every analog input plot call, live
    ''' and last-cycle alike.
    ''' </summary>
    Private _hasOffSet As Boolean = False
    Private _currentPosition As Double
    ''' <summary>
    ''' Restarted at each start of injection; the list below records its elapsed seconds at each
    ''' poll, starting from 0, so its last entry is the previous poll's time and its largest entry
    ''' is the cycle length so far.
    ''' </summary>
    Private _sampleDuration As New Stopwatch
    Private _sampleDurations As New List(Of Double)
    ''' <summary>
    ''' Started once a cycle has ended while extended data collection is configured; its Tick stops
    ''' live plotting, and any poll in the meantime waits for it.
    ''' </summary>
    Private WithEvents _endOfCycleDelay As New Timer
    Private _motorIndex As Integer
#End Region

#Region "Constructors&Destructors"

    Public Sub New(motorIdx As Integer)

        InitializeComponent()
        ' Stored before the analog plot setup below, because DebugAiPlots receives the motor
        ' index.
        _motorIndex = motorIdx
        ' This call is required by the Windows Form Designer.

        ' Add any initialization after the InitializeComponent() call.

        obroRa.AiPlotHelpers.SetupAiPlots(cwPlot, TimeAxis, AiAxis, False)
        AiPlotHelpers.DebugAiPlots(cwPlot, _motorIndex)

        ' Annotations on the injection and monitor traces are turned off; _LastCyclePlotData later
        ' calls UpdateAnnotation after drawing.
        SOI1.AnnotationEnabled = False
        SOI2.AnnotationEnabled = False
        SOI3.AnnotationEnabled = False
        PmErrors.AnnotationEnabled = False
        DoubleBuffered = True
        _WireUpDoubleClick(Me)

    End Sub

    ''' <summary>
    ''' Return the client ID for settings.
    ''' </summary>
    Public ReadOnly Property ClientId As String Implements ICoreSettings.ClientId
        Get
            ' Motor 3, for example, gives "cwDataPlotDisplay.3", so each motor's display keeps its
            ' own settings.
            Return String.Format("cwDataPlotDisplay.{0}", MotorIndex)
        End Get
    End Property

#End Region

#Region "Implementation"

    Public ReadOnly Property MotorIndex() As Integer
        Get
            Return _motorIndex
        End Get
    End Property

    ''' <summary>
    ''' Live plotting is stopped first so that no further live appends land on top of the last-cycle
    ''' redraw.
    ''' </summary>
    Public Sub killPlot()
        KillRealtimePlots()
        _LastCyclePlotData()

    End Sub

    Private Sub cwDataPlotDisplay_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' In the designer no service lookup or controller access happens.
        If MainModule.IsInDesignMode Then
            Return
        End If

        ' Initialize my settings.
        _settingsSvc = Splat.Locator.Current.GetService(Of ISettingsSvc)()

        ' The settings service resolved just above is what _SetSampleIncrement writes to, so live
        ' plotting depends on Load having run; all graph setup below is skipped if the graph is
        ' missing or disposed.
        If Not cwPlot Is Nothing AndAlso Not cwPlot.IsDisposed Then
            PlotInspectHelpers.ConnectDoublClickHandler(cwPlot, Me)
            If ShowCycleCounts Then
                cwPlot.CaptionBackColor = Color.LightGray
                cwPlot.CaptionForeColor = Color.Black
                _UpdateCaption()
            End If
            _ApplyPlotOptions()
            _UpdateLanguage()
            KillRealtimePlots()
            ' Subscribed only after the first caption update; OnHandleDestroyed removes the same
            ' handler.
            AddHandler Language.LanguageChanged, AddressOf _UpdateLanguage
        End If
    End Sub

    Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
        MyBase.OnHandleDestroyed(e)

        ' Unsubscribing keeps the language event from calling into a control whose handle is gone.
        RemoveHandler Language.LanguageChanged, AddressOf _UpdateLanguage

        ' The cursor is saved here so that ApplyCursor in _ApplyPlotOptions can restore it for the
        ' next display built for this motor.
        obroRa.PlotInspectHelpers.SaveCursor(cwPlot, Me)

        If Not Disposing Then MyBase.Dispose() ' a handle destroyed by Dispose itself (Mono destroys it while disposing) is not disposed again
    End Sub

    ''' <summary>
    ''' Apply plot options.
    ''' 
    ''' </summary>
    Private Sub _ApplyPlotOptions()

        Try
            With Me.cwPlot
                ' Each trace follows its own setting, and its axis is shown only when the trace is
                ' shown and y axes are enabled; the current trace and axis also need the
                ' controller to report current support.
                .Plots(Plots.Pos).Visible = My.Settings.bPltActualPosition
                .YAxes(YaxisIndex.Pos).Visible = My.Settings.bPltActualPosition _
                                        And My.Settings.bDisplayYAxes
                .Plots(Plots.Current).Visible = My.Settings.bPltCurrent _
                                    And Controller.Capabilities.HasCurrent
                .YAxes(YaxisIndex.Current).Visible = My.Settings.bPltCurrent _
                                    And My.Settings.bDisplayYAxes _
                                    And Controller.Capabilities.HasCurrent

                .Plots(Plots.Vel).Visible = My.Settings.bPltActualVelocity
                .YAxes(YaxisIndex.Vel).Visible = My.Settings.bPltActualVelocity _
                                        And My.Settings.bDisplayYAxes

                .Plots(Plots.Fe).Visible = My.Settings.bPltFollowingError
                .YAxes(YaxisIndex.Fe).Visible = My.Settings.bPltFollowingError _
                                        And My.Settings.bDisplayYAxes
                ' The screw axis stays hidden, but its caption color still follows the color of
                ' the motor's assigned zone.
                .YAxes(YaxisIndex.Sp).Visible = False
                .YAxes(YaxisIndex.Sp).CaptionBackColor = PlottingTraceColors.ScrewPosition(Controller._ZoneAssignment(MotorIndex).UserValue)
                obroRa.PlotHelper.screwPlotOption(PlotHelper.ScrewIndex.Screw1,
                                                 cwPlot, 3, 3, PlottingTraceColors.ScrewPosition1)

                CType(.Plots(Plots.inj1), XYPlot).LineColor = PlottingTraceColors.StartOfInjection1
                .Plots(Plots.inj1).LineStyle = LineStyle.Solid


                obroRa.PlotHelper.screwPlotOption(PlotHelper.ScrewIndex.Screw2,
                                                 cwPlot, 4, 3, PlottingTraceColors.ScrewPosition2)

                CType(.Plots(Plots.inj2), XYPlot).LineColor = PlottingTraceColors.StartOfInjection2
                .Plots(Plots.inj2).LineStyle = LineStyle.Solid

                TimeAxis.Visible = My.Settings.bDisplayXAxis
                PlotHelper.ApplyPlotColor(cwPlot, PmShare.MonitorIsEnabled(MotorIndex, PM_MotorParam.PinPosition))
                ' Zero overlays when overlay plotting is disabled, otherwise the configured count.
                .NumberOfOverlays = If(My.Settings.PlotOverlayEnabled, My.Settings.PlotOverlayNumberOfPlots, 0)
            End With
            If obroRa.AiPlotHelpers.DisplayAiPlots Then
                obroRa.AiPlotHelpers.SetAiVisibility(cwPlot, True)
                _hasOffSet = My.Settings.bPlotAIRealHasOffSet


                ' The extra analog axis is shown only when both y axes and the pressure trace are
                ' enabled.
                If My.Settings.bDisplayYAxes Then
                    cwPlot.YAxes(YaxisIndex.ExtraAi).Visible = My.Settings.bPltPressure
                Else
                    cwPlot.YAxes(YaxisIndex.ExtraAi).Visible = False
                End If

                _SetupAiRange()
                ' The caption color depends on whether the analog input is mandatory for this
                ' motor.
                If (AiPlotHelpers.IsMandatory(MotorIndex, MotorIndex)) Then
                    cwPlot.YAxes(YaxisIndex.ExtraAi).CaptionBackColor = PlottingTraceColors.AnalogInput
                Else
                    cwPlot.YAxes(YaxisIndex.ExtraAi).CaptionBackColor = PlottingTraceColors.PressureAxis(MotorIndex)
                End If
                obroRa.AiPlotHelpers.SetAiLineColors(cwPlot, MotorIndex)

            Else
                obroRa.AiPlotHelpers.SetAiVisibility(cwPlot, False)
                cwPlot.YAxes(YaxisIndex.ExtraAi).Visible = False
            End If

            ' _UnitsChanged already redraws the last cycle; the graph is then cleared, the saved
            ' cursor reapplied, and the last cycle drawn again.
            _UnitsChanged()
            _UpdateGrid()
            cwPlot.ClearData()
            PlotInspectHelpers.ApplyCursor(cwPlot, TimeAxis, Me)

            _LastCyclePlotData()

        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    Private Sub _SetupAiRange()

        ' The stored setting is an integer cast to the pressure unit enumeration.
        Dim pressUnit As PressureUnitsType = CType(My.Settings.PressureUnits, PressureUnitsType)

        ' Limits are stored as counts and checked after conversion to pressure. When invalid, they
        ' reset to 0 and the default span, converted to display units, and are saved so the
        ' correction persists. Live polls call this too, so a bad value is caught during plotting
        ' as well.
        If Not IsValidRange(CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, pressUnit),
                        CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, pressUnit)) Then

            My.Settings.sngPlotAIRealMinRange = 0
            My.Settings.sngPlotAIRealMaxRange = CInt(PSIToeShopUnit(AiObject.DefaultPressureSpan))
            DebugItNow("Invalid Ai range in realTime Plot form and It automatic fixed")
            My.Settings.Save()

        End If

        ' The range is reapplied on every call, valid or repaired, using the same conversion as
        ' the check.
        cwPlot.YAxes(YaxisIndex.ExtraAi).Range = New Range(CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, pressUnit),
                                         CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, pressUnit))

    End Sub

    ''' <summary>
    ''' Update language.
    ''' </summary>
    Private Sub _UpdateLanguage()
        If Not Me.IsDisposed Then
            ' LanguageChanged may be raised off the UI thread; the call is queued to the UI thread
            ' and returns before any caption is set.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New System.Action(Sub() _UpdateLanguage()))
            Else
                Try

                    With Me.cwPlot

                        .YAxes(YaxisIndex.Pos).Caption = AppendUnitsText(I18N_fromClosed, EnumUnitsType.UnitsTypePosition, False)
                        .YAxes(YaxisIndex.Vel).Caption = AppendUnitsText(I18N_Velocity, EnumUnitsType.UnitsTypeVelocityOutput, False)
                        .YAxes(YaxisIndex.Fe).Caption = AppendUnitsText(I18N_FollowingError, EnumUnitsType.UnitsTypePosition, False)
                        .YAxes(YaxisIndex.Sp).Caption = AppendUnitsText(I18N_gssScrewPos, EnumUnitsType.UnitsTypePosition, False)
                        .YAxes(YaxisIndex.ExtraAi).Caption = AppendUnitsText(I18N_Pressure, EnumUnitsType.UnitsTypePressure, False)
                        .YAxes(YaxisIndex.Current).Caption = AppendUnitsText(I18N_Current, EnumUnitsType.UnitsTypeCurrent, False)
                        Me.TimeAxis.Caption = AppendUnitsText(I18N_CycleTime, EnumUnitsType.UnitsTypeSeconds, False)
                    End With
                Catch ex As Exception
                    DebugItNow(ex)
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Units changed.
    ''' </summary>
    Private Sub _UnitsChanged()

        Try
            _UpdateLanguage()
            With Me.cwPlot
                ' Every detail axis gets a fixed range; velocity is symmetric, so a DetailVelMax
                ' of 50 gives -50 to 50.
                .YAxes(YaxisIndex.Pos).Range = New Range(DetailPosMin, DetailPosMax)
                .YAxes(YaxisIndex.Pos).Mode = AxisMode.Fixed
                .YAxes(YaxisIndex.Current).Range = New Range(DetailCurrentMin, DetailCurrentMax)
                .YAxes(YaxisIndex.Current).Mode = AxisMode.Fixed
                .YAxes(YaxisIndex.Vel).Range = New Range(-DetailVelMax, DetailVelMax)
                .YAxes(YaxisIndex.Vel).Mode = AxisMode.Fixed
                .YAxes(YaxisIndex.Fe).Range = New Range(DetailFeMin, DetailFeMax)
                .YAxes(YaxisIndex.Fe).Mode = AxisMode.Fixed

                ' The screw axis range is set only when either screw has an analog input
                ' installed; otherwise it keeps whatever range it had.
                If (Imm._ScrewData(0).AnalogInputInstalled.UserValue Or Imm._ScrewData(1).AnalogInputInstalled.UserValue) Then
                    .YAxes(YaxisIndex.Sp).Range = New Range(DetailSpMin, DetailSpMax)
                    .YAxes(YaxisIndex.Sp).Mode = AxisMode.Fixed
                End If

                Me._SetupAiRange()
            End With
            ' The last cycle is redrawn so the stored data appears against the new ranges and
            ' captions.
            _LastCyclePlotData()


        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Null entries in the sequence are skipped by the null-conditional call.
    ''' </summary>
    Public Shared Sub HandleStartOfInjectionOccured(plots As IEnumerable(Of cwDataPlotDisplay), iInj As InjectionState)
        For Each uc In plots
            uc?._HandleStartOfInjection(iInj)
        Next
    End Sub

    Private Sub _HandleStartOfInjection(iInj As InjectionState)
        If IsDisposed Then
            Return
        End If
        ' A cycle already being plotted is not restarted; only KillRealtimePlots or a last-cycle
        ' redraw clears the flag.
        If _plotRealtimeData Then
            ' Do not start a new cycle if not done yet

            Return
        End If

        ' Start realtime plot data.
        _plotRealtimeData = True

        If Not _plotRealtimeData Then
            Return
        End If
        Try
            If (ShowCycleCounts) Then _UpdateCaption()

            ' The gathered cycle number at injection is kept for PlotCondition, which decides
            ' later whether the new gathered data should replace the live plot.
            _localGatheredCycleNumber = _pmac.LastGatheredData.CycleNumber
            ' Clear some stuff.
            _needSOI = True

            ' Stopping a pending end-of-cycle timer keeps its Tick from ending this new cycle.
            _endOfCycleDelay.Stop()
            cwPlot.ClearData()

            ' The pressure profile uses the offset computed during the previous last-cycle redraw.
            If Controller.ProfileNeeded(MotorIndex, ValueSelector.LiveValue) AndAlso Controller.Capabilities.SupportsPressureProfiling(ValueSelector.LiveValue) Then
                PressureProfileCollection.PlotProfile(MotorIndex, PressurePlot, True, pressureProfileOffset(MotorIndex))
            End If

            If PmShare.MonitorIsEnabled(MotorIndex, PM_MotorParam.PinPosition) Then
                PmShare.PlotOutOfToleranceForCycle(cwPlot, MotorIndex, PM_MonitorType.PinPosition, 0, False, False)
            End If
            If PmShare.MonitorIsEnabled(MotorIndex, PM_MotorParam.PressureControl) Then
                PmShare.PlotOutOfToleranceForCycle(cwPlot, MotorIndex, PM_MonitorType.PressureControl, pressureProfileOffset(MotorIndex), False, False)
            End If


            Dim timeAxisMax As Double

            ' The axis is sized from the previous cycle: its largest elapsed time, or when none is
            ' recorded (the list is only {0}) the current maximum if positive, else 10 seconds. A
            ' previous cycle ending at 4.3 s sizes the axis from 4.3.
            If _sampleDurations.Count = 0 Then
                timeAxisMax = IIf(TimeAxis.Range.Maximum > 0, TimeAxis.Range.Maximum, 10)
            Else
                If _sampleDurations.Count > 10 Then
                    ' Dropping the first ten elapsed times leaves the largest, because the entries
                    ' are cumulative times that only grow.
                    _sampleDurations = _sampleDurations.Skip(10).ToList()
                End If
                timeAxisMax = If(_sampleDurations.Max = 0,
                                     IIf(TimeAxis.Range.Maximum > 0, TimeAxis.Range.Maximum, 10),
                                     _sampleDurations.Max)
            End If

            If (timeAxisMax <> TimeAxis.Range.Maximum) Then
                _SetTimeAxisRange(timeAxisMax)
            End If
            TimeAxis.Mode = AxisMode.Fixed
            If TimeAxis.Mode = AxisMode.Fixed Then
                ' Ten major divisions across the range, so a 5 second range gives 0.5 second
                ' divisions.
                TimeAxis.MajorDivisions.Interval = TimeAxis.Range.Value / 10
            End If
            ' Must run last: the list becomes {0} and the stopwatch restarts, so the first poll
            ' measures its step from the injection.
            _InitializeNextRange()


        Catch ex As Exception
            DebugItNow(ex)
        End Try

    End Sub

    Private Sub _SetTimeAxisRange(value As Double)
        ' Zero or negative lengths leave the axis unchanged, so an empty cycle cannot collapse it.
        If value <= 0 Then
            Return
        End If

        ' The lower bound is always 0; the upper bound is passed through MathHelpers.Nearest with
        ' a 0.25 step.
        TimeAxis.Range = New Range(0, MathHelpers.Nearest(value, 0.25))

    End Sub

    ''' <summary>
    ''' The list restarts at zero and the stopwatch is restarted, so elapsed times of the new cycle
    ''' count from zero (a time left from the previous cycle made the first step negative).
    ''' </summary>
    Private Sub _InitializeNextRange()
        _sampleDurations.Clear()
        _sampleDurations.Add(0)
        _sampleDuration.Restart()
    End Sub

    Private Sub _UpdateCaption()
        PlotHelper.updateCaption(cwPlot, MotorIndex)

    End Sub

    Private Sub _UpdateGrid()
        ' Both the position and time axes get a dashed olive grid with an interval of 1 and hidden
        ' ticks; this runs after every live poll and last-cycle redraw.
        cwPlot.DisplayGrid = My.Settings.DisplayPlotGrid

        With Me.PositionAxis
            .MajorDivisions.GridLineStyle = LineStyle.Dash
            .MajorDivisions.GridVisible = True
            .MajorDivisions.GridColor = Color.Olive
            .MajorDivisions.Interval = 1
            .MajorDivisions.TickVisible = False
        End With

        With Me.TimeAxis
            .MajorDivisions.GridLineStyle = LineStyle.Dash
            .MajorDivisions.GridVisible = True
            .MajorDivisions.GridColor = Color.Olive
            .MajorDivisions.Interval = 1
            .MajorDivisions.TickVisible = False
        End With
    End Sub

    ''' <summary>
    ''' Hide all cursors.
    ''' </summary>
    Private Sub _HideAllCursors()

        For Each c As XYCursor In cwPlot.Cursors
            c.Visible = False
        Next

    End Sub

    Private Sub _RealtimePlotData(ByVal pmacData As PmacData)
        Try


            If IsDisposed Then
                Return
            End If

            ' A NaN or infinite position drops the whole sample: no trace is appended and no
            ' elapsed time is recorded.
            Dim pos As Double = pmacData.PinPosition(MotorIndex)

            If Double.IsNaN(pos) OrElse Double.IsInfinity(pos) Then
                Return
            End If
            ' The step since the previous poll is the elapsed time minus the last recorded entry;
            ' an elapsed 1.30 s after a last entry of 1.20 s gives a step of 0.10 s.
            Dim currentOverallTime = _sampleDuration.Elapsed.TotalSeconds

            ' Calculate each following sample's time.
            Dim sampleTime = currentOverallTime - If(_sampleDurations.Count > 0, _sampleDurations(_sampleDurations.Count - 1), 0)

            ' Set the sample rate for next time we close the mold.
            _SetSampleIncrement(sampleTime)

            ' Add to the sample durations for the current cycle.
            If _sampleDurations.Count > 0 Then
                ' The list normally holds at least the 0 added at injection; the else branch only
                ' restarts it when it is empty.
                _sampleDurations.Add(currentOverallTime)
            Else
                _sampleDurations.Clear()
                _sampleDurations.Add(currentOverallTime)
            End If

            ' The time axis grows whenever the cycle runs past its current maximum.
            If _sampleDurations(_sampleDurations.Count - 1) > TimeAxis.Range.Maximum Then
                _SetTimeAxisRange(_sampleDurations(_sampleDurations.Count - 1))
            End If
            If TimeAxis.Mode = AxisMode.Fixed Then
                TimeAxis.MajorDivisions.Interval = TimeAxis.Range.Value / 10
            End If
            _currentPosition = pos
            ' The step since the previous poll is passed as the x increment for the appended
            ' point.
            cwPlot.Plots(Plots.Pos).PlotYAppend(_currentPosition, sampleTime)

            ' Current is appended only when supported, enabled and present for this motor in the
            ' polled data.
            If Controller.Capabilities.HasCurrent And My.Settings.bPltCurrent _
                And pmacData.Currents.Count > MotorIndex Then
                cwPlot.Plots(Plots.Current).PlotYAppend(pmacData.Currents(MotorIndex), sampleTime)
            End If
            If obroRa.AiPlotHelpers.DisplayAiPlots() Then
                _SetupAiRange()
            End If


            ' Analog inputs are appended on every poll; the range setup above runs only when
            ' analog plots are displayed.
            obroRa.AiPlotHelpers.PlotAi(MotorIndex, cwPlot, pmacData.ExtraAiData.ToArray(), _hasOffSet,
                                         sampleTime)
            ' Zone assignments count from 1, so zone 1 selects screw index 0.
            Dim screwZone As Integer = Globals.Controller._ZoneAssignment(MotorIndex).PendingUserValue
            ScrewDataPlotHelper.PlotScrewPoint((screwZone - 1), cwPlot,
                                                 pmacData.ScrewPositions(screwZone - 1), sampleTime)



        Catch ex As Exception
            DebugItNow(ex)
        Finally
            ' Grid settings are reapplied even when the poll failed or returned early.
            _UpdateGrid()
        End Try
    End Sub


    Public Shared Sub HandlePollCompleted(plots As IEnumerable(Of cwDataPlotDisplay))
        ' One PmacData instance is created per call and the same instance is handed to every
        ' display.
        Dim data As New PmacData
        For Each uc In plots
            uc?._HandlePollCompleted(data)
        Next

    End Sub

    Private Sub _HandlePollCompleted(ByVal pmacData As PmacData)
        If IsDisposed Then
            Return
        End If
        ' Check the realtime plotting flag.
        If Not _plotRealtimeData Then
            ' Outside a cycle being plotted, polls do nothing.
            Return
        End If

        ' Try running some live data.
        _RealtimePlotData(pmacData)

        ' The end-of-cycle checks below are reached only after the controller has been seen in
        ' cycle at least once.
        If _needSOI Then
            ' Just make sure we have gotten the SOI.
            If _pmac.InCycle Then
                _needSOI = False
            Else
                Return
            End If
        End If

        ' If no longer gathering then ignore the rest of the data until its needed.
        If _pmac.InCycle Then
            ' Still in cycle: keep appending.
            Return
        End If

        ' While the mold clamp is enabled, gathering is set to end on mold close, and the mold is
        ' closed, plotting continues past the end of cycle.
        If Controller.mold_clamp_enabled.IoValue AndAlso
            Controller.end_gather_on_mc.IoValue AndAlso
            Controller.mold_closed.IoValue Then
            Return
        End If

        ' Check the end of cycle delay.
        If _endOfCycleDelay.Enabled Then
            ' A running delay is left to expire; its Tick ends plotting.
            Return
        End If

        ' See if we should end the data acquisition and realtime plot.
        If Controller._ExtendDataCollection.IoValue > 0 Then
            ' Kick off some more data acquisition.
            _endOfCycleDelay.Interval =
            Int32.Parse((Controller._ExtendDataCollection.IoValue * 1000).ToString())
            ' ExtendDataCollection is in seconds; 2.5 becomes an interval of 2500 ms, and plotting
            ' continues until the Tick.
            _endOfCycleDelay.Start()
        Else
            ' All done gathering.
            KillRealtimePlots()
        End If
    End Sub

    Private Sub _EndOfCycleDelay_Tick(ByVal sender As Object, ByVal e As EventArgs) _
        Handles _endOfCycleDelay.Tick
        ' Time to stop plotting any more real time data.
        KillRealtimePlots()
    End Sub

    Public Shared Sub HandleDataGatheringChanged(plots As IEnumerable(Of cwDataPlotDisplay))
        For Each uc In plots
            uc?._HandleDataGatheringChanged()
        Next

    End Sub

    Private Sub _HandleDataGatheringChanged()
        If IsDisposed Then
            Return
        End If

        ' PlotCondition compares the cycle number recorded at injection with the newly gathered
        ' data; when it holds, live plotting stops and the full cycle is drawn.
        If PlotHelper.PlotCondition(_localGatheredCycleNumber, MotorIndex, _pmac.LastGatheredData.InjectionSignals) Then
            KillRealtimePlots()
            _LastCyclePlotData()
        End If
    End Sub

    Private Sub _SetSampleIncrement(ByVal increment As Double)
        ' The latest poll step is stored under "PlottingSampleRate" on every live poll.
        _settingsSvc("PlottingSampleRate") = increment
    End Sub

    Private Function _GetSampleIncrement() As Double
        ' Reads back the value stored by _SetSampleIncrement, converted to Double.
        Return CDbl(_settingsSvc("PlottingSampleRate"))
    End Function

    ''' <summary>
    ''' When true, the caption is refreshed at load, at each start of injection and at each
    ''' last-cycle redraw.
    ''' </summary>
    Public ShowCycleCounts As Boolean = False

    ''' <summary>
    ''' -1 until the first start of injection records a gathered cycle number.
    ''' </summary>
    Private _localGatheredCycleNumber As Integer = -1

    ''' <summary>
    ''' Upper bound 24, so motor indexes 0 to 24 each hold the pressure profile time offset from
    ''' their last redraw.
    ''' </summary>
    Private pressureProfileOffset(24) As Single

    ' Plot the last cycle data.
    Private Sub _LastCyclePlotData()
        Try
            ' Nothing is drawn until gathered data exists.
            If _pmac Is Nothing OrElse _pmac.LastGatheredData.NumGatheredSamples Is Nothing Then
                Return
            End If
            If (ShowCycleCounts) Then _UpdateCaption()

            Dim gathered As PMAC.GatheredData = _pmac.LastGatheredData
            ' A non-positive sample time, or no positive sample count for this motor, leaves the
            ' current plot untouched.
            If gathered.mSampleTime <= 0 OrElse Not gathered.NumGatheredSamples.ContainsKey(MotorIndex) _
                OrElse gathered.NumGatheredSamples(MotorIndex) <= 0 Then
                Return
            End If

            Dim qty As Integer = gathered.NumGatheredSamples(MotorIndex)


            ' The x step comes from PlotHelper, not from the value this control stores during live
            ' polls.
            Dim increment As Double = PlotHelper.GetSampleIncrement()


            ' Clear the waveform plots and axis.
            With cwPlot
                ' Overlays are cached while the previous cycle's traces are still on the graph,
                ' then the data is cleared.
                .CacheOverlays()
                .ClearData()
            End With

            ' Configure time axis.
            Dim timeRange As New Range(0, increment * qty)
            ' 500 samples at 0.01 s give a 5 second axis; a zero length leaves the axis unchanged.
            If Not timeRange.Value = 0 Then
                _SetTimeAxisRange(timeRange.Value)
            End If
            TimeAxis.Mode = AxisMode.Fixed
            If TimeAxis.MajorDivisions IsNot Nothing Then
                TimeAxis.MajorDivisions.LabelVisible = True
            End If
            If TimeAxis.Mode = AxisMode.Fixed Then
                TimeAxis.MajorDivisions.Interval = TimeAxis.Range.Value / 10
            End If
            TimeAxis.CaptionVisible = True
            ' With gathering started on mold close, the profile starts at time 0; otherwise it
            ' starts at the first start-of-injection sample.
            If (Controller.start_gather_on_mc.PendingUserValue) Then
                pressureProfileOffset(_motorIndex) = 0
            Else
                Dim index As Integer = 0

                Select Case Controller._ZoneAssignment(_motorIndex).PendingUserValue
                    Case InjAssignment.Inj1
                        ' FindIndex returns -1 when no sample equals 1, which makes the offset one
                        ' increment below zero.
                        index = gathered.SOI1.FindIndex(Function(x) x = 1)
                    Case Else
                        index = gathered.SOI2.FindIndex(Function(x) x = 1)
                End Select

                ' The first injection sample at index 120 with a 0.01 s increment gives an offset
                ' of 1.2 s.
                pressureProfileOffset(_motorIndex) = Single.Parse((index * increment).ToString())

            End If
            'Pressure Profile
            If Controller.ProfileNeeded(MotorIndex, ValueSelector.LiveValue) AndAlso Controller.Capabilities.SupportsPressureProfiling(ValueSelector.LiveValue) Then
                PressureProfileCollection.PlotProfile(MotorIndex, PressurePlot, True, pressureProfileOffset(_motorIndex))
            End If

            If My.Settings.bPltActualPosition Then
                Dim tempArray(0) As Double
                ' Positions are drawn relative to the motor's closed position.
                tempArray = (From c In gathered.ActualPosition.Contents(MotorIndex) Select c - Controller._closed_pos(MotorIndex).UserValue).ToArray()

                cwPlot.Plots(Plots.Pos).PlotY(tempArray, 0, increment)

                If PmShare.MonitorIsEnabled(MotorIndex, PM_MotorParam.PinPosition) Then
                    PmShare.PlotOutOfToleranceForCycle(cwPlot, MotorIndex, PM_MonitorType.PinPosition, 0, True, True)
                    If gathered.PMPinPositionTol(MotorIndex) IsNot Nothing Then
                        PmShare.PlotOOToleranceRegions(gathered.PMPinPositionTol(MotorIndex), cwPlot)
                    End If

                End If

                If PmShare.MonitorIsEnabled(MotorIndex, PM_MotorParam.PressureControl) Then
                    Dim pressurePlotAll = PressureProfileCollection.GetProfile(MotorIndex, True)

                    ' The profile's time offset is shifted by the injection offset before its
                    ' tolerance band is drawn.
                    pressurePlotAll.OffsetElapsedTime += pressureProfileOffset(MotorIndex)
                    PmShare.PlotOutOfToleranceForCycle(cwPlot, MotorIndex, PM_MonitorType.PressureControl, pressurePlotAll.OffsetElapsedTime, True, True)

                    If gathered.PMPressureControlTol(MotorIndex) IsNot Nothing Then
                        PmShare.PlotOOToleranceRegions(gathered.PMPressureControlTol(MotorIndex), cwPlot)
                    End If

                End If
            End If

            If Controller.Capabilities.HasCurrent And My.Settings.bPltCurrent Then
                cwPlot.Plots(Plots.Current).PlotY(gathered.MotorCurrent.Contents(MotorIndex).ToArray(), 0, increment)
            End If

            If My.Settings.bPltActualVelocity Then
                cwPlot.Plots(Plots.Vel).PlotY(gathered.ActualVelocity.Contents(MotorIndex).ToArray(), 0, increment)

            End If

            obroRa.AiPlotHelpers.PlotAi(MotorIndex, cwPlot, _hasOffSet, increment)

            If My.Settings.bPltFollowingError Then
                ' Following error is drawn with its sign reversed.
                Dim myData As Double() = (From s In gathered.FollowingError.Contents(MotorIndex) Select -s).ToArray()
                cwPlot.Plots(Plots.Fe).PlotY(myData, 0, increment)
            End If

            ' The zone assigned to this motor picks which injection signal and screw position
            ' traces are drawn.
            Select Case Controller._ZoneAssignment(_motorIndex).PendingUserValue

                Case 1

                    ' SOI 1 & 2
                    If gathered.SOI1 IsNot Nothing AndAlso gathered.SOI1.Count > 0 Then
                        cwPlot.Plots(Plots.inj1).PlotY(gathered.SOI1.ToArray, 0, increment)
                    End If
                    ' Screw Position - only do z1.
                    ScrewDataPlotHelper.PlotScrewData(0, gathered.ScrewPosition1.Contents(MotorIndex).ToArray(), _
                                                                 cwPlot, increment)


                Case 2
                    ' SOI 1 & 2
                    If gathered.SOI2 IsNot Nothing AndAlso gathered.SOI2.Count > 0 Then
                        cwPlot.Plots(Plots.inj2).PlotY(gathered.SOI2.ToArray, 0, increment)
                    End If


                    ScrewDataPlotHelper.PlotScrewData(1, gathered.ScrewPosition2.Contents(MotorIndex).ToArray(), _
                                                                 cwPlot, increment)
                Case 3
                    ' The third signal is drawn only when an additional machine signal type is
                    ' configured.
                    If Imm._AdditionalIMMSignalType.UserValue <> ImmParameters.AdditionalIMMSignal.None Then
                        If gathered.SOI3.Count > 0 Then
                            cwPlot.Plots(Plots.inj3).PlotY(gathered.SOI3.ToArray, 0, increment)
                        End If
                    End If

            End Select

            cwPlot.UpdateAnnotation()

            ' A completed redraw also ends live plotting.
            _plotRealtimeData = False

        Catch ex As Exception
            DebugItNow(ex)
        Finally
            _UpdateGrid()
        End Try
    End Sub

#End Region


    Private Sub cwPlot_Zoom(ByVal sender As Object, ByVal e As ActionEventArgs) _
        Handles cwPlot.Zoom
        ' After a zoom while TrackAll is visible, the graph returns to pointer interaction.
        If TrackAll.Visible Then
            cwPlot.InteractionModeDefault = GraphDefaultInteractionMode.Pointer
        End If
    End Sub

    Private Sub _WireUpDoubleClick(control As Control)
        ' ToArray forces the lazy Select to run, so every nested child gets the handler; recursion
        ' reaches children of children.
        control.Controls.OfType(Of Control).Select(Function(c)
                                                       AddHandler c.DoubleClick, AddressOf _InvokeDoubleClick
                                                       If c.HasChildren Then
                                                           _WireUpDoubleClick(c)
                                                       End If
                                                       Return c
                                                   End Function).ToArray()
    End Sub

    Private Sub _InvokeDoubleClick(o As Object, e As EventArgs)
        ' A double-click on any child control raises this control's own DoubleClick.
        OnDoubleClick(EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Clears the live flag and stops the end-of-cycle timer, so later polls and a pending Tick
    ''' have no effect.
    ''' </summary>
    Private Sub KillRealtimePlots()

        ' Stop the realtime plot.
        _plotRealtimeData = False
        ' ... and its delay.
        _endOfCycleDelay.Stop()
    End Sub

End Class
