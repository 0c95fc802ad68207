' Lays out one plot for each motor that is both selected in the settings string and enabled on the
' controller, grouping the plots into row panels inside a scrolling layout panel. OnLoad builds
' the layout first and then hooks the controller's data-gathering, start-of-injection and poll
' events. Each of those handlers moves onto the UI thread and passes the current plots to the plot
' display class while holding the controller's data lock. Cursor, inspector, zoom, pan and reset
' events from PlotInspectHelpers are applied to every plot found in the layout panel. Detaching
' the control from its parent removes every handler it added.
Imports System.Linq
Imports RALBETO.Framework.Core
Imports System.Collections.Generic
Imports RALBETO.Framework.Plotting

Public Class ucProductionRunModeGridPlots
    Implements Splat.IEnableLogger

    ''' <summary>
    ''' Kept from EnableScrolling so the scrolling behaviour on ScrollingPanel stays reachable for
    ''' the life of the control.
    ''' </summary>
    Private _verticalScroller As UI.VerticalScroller
    ''' <summary>
    ''' Links the plot cursors together. _SubscribePlots builds a new one only when this is Nothing
    ''' or has no subscribers.
    ''' </summary>
    Private _cursorController As CursorController

    ''' <summary>
    ''' Disposes the graph inside each plot display first, then disposes the control itself. Plot
    ''' displays whose cwPlot is Nothing are skipped.
    ''' </summary>
    Public Sub KillMe()
        For Each item In (From c In ControlsHelpers.GetChildren(PlotLayoutPanel).OfType(Of cwDataPlotDisplay)() Where c.cwPlot IsNot Nothing Select c.cwPlot)
            item.Dispose()
        Next
        MyBase.Dispose()
    End Sub

    Private Sub BuildPlotLayout()
        Try

            If True Then
                _verticalScroller = UI.VerticalScroller.EnableScrolling(Me.ScrollingPanel)
            End If

            ' --- Variables -------------------------------------------------------------------------------------------------------------------------------------------------------
            Dim iNumberOfMotorsToPlot As Integer = 0
            Dim iNumberOfPlotColumns As Integer
            Dim lPlotHeight As Integer
            Dim lPlotWidth As Integer
            Dim rowFlowPanel As FlowLayoutPanel

            ' --- Initialize Plot -------------------------------------------------------------------------------------------------------------------------------------------------
            ' --- Determine number of motors that will be displayed ---------------------------------------------------------------------------------------------------------------
            For a As Integer = 0 To (Globals.giNumMotorsMinusOne)
                If My.Settings.sSelectedMotors(a) = "1" Then
                    If Globals.Controller._enabled(a).UserValue Then
                        iNumberOfMotorsToPlot += 1
                    End If
                End If
            Next
            ' If no motor is both selected and enabled, the selection is reset to 64 "1" flags and
            ' saved. The count then becomes the number of enabled motors (at least 1), matching the
            ' loop below, which still skips disabled motors.
            If iNumberOfMotorsToPlot = 0 Then
                My.Settings.sSelectedMotors = StrDup(64, "1")
                My.Settings.Save()
                iNumberOfMotorsToPlot = Math.Max(1, Enumerable.Range(0, Globals.giNumMotors).Count(Function(i) Globals.Controller._enabled(i).UserValue))
            End If
            ' --- Determine how many plots will be displayed in each column -------------------------------------------------------------------------------------------------------
            If My.Settings.NumberOfPlotsPerRow < 1 Then
                My.Settings.NumberOfPlotsPerRow = 1
                My.Settings.Save()
            End If
            iNumberOfPlotColumns = My.Settings.NumberOfPlotsPerRow
            If Globals.giNumMotors = 1 Then
                iNumberOfPlotColumns = 1
            End If
            If iNumberOfPlotColumns > iNumberOfMotorsToPlot Then
                iNumberOfPlotColumns = iNumberOfMotorsToPlot
            End If
            ' --- Calculate width and height of each plot based on current configuration, and clear the graphs layout panel ------------------------------------------------------
            PlotLayoutPanel.Controls.Clear()
            ' The plot sizes come from the form's MessageBoxParent. If the form does not implement
            ' IMessageBoxManager, _msgBox is Nothing and the size lines throw into the Catch.
            Dim _msgBox As IMessageBoxManager = TryCast(Me.FindForm(), IMessageBoxManager)
            If My.Settings.ShowAllPlots Then
                ' In show-all mode every plot must fit on screen, so both width and height are
                ' divided up. Example: parent 1000x900, 7 plots and 3 columns give width 1000\3-4
                ' = 329, rows Ceiling(7/3) = 3, and height 900\3-4 = 296.
                iNumberOfPlotColumns = PlotGridLayoutMap.NumberOfRows(iNumberOfMotorsToPlot)
                lPlotWidth = _msgBox.MessageBoxParent.Width \ iNumberOfPlotColumns - 4
                Dim numRows As Integer = CInt(Math.Ceiling(CDbl(iNumberOfMotorsToPlot) / CDbl(iNumberOfPlotColumns)))
                lPlotHeight = _msgBox.MessageBoxParent.Height \ numRows - 4
            Else
                lPlotWidth = _msgBox.MessageBoxParent.Width \ iNumberOfPlotColumns - 4
                ' Only the width is divided here. Height is ZoomHeight percent of the parent, e.g.
                ' 50 of 800 gives 396, and extra rows are reached by scrolling.
                lPlotHeight = CInt(_msgBox.MessageBoxParent.Height * (My.Settings.ZoomHeight / 100)) - 4
            End If
            ' --- Create the plots and this to the graphs layout panel ------------------------------------------------------------------------------------------------------------
            rowFlowPanel = _CreateRowFlowPanel()
            ' This loop must use the same selected-and-enabled test as the counting loop, so the
            ' column cap matches the plots actually created. Example: 5 plots with 2 columns make
            ' rows of 2, 2 and then 1.
            For index As Integer = 0 To (Globals.giNumMotorsMinusOne)
                If My.Settings.sSelectedMotors(index) = "1" Then
                    If Not Globals.Controller._enabled(index).UserValue Then
                        Continue For
                    End If
                    Dim plot As cwDataPlotDisplay = _CreatePlot(index, lPlotWidth, lPlotHeight)
                    rowFlowPanel.Controls.Add(plot)
                    ' A full row is committed and a fresh one started. The partial row left after
                    ' the loop is added below.
                    If rowFlowPanel.Controls.Count = iNumberOfPlotColumns Then
                        PlotLayoutPanel.Controls.Add(rowFlowPanel)
                        rowFlowPanel = _CreateRowFlowPanel()
                    End If
                End If
            Next
            If rowFlowPanel.Controls.Count > 0 Then
                PlotLayoutPanel.Controls.Add(rowFlowPanel)
            End If

            ' Cursor subscription enumerates the layout panel, so it has to come after the plots
            ' are added.
            _SubscribePlots()

            ' These handlers are added on each build and removed only in OnParentChanged.
            AddHandler PlotInspectHelpers.DisplayPlotCommonCursorChanged, AddressOf _SubscribePlots
            AddHandler PlotInspectHelpers.PlotsResetInteraction, AddressOf _PlotsResetInteraction
            AddHandler PlotInspectHelpers.PlotsInteractionChanged, AddressOf _PlotsInteractionHandler

        Catch ex As Exception
            UI.MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A PlotInspect wrapper is built for each plot, one mode is switched on, and Save applies it.
    ''' Zoom and Pan leave the graph's DisplayCursor as it was.
    ''' </summary>
    Private Sub _PlotsInteractionHandler(interaction As PlotInspectInteraction)
        For Each item In _CwDataPlots
            Dim plotinspect As New PlotInspect(item)
            Select Case interaction
                Case PlotInspectInteraction.None
                    item.cwPlot.DisplayCursor = False
                    plotinspect.InteractionModeNone = True
                Case PlotInspectInteraction.Inspector
                    item.cwPlot.DisplayCursor = True
                    plotinspect.DisplayPlotInspector = True
                Case PlotInspectInteraction.Zoom
                    plotinspect.Zoomable = True
                Case PlotInspectInteraction.Pan
                    plotinspect.Pan = True
            End Select
            plotinspect.Save()
            plotinspect = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Returns every plot to its unzoomed state with no cursor, the common inspector on and no
    ''' interaction mode.
    ''' </summary>
    Private Sub _PlotsResetInteraction()
        For Each item In (_CwDataPlots)
            item.cwPlot.ResetZoom()
            item.cwPlot.DisplayCursor = False
            Dim plotinspect As New PlotInspect(item)
            plotinspect.DisplayPlotCommonInspector = True
            plotinspect.InteractionModeNone = True
            plotinspect.ResetZoomPan()
            plotinspect = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Lets one Boolean-carrying call either create or tear down the shared cursor link.
    ''' </summary>
    Private Sub _SubscribePlots(ByVal enable As Boolean)
        If enable Then
            _SubscribePlots()
        Else
            _UnsubscribePlots()
        End If
    End Sub

    Private Sub _SubscribePlots()
        ' Avoids replacing a controller that is already linking plots, which would subscribe the
        ' plots a second time.
        If _cursorController IsNot Nothing AndAlso _cursorController.Subscribers.Count > 0 Then
            'If when the object is not Nothing yet we already have subscribers, return
            Return
        End If
        _cursorController = CursorSubscriberHelper.SubscribePlotCursorObservers(My.Settings.DisplayPlotCommonCursor, _Plots)
    End Sub
    Private Sub _UnsubscribePlots()
        CursorSubscriberHelper.UnsubscribePlotCursorObservers(Me._cursorController)
    End Sub

    ''' <summary>
    ''' Both queries are lazy and walk the panel's children again each time they are enumerated, so
    ''' they always reflect the current layout.
    ''' </summary>
    Private ReadOnly Property _Plots As IEnumerable(Of WaveformGraph)
        Get
            Return From p In _CwDataPlots Select p.cwPlot
        End Get
    End Property

    Private ReadOnly Property _CwDataPlots As IEnumerable(Of cwDataPlotDisplay)
        Get
            Return From c In ControlsHelpers.GetChildren(PlotLayoutPanel).OfType(Of cwDataPlotDisplay)() Where c.cwPlot IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Rows have no margin or padding and size to their plots, so each row is exactly as wide as
    ''' its plots plus their margins.
    ''' </summary>
    Private Function _CreateRowFlowPanel() As FlowLayoutPanel
        Dim rowFlowPanel As New FlowLayoutPanel
        rowFlowPanel.Margin = Padding.Empty
        rowFlowPanel.Padding = Padding.Empty
        rowFlowPanel.AutoSize = True
        rowFlowPanel.AutoSizeMode = AutoSizeMode.GrowAndShrink
        ' One row each: Mono wraps an auto-sized flow panel at its size before it grows.
        rowFlowPanel.WrapContents = False
        Return rowFlowPanel
    End Function

    ''' <summary>
    ''' A margin of 2 on each side accounts for the 4 pixels subtracted from each plot dimension in
    ''' BuildPlotLayout.
    ''' </summary>
    Private Function _CreatePlot(motorIndex As Integer, plotWidth As Integer, plotHeight As Integer) As cwDataPlotDisplay
        Dim newPlot As New cwDataPlotDisplay(motorIndex)
        newPlot.Size = New Size(plotWidth, plotHeight)
        newPlot.ShowCycleCounts = True
        newPlot.Margin = New Padding(2)
        newPlot.Padding = Padding.Empty
        Return newPlot
    End Function

    Public Sub New()
        InitializeComponent()
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' The layout is built before the controller events are hooked, so the first event already
    ''' finds plots to update.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        BuildPlotLayout()
        AddHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringChangedHandler
        AddHandler PMAC.StartOfInjectionOccurred, AddressOf _StartOfInjectionOccuredHandler
        AddHandler PMAC.PollCompleted, AddressOf _PollCompletedHandler
    End Sub

    ''' <summary>
    ''' Runs when the control leaves its parent and unhooks every handler, so events raised
    ''' afterwards no longer reach it.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        If Me.Parent Is Nothing Then
            RemoveHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringChangedHandler
            RemoveHandler PMAC.StartOfInjectionOccurred, AddressOf _StartOfInjectionOccuredHandler
            RemoveHandler PMAC.PollCompleted, AddressOf _PollCompletedHandler
            RemoveHandler PlotInspectHelpers.DisplayPlotCommonCursorChanged, AddressOf _SubscribePlots
            RemoveHandler PlotInspectHelpers.PlotsResetInteraction, AddressOf _PlotsResetInteraction
            RemoveHandler PlotInspectHelpers.PlotsInteractionChanged, AddressOf _PlotsInteractionHandler

        End If
    End Sub

    Private Sub _DataGatheringChangedHandler()
        ' The event may arrive on another thread. BeginInvoke reposts the call to the UI thread
        ' without blocking the raiser, and the re-entered call then passes this check.
        If Me.InvokeRequired Then
            Me.BeginInvoke(CType(Sub() _DataGatheringChangedHandler(), MethodInvoker))
            Return
        End If

        ' Holding DataLock keeps the gathered data from changing while the plots read it. The
        ' other two handlers follow the same pattern.
        SyncLock Globals._pmac.DataLock
            cwDataPlotDisplay.HandleDataGatheringChanged(_PlotList)
        End SyncLock
    End Sub

    Private Sub _StartOfInjectionOccuredHandler(ByVal iInj As Globals.InjectionState)
        If Me.InvokeRequired Then
            Me.BeginInvoke(CType(Sub() _StartOfInjectionOccuredHandler(iInj), MethodInvoker))
            Return
        End If

        SyncLock Globals._pmac.DataLock
            cwDataPlotDisplay.HandleStartOfInjectionOccured(_PlotList, iInj)
        End SyncLock
    End Sub

    Private Sub _PollCompletedHandler(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(CType(Sub() _PollCompletedHandler(sender, e), MethodInvoker))
            Return
        End If

        SyncLock Globals._pmac.DataLock
            cwDataPlotDisplay.HandlePollCompleted(_PlotList)
        End SyncLock
    End Sub

    Private Sub ucProductionRunModeGridPlots_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ' Calls killPlot on every plot display, including ones whose cwPlot is Nothing.
        For Each plot As cwDataPlotDisplay In ControlsHelpers.GetChildren(PlotLayoutPanel).OfType(Of cwDataPlotDisplay)()
            plot.killPlot()
        Next
    End Sub

    ''' <summary>
    ''' Unlike _CwDataPlots, this includes plot displays whose cwPlot is Nothing.
    ''' </summary>
    Private ReadOnly Property _PlotList() As IEnumerable(Of cwDataPlotDisplay)
        Get
            Return ControlsHelpers.GetChildren(PlotLayoutPanel).OfType(Of cwDataPlotDisplay)()
        End Get
    End Property

    Private ReadOnly Property _ShouldRefresh() As Boolean
        Get
            ' True only when Y axes are shown and there are more than 8 plots. And does not
            ' short-circuit, so the children are counted in every case.
            Return My.Settings.bDisplayYAxes And _PlotList.Count > 8
        End Get
    End Property
End Class
