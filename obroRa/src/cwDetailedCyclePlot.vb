Option Explicit On
Option Strict On
Option Infer Off

Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting
Imports System.ComponentModel
Imports Splat
Imports System.Drawing

''' <summary>
''' Detail profile screen
''' </summary>
Public Class cwDetailedCyclePlot
    Implements IEnableLogger, ICoreSettings

    ''' <summary>
    ''' Index of the detailed motor to pick
    ''' </summary>
    Private _selectedMotorIndex As Integer

    ''' <summary>
    ''' Flag that indicates that whether the motor number shall be part of the label or not
    ''' </summary>
    Private _bDisplayMotorCycleCaption As Boolean

    ''' <summary>
    ''' store the current number of motor
    ''' </summary>
    Private _motorCount As Integer

    ''' <summary>
    ''' Flag AI plots to be displayed
    ''' </summary>
    Private _bUpdatePlotBasedonInj As Boolean
    ''' <summary>
    ''' If Pm has Offset set as true
    ''' </summary>
    Private _hasOffSet As Boolean = False
    Private _bPltActualPosition As Boolean = False
    Private _bPltActualVelocity As Boolean = False
    Private _bPltFollowingError As Boolean = False
    Private _bDisplayXAxis As Boolean = False
    Private _bDisplayYAxes As Boolean = False
    Private _displayPlotGrid As Boolean = False
    ''' <summary>
    ''' Flag to check when a data extraction progress
    ''' </summary>
    Private _handlingPlotRequest As Boolean = False
    ''' <summary>
    ''' array to store pressureProfileOffset for a given motor
    ''' </summary>
    Private pressureProfileOffset(24) As Single

    ''' <summary>
    ''' the client ID to save the cursor settings
    ''' </summary>
    ReadOnly Property ClientId() As String Implements ICoreSettings.ClientId
        Get
            ' The motor index is part of the key, so each motor keeps its own cursor settings. For
            ' example, motor 2 uses "cwDataPlotDisplay.2". Changing this format orphans the
            ' cursors already saved.
            Return String.Format("cwDataPlotDisplay.{0}", _selectedMotorIndex)
        End Get
    End Property
    ReadOnly Property MotorIndex() As Integer
        Get
            Return _selectedMotorIndex
        End Get
    End Property

    Private Sub cwDetailedCyclePlot_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' In the designer, the helpers and event subscriptions are skipped.
        If Not Me.DesignMode Then

            Me.SuspendLayout()

            'Setup and Load the AI plot
            AiPlotHelpers.SetupAiPlots(Me.cwPlot, TimeAxis, AiAxis, False)

            AiPlotHelpers.DebugAiPlots(Me.cwPlot, _selectedMotorIndex)

            Me.ResumeLayout()

            'disable annotation
            Me.SOI1.AnnotationEnabled = False
            Me.SOI2.AnnotationEnabled = False
            Me.SOI3.AnnotationEnabled = False
            Me.PmErrors.AnnotationEnabled = False

            Me.DoubleBuffered = True

            ' Connect the language changed handler
            AddHandler Language.LanguageChanged, AddressOf _UpdateLanguage
            ' These subscriptions are matched by the RemoveHandler calls in Dispose. A handler
            ' added here also needs removing there.
            AddHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringChangedHandler

            PlotInspectHelpers.ConnectDoublClickHandler(cwPlot, Me)

        End If
    End Sub

    ''' <summary>
    ''' Handles plot options
    ''' </summary>
    Private Sub _ApplyPlotOptions()

        Try

            With Me.cwPlot

                'Set actual position visibility
                If Me._bPltActualPosition Then
                    ' Plot and axis indices follow the Add order in InitializeComponent. Plots: 0
                    ' Position, 1 Velocity, 2 FollowingError, 5-7 SOI1-3, 8 Pressure, 9 Current.
                    ' YAxes: 0 Position, 1 Velocity, 2 FollowingError, 3 Screw, 4 AI, 5 Current.
                    ' Reordering the designer Adds breaks every index here and in _PlotData.
                    .Plots(Globals.Plots.Pos).Visible = True
                    If Me._bDisplayYAxes Then
                        .YAxes(Globals.YaxisIndex.Pos).Visible = True
                    Else
                        .YAxes(Globals.YaxisIndex.Pos).Visible = False
                    End If
                Else
                    .Plots(Globals.Plots.Pos).Visible = False
                    .YAxes(Globals.YaxisIndex.Pos).Visible = False
                End If

                '' Set current visibility'
                .Plots(Globals.Plots.Current).Visible = My.Settings.bPltCurrent And Globals.Controller.Capabilities.HasCurrent
                .YAxes(Globals.YaxisIndex.Current).Visible = My.Settings.bPltCurrent And My.Settings.bDisplayYAxes And Globals.Controller.Capabilities.HasCurrent

                'Set actual Velocity visibility
                If Me._bPltActualVelocity Then
                    .Plots(Globals.Plots.Vel).Visible = True
                    If Me._bDisplayYAxes Then
                        .YAxes(Globals.YaxisIndex.Vel).Visible = True
                    Else
                        .YAxes(Globals.YaxisIndex.Vel).Visible = False
                    End If
                Else
                    .Plots(Globals.Plots.Vel).Visible = False
                    .YAxes(Globals.YaxisIndex.Vel).Visible = False
                End If

                'Set following error visibility
                If Me._bPltFollowingError Then
                    .Plots(Globals.Plots.Fe).Visible = True
                    If Me._bDisplayYAxes Then
                        .YAxes(Globals.YaxisIndex.Fe).Visible = True
                    Else
                        .YAxes(Globals.YaxisIndex.Fe).Visible = False
                    End If
                Else
                    .Plots(Globals.Plots.Fe).Visible = False
                    .YAxes(Globals.YaxisIndex.Fe).Visible = False
                End If

                ' The screw position axis is always hidden here. Only its caption colour is set
                ' below, from the zone assigned to this motor.
                .YAxes(Globals.YaxisIndex.Sp).Visible = False

                ' Apply plot color for PMac enabled monitors
                PlotHelper.ApplyPlotColor(Me.cwPlot, PmShare.MonitorIsEnabled(MotorIndex, PM_MotorParam.PinPosition))

                .YAxes(Globals.YaxisIndex.Sp).CaptionBackColor = PlottingTraceColors.ScrewPosition(Globals.Controller._ZoneAssignment(Me.MotorIndex).UserValue)

                'Update the X axis
                If Me._bDisplayXAxis Then
                    .XAxes(0).Visible = True
                Else
                    .XAxes(0).Visible = False
                End If

                'consider displaying the overlays
                If My.Settings.PlotOverlayEnabled Then
                    ' The overlay count is reset to 0 when overlays are disabled, rather than left
                    ' at the last value.
                    .NumberOfOverlays = My.Settings.PlotOverlayNumberOfPlots
                Else
                    .NumberOfOverlays = 0
                End If

            End With

            'Set AI visibility
            If AiPlotHelpers.DisplayAiPlots Then

                '' show the AI plots
                AiPlotHelpers.SetAiVisibility(Me.cwPlot, True)

                '' Set the hasOffset Flag
                Me._hasOffSet = My.Settings.bPlotAIRealHasOffSet

                ' Pressure plot curve is constructed from the Pressure profile collection
                If My.Settings.bDisplayYAxes Then
                    ' The AI axis appears only when both the Y-axes setting and the pressure
                    ' setting are on.
                    Me.cwPlot.YAxes(Globals.YaxisIndex.ExtraAi).Visible = My.Settings.bPltPressure
                Else
                    Me.cwPlot.YAxes(Globals.YaxisIndex.ExtraAi).Visible = False
                End If

                Dim u As Globals.PressureUnitsType = CType(My.Settings.PressureUnits, Globals.PressureUnitsType)

                'Ensure that the Settings have valid values
                If Not IsValidRange(CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, u), CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, u)) Then
                    My.Settings.sngPlotAIRealMinRange = 0
                    My.Settings.sngPlotAIRealMaxRange = CInt(PSIToeShopUnit(AiObject.DefaultPressureSpan))
                    DebugItNow("Invalid Ai range in realTime Plot form and It automatic fixed")
                    My.Settings.Save()
                End If

                ''If the pressure plot is to be displayed set the min and max and other attributes

                'Set AI line color and axis backcolor
                Me.cwPlot.YAxes(Globals.YaxisIndex.ExtraAi).CaptionBackColor = If(AiPlotHelpers.IsMandatory(MotorIndex, MotorIndex), PlottingTraceColors.AnalogInput, PlottingTraceColors.PressureAxis(Me.MotorIndex))
                ' The range is built only after the validation above, so it always gets the
                ' checked or default limits.
                Me.cwPlot.YAxes(Globals.YaxisIndex.ExtraAi).Range = New Range(CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, u),
                                                     CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, u))


                'Set Plot line color
                AiPlotHelpers.SetAiLineColors(cwPlot, _selectedMotorIndex)

            Else '' Do not display AI plots
                AiPlotHelpers.SetAiVisibility(Me.cwPlot, False)
                Me.cwPlot.YAxes(Globals.YaxisIndex.ExtraAi).Visible = False
            End If

            '   Set the current units
            _ApplyCurrentUnits()

            ''Update the grid
            _UpdateGrid()

        Catch ex As Exception
            DebugItNow(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Changes current units
    ''' </summary>
    Private Sub _ApplyCurrentUnits()

        ' Do a shortcut call
        PlotHelper.ApplyCurrentUnits(Me.cwPlot)

    End Sub

    ''' <summary>
    ''' Handles all plotting stuff
    ''' </summary>
    Private Sub _PlotDataManager()
        Try

            Dim GatherData As PMAC.GatheredData = _pmac.LastGatheredData

            ' These exits come before the flag is set, so they leave _handlingPlotRequest
            ' untouched.
            If GatherData.NumGatheredSamples Is Nothing OrElse
               GatherData.NumGatheredSamples.Count = 0 OrElse
               Me.cwPlot.IsDisposed OrElse
               GatherData.mSampleTime = 0 Then
                Exit Sub
            End If
            ' This flag blocks a second plot request while one is running. Once it is set, every
            ' exit, including the Exit Sub at 676, passes through the Finally at 709, which clears
            ' it again.
            If _handlingPlotRequest Then
                Exit Sub
            End If

            _handlingPlotRequest = True

            If GatherData.NumGatheredSamples(_selectedMotorIndex) = 0 Then
                Exit Sub
            End If

            If PlotHelper.DetailPlot(_selectedMotorIndex) Then
                Dim numSamples As Integer = GatherData.NumGatheredSamples(_selectedMotorIndex)

                Dim sampleTime As Double = PlotHelper.GetSampleIncrement

                ' The span is the sample increment times the sample count. For example, 1000
                ' samples at 0.002 s give 2 s before rounding.
                _SetTimeAxisRange(sampleTime * numSamples)

                With Me.cwPlot

                    If Not .IsDisposed Then
                        With .XAxes(0)
                            .Mode = AxisMode.Fixed

                            ' MajorDivisions is checked for Nothing before use, so the X axis can
                            ' still be set up without it.
                            If .MajorDivisions IsNot Nothing Then
                                .MajorDivisions.LabelVisible = True
                            End If

                            .CaptionVisible = True
                        End With
                    End If

                End With

                _PlotData()

            End If

        Catch ex As Exception
            DebugItNow(ex)
        Finally
            _handlingPlotRequest = False
        End Try
    End Sub

    ''' <summary>
    ''' _SetTimeAxisrRange
    ''' </summary>
    Private Sub _SetTimeAxisRange(ByVal value As Double)
        ' A zero or negative span leaves the previous time range in place.
        If value <= 0 Then Exit Sub
        Me.TimeAxis.Range = New Range(0, RALBETO.Framework.Core.MathHelpers.Nearest(value, 0.25))

    End Sub

    ''' <summary>
    ''' Plots all data
    ''' </summary>
    Private Sub _PlotData()

        Try

            If cwPlot.IsDisposed Then Exit Sub

            ' CacheOverlays runs while the previous cycle's data is still on the graph. ClearData
            ' empties the graph only after that.
            cwPlot.CacheOverlays()
            cwPlot.ClearData()

            ' Pull the gathered data into a local variable
            Dim NumGatheredSamples As Integer
            Dim GatherData As PMAC.GatheredData = _pmac.LastGatheredData

            NumGatheredSamples = GatherData.NumGatheredSamples(_selectedMotorIndex)

            Dim sampleTime As Double = PlotHelper.GetSampleIncrement

            ' The caption is refreshed per cycle only in multi-motor caption mode.
            If Me._bDisplayMotorCycleCaption Then
                ' only do this when displaying more than one motor.
                Me._UpdateCaption()
            End If

            '' to calculate the offset for addjest pressure display on the plot.
            If Globals.Controller.start_gather_on_mc.PendingUserValue Then
                ' if start data gathering depends on moldclose. It is assumed that the Pressure
                ' sample start on moldClose. The trigger can make the gathering start latter after moldClose
                ' As long as the curve has the same sample rate(position loop) with position, the delay difference(from moldclose)
                ' is a constant for all sample points.
                pressureProfileOffset(_selectedMotorIndex) = 0
            Else
                ' if start data gathering depends on injection start.
                ' get the injection start time and then compare the time delta with mold close.
                Dim startPinTime As Integer = 0
                ' Zone 1 takes its start from SOI1 and any other zone from SOI2. FindIndex returns
                ' the first sample equal to 1, or -1 when none is found. For example, a first 1 at
                ' index 250 with a 0.002 s increment gives an offset of 0.5 s. A missing signal
                ' gives an offset of -sampleTime.
                Select Case Globals.Controller._ZoneAssignment(_selectedMotorIndex).PendingUserValue
                    Case Globals.InjAssignment.Inj1
                        startPinTime = GatherData.SOI1.FindIndex(Function(x) x = 1)
                    Case Else
                        startPinTime = GatherData.SOI2.FindIndex(Function(x) x = 1)
                End Select
                ' the real time should get minus about 50ms(current controller)
                ' here there is time offset even all data gathered by the same sample rate.
                ' When the sample rate gets change due to stripecahart counts changes, the time offset
                ' is not same anymore.
                pressureProfileOffset(_selectedMotorIndex) = Single.Parse((startPinTime * sampleTime).ToString)
            End If

            ' The profile is drawn onto Plots(8) and shifted by the offset computed above.
            If Globals.Controller.ProfileNeeded(_selectedMotorIndex, ValueSelector.LiveValue) Then
                PressureProfileCollection.PlotProfile(_selectedMotorIndex,
                                                              cwPlot.Plots(Globals.Plots.Pressure),
                                                              True, pressureProfileOffset(_selectedMotorIndex))
            End If

            '' Actual Position
            If _bPltActualPosition Then

                Dim PosArray() As Double
                ' Position Data is transmitted with reference to 'Home'.
                ' Subtract the Mold Closed Pos to plot it with 'Mold Close as zero'

                ' The check for sample increment is already done during setup
                ' This assert can be commented after verification if desired.
                Debug.Assert(sampleTime > 0)

                ReDim PosArray(0)

                PosArray = (From c As Double In GatherData.ActualPosition.Contents(_selectedMotorIndex) Select c - Globals.Controller._closed_pos(Me._selectedMotorIndex).UserValue).ToArray
                cwPlot.Plots(Globals.Plots.Pos).PlotY(PosArray, 0, sampleTime)

                ' These monitor checks sit inside the actual-position branch. With position
                ' plotting off, no CP or PC out-of-tolerance regions are drawn, even when those
                ' monitors are enabled.
                If PmShare.MonitorIsEnabled(Me.MotorIndex, PM_MotorParam.PinPosition) Then
                    ' Check for out of tolerance for position loop plots
                    PmShare.PlotOutOfToleranceForCycle(cwPlot, Me.MotorIndex, PM_MonitorType.PinPosition, 0, True, True)

                    ' Display the position loop tolerance bands
                    If GatherData.PMPinPositionTol(Me.MotorIndex) IsNot Nothing Then
                        PmShare.PlotOOToleranceRegions(GatherData.PMPinPositionTol(Me.MotorIndex), Me.cwPlot)
                    End If
                End If

                ' Check whether pressure control monitoring is enabled and either display plot if enabled
                ' or clear out old plot data.  Also check if instance is disposed before attempting to plot.
                If PmShare.MonitorIsEnabled(Me.MotorIndex, PM_MotorParam.PressureControl) Then
                    ' Check for out of tolerance for pressure control plots
                    Dim objSelectedProfile As PressureProfilePlot = PressureProfileCollection.GetProfile(_selectedMotorIndex, True)
                    ' The injection-start offset is added to the profile's elapsed-time offset
                    ' before the PC tolerance check uses it.
                    objSelectedProfile.OffsetElapsedTime += pressureProfileOffset(_selectedMotorIndex)
                    PmShare.PlotOutOfToleranceForCycle(cwPlot, Me.MotorIndex, PM_MonitorType.PressureControl, objSelectedProfile.OffsetElapsedTime, True, True)

                    ' Display the position loop tolerance bands
                    If GatherData.PMPressureControlTol(Me.MotorIndex) IsNot Nothing Then
                        PmShare.PlotOOToleranceRegions(GatherData.PMPressureControlTol(Me.MotorIndex), Me.cwPlot)
                    End If
                End If

            End If

            '' plot motor current if it is present for this MC
            If Globals.Controller.Capabilities.HasCurrent And My.Settings.bPltCurrent Then
                ' The plots will already have the right units from the call to plotWFP
                '   no need to attempt to divide the units down
                Me.cwPlot.Plots(Globals.Plots.Current).PlotY(GatherData.MotorCurrent.Contents(_selectedMotorIndex).ToArray, 0, sampleTime)
            End If

            ' Plot the actual velocity
            If Me._bPltActualVelocity Then
                Me.cwPlot.Plots(Globals.Plots.Vel).PlotY(GatherData.ActualVelocity.Contents(_selectedMotorIndex).ToArray, 0, sampleTime)
            End If

            ' Plot the following error - Since open loop drivers return position 0
            If Me._bPltFollowingError Then
                ' The following error is plotted with its sign inverted.
                Me.cwPlot.Plots(Globals.Plots.Fe).PlotY((From c As Double In GatherData.FollowingError.Contents(_selectedMotorIndex) Select -c).ToArray, 0, sampleTime)
            End If

            ''' plot the AI/Pressure data
            AiPlotHelpers.PlotAi(_selectedMotorIndex, cwPlot, _hasOffSet, sampleTime)

            '' Check for injection control (Need to know State of IMM)
            ' Added the screw ID for 2 MC due to the impossibility of
            ' determiniing which IMM is running (if both are) without
            ' reading some other state value
            Dim ActiveZone As Integer = Globals.Controller._ZoneAssignment(MotorIndex).PendingUserValue - 1

            ' With event 0 the screw comes from ActiveZone, which is the zone assignment minus 1,
            ' so zone 1 maps to 0. Any other ActiveZone or event value plots no screw data.
            Select Case Globals.InjectionStartEvent(_selectedMotorIndex, ValueSelector.LiveValue)

                Case 0 'Not used
                    Select Case ActiveZone
                        '  Plot Screw Position 1
                        Case 0
                            ScrewDataPlotHelper.PlotScrewData(0, GatherData.ScrewPosition1.Contents(_selectedMotorIndex).ToArray, Me.cwPlot, sampleTime)
                        Case 1
                            '  Plot Screw Position 2 (If present)
                            ScrewDataPlotHelper.PlotScrewData(1, GatherData.ScrewPosition2.Contents(_selectedMotorIndex).ToArray, Me.cwPlot, sampleTime)
                    End Select

                Case 1 'Hydraulic
                    ScrewDataPlotHelper.PlotScrewData(0, GatherData.ScrewPosition1.Contents(_selectedMotorIndex).ToArray, Me.cwPlot, sampleTime)
                Case 2 'Electric
                    ScrewDataPlotHelper.PlotScrewData(1, GatherData.ScrewPosition2.Contents(_selectedMotorIndex).ToArray, Me.cwPlot, sampleTime)
            End Select

            '' Check for injection control (Need to know State of IMM)
            ' Added the screw ID for 2 MC due to the impossibility of
            ' determiniing which IMM is running (if both are) without
            ' reading some other state value
            Select Case Globals.InjectionStartEvent(_selectedMotorIndex, ValueSelector.LiveValue)

                Case 0 'Not used
                    Select Case ActiveZone
                        Case 0 'Hydraulic
                            ' Empty signal lists are skipped rather than passed to PlotY.
                            If GatherData.SOI1.Count > 0 Then
                                Me.cwPlot.Plots(Globals.Plots.inj1).PlotY(GatherData.SOI1.ToArray, 0, sampleTime)
                            End If
                        Case 1 'Electric
                            ' SOI2 is drawn only when injection 2 is enabled, even if samples
                            ' exist.
                            If Globals.Controller.inj_2_enabled.UserValue Then
                                If GatherData.SOI2.Count > 0 Then
                                    Me.cwPlot.Plots(Globals.Plots.inj2).PlotY(GatherData.SOI2.ToArray, 0, sampleTime)
                                End If
                            End If
                        Case 2 'IMM
                            ' We should check the signal type and not only
                            ' check if the signal is enabled, since the
                            ' signal may be disabled but the IMM check
                            ' doesn't have to be modified
                            If Globals.Imm._AdditionalIMMSignalType.UserValue <> ImmParameters.AdditionalIMMSignal.None Then
                                If GatherData.SOI3.Count > 0 Then
                                    Me.cwPlot.Plots(Globals.Plots.inj3).PlotY(GatherData.SOI3.ToArray, 0, sampleTime)
                                End If
                            End If

                    End Select

                Case 1 'Hydraulic
                    If GatherData.SOI1.Count > 0 Then
                        Me.cwPlot.Plots(Globals.Plots.inj1).PlotY(GatherData.SOI1.ToArray, 0, sampleTime)
                    End If
                Case 2 'Electric
                    If Globals.Controller.inj_2_enabled.UserValue Then
                        If GatherData.SOI2.Count > 0 Then
                            Me.cwPlot.Plots(Globals.Plots.inj2).PlotY(GatherData.SOI2.ToArray, 0, sampleTime)
                        End If
                    End If
                Case 3 'IMM
                    If Globals.Imm._AdditionalIMMSignalType.UserValue <> ImmParameters.AdditionalIMMSignal.None Then
                        If GatherData.SOI3.Count > 0 Then
                            Me.cwPlot.Plots(Globals.Plots.inj3).PlotY(GatherData.SOI3.ToArray, 0, sampleTime)
                        End If
                    End If

            End Select

            '   Dont waste time till it is rendered
            Me.cwPlot.UpdateAnnotation()

        Catch ex As Exception
            DebugItNow(ex)
        Finally
            ' The grid is reapplied even after an exception or the early exit at 729.
            Me._UpdateGrid()
        End Try

    End Sub
    ''' <summary>
    ''' Setting the motor count
    ''' </summary>
    ''' <param name="MotorCount">number of motors</param>
    Public Sub SetMotorCount(MotorCount As Integer)
        ' The plot options are reapplied whenever the motor count changes.
        Me._motorCount = MotorCount
        Me._ApplyPlotOptions()
    End Sub

    ''' <summary>
    ''' Updates caption
    ''' </summary>
    Private Sub _UpdateCaption()

        PlotHelper.updateCaption(Me.cwPlot, Me.MotorIndex)

    End Sub

    ''' <summary>
    ''' Updates grid
    ''' </summary>
    Private Sub _UpdateGrid()

        ' The grid style is forced on every call, so any changes made through the designer or at
        ' run time are overwritten. Both axes use an interval of 1.0 axis unit.
        Me.cwPlot.DisplayGrid = Me._displayPlotGrid
        Me.PositionAxis.MajorDivisions.GridLineStyle = LineStyle.Solid
        Me.PositionAxis.MajorDivisions.GridVisible = True
        Me.PositionAxis.MajorDivisions.GridColor = Color.Olive
        Me.PositionAxis.MajorDivisions.Interval = 1.0
        Me.PositionAxis.MajorDivisions.TickVisible = False

        Me.TimeAxis.MajorDivisions.GridLineStyle = LineStyle.Solid
        Me.TimeAxis.MajorDivisions.GridVisible = True
        Me.TimeAxis.MajorDivisions.GridColor = Color.Olive
        Me.TimeAxis.MajorDivisions.Interval = 1.0
        Me.TimeAxis.MajorDivisions.TickVisible = False

    End Sub
    ''' <summary>
    ''' Handles gathering
    ''' </summary>
    Private Sub _DataGatheringChangedHandler()

        ' DataGatheringFinished may arrive off the UI thread. BeginInvoke queues the same handler
        ' on the UI thread and returns before plotting happens.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 _DataGatheringChangedHandler()
                                             End Sub))
        Else
            Try

                If cwPlot.IsDisposed Then
                    Exit Sub
                End If

                ' The plot is redrawn only when the screw for this motor's zone is active in the
                ' last gathered data.
                If _pmac.LastGatheredData.IsScrewActive(Globals.Controller._ZoneAssignment(Me.MotorIndex).PendingUserValue) Then
                    _PlotDataManager()
                End If

            Catch ex As Exception
                DebugItNow(ex)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Adjust what is viewed on the plot
    ''' </summary>
    Public Sub SetupAndLoad(iMotorIndexToDisplay As Integer, Optional bDisplayMotorCycleCaption As Boolean = False)
        ' Fixes problem with app config
        _selectedMotorIndex = iMotorIndexToDisplay

        Me._bDisplayMotorCycleCaption = bDisplayMotorCycleCaption

        ' The flags are copied from settings only here. Later changes to these settings take
        ' effect only on the next SetupAndLoad, unlike the current and pressure checks, which read
        ' My.Settings directly.
        Me._bPltActualPosition = My.Settings.bPltActualPosition
        Me._bPltActualVelocity = My.Settings.bPltActualVelocity
        Me._bPltFollowingError = My.Settings.bPltFollowingError

        Me._bDisplayXAxis = My.Settings.bDisplayXAxis
        Me._bDisplayYAxes = My.Settings.bDisplayYAxes
        Me._displayPlotGrid = My.Settings.DisplayPlotGrid

        ' Caption colours are set only in caption mode. Otherwise the designer defaults stay in
        ' effect.
        If Me._bDisplayMotorCycleCaption Then
            Me.cwPlot.CaptionBackColor = Color.LightGray
            Me.cwPlot.CaptionForeColor = Color.Black

            'sets the caption
            Me._UpdateCaption()
        End If

        ' apply the settings
        Me._ApplyPlotOptions()

        ' Captions are set after the plot options. This order is needed because the options only
        ' toggle visibility and colours and leave caption text alone.
        Me._UpdateLanguage()

        ' Apply the current units from the PMac Controller
        Me._ApplyCurrentUnits()

        ' Clear out the display in case of leftover cruft
        cwPlot.ClearData()

        ' Attach the cursor setting helpers and load the cursor
        PlotInspectHelpers.ApplyCursor(cwPlot, TimeAxis, Me)

        ' Request that the plot be updated
        Me._PlotDataManager()

    End Sub
    ''' <summary>
    ''' Handles the language
    ''' </summary>
    Private Sub _UpdateLanguage()
        Try
            With Me.cwPlot
                .YAxes(Globals.YaxisIndex.Pos).Caption = AppendUnitsText(LanguageI18N.I18N_fromClosed, Globals.EnumUnitsType.UnitsTypePosition, False)
                .YAxes(Globals.YaxisIndex.Vel).Caption = AppendUnitsText(LanguageI18N.I18N_Velocity, Globals.EnumUnitsType.UnitsTypeVelocityOutput, False)
                .YAxes(Globals.YaxisIndex.Fe).Caption = AppendUnitsText(LanguageI18N.I18N_FollowingError, Globals.EnumUnitsType.UnitsTypePosition, False)
                .YAxes(Globals.YaxisIndex.Sp).Caption = AppendUnitsText(LanguageI18N.I18N_gssScrewPos, Globals.EnumUnitsType.UnitsTypePosition, False)
                .YAxes(Globals.YaxisIndex.ExtraAi).Caption = AppendUnitsText(LanguageI18N.I18N_Pressure, Globals.EnumUnitsType.UnitsTypePressure, False)

                .XAxes(0).Caption = AppendUnitsText(LanguageI18N.I18N_CycleTime, Globals.EnumUnitsType.UnitsTypeSeconds, False)
            End With
        Catch ex As Exception
            DebugItNow(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Close
    ''' </summary>
    ''' <param name="e">event arguments</param>
    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)

        ' The cursor is saved after the base handling, using the ClientId for the current motor
        ' index.
        MyBase.OnHandleDestroyed(e)

        ' Save the cursor settings
        PlotInspectHelpers.SaveCursor(Me.cwPlot, Me)

        If Not Disposing Then MyBase.Dispose() ' a handle destroyed by Dispose itself (Mono destroys it while disposing) is not disposed again

    End Sub

End Class
