' Turns a charting control into a multi-axis plot. Each Y axis gets a PlotArea_ area for its data
' and an AxisArea_ area for its labels and painted caption strip, and RelocateAxes places these
' alternately to the left and right of a shared inner plot. A transparent TimeAxisSeries in the
' default area carries the X values. A CursorArea spans the union of all axis ranges, holds
' CursorSeries_ copies of the data rescaled into that range, and owns the inspector cursor and the
' scroll view that _UpdatePlotAreas pushes to the other areas. Cursor and mouse messages go out
' through CursorUpdater stamped with _id; incoming ones pass through SetCursorInfo, and annotation
' redraws are queued and drained by a background task that marshals back to the UI thread.
Imports System.Threading
Imports System.Reflection
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting


Partial Public Class Plot
#Region " Constants "

    ''' <summary>
    ''' Top margin in percent of chart height. It is the Y of every new inner plot, the Y of the
    ''' title and the base of the top offset in vertical layout.
    ''' </summary>
    Private Const _DEFAULT_Y_AXIS_OFFSET As Integer = 2
    ''' <summary>
    ''' Pixel width of the caption strip beside each axis, returned by MultiYAxisLabelWidth while
    ''' the stored width is zero.
    ''' </summary>
    Private Const _DEFAULT_Y_AXIS_WIDTH As Integer = 20
    Private Const _DEFAULT_Y_AXIS_HEIGHT_SCALE As Single = 0.9F
    ''' <summary>
    ''' Inner plot height of new areas in percent. With the 2% top margin it leaves 8% at the bottom
    ''' until the first vertical layout replaces it.
    ''' </summary>
    Private Const _DEFAULT_PLOT_INNER_HEIGHT_PERCENT As Integer = 90
    ''' <summary>
    ''' Multiplier that turns a pixel-to-chart-width ratio into a percentage in RelocateAxes.
    ''' </summary>
    Private Const _DEFAULT_PLOT_PAN_SCALE As Integer = 100

    Private Const _LABEL_FORMAT As String = "0.0"
    ''' <summary>
    ''' Name of the area built by _CreateDefaultArea. It also starts with PlotArea_, so horizontal
    ''' layout treats it like the per-axis plot areas.
    ''' </summary>
    Private Const _DEFAULT_AREA_NAME As String = "PlotArea_Default"
    ''' <summary>
    ''' Transparent series in the default area that receives every X value added. AddData and the
    ''' mouse and cursor handlers check that it exists before doing anything.
    ''' </summary>
    Private Const _TIME_AXIS_SERIES As String = "TimeAxisSeries"
    ''' <summary>
    ''' Only SetCursor creates this area, so CursorArea is Nothing until then and most cursor, pan
    ''' and scroll members return early.
    ''' </summary>
    Private Const _CURSOR_AREA_NAME As String = "CursorArea"

#End Region

#Region " Fields "

    ''' <summary>
    ''' Full-size outer position given to every new area; ElementPosition values are percentages of
    ''' the chart.
    ''' </summary>
    Private _DEFAULT_PLOT_POSITION As New ElementPosition(0, 0, 100, 100)
    ''' <summary>
    ''' Inner plot of new areas: left edge, 2% from the top, 99% wide and 90% high. RelocateAxes
    ''' later overwrites X, width, Y and height.
    ''' </summary>
    Private _DEFAULT_PLOT_INNER_POSITION As New ElementPosition(0, _DEFAULT_Y_AXIS_OFFSET, 99, _DEFAULT_PLOT_INNER_HEIGHT_PERCENT)

    Private _multiYAxisFont As Font = Nothing
    Private _multiYAxisLabelWidth As Integer
    Private _multiYAxisLabelHeightScale As Single

    Private _multiYAxisMaximumNumberOfPoints As Integer

    Private _annotationManager As AnnotationManager
    ''' <summary>
    ''' Last cursor applied or generated. UpdateAnnotation and RefreshCursor reuse it, and
    ''' CursorPosition exposes it.
    ''' </summary>
    Private _lastCursorInfo As CursorInfo
    Private _displayCursor As Boolean
    Private _zoomable As Boolean
    Private _pan As Boolean

    ''' <summary>
    ''' One AxisInfo per axis, keyed by the AxisArea_ area name. PostPaint, RelocateAxes and
    ''' _UpdateAnnotation index it by that name, so every axis area needs an entry.
    ''' </summary>
    Private _axesInfoList As New Dictionary(Of String, AxisInfo)
    Private _multiYAxisRange As Range

    ''' <summary>
    ''' Running union of every Y range passed to SetCursor. The extreme start values make the first
    ''' call take its own range unchanged.
    ''' </summary>
    Private _lastCursorMinValue As Double = Double.MaxValue
    Private _lastCursorMaxValue As Double = Double.MinValue

    ''' <summary>
    ''' Pan drag flag. Mouse down sets it while Pan is on and mouse up clears it. It is passed ByRef
    ''' so that replayed remote mouse messages drive the same state.
    ''' </summary>
    Private _mouseDown As Boolean
    ''' <summary>
    ''' X pixel of the previous mouse position during a drag; each move compares against it to
    ''' choose the scroll direction.
    ''' </summary>
    Private _mouseInitialPosition As Integer

    ''' <summary>
    ''' Background task that drains _annotationQueue. Its token source is cancelled and replaced on
    ''' every restart, and mouse down cancels it too.
    ''' </summary>
    Private _annotationUpdaterTask As Threading.Tasks.Task
    Private _annotationUpdaterCts As Threading.CancellationTokenSource

    ''' <summary>
    ''' Cursor infos waiting for an annotation redraw. SetCursorInfo enqueues them on the UI thread
    ''' and _AnnotationUpdater dequeues them.
    ''' </summary>
    Private _annotationQueue As New Queue(Of CursorInfo)

    ''' <summary>
    ''' Chart type shared by the time, cursor and axis-scale series.
    ''' </summary>
    Private _chartType As SeriesChartType = SeriesChartType.Line
    Private _overlayManager As OverlayManager = Nothing

    ''' <summary>
    ''' Identity stamped on outgoing cursor and mouse messages, so this plot skips its own messages
    ''' when they come back through SetCursorInfo.
    ''' </summary>
    Private _id As Guid = Guid.NewGuid()

    ''' <summary>
    ''' Shadows the base DoubleClick so that handlers receive the plot, not the inner chart, as the
    ''' sender.
    ''' </summary>
    Public Shadows Event DoubleClick(s As Object, e As EventArgs)

    Private _mouseInfo As MouseInfo

    Private _DefaultIncrement As Double = 1
    Private _CursorUpdater As CursorUpdater
    Private _chartTitleFont As Font
    ''' <summary>
    ''' Cursor line color that _UpdateCursor applies while DisplayCursor is on.
    ''' </summary>
    Private _inspectorColor As Color = Color.White

    ''' <summary>
    ''' Chooses the trimming strategy in _TrimPoints: StripChart trims by point count, other modes
    ''' trim by MultiYAxisRange.
    ''' </summary>
    Private _PlotMode As AxisMode

#End Region

#Region " Construction / Deconstruction "

    ''' <summary>
    ''' The default area must exist before the time series is bound to it and before
    ''' _RepositionAnnotation reads its inner plot. No cursor area is made here, so cursor features
    ''' stay inactive until SetCursor runs.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        _CursorUpdater = New CursorUpdater()

        ChartMain.ChartAreas.Add(_CreateDefaultArea())
        ChartMain.AntiAliasing = AntiAliasingStyles.None

        ' _CreateSeries adds the series and returns it, so the ChartArea assignment applies to the
        ' instance already in the chart.
        _CreateSeries(New Series() With {
                          .Name = _TIME_AXIS_SERIES,
                          .ChartType = _chartType,
                          .Color = Color.Transparent,
                          .BorderWidth = 1
                      }).ChartArea = _DEFAULT_AREA_NAME

        _annotationManager = New AnnotationManager(Me)

        ChartMain.Annotations.Add(_annotationManager.Group)

        _RepositionAnnotation(_annotationManager.Group)

        ' The title font starts as a regular-style copy of the control's font and is applied to
        ' titles created later.
        _chartTitleFont = New Font(Font, FontStyle.Regular)

        _overlayManager = New OverlayManager(0, {_TIME_AXIS_SERIES})

    End Sub


    ''' <summary>
    ''' Drops every area and series, including the cursor area and all CursorSeries_ and AxisSeries_
    ''' series, then rebuilds the default area and time series as the constructor does. Annotations,
    ''' the overlay manager and the running cursor Y range are kept, so an axis created afterwards
    ''' still unions with the earlier ranges.
    ''' </summary>
    Public Sub Clear()
        _axesInfoList.Clear()
        ChartMain.Series.Clear()
        ChartMain.ChartAreas.Clear()

        ChartMain.ChartAreas.Add(_CreateDefaultArea())

        _CreateSeries(New Series() With {
                          .Name = _TIME_AXIS_SERIES,
                          .ChartType = _chartType,
                          .Color = Color.Transparent,
                          .BorderWidth = 1
                      }).ChartArea = _DEFAULT_AREA_NAME
    End Sub

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Handlers are attached on Load. Each mouse handler first publishes the event through
    ''' _SetMouseInfo, then applies it locally through the same private methods that replay remote
    ''' mouse messages.
    ''' </summary>
    Private Sub Plot_Load(sender As Object, ev As EventArgs) Handles MyBase.Load

        AddHandler Resize, Sub(s, e)
                               ' Layout divides by the chart's pixel size, so relayout is skipped
                               ' while the chart has zero width or height.
                               If ChartMain.Width = 0 OrElse ChartMain.Height = 0 Then
                                   Return
                               End If

                               RelocateAxes()
                           End Sub

        AddHandler ChartMain.PostPaint, Sub(s, e)
                                            ' PostPaint fires once per chart element. Only axis
                                            ' areas whose AxisInfo is visible get their caption
                                            ' strip painted over the finished area.
                                            If e.ChartElement.GetType IsNot GetType(ChartArea) Then
                                                Return
                                            End If

                                            Dim plotArea As ChartArea = e.ChartElement

                                            If Not plotArea.Name.StartsWith("AxisArea_") Then
                                                Return
                                            End If

                                            If Not _axesInfoList(plotArea.Name).Visible Then
                                                Return
                                            End If

                                            _AddLabelToAxis(plotArea, e.ChartGraphics.Graphics, _axesInfoList(plotArea.Name).Caption, _axesInfoList(plotArea.Name).CaptionBackColor)
                                        End Sub

        ' Mouse up carries no location; publishing it lets receivers align their view with this
        ' plot.
        AddHandler ChartMain.MouseUp, Sub()
                                          _SetMouseInfo(New MouseInfo() With {
                                                            .IsUp = True
                                                        })
                                          _ChartMouseUp(_mouseDown)
                                      End Sub

        AddHandler ChartMain.MouseDown, Sub(s, e)
                                            _SetMouseInfo(New MouseInfo() With {
                                                              .IsDown = True,
                                                              .Location = e.Location
                                                          })
                                            _ChartMouseDown(_mouseDown, _mouseInitialPosition, e.Location)
                                        End Sub

        AddHandler ChartMain.MouseMove, Sub(s, e)
                                            _SetMouseInfo(New MouseInfo() With {
                                                              .IsMoving = True,
                                                              .Location = e.Location
                                                          })
                                            _ChartMouseMove(_mouseDown, _mouseInitialPosition, e.Location)
                                        End Sub

        ' Changing fires repeatedly while the cursor is dragged and only moves the line. Changed
        ' also syncs the plot areas and starts the annotation redraw.
        AddHandler ChartMain.CursorPositionChanged, Sub(s, e)
                                                        _ChartCursorPositionChanged(e.NewPosition, e.ChartArea.Name)
                                                    End Sub

        AddHandler ChartMain.CursorPositionChanging, Sub(s, e)
                                                         _ChartCursorPositionChanging(e.NewPosition, e.ChartArea.Name)
                                                     End Sub

        AddHandler ChartMain.DoubleClick, Sub(s, e)
                                              RaiseEvent DoubleClick(Me, EventArgs.Empty)
                                          End Sub
    End Sub

#Region " Mouse Info Methods "
    ''' <summary>
    ''' Last mouse state published by this plot. It stays Nothing until a mouse event occurs while a
    ''' cursor area exists.
    ''' </summary>
    Public ReadOnly Property MouseInfo As MouseInfo
        Get
            Return _mouseInfo
        End Get
    End Property

    ''' <summary>
    ''' Clears the drag flag passed ByRef, which is the _mouseDown field in practice. With Pan off
    ''' the flag is left as it is.
    ''' </summary>
    Private Sub _ChartMouseUp(ByRef mouseDown As Boolean)
        If Not Pan Then
            Return
        End If
        mouseDown = False
    End Sub

    ''' <summary>
    ''' Starts a pan drag. Any annotation redraw in progress is cancelled first, even when Pan is
    ''' off.
    ''' </summary>
    Private Sub _ChartMouseDown(ByRef mouseDown As Boolean, ByRef mouseInitialPosition As Integer, mouseCurrentLocation As Point)
        Dim xTimeAxis As Series = _GetTimeAxisSeries()

        ' With no time series, or with an area-type time series, cursor and pan handling is
        ' disabled.
        If xTimeAxis Is Nothing OrElse xTimeAxis.ChartType = SeriesChartType.Area Then
            Return
        End If

        If _annotationUpdaterCts IsNot Nothing Then
            _annotationUpdaterCts.Cancel()
        End If

        If Not Pan OrElse CursorArea Is Nothing Then
            Return
        End If

        mouseDown = True
        ' One small scroll step is 1% of the visible X span; for example, a view from 20 to 70
        ' gives steps of 0.5.
        CursorArea.AxisX.ScaleView.SmallScrollSize = Math.Abs(CursorArea.AxisX.ScaleView.ViewMaximum - CursorArea.AxisX.ScaleView.ViewMinimum) / 100
        mouseInitialPosition = mouseCurrentLocation.X
    End Sub

    ''' <summary>
    ''' Scrolls one small step per mouse move while dragging: forward when the pointer moved right
    ''' of the previous position, backward otherwise, including when X did not change. The distance
    ''' scrolled therefore depends on the number of move events, not on pixel distance.
    ''' </summary>
    Private Sub _ChartMouseMove(ByRef mouseDown As Boolean, ByRef mouseInitialPosition As Integer, mouseCurrentLocation As Point)
        Dim xTimeAxis As Series = _GetTimeAxisSeries()

        If xTimeAxis Is Nothing OrElse xTimeAxis.ChartType = SeriesChartType.Area Then
            Return
        End If

        If Not Pan Then
            Return
        End If

        If Not mouseDown OrElse CursorArea Is Nothing Then
            Return
        End If

        CursorArea.AxisX.ScaleView.Scroll(If(mouseCurrentLocation.X > mouseInitialPosition, ScrollType.SmallIncrement, ScrollType.SmallDecrement))
        ' Store the new X so the next move compares against it.
        mouseInitialPosition = mouseCurrentLocation.X

    End Sub

    ''' <summary>
    ''' Publishes local mouse state, wrapped in an otherwise empty CursorInfo, with this plot's id,
    ''' its pan and zoom flags and its current X scale view. Receivers use these to replay the
    ''' action and, on mouse up, to adopt the same view. Nothing is published or stored while there
    ''' is no cursor area.
    ''' </summary>
    Private Sub _SetMouseInfo(mouseInfo As MouseInfo)
        Dim temp As New CursorInfo(0, 0, 0, 0)

        If CursorArea IsNot Nothing Then
            mouseInfo.Sender = _id
            mouseInfo.Pan = Pan
            mouseInfo.Zoomable = Zoomable
            mouseInfo.ScaleViewPosition = CursorArea.AxisX.ScaleView.Position
            mouseInfo.ScaleViewSize = CursorArea.AxisX.ScaleView.Size
            temp.MouseInfo = mouseInfo
            CursorUpdater.SetCursorInfo(temp)
            _mouseInfo = mouseInfo
        End If
    End Sub

    ''' <summary>
    ''' Final cursor position after a click or drag in the cursor area. The plot areas adopt the
    ''' cursor area's scale view before the NaN check, so a click that clears the cursor still syncs
    ''' scrolling. The position is wrapped with constant 0.5 fractions, following
    ''' _GetCursorPosition's argument order, and marked IsLast so that SetCursorInfo queues it and
    ''' starts the drain.
    ''' </summary>
    Private Sub _ChartCursorPositionChanged(cursorCurrentLocation As Double, chartAreaName As String)
        Dim xTimeAxis As Series = _GetTimeAxisSeries()

        ' If no series exists then do not start drawing the cursor
        If xTimeAxis Is Nothing OrElse xTimeAxis.ChartType = SeriesChartType.Area Then
            Return
        End If

        If CursorArea Is Nothing OrElse chartAreaName <> _CURSOR_AREA_NAME Then
            Return
        End If

        _UpdatePlotAreas()

        If Double.IsNaN(cursorCurrentLocation) Then
            Return
        End If

        Dim temp As New CursorInfo(cursorCurrentLocation, 0.5, 0, 0.5)
        temp.IsLast = True

        _SetCursorPosition(New Point, True, temp)

        _RunAnnotationUpdaterAsync()
    End Sub

    Private Sub _ChartCursorPositionChanging(cursorCurrentLocation As Double, chartAreaName As String)
        Dim xTimeAxis As Series = _GetTimeAxisSeries()

        ' If no series exists then do not start drawing the cursor
        If xTimeAxis Is Nothing OrElse xTimeAxis.ChartType = SeriesChartType.Area Then
            Return
        End If

        If CursorArea Is Nothing OrElse chartAreaName <> _CURSOR_AREA_NAME Then
            Return
        End If

        _SetCursorPosition(New Point, True, New CursorInfo(cursorCurrentLocation, 0.5, 0, 0.5))
    End Sub

    ''' <summary>
    ''' Cancels any running drain and starts a new one on the thread pool with a fresh token. Queued
    ''' infos stay in the queue for the new task.
    ''' </summary>
    Private Sub _RunAnnotationUpdaterAsync()
        If _annotationUpdaterCts IsNot Nothing Then
            _annotationUpdaterCts.Cancel()
        End If
        _annotationUpdaterCts = New CancellationTokenSource
        Dim token As CancellationToken = _annotationUpdaterCts.Token
        ' The token is also given to Task.Run, so cancelling before the task starts keeps it from
        ' running at all.
        _annotationUpdaterTask = Tasks.Task.Run(Sub() _AnnotationUpdater(token), token)
    End Sub

    ''' <summary>
    ''' Gives the cursor area's scale view to the X axis of every area not named AxisArea_: the
    ''' default area, each PlotArea_ and the cursor area itself. Scrolling or zooming the cursor
    ''' area therefore moves all data together.
    ''' </summary>
    Private Sub _UpdatePlotAreas()
        If CursorArea Is Nothing Then
            Exit Sub
        End If

        Dim plotAreas = From a As ChartArea In ChartMain.ChartAreas Where Not a.Name.StartsWith("AxisArea_")

        For Each _plotArea In plotAreas
            _plotArea.AxisX.ScaleView = CursorArea.AxisX.ScaleView
        Next
    End Sub

#End Region

#Region " Pan and Zoom Properties "

    ''' <summary>
    ''' Scroll position and size read and write the cursor area's X scale view. They return NaN when
    ''' there is no cursor area, and a set also pushes the change to the plot areas.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ScrollPosition As Double
        Get
            If CursorArea Is Nothing Then
                Return Double.NaN
            End If

            Return CursorArea.AxisX.ScaleView.Position
        End Get
        Set(value As Double)
            If CursorArea Is Nothing Then
                Exit Property
            End If

            CursorArea.AxisX.ScaleView.Position = value
            _UpdatePlotAreas()
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ScrollSize As Double
        Get
            If CursorArea Is Nothing Then
                Return Double.NaN
            End If

            Return CursorArea.AxisX.ScaleView.Size
        End Get
        Set(value As Double)
            If CursorArea Is Nothing Then
                Exit Property
            End If

            CursorArea.AxisX.ScaleView.Size = value
            _UpdatePlotAreas()
        End Set
    End Property

    ''' <summary>
    ''' X step per point, used only to size the first count-trim range as cap × DefaultIncrement;
    ''' for example, 500 points at 0.1 give 0 to 50.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DefaultIncrement As Double
        Get
            Return _DefaultIncrement
        End Get
        Set(value As Double)
            _DefaultIncrement = value
        End Set
    End Property

#End Region

#Region " Set Cursor Position Methods "

    ''' <summary>
    ''' Drains the queue on a pool thread. Off the UI thread, each pass posts a dequeue-and-redraw
    ''' with BeginInvoke and loops again immediately, so several posts can be pending at once. The
    ''' posted code re-checks the count, so no more dequeues run than there are entries.
    ''' Cancellation is checked once per pass, ends the drain quietly and leaves any remaining
    ''' entries queued.
    ''' </summary>
    Private Sub _AnnotationUpdater(token As CancellationToken)
        Try
            While _annotationQueue.Count > 0

                token.ThrowIfCancellationRequested()

                If InvokeRequired Then
                    BeginInvoke(CType(Sub()
                                          If Not _annotationQueue.Count = 0 Then _UpdateAnnotation(_annotationQueue.Dequeue())
                                      End Sub, MethodInvoker))
                Else
                    If _annotationQueue.Count = 0 Then
                        Exit Sub
                    End If

                    _UpdateAnnotation(_annotationQueue.Dequeue())
                End If

            End While
        Catch ex As OperationCanceledException
            ' Do nothing, just let exit
        End Try
    End Sub

    ''' <summary>
    ''' Central path for a local cursor. It uses the given info, or converts the pixel location when
    ''' none is given, and applies it through SetCursorInfo as a local change. Only afterwards does
    ''' it stamp the info with _id and hand it to CursorUpdater; stamping first would make
    ''' SetCursorInfo discard it as this plot's own message.
    ''' </summary>
    Private Sub _SetCursorPosition(location As Point, isLocal As Boolean, Optional info As CursorInfo = Nothing)

        If Not DisplayCursor OrElse CursorArea Is Nothing Then
            Return
        End If

        If ChartMain.Series.Count = 0 Then
            Return
        End If

        Dim cursorInfo As CursorInfo = Nothing

        If info Is Nothing Then
            cursorInfo = _GetCursorPosition(location.X, location.Y)
        Else
            cursorInfo = info
        End If

        _lastCursorInfo = cursorInfo

        SetCursorInfo(cursorInfo, isLocal)

        cursorInfo.Sender = _id
        CursorUpdater.SetCursorInfo(cursorInfo)
    End Sub

    ''' <summary>
    ''' Moves the cursor area's line to the info's scaled X. A Nothing info passes NaN, the same
    ''' value ClearCursorInfo uses to clear the line.
    ''' </summary>
    Private Sub _SetCursorPosition(cursorInfo As CursorInfo)

        Dim area = ChartMain.ChartAreas.FirstOrDefault(Function(a) a.Name = _CURSOR_AREA_NAME)

        If area Is Nothing Then
            Return
        End If

        Dim xpos As Double = If(cursorInfo Is Nothing, Double.NaN, cursorInfo.PositionXScaled)
        Dim ypos As Double = If(cursorInfo Is Nothing, Double.NaN, cursorInfo.PositionYScaled)

        area.CursorX.SetCursorPosition(xpos)
    End Sub

    ''' <summary>
    ''' Entry point for cursor and mouse messages, local or from CursorUpdater; it re-posts itself
    ''' to the UI thread when needed. Mouse messages are replayed and stop here. Otherwise this
    ''' plot's own messages are dropped, clear requests wipe the cursor, remote positions move the
    ''' line, and the rest are queued for annotation, with IsLast starting the drain.
    ''' </summary>
    Public Sub SetCursorInfo(cursorInfo As CursorInfo, Optional isLocal As Boolean = False)

        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  SetCursorInfo(cursorInfo, isLocal)
                              End Sub, MethodInvoker))
        Else
            If cursorInfo Is Nothing Then
                Return
            End If

            If cursorInfo.MouseInfo IsNot Nothing Then
                _UpdateMouseInfo(cursorInfo.MouseInfo)
                Return
            End If

            If cursorInfo.Sender = _id Then
                Return
            End If

            If cursorInfo.Clear Then
                ClearCursorInfo(cursorInfo)
                Return
            End If

            ' Local infos come from the cursor control, whose line is already at this position.
            If Not isLocal Then
                ' Update the cursor identifier (x and y axis are invisible, only line is rendered)
                _SetCursorPosition(cursorInfo)
            End If

            _UpdateAnnotationStack(cursorInfo)

            If cursorInfo.IsLast Then
                _RunAnnotationUpdaterAsync()
            End If

            _lastCursorInfo = cursorInfo
        End If

    End Sub

    ''' <summary>
    ''' Zooms the cursor area to start at position with the given size, treated as plain numbers,
    ''' and applies it to all plot areas. For example, ZoomPan(100, 50) shows X from 100 to 150; NaN
    ''' in either argument is ignored.
    ''' </summary>
    Public Sub ZoomPan(position As Double, size As Double)
        If Double.IsNaN(position) OrElse Double.IsNaN(size) OrElse CursorArea Is Nothing Then
            Return
        End If

        CursorArea.AxisX.ScaleView.Zoom(position, size, DateTimeIntervalType.Number)
        _UpdatePlotAreas()
    End Sub

    ''' <summary>
    ''' Replays another plot's mouse action here through the same private handlers, so a pan drag
    ''' runs on every plot receiving the messages. Mouse down also re-applies the cursor settings.
    ''' Mouse up also zooms to the sender's scale view position and size, so this plot ends the drag
    ''' aligned with the sender.
    ''' </summary>
    Private Sub _UpdateMouseInfo(mouseInfo As MouseInfo)
        If CursorArea Is Nothing Then
            Return
        End If

        If mouseInfo.Sender = _id Then
            Return
        End If

        If mouseInfo.IsDown Then
            _ChartMouseDown(_mouseDown, _mouseInitialPosition, mouseInfo.Location)
            _UpdateCursor(CursorArea)
            Return
        End If

        If mouseInfo.IsUp Then
            _ChartMouseUp(_mouseDown)

            CursorArea.AxisX.ScaleView.Zoom(mouseInfo.ScaleViewPosition, mouseInfo.ScaleViewSize, DateTimeIntervalType.Number)
            _UpdatePlotAreas()
            Return
        End If

        If mouseInfo.IsMoving Then

            _ChartMouseMove(_mouseDown, _mouseInitialPosition, mouseInfo.Location)
            Return
        End If

    End Sub

    ''' <summary>
    ''' Only queues the info; drawing happens when a later IsLast info starts the drain.
    ''' </summary>
    Private Sub _UpdateAnnotationStack(cursorInfo As CursorInfo)
        _annotationQueue.Enqueue(cursorInfo)
    End Sub

#End Region

#Region " Annotation Methods "
    ''' <summary>
    ''' Redraws annotations for the last cursor and republishes it to CursorUpdater; DisplayCursor
    ''' calls this after every change.
    ''' </summary>
    Public Sub UpdateAnnotation()
        If InvokeRequired Then
            BeginInvoke(CType(Sub() UpdateAnnotation(), MethodInvoker))
        Else
            _UpdateAnnotation(_lastCursorInfo)
            _SetCursorPosition(New Point, True, _lastCursorInfo)
        End If
    End Sub

#End Region

#Region " Cursor Methods "
    ''' <summary>
    ''' Converts a pixel location to the cursor area's axis values using its inner plot position,
    ''' which is in percent of the chart size. Example: inner X 10 and width 80 on a 500 px chart
    ''' put the plot at 50 px with a width of 400 px, so a mouse at 250 px is fraction 0.5, which is
    ''' 100 on an X axis from 0 to 200. Y is inverted because pixels grow downward, so the top edge
    ''' is fraction 1.
    ''' </summary>
    Private Function _GetCursorPosition(xCoordinate As Integer, yCoordinate As Integer) As CursorInfo
        ' Convert Graphic (in pixels) to X values
        Dim x_graph_min_in_pixels As Double = CursorArea.InnerPlotPosition.X / 100 * ChartMain.Width
        Dim x_graph_size_in_pixels As Double = CursorArea.InnerPlotPosition.Width / 100 * ChartMain.Width

        Dim x_mouse_on_graph As Double = (xCoordinate - x_graph_min_in_pixels) / x_graph_size_in_pixels
        Dim x_position As Double = x_mouse_on_graph * Math.Abs(CursorArea.AxisX.Maximum - CursorArea.AxisX.Minimum) + CursorArea.AxisX.Minimum

        ' Convert Graphic (in pixels) to Y values
        Dim y_graph_min_in_pixels As Double = CursorArea.InnerPlotPosition.Y / 100 * ChartMain.Height
        Dim y_graph_size_in_pixels As Double = CursorArea.InnerPlotPosition.Height / 100 * ChartMain.Height

        Dim y_mouse_on_graph As Double = 1 - (yCoordinate - y_graph_min_in_pixels) / y_graph_size_in_pixels
        Dim y_position As Double = y_mouse_on_graph * Math.Abs(CursorArea.AxisY.Maximum - CursorArea.AxisY.Minimum) + CursorArea.AxisY.Minimum

        Return New CursorInfo(x_position, x_mouse_on_graph, y_position, y_mouse_on_graph)
    End Function

    Public ReadOnly Property CursorUpdater As CursorUpdater
        Get
            Return _CursorUpdater
        End Get
    End Property

    ''' <summary>
    ''' Removes the cursor line and all annotations and records the clearing info as the last
    ''' cursor. It does nothing when there is no cursor area.
    ''' </summary>
    Public Sub ClearCursorInfo(cursorInfo As CursorInfo)

        Dim area = ChartMain.ChartAreas.FirstOrDefault(Function(a) a.Name = _CURSOR_AREA_NAME)
        If area Is Nothing Then
            Return
        End If

        _lastCursorInfo = cursorInfo
        CursorArea.CursorX.SetCursorPosition(Double.NaN)
        _annotationManager.Clear()
    End Sub

    ''' <summary>
    ''' ZoomReset(0) undoes every zoom level of the cursor area; the plot areas then follow.
    ''' </summary>
    Public Sub ResetZoom()
        If CursorArea Is Nothing Then
            Exit Sub
        End If

        CursorArea.AxisX.ScaleView.ZoomReset(0)
        _UpdatePlotAreas()
    End Sub

    ''' <summary>
    ''' Overlay count held by the overlay manager. CacheSeriesOverlays caches only when it is at
    ''' least zero, and ResetSeries dashes series when it is above zero.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property NumberOfOverlays As Integer
        Get
            Return _overlayManager.NumberOfOverlays
        End Get
        Set(value As Integer)
            _overlayManager.NumberOfOverlays = value
        End Set
    End Property

    ''' <summary>
    ''' Changing Pan, Zoomable or DisplayCursor re-applies the cursor styling through RefreshCursor,
    ''' which does nothing before a cursor area exists.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Pan As Boolean
        Get
            Return _pan
        End Get
        Set(value As Boolean)
            _pan = value
            RefreshCursor()
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Zoomable As Boolean
        Get
            Return _zoomable
        End Get
        Set(value As Boolean)
            _zoomable = value
            RefreshCursor()
        End Set
    End Property

    ''' <summary>
    ''' Also shows or hides the annotation group and redraws it, so annotations appear and disappear
    ''' with the cursor line.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DisplayCursor As Boolean
        Get
            Return _displayCursor
        End Get
        Set(value As Boolean)
            _displayCursor = value
            RefreshCursor()
            _annotationManager.Visible = _displayCursor

            UpdateAnnotation()
        End Set
    End Property

#End Region

#Region " Chart Control Wrappers "

    ''' <summary>
    ''' Looked up by name on each read; Clear replaces the instance, so a stored reference goes
    ''' stale.
    ''' </summary>
    Public ReadOnly Property DefaultArea As ChartArea
        Get
            Return ChartMain.ChartAreas(_DEFAULT_AREA_NAME)
        End Get
    End Property

    ''' <summary>
    ''' Searches the areas by name on every access. It returns Nothing while the chart does not
    ''' exist, its areas cannot be read or SetCursor has not run.
    ''' </summary>
    Public ReadOnly Property CursorArea As ChartArea
        Get
            If ChartMain Is Nothing OrElse Not _HasChartAreas() Then
                Return Nothing
            End If

            Return ChartMain.ChartAreas.FirstOrDefault(Function(c) c.Name = _CURSOR_AREA_NAME)
        End Get
    End Property

    ''' <summary>
    ''' Any exception while reading the area collection counts as having no areas.
    ''' </summary>
    Private Function _HasChartAreas() As Boolean
        Try
            Return ChartMain.ChartAreas IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Repainting the plot means invalidating the inner chart, so Invalidate is shadowed to forward
    ''' there.
    ''' </summary>
    Public Shadows Sub Invalidate()
        ChartMain.Invalidate()
    End Sub

#End Region

    ''' <summary>
    ''' Returns the live dictionary itself. Caption, color and visibility changes made through it
    ''' take effect at the next RelocateAxes and paint.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Axes As Dictionary(Of String, AxisInfo)
        Get
            Return _axesInfoList
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the parent's font or, without a parent, to an 8.25-point regular font created
    ''' anew on each read. Areas copy the font when they are created, so a later change affects only
    ''' new areas and text measurement.
    ''' </summary>
    <Category("Appearance"),
     Description("The font used to display the axis' label text.")>
    Public Property MultiYAxisFont As Font
        Get
            If _multiYAxisFont IsNot Nothing Then
                Return _multiYAxisFont
            Else
                If Parent IsNot Nothing Then
                    Return Parent.Font
                Else
                    Return New Font("Source Sans Pro", 8.25, FontStyle.Regular, GraphicsUnit.Point, 0)
                End If

            End If
        End Get
        Set(value As Font)
            _multiYAxisFont = value
        End Set
    End Property

    ''' <summary>
    ''' Each ShouldSerialize/Reset pair lets the designer tell explicit values from defaults. Reset
    ''' stores Nothing, which is zero for numbers, so the getter falls back to its default.
    ''' </summary>
    Public Function ShouldSerializeMultiYAxisFont() As Object
        Return _multiYAxisFont IsNot Nothing
    End Function

    Public Sub ResetMultiYAxisFont()
        MultiYAxisFont = Nothing
    End Sub

    <Category("Layout"),
     Description("Specifies the axis' label width in pixels.")>
    Public Property MultiYAxisLabelWidth As Integer
        Get
            ' The Integer converts to Boolean, so any nonzero width, even a negative one, is
            ' returned as set; only zero falls back to 20 pixels.
            If _multiYAxisLabelWidth Then
                Return _multiYAxisLabelWidth
            Else
                Return _DEFAULT_Y_AXIS_WIDTH
            End If
        End Get
        Set(value As Integer)
            _multiYAxisLabelWidth = value
        End Set
    End Property

    Public Function ShouldSerializeMultiYAxisLabelWidth() As Object
        Return _multiYAxisLabelWidth >= 1
    End Function

    Public Sub ResetMultiYAxisLabelWidth()
        MultiYAxisLabelWidth = Nothing
    End Sub

    <Category("Layout"),
     Description("Specifies the axis' label height as a percentage of the chart's height where 1 corresponds to 100%.")>
    Public Property MultiYAxisLabelHeightScale As Single
        Get
            ' Zero or negative values fall back to 0.9, which is 90% of the chart height.
            If _multiYAxisLabelHeightScale > 0.0 Then
                Return _multiYAxisLabelHeightScale
            Else
                Return _DEFAULT_Y_AXIS_HEIGHT_SCALE
            End If
        End Get
        Set(value As Single)
            _multiYAxisLabelHeightScale = value
        End Set
    End Property

    Public Function ShouldSerializeMultiYAxisLabelHeightScale() As Object
        Return _multiYAxisLabelHeightScale > 0.0
    End Function

    Public Sub ResetMultiYAxisLabelHeightScale()
        MultiYAxisLabelHeightScale = Nothing
    End Sub

    ''' <summary>
    ''' Point cap for count-based trimming; zero counts as unset for serialization.
    ''' </summary>
    Public Property MultiYAxisMaximumNumberOfPoints As Integer
        Get
            Return _multiYAxisMaximumNumberOfPoints
        End Get
        Set(value As Integer)
            _multiYAxisMaximumNumberOfPoints = value
        End Set
    End Property

    Public Function ShouldSerializeMultiYAxisMaximumNumberOfPoints() As Boolean
        Return _multiYAxisMaximumNumberOfPoints > 0
    End Function

    Public Sub ResetMultiYAxisMaximumNumberOfPoints()
        MultiYAxisMaximumNumberOfPoints = Nothing
    End Sub

    ''' <summary>
    ''' X range for range-based trimming. Setting a range also sets the default area's X axis to it;
    ''' setting Nothing stores Nothing and leaves the axis unchanged. Range trimming reads the range
    ''' unchecked, so it must be set before data arrives unless PlotMode is StripChart or the series
    ''' are area charts.
    ''' </summary>
    Public Property MultiYAxisRange As Range
        Get
            Return _multiYAxisRange
        End Get
        Set(value As Range)
            _multiYAxisRange = value
            If _multiYAxisRange Is Nothing Then
                Exit Property
            End If
            DefaultArea.AxisX.Minimum = _multiYAxisRange.Minimum
            DefaultArea.AxisX.Maximum = _multiYAxisRange.Maximum
        End Set
    End Property

    Public Function ShouldSerializeMultiYAxisRange() As Boolean
        Return _multiYAxisRange IsNot Nothing
    End Function

    Public Sub ResetMultiYAxisRange()
        MultiYAxisRange = Nothing
    End Sub

    ''' <summary>
    ''' Keeps at most one title. An empty caption removes it. Otherwise a new title replaces it,
    ''' first covering the top 5% of the chart; RelocateAxes then sets its height from the measured
    ''' text and moves the plot areas below it.
    ''' </summary>
    Public Sub SetChartTitleCaption(caption As String)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  SetChartTitleCaption(caption)
                              End Sub, MethodInvoker))
        Else
            If String.IsNullOrEmpty(caption) Then
                ChartMain.Titles.Clear()
                RelocateAxes()
                Return
            End If
            ChartMain.Titles.Clear()

            ChartMain.Titles.Add(New Title() With {
                                 .Position = New ElementPosition(0, 0, 100, 5),
                                 .Text = caption,
                                 .Font = _chartTitleFont})

            RelocateAxes()
        End If
    End Sub

    ''' <summary>
    ''' Stored for titles created later and applied to the current one. No relayout follows, so a
    ''' taller font is accounted for only at the next RelocateAxes.
    ''' </summary>
    Public Sub SetChartTitleFont(font As Font)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  SetChartTitleFont(font)
                              End Sub, MethodInvoker))
        Else
            _chartTitleFont = font

            If ChartMain.Titles.Count = 0 Then
                Return
            End If

            ChartMain.Titles(0).Font = _chartTitleFont
        End If
    End Sub

    Public Function GetChartTitleFont() As Font
        Return _chartTitleFont
    End Function

    ''' <summary>
    ''' The title color setters change only an existing title and are not remembered for a later
    ''' one.
    ''' </summary>
    Public Sub SetChartTitleForeColor(color As Color)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  SetChartTitleForeColor(color)
                              End Sub, MethodInvoker))
        Else
            If ChartMain.Titles.Count = 0 Then
                Return
            End If

            ChartMain.Titles(0).ForeColor = color
        End If
    End Sub

    Public Sub SetChartTitleBackColor(color As Color)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  SetChartTitleBackColor(color)
                              End Sub, MethodInvoker))
        Else
            If ChartMain.Titles.Count = 0 Then
                Return
            End If

            ChartMain.Titles(0).BackColor = color
        End If
    End Sub

    ''' <summary>
    ''' Removes the named series and its CursorSeries_ companion. Matches are collected into a list
    ''' first, so the collection is not changed while it is being enumerated.
    ''' </summary>
    Public Sub RemoveSeries(name As String)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  RemoveSeries(name)
                              End Sub, MethodInvoker))
            Return
        End If

        For Each s In ChartMain.Series.Where(Function(c) c.Name = name OrElse c.Name = String.Format("CursorSeries_{0}", name)).ToList()
            ChartMain.Series.Remove(s)
        Next
    End Sub

    ''' <summary>
    ''' Toggles Enabled on the named series; unknown names are ignored.
    ''' </summary>
    Public Sub SetVisibility(name As String, visibility As Boolean)

        Dim series As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = name)

        If series Is Nothing Then
            Return
        End If

        series.Enabled = visibility
    End Sub

    ''' <summary>
    ''' Anchors the annotation group's bottom-right corner to the bottom-right of the default area's
    ''' inner plot, in chart percent; for example, inner X 10 and width 80 put the anchor at 90.
    ''' </summary>
    Private Sub _RepositionAnnotation(annotation As Annotation)
        annotation.AnchorAlignment = ContentAlignment.BottomRight
        annotation.AnchorX = DefaultArea.InnerPlotPosition.Width + DefaultArea.InnerPlotPosition.X
        annotation.AnchorY = DefaultArea.InnerPlotPosition.Height + DefaultArea.InnerPlotPosition.Y

        _annotationManager.RelocateAnnotations()
    End Sub

    ''' <summary>
    ''' Rebuilds the cursor area on every call: the old area is removed and disposed, and the new
    ''' one gets the cursor settings and a Y range that is the union of this range and all earlier
    ''' ones. For example, 0..10 followed by −5..3 gives −5..10. The area is added last in the
    ''' collection, and the cursor companion for the name is then created or rebound.
    ''' </summary>
    Public Sub SetCursor(name As String, minValue As Double, maxValue As Double)

        Dim area = ChartMain.ChartAreas.FirstOrDefault(Function(a) a.Name = _CURSOR_AREA_NAME)
        If area IsNot Nothing Then
            ChartMain.ChartAreas.Remove(area)
            area.Dispose()
            area = Nothing
        End If

        area = _CreateArea(_CURSOR_AREA_NAME)
        _UpdateCursor(area)

        area.AxisY.Minimum = If(minValue < _lastCursorMinValue, minValue, _lastCursorMinValue)
        area.AxisY.Maximum = If(maxValue > _lastCursorMaxValue, maxValue, _lastCursorMaxValue)

        _lastCursorMinValue = area.AxisY.Minimum
        _lastCursorMaxValue = area.AxisY.Maximum

        ChartMain.ChartAreas.Add(area)

        _UpdateCursorSeries(name)
    End Sub

    ''' <summary>
    ''' Cursor line color; it takes effect at the next RefreshCursor.
    ''' </summary>
    Public Property InspectorColor() As Color
        Get
            Return _inspectorColor
        End Get
        Set(ByVal value As Color)
            _inspectorColor = value
        End Set
    End Property

    ''' <summary>
    ''' Applies cursor and pan/zoom settings from the current flags. The selection is highlighted
    ''' only when Zoomable, the line is transparent while DisplayCursor is off, and interval 0 lets
    ''' the cursor rest between points. When zooming is on, the selection is collapsed to zero
    ''' length. Every plot area's scrollbar is made fully transparent.
    ''' </summary>
    Private Sub _UpdateCursor(cursorArea As ChartArea)

        cursorArea.AxisX.ScaleView.Zoomable = Zoomable
        cursorArea.CursorX.AutoScroll = Zoomable
        cursorArea.CursorX.IsUserEnabled = True
        cursorArea.CursorX.IsUserSelectionEnabled = True

        cursorArea.CursorX.Interval = 0

        cursorArea.AxisX.ScaleView.SmallScrollMinSize = 0.1

        cursorArea.CursorX.LineDashStyle = ChartDashStyle.DashDot
        cursorArea.CursorX.LineWidth = 3
        cursorArea.CursorX.SelectionColor = If(Zoomable, Color.LightYellow, Color.Transparent)
        cursorArea.CursorX.LineColor = If(DisplayCursor, _inspectorColor, Color.Transparent)

        If Zoomable Then
            cursorArea.CursorX.SelectionEnd = cursorArea.CursorX.SelectionStart
        End If

        For Each plotArea In From a As ChartArea In ChartMain.ChartAreas Where Not a.Name.StartsWith("AxisArea_")
            With plotArea
                .AxisX.ScrollBar.IsPositionedInside = False
                .AxisX.ScrollBar.Size = 5
                .AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.None
                .AxisX.ScrollBar.BackColor = Color.Transparent
                .AxisX.ScrollBar.ButtonColor = Color.Transparent
                .AxisX.ScrollBar.LineColor = Color.Transparent
            End With
        Next
    End Sub

    ''' <summary>
    ''' Aligns the cursor area with the default area after layout, so cursor pixels map to the same
    ''' span as the data.
    ''' </summary>
    Private Sub _UpdateCursor()
        Dim area = ChartMain.ChartAreas.FirstOrDefault(Function(a) a.Name = _CURSOR_AREA_NAME)
        If area IsNot Nothing Then
            area.Position = DefaultArea.Position
            area.InnerPlotPosition = DefaultArea.InnerPlotPosition
        End If
    End Sub

    ''' <summary>
    ''' Builds the annotation texts for one cursor position. The X value is stored under the default
    ''' area's X axis title. Each qualifying series adds its interpolated Y under its axis caption,
    ''' so series sharing a caption are joined into one annotation. Series on uncaptioned axes get
    ''' their own labels S1, S2 and so on in the default color. Layout is suspended while the
    ''' annotations are rebuilt and relocated once at the end.
    ''' </summary>
    Private Sub _UpdateAnnotation(cursorInfo As CursorInfo)
        If DisplayCursor AndAlso cursorInfo IsNot Nothing Then
            ' Cursor and axis-scale companions are excluded; the time series remains here and is
            ' skipped inside the loop.
            Dim dataSeries = From s As Series In ChartMain.Series Where Not s.Name.StartsWith("CursorSeries_") And Not s.Name.StartsWith("AxisSeries_")

            If dataSeries.Count = 0 Then
                Return
            End If

            Dim seriesToCaption As New Dictionary(Of String, List(Of String))
            seriesToCaption.Add(DefaultArea.AxisX.Title, New List(Of String)({cursorInfo.PositionXScaled.ToString("0.00")}))

            _annotationManager.SuspendLayout = True
            _annotationManager.Clear()

            ' The X annotation appears for fractions above 0 up to 1, while series values need
            ' fractions from 0 up to but not including 1.
            If (cursorInfo.PositionXPercent > 0) And (cursorInfo.PositionXPercent <= 1) Then

                Dim unnamedSeriesLabel As String = If(String.IsNullOrEmpty(DefaultArea.AxisX.Title), "-", DefaultArea.AxisX.Title)
                Dim cursorAnnotation = _annotationManager.CreateAnnotation(unnamedSeriesLabel, _annotationManager.DefaultXAxisColor)
                Dim xValue = (From value As String In seriesToCaption(DefaultArea.AxisX.Title)).FirstOrDefault

                _annotationManager(unnamedSeriesLabel).Text = If(String.IsNullOrEmpty(xValue), String.Empty, xValue)
            End If

            Dim colorIndex As Integer = 1
            For Each series As Series In dataSeries
                Dim annotationSeriesName As String = series.Name

                If annotationSeriesName <> _TIME_AXIS_SERIES AndAlso
                   Not (cursorInfo.PositionXPercent < 0 Or cursorInfo.PositionXPercent >= 1) AndAlso
                   series.Points.Count <> 0 AndAlso
                   CInt(series.Tag) = AnnotationEnabled.Enabled Then

                    ' The axis id is cut from the series' PlotArea_ area name and looked up as
                    ' AxisArea_ in Axes, so every annotated series must live in an area created by
                    ' CreateYAxis.
                    Dim axisId As String = series.ChartArea.Substring("PlotArea_".Length)
                    Dim axisCaption As String = _axesInfoList(String.Format("AxisArea_{0}", axisId)).Caption

                    Dim overrideAnnotationColor As String = series.GetCustomProperty("OverrideAnnotationColor")
                    ' The custom property OverrideAnnotationColor, holding a known color name,
                    ' replaces the axis caption color for this series.
                    Dim annotationColor = If(Not String.IsNullOrEmpty(overrideAnnotationColor), Color.FromName(overrideAnnotationColor), _axesInfoList(String.Format("AxisArea_{0}", axisId)).CaptionBackColor)

                    Dim containsValue As Boolean = Not String.IsNullOrEmpty(axisCaption)
                    ' Uncaptioned series are numbered in loop order starting at S1; the counter
                    ' advances only for them.
                    Dim unnamedSeriesLabel As String = If(containsValue, axisCaption, String.Format("S{0}", colorIndex))
                    Dim seriesName As String = String.Empty

                    If containsValue Then
                        seriesName = _annotationManager.CreateAnnotation(unnamedSeriesLabel, annotationColor)
                    Else
                        _annotationManager.CreateAnnotation(unnamedSeriesLabel, _annotationManager.DefaultXAxisColor)
                        colorIndex += 1
                        seriesName = unnamedSeriesLabel
                    End If

                    If Not seriesToCaption.ContainsKey(seriesName) Then
                        seriesToCaption.Add(seriesName, New List(Of String))
                    End If

                    Dim yValue As Double = _GetNearestYValue(series, cursorInfo)
                    seriesToCaption(seriesName).Add(yValue.ToString("0.00"))

                    ' When more than five annotations start with this label, the earliest is
                    ' removed together with its seriesToCaption entry.
                    If _annotationManager.Annotations.Any(Function(a) a.Name.StartsWith(unnamedSeriesLabel)) Then
                        If _annotationManager.Annotations.Where(Function(a) a.Name.StartsWith(unnamedSeriesLabel)).Count > 5 Then
                            Dim firstAnnotation = _annotationManager.Annotations.Where(Function(a) a.Name.StartsWith(unnamedSeriesLabel)).FirstOrDefault
                            _annotationManager.Annotations.Remove(firstAnnotation)
                            seriesToCaption.Remove(firstAnnotation.Name)
                        End If
                    End If
                End If
            Next


            ' The X entry already has its text. Each other key gets its values joined; for
            ' example, 1.50 and 2.25 become "1.50, 2.25".
            For Each entry In From kvp In seriesToCaption Where Not kvp.Key = DefaultArea.AxisX.Title
                _annotationManager(entry.Key).Text = entry.Value.Aggregate(Function(c, n) c + ", " + n)
            Next

            _annotationManager.SuspendLayout = False
            _annotationManager.RelocateAnnotations()

        End If
    End Sub

    ''' <summary>
    ''' Interpolates linearly between the last point left of the cursor and the first point right of
    ''' it; a point exactly at the cursor X is excluded by the strict comparisons. Example: (2, 10)
    ''' and (4, 20) with the cursor at 3 give 10/2 × 1 + 10 = 15. With no point on one side, the NaN
    ''' neighbor makes the result NaN. The scans assume points in ascending X order.
    ''' </summary>
    Private Function _GetNearestYValue(s As Series, cursorInfo As CursorInfo) As Double
        Dim x1 As Double
        Dim x0 As Double

        Dim y1 As Double
        Dim y0 As Double

        Dim lastOrDefault As DataPoint = (From p As DataPoint In s.Points
                                          Where p.XValue < cursorInfo.PositionXScaled).LastOrDefault
        x0 = If(lastOrDefault Is Nothing, Double.NaN, lastOrDefault.XValue)
        y0 = If(lastOrDefault Is Nothing, Double.NaN, lastOrDefault.YValues(0))


        Dim dataPoint As DataPoint = (From p As DataPoint In s.Points
                                      Where p.XValue > cursorInfo.PositionXScaled).FirstOrDefault
        x1 = If(dataPoint Is Nothing, Double.NaN, dataPoint.XValue)
        y1 = If(dataPoint Is Nothing, Double.NaN, dataPoint.YValues(0))

        Dim xValue = cursorInfo.PositionXScaled

        Return (y1 - y0) / (x1 - x0) * (xValue - x0) + y0
    End Function

    Public Sub ClearAnnotation()
        _annotationManager.Clear()
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Snapshots the series' current points as an overlay. The clone gets a unique Guid name and
    ''' the source's points. The manager's group for the series is taken off the chart, the clone is
    ''' added to it, and the whole group is re-added with a 1-pixel solid border so the snapshots
    ''' are drawn alongside the live series.
    ''' </summary>
    Public Sub CacheSeriesOverlays(seriesName As String)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  CacheSeriesOverlays(seriesName)
                              End Sub, MethodInvoker))
            Return
        End If

        Dim series As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = seriesName)

        If series Is Nothing Then
            Return
        End If

        Dim cloned As Series = series.Clone()
        cloned.Name = Guid.NewGuid().ToString()

        For Each dp In series.Points
            cloned.Points.Add(dp)
        Next

        If NumberOfOverlays >= 0 Then
            For Each scopy In _overlayManager.GetGroup(seriesName)
                ChartMain.Series.Remove(scopy)
            Next

            Dim seriesList As Series() = _overlayManager.AddSeries(seriesName, cloned).ToArray()


            For Each scopy In _overlayManager.GetGroup(seriesName)
                scopy.BorderWidth = 1
                scopy.BorderDashStyle = ChartDashStyle.Solid
                ChartMain.Series.Add(scopy)
            Next
        End If

        RefreshCursor()
    End Sub

    ''' <summary>
    ''' Replaces the series and its cursor companion with clones, which moves them to the end of the
    ''' series collection. The main series is dashed while the overlay count is above zero and solid
    ''' otherwise.
    ''' </summary>
    Public Sub ResetSeries(seriesName As String)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  ResetSeries(seriesName)
                              End Sub, MethodInvoker))
            Return
        End If

        Dim series As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = seriesName)

        If series IsNot Nothing Then
            Dim newseries As Series = series.Clone()

            ChartMain.Series.Remove(series)
            ChartMain.Series.Add(newseries)
            newseries.BorderDashStyle = If(NumberOfOverlays > 0, ChartDashStyle.Dash, ChartDashStyle.Solid)
        End If

        Dim cursorSeries As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = String.Format("CursorSeries_{0}", seriesName))

        If cursorSeries IsNot Nothing Then
            Dim newseries As Series = cursorSeries.Clone()

            ChartMain.Series.Remove(cursorSeries)
            ChartMain.Series.Add(newseries)
        End If
    End Sub

    ''' <summary>
    ''' Registers a data series. Names must be non-empty and unique, the series is tagged
    ''' annotation-enabled and an overlay group is opened for it. AddData also needs the
    ''' CursorSeries_ companion that SetCursor creates for the same name.
    ''' </summary>
    Public Sub AddSeries(series As Series)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  AddSeries(series)
                              End Sub, MethodInvoker))
            Return
        End If

        If String.IsNullOrEmpty(series.Name) Then
            Throw New Exception("Invalid or missing series name!")
        End If

        If ChartMain.Series.Select(Function(s) s.Name).Contains(series.Name) Then
            Throw New Exception("Series name already exists!")
        End If

        _CreateSeries(series)
        _overlayManager.AddGroup(series.Name)
    End Sub

    ''' <summary>
    ''' Creates the transparent CursorSeries_ companion for a name unless it already exists. It also
    ''' skips creation when an AxisSeries_ series with that name exists, as it does when CreateYAxis
    ''' calls SetCursor. In every case all cursor series are then bound to the cursor area by name.
    ''' </summary>
    Private Sub _UpdateCursorSeries(name As String)

        If ChartMain.Series.FirstOrDefault(Function(s) s.Name = String.Format("CursorSeries_{0}", name)) IsNot Nothing Then
            _RefreshCursorChartAssociations()
            Return
        End If

        If ChartMain.Series.FirstOrDefault(Function(s) s.Name = String.Format("AxisSeries_{0}", name)) IsNot Nothing Then
            _RefreshCursorChartAssociations()
            Return
        End If

        _CreateSeries(New Series() With {
                          .Name = String.Format("CursorSeries_{0}", name),
                          .ChartType = _chartType,
                          .Color = Color.Transparent,
                          .BorderWidth = 1
                      })

        _RefreshCursorChartAssociations()
    End Sub

    ''' <summary>
    ''' Rebinding by name is needed because SetCursor replaces the cursor area instance on every
    ''' call.
    ''' </summary>
    Private Sub _RefreshCursorChartAssociations()
        For Each series In From s As Series In ChartMain.Series Where s.Name.StartsWith("CursorSeries_")
            series.ChartArea = _CURSOR_AREA_NAME
        Next
    End Sub

    Public Sub SetSeriesColor(seriesName As String, color As Color)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  SetSeriesColor(seriesName, color)
                              End Sub, MethodInvoker))
            Return
        End If

        Dim series As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = seriesName)
        If series Is Nothing Then
            Return
        End If

        series.Color = color
    End Sub

    ''' <summary>
    ''' Appends a point just past the last one, with both coordinates scaled by 1.000001; for
    ''' example, (1000, 5) becomes (1000.001, 5.000005). An empty series gets nothing.
    ''' </summary>
    Public Sub AddDummy(seriesName As String)
        Dim s As Series = ChartMain.Series.FirstOrDefault(Function(item) item.Name = seriesName)
        If s.Points.Count = 0 Then
            Return
        End If

        Dim X_value As Double = s.Points.Last.XValue * 1.000001
        Dim Y_value As Double = s.Points.Last.YValues(0) * 1.000001

        AddData(seriesName, X_value, Y_value, Color.Empty)
    End Sub

    ''' <summary>
    ''' Appends one sample. It runs synchronously on the UI thread through Invoke so that the result
    ''' can be returned. It returns False without changes when the time series, the named series or
    ''' its cursor companion is missing. Updates on the three series are suspended across the
    ''' additions and the trim, then resumed together.
    ''' </summary>
    Public Function AddData(seriesName As String, xValue As Double, yValue As Double, color As Color) As Boolean
        If InvokeRequired Then
            Return CBool(Invoke(CType(Function() AddData(seriesName, xValue, yValue, color), Func(Of Boolean))))
        End If

        Dim timeSeries As Series = _GetTimeAxisSeries()

        If timeSeries Is Nothing Then
            Return False
        End If

        Dim primarySeries As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = seriesName)
        If primarySeries Is Nothing Then
            Return False
        End If

        Dim cursorSeries As Series = ChartMain.Series.FirstOrDefault(Function(c) c.Name = String.Format("CursorSeries_{0}", seriesName))
        If cursorSeries Is Nothing Then
            Return False
        End If

        Dim plotArea = ChartMain.ChartAreas(primarySeries.ChartArea)
        Dim cursorChartArea = ChartMain.ChartAreas(_CURSOR_AREA_NAME)
        Dim annotationArea = ChartMain.ChartAreas(timeSeries.ChartArea)

        timeSeries.Points.SuspendUpdates()
        primarySeries.Points.SuspendUpdates()
        cursorSeries.Points.SuspendUpdates()

        ' The time series gets every X added to any series, with Y 0.
        timeSeries.Points.AddXY(xValue, 0)
        Dim newDataPoint As New DataPoint(xValue, yValue)
        If color <> Color.Empty Then
            newDataPoint.Color = color
        End If
        primarySeries.Points.Add(newDataPoint)

        ' Maps Y from the plot area's range into the cursor area's range. Example: with a plot
        ' axis from 0 to 10 and a cursor axis from −5 to 20, the factor is 25/10 = 2.5, so Y 4
        ' maps to 4 × 2.5 − 5 = 5.
        Dim factor = (cursorChartArea.AxisY.Maximum - cursorChartArea.AxisY.Minimum) / (plotArea.AxisY.Maximum - plotArea.AxisY.Minimum)
        Dim mappedYValue = (yValue - plotArea.AxisY.Minimum) * factor + cursorChartArea.AxisY.Minimum

        cursorSeries.Points.AddXY(xValue, mappedYValue)

        _TrimPoints(primarySeries, cursorSeries, timeSeries, plotArea, xValue)

        timeSeries.Points.ResumeUpdates()
        primarySeries.Points.ResumeUpdates()
        cursorSeries.Points.ResumeUpdates()

        Return True
    End Function

    Private Function _GetTimeAxisSeries() As Series
        Dim timeSeries As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = _TIME_AXIS_SERIES)

        Return timeSeries
    End Function

    ''' <summary>
    ''' Loads a block of samples at evenly spaced X values. The time series is first swapped for a
    ''' clone, then the time, named and cursor series are filled from the computed lists through
    ''' DataBindXY. sampleRate is the X step between samples; an empty block, or a step of zero or
    ''' less, returns False.
    ''' </summary>
    Public Function AddData(seriesName As String, xOffset As Double, yValues As Double(), sampleRate As Double, sampleInterval As Integer) As Boolean
        If InvokeRequired Then
            Return CBool(Invoke(CType(Function() AddData(seriesName, xOffset, yValues, sampleRate, sampleInterval), Func(Of Boolean))))
        End If

        If yValues.Count = 0 OrElse sampleRate <= 0 Then
            Return False
        End If

        Dim timeSeries As Series = _GetTimeAxisSeries()

        If timeSeries Is Nothing Then
            Return False
        End If

        Dim primarySeries As Series = ChartMain.Series.FirstOrDefault(Function(s) s.Name = seriesName)
        If primarySeries Is Nothing Then
            Return False
        End If

        Dim cursorSeries As Series = ChartMain.Series.FirstOrDefault(Function(c) c.Name = String.Format("CursorSeries_{0}", seriesName))
        If cursorSeries Is Nothing Then
            Return False
        End If

        timeSeries.Points.SuspendUpdates()
        primarySeries.Points.SuspendUpdates()
        cursorSeries.Points.SuspendUpdates()

        Dim xValues As New List(Of Double)

        ' X starts at xOffset and grows by sampleRate per sample; for example, offset 10, step 0.5
        ' and four samples give 10, 10.5, 11 and 11.5.
        Dim time As Double = xOffset
        For index As Integer = 0 To yValues.Count - 1
            xValues.Add(time)
            time += sampleRate
        Next


        Dim add As Boolean = True
        ' Every time series Y value is zero; only its X values matter.
        Dim newTimeValues(yValues.Count - 1) As Double


        If add Then

            Dim newTimeSeries = timeSeries.Clone()

            ChartMain.Series.Remove(timeSeries)
            ChartMain.Series.Add(newTimeSeries)

            timeSeries = _GetTimeAxisSeries()
            timeSeries.Points.DataBindXY(xValues, newTimeValues)

        Else
            For index = 0 To xValues.Count - 1

                timeSeries.Points.AddXY(xValues(index), newTimeValues(index))
            Next
        End If

        If add Then
            primarySeries.Points.DataBindXY(xValues, yValues)
        Else
            For index = 0 To xValues.Count - 1
                primarySeries.Points.AddXY(xValues(index), yValues(index))
            Next
        End If

        Dim plotArea = ChartMain.ChartAreas(primarySeries.ChartArea)

        ' Same range mapping as the single-sample AddData, applied to each sample.
        Dim factor = (CursorArea.AxisY.Maximum - CursorArea.AxisY.Minimum) / (plotArea.AxisY.Maximum - plotArea.AxisY.Minimum)
        Dim mapped As New List(Of Double)
        For index = 0 To yValues.Count - 1
            mapped.Add((yValues(index) - plotArea.AxisY.Minimum) * factor + CursorArea.AxisY.Minimum)
        Next

        If add Then
            cursorSeries.Points.DataBindXY(xValues, mapped)
        Else
            For index = 0 To xValues.Count - 1
                cursorSeries.Points.AddXY(xValues(index), mapped(index))
            Next
        End If

        _TrimPoints(primarySeries, cursorSeries, timeSeries, plotArea, 0)

        timeSeries.Points.ResumeUpdates()
        primarySeries.Points.ResumeUpdates()
        cursorSeries.Points.ResumeUpdates()

        Return True
    End Function

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property InhibitPaint As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PlotMode As AxisMode
        Get
            Return _PlotMode
        End Get
        Set(value As AxisMode)
            _PlotMode = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the first count-based trim, so the initial zero-based X range is applied once per
    ''' control; Clear does not reset it.
    ''' </summary>
    Private _fillStarted As Boolean

    ''' <summary>
    ''' Area-chart series and StripChart mode keep the newest points up to
    ''' MultiYAxisMaximumNumberOfPoints and let the X axis follow them. Other modes hold the X axis
    ''' at MultiYAxisRange and drop points outside it. Callers always add at least one point first,
    ''' which the range trim relies on when it reads the first point.
    ''' </summary>
    Private Sub _TrimPoints(ByRef plotSeries As Series, ByRef cursorSeries As Series, ByRef timeAxisSeries As Series, _
                             ByRef plotArea As ChartArea, xValue As Double)

        If CursorArea Is Nothing Then
            Return
        End If

        Dim annotationArea = ChartMain.ChartAreas(timeAxisSeries.ChartArea)

        If (plotSeries.ChartType = SeriesChartType.Area) OrElse PlotMode = AxisMode.StripChart Then
            _TrimPointsByCount(plotSeries, plotArea, xValue)
            _TrimPointsByCount(cursorSeries, CursorArea, xValue)
            ' Time points are removed by X rather than by count, so the time series follows the
            ' plot area's new minimum.
            While timeAxisSeries.Points.Count > 0 AndAlso timeAxisSeries.Points(0).XValue < plotArea.AxisX.Minimum
                timeAxisSeries.Points.RemoveAt(0)
            End While

        Else
            _TrimPointsByRange(plotSeries, plotArea)
            _TrimPointsByRange(cursorSeries, CursorArea)
            _TrimPointsByRange(timeAxisSeries, annotationArea)

        End If
    End Sub

    ''' <summary>
    ''' Trimming starts only once a series is more than one point over the cap, then cuts it back to
    ''' the cap and makes the axis span the first to the last remaining X. With cap 100, at 102
    ''' points the two oldest go and the axis runs from the new first X to the last X. Until
    ''' trimming starts, the axis keeps its earlier range.
    ''' </summary>
    Private Sub _TrimPointsByCount(ByRef series As Series, ByRef area As ChartArea, xValue As Double)
        Dim maxPoints As Integer = MultiYAxisMaximumNumberOfPoints
        ' One flag serves every series and area, so only the first area trimmed after construction
        ' gets the range from 0 to cap × DefaultIncrement.
        If Not _fillStarted Then
            area.AxisX.Minimum = 0
            area.AxisX.Maximum = MultiYAxisMaximumNumberOfPoints * DefaultIncrement
            _fillStarted = True
        End If

        While series.Points.Count > MultiYAxisMaximumNumberOfPoints + 1
            While series.Points.Count > maxPoints
                series.Points.RemoveAt(0) ' DISCARDING REGISTERS SCHEDULED FOR POSITIONING
            End While

            Dim last = series.Points(series.Points.Count - 1).XValue
            Dim secondToLast = series.Points(series.Points.Count - 2).XValue

            Dim min = series.Points(0).XValue
            Dim max = series.Points(series.Points.Count - 1).XValue

            area.AxisX.Minimum = min
            area.AxisX.Maximum = area.AxisX.Minimum + Math.Abs(max - min)
        End While
    End Sub

    ''' <summary>
    ''' Sets the area's X axis to MultiYAxisRange and clears cursor snapping. Points are then
    ''' removed from the front while they lie left of the range, stopping if none remain. On the
    ''' right only the final point is checked, so at most one point is removed there per call.
    ''' </summary>
    Private Sub _TrimPointsByRange(ByRef series As Series, ByRef area As ChartArea)
        area.AxisX.Minimum = MultiYAxisRange.Minimum
        area.AxisX.Maximum = MultiYAxisRange.Maximum

        area.CursorX.Interval = 0
        area.CursorY.Interval = 0

        While series.Points(0).XValue < MultiYAxisRange.Minimum
            series.Points.RemoveAt(0) ' DISCARDING REGISTERS SCHEDULED FOR POSITIONING
            If series.Points.Count = 0 Then
                Return
            End If
        End While

        If series.Points.Last().XValue > MultiYAxisRange.Maximum Then
            series.Points.RemoveAt(series.Points.Count - 1)
            Dim x = series.Points.Count
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the cursor styling and redraws the line at the last position. When the cursor is
    ''' shown but no position exists yet, one is made at the middle of both axes and passed through
    ''' SetCursorInfo. It has no sender, so it is not filtered out; it moves the line and is queued
    ''' for annotation.
    ''' </summary>
    Public Sub RefreshCursor()
        If CursorArea Is Nothing Then
            Return
        End If

        _UpdateCursor(CursorArea)

        If _displayCursor And _lastCursorInfo Is Nothing Then
            _lastCursorInfo = _GetCursor(0.5, 0.5)
            SetCursorInfo(_lastCursorInfo)
        End If

        _SetCursorPosition(_lastCursorInfo)
    End Sub

    ''' <summary>
    ''' Turns axis fractions into cursor area values; for example, fraction 0.5 of an X axis from 0
    ''' to 200 gives 100.
    ''' </summary>
    Private Function _GetCursor(xPercent As Double, yPercent As Double) As CursorInfo
        Dim x_position As Double = xPercent * Math.Abs(CursorArea.AxisX.Maximum - CursorArea.AxisX.Minimum) + CursorArea.AxisX.Minimum

        Dim y_position As Double = yPercent * Math.Abs(CursorArea.AxisY.Maximum - CursorArea.AxisY.Minimum) + CursorArea.AxisY.Minimum

        Return New CursorInfo(x_position, 0.5, y_position, 0.5)
    End Function

    ''' <summary>
    ''' Divides the value by the X span and converts it back; for example, 50 on an axis from 0 to
    ''' 200 is fraction 0.25, which gives 50 again.
    ''' </summary>
    Public Sub SetCursor(xValue As Double)
        If CursorArea Is Nothing Then
            Exit Sub
        End If

        Dim xPercent = xValue / Math.Abs(CursorArea.AxisX.Maximum - CursorArea.AxisX.Minimum)
        _lastCursorInfo = _GetCursor(xPercent, 0.5)
        RefreshCursor()
    End Sub

    Public ReadOnly Property CursorPosition As CursorInfo
        Get
            Return _lastCursorInfo
        End Get
    End Property

    ''' <summary>
    ''' Lays out visible axes alternately left and right of the inner plot, in area creation order.
    ''' Each axis needs its label width plus, when it has a caption, the strip width, both in
    ''' percent of chart width. Example on a 500 px chart: 30 px labels (6%) and a 20 px strip (4%)
    ''' need 10%. The first visible axis goes left with offset 10; the second goes right with offset
    ''' 10 − 4 = 6.
    ''' </summary>
    Public Sub RelocateAxes()
        If ChartMain Is Nothing OrElse ChartMain.ChartAreas Is Nothing Then
            Return
        End If

        Dim axesAreaList = From a As ChartArea In ChartMain.ChartAreas Where a.Name.StartsWith("AxisArea_")

        Dim offsetGridPercent As Double
        Dim offsetPercentRight As Double

        Dim flipflop As Boolean = True

        For Each axisArea In axesAreaList
            ' Hidden axes get transparent labels and do not flip the side, so the next visible
            ' axis takes the side this one would have had.
            If Not _axesInfoList(axisArea.Name).Visible Then
                axisArea.AxisY.LabelStyle.ForeColor = Color.Transparent
                Continue For
            End If

            axisArea.AxisY.LabelStyle.ForeColor = DefaultArea.AxisY.LabelStyle.ForeColor

            ' _GetAxisLabelMaximumWidth also rewrites the axis area's custom labels, so measuring
            ' here also sets the labels that are drawn.
            Dim labelMaxWidthPixels As Single = If(axisArea.AxisY.LabelStyle.Enabled, _GetAxisLabelMaximumWidth(axisArea), 0)
            Dim labelMaxWidthPercent = 100 * labelMaxWidthPixels / ChartMain.Width

            Dim axisscopewidthPercent As Double = _DEFAULT_PLOT_PAN_SCALE * MultiYAxisLabelWidth / ChartMain.Width
            If String.IsNullOrEmpty(_axesInfoList(axisArea.Name).Caption) Then
                axisscopewidthPercent = 0
            End If

            Dim widthpercent = labelMaxWidthPercent + axisscopewidthPercent


            ' Left offsets accumulate outward from the plot edge with Width 0. Right axes record
            ' their label width in pixels so that _AddLabelToAxis can place the caption strip to
            ' the right of the labels.
            If flipflop Then

                offsetGridPercent += widthpercent
                _axesInfoList(axisArea.Name).IsLeftSideAxis = flipflop
                _axesInfoList(axisArea.Name).Offset = offsetGridPercent
                _axesInfoList(axisArea.Name).Width = 0
            Else
                offsetPercentRight += widthpercent

                _axesInfoList(axisArea.Name).IsLeftSideAxis = flipflop
                _axesInfoList(axisArea.Name).Offset = offsetPercentRight - axisscopewidthPercent
                _axesInfoList(axisArea.Name).Width = If(axisArea.AxisY.LabelStyle.Enabled, _GetAxisLabelMaximumWidth(axisArea), 0)
            End If

            flipflop = Not flipflop
        Next

        ' Reduces to 100 minus the right-hand total; each right axis is placed at that value plus
        ' its own offset.
        Dim innerPlotWidthPercent As Double = 100 - (offsetGridPercent + offsetPercentRight) + offsetGridPercent

        ' relocate plot areas
        For Each axisArea In axesAreaList
            If _axesInfoList(axisArea.Name).Visible Then
                Dim offsetPercent As Single = If(_axesInfoList(axisArea.Name).IsLeftSideAxis, _axesInfoList(axisArea.Name).Offset, innerPlotWidthPercent + _axesInfoList(axisArea.Name).Offset)
                ' Clamps to the 0–100 percent range of ElementPosition.
                If offsetPercent < 0 Then
                    offsetPercent = 0
                End If
                If offsetPercent > 100 Then
                    offsetPercent = 100
                End If
                axisArea.InnerPlotPosition.X = offsetPercent
            End If
        Next

        ' The plot areas get the space left between the two axis columns; _UpdateCursor then
        ' aligns the cursor area with the default area.
        _ResizeAndRelocateAreasHorizontally((100 - (offsetGridPercent + offsetPercentRight)), offsetGridPercent)
        _ResizeAndRelocateAreasVertically()

        _RepositionAnnotation(_annotationManager.Group)
        _UpdateCursor()

    End Sub

    ''' <summary>
    ''' Gives every area the same inner height and top. The title takes its measured height below
    ''' the 2% top margin. When the X axis is visible, twice a sample label's height is reserved at
    ''' the bottom along with the axis title. Example on a 400 px chart with a 20 px title, no axis
    ''' title and a hidden X axis: height 98 − 5 = 93 and top 2 + 5 = 7.
    ''' </summary>
    Private Sub _ResizeAndRelocateAreasVertically()

        Dim hasTitle As Boolean = ChartMain.Titles.Count > 0

        Dim chartTitleHeightPercent As Double = If(hasTitle, _MeasureString(ChartMain.Titles(0).Text, ChartMain.Titles(0).Font).Height / ChartMain.Height * 100, 0.0)

        If hasTitle Then
            ChartMain.Titles(0).Position.Auto = False
            ChartMain.Titles(0).Position.Y = _DEFAULT_Y_AXIS_OFFSET
            ChartMain.Titles(0).Position.Height = CType(chartTitleHeightPercent, Single)
        End If

        Dim axisTitleHeightPercent As Double = If(String.IsNullOrEmpty(DefaultArea.AxisX.Title), 0, _MeasureString(DefaultArea.AxisX.Title, DefaultArea.AxisX.TitleFont).Height / ChartMain.Height * 100)

        ' factor is 0 when the X axis is visible and 1 when it is hidden.
        Dim factor = If(XAxisVisible, 0, 1)

        Dim axisLabelHeightPercent = axisTitleHeightPercent

        If factor = 0 Then
            axisLabelHeightPercent += 200 * _MeasureString("12345").Height / ChartMain.Height
        End If

        ' True when no axis other than AxisArea_Default is visible; together with a hidden X axis,
        ' this makes the areas fill the full height from the top.
        Dim hasAnyVisibleAxes = Not (From a In Axes Where Not a.Key = "AxisArea_Default" AndAlso a.Value.Visible).Any

        ' ADJUST BOTTOM OFFSET WITH CHARTTITLE IF NO AXES IS VISIBLE.
        Dim offsetBottomPercent As Double = If(factor = 1 AndAlso hasAnyVisibleAxes, 100.0, 98 - chartTitleHeightPercent - axisLabelHeightPercent)

        If offsetBottomPercent < 0 Then
            offsetBottomPercent = 0
        End If

        If offsetBottomPercent > 100 Then
            offsetBottomPercent = 100
        End If

        Dim offsetTopPercent As Double = If(factor = 1 AndAlso hasAnyVisibleAxes, 0.0, _DEFAULT_Y_AXIS_OFFSET + chartTitleHeightPercent)

        If offsetTopPercent < 0 Then
            offsetTopPercent = 0
        End If

        If offsetTopPercent > 100 Then
            offsetTopPercent = 100
        End If

        For Each _area In ChartMain.ChartAreas
            _area.InnerPlotPosition.Height = offsetBottomPercent
            _area.InnerPlotPosition.Y = offsetTopPercent
        Next

        ' Annotations are sized to half the plot height.
        _annotationManager.Resize(offsetBottomPercent / 2)
    End Sub

    ''' <summary>
    ''' Replaces the area's Y custom labels with six evenly spaced values and returns the widest
    ''' text in pixels, measured in MultiYAxisFont.
    ''' </summary>
    Private Function _GetAxisLabelMaximumWidth(area As ChartArea) As Single

        Dim valueLabels = _GetCustomLabelValues(area.AxisY.Minimum, area.AxisY.Maximum, 5)

        area.AxisY.CustomLabels.Clear()
        For Each _label In valueLabels
            area.AxisY.CustomLabels.Add(_label)
        Next


        Dim maxAxisLabelWidth As Single = (From l In valueLabels
                                  Select _MeasureString(l.Text).Width).Max()


        Return maxAxisLabelWidth
    End Function


    ''' <summary>
    ''' Produces numPoints + 1 labels from min to max with two decimals, each covering half a step
    ''' on either side of its value, and returns them highest first. Example: 0 to 10 in 5 steps
    ''' gives 10.00, 8.00 and so on down to 0.00, and the label 4.00 spans 3 to 5.
    ''' </summary>
    Private Function _GetCustomLabelValues(min As Double, max As Double, numPoints As Integer) As IEnumerable(Of CustomLabel)

        Dim labelList As New List(Of CustomLabel)
        Dim increment As Double = (max - min) / numPoints

        For index = 0 To numPoints

            Dim label = New CustomLabel
            Dim value = min + index * increment

            label.Text = value.ToString("0.00")

            label.FromPosition = value - increment * 0.5
            label.ToPosition = value + increment * 0.5

            label.RowIndex = 0
            label.LabelMark = LabelMarkStyle.None

            labelList.Add(label)
        Next

        labelList.Reverse()
        Return labelList
    End Function

    ''' <summary>
    ''' A negative width means the axes need more room than the chart has; the plot then collapses
    ''' to zero width at the left edge. The default area also matches the PlotArea_ filter.
    ''' </summary>
    Private Sub _ResizeAndRelocateAreasHorizontally(widthPercent As Single, offsetPercent As Single)
        If widthPercent < 0F Then
            widthPercent = 0F
            offsetPercent = 0F
        End If

        DefaultArea.InnerPlotPosition.Width = widthPercent
        DefaultArea.InnerPlotPosition.X = offsetPercent

        For Each _area In ChartMain.ChartAreas.Where(Function(a) a.Name.StartsWith("PlotArea_"))
            _area.InnerPlotPosition.Width = widthPercent
            _area.InnerPlotPosition.X = offsetPercent
        Next
    End Sub

    ''' <summary>
    ''' Paints an axis caption strip during PostPaint. The strip is MultiYAxisLabelWidth pixels wide
    ''' and as tall as the inner plot. It sits outside the labels: left of them for left axes, and
    ''' right of them for right axes, using the label width stored by RelocateAxes. It is filled
    ''' with the caption color and carries the caption turned 90 degrees.
    ''' </summary>
    Private Sub _AddLabelToAxis(axisArea As ChartArea, chartGraphics As Graphics, caption As String, color As Color)

        Dim rect As RectangleF = RectangleF.Empty

        rect.Width = MultiYAxisLabelWidth
        rect.Height = axisArea.InnerPlotPosition.Height() / 100 * ChartMain.Height
        rect.Y = axisArea.InnerPlotPosition.Y / 100 * ChartMain.Height

        Dim xOffset As Single = axisArea.InnerPlotPosition.X / 100 * ChartMain.Width

        Dim labelMaxWidthPixels As Single = If(axisArea.AxisY.LabelStyle.Enabled, _GetAxisLabelMaximumWidth(axisArea), 0.0)

        If _axesInfoList(axisArea.Name).IsLeftSideAxis Then
            rect.X = xOffset - MultiYAxisLabelWidth - labelMaxWidthPixels
        Else
            rect.X = xOffset - labelMaxWidthPixels + _axesInfoList(axisArea.Name).Width
        End If

        Dim size As SizeF = _MeasureString(caption)

        ' A solid bitmap in the caption color whose 10×10 corner is stretched over the strip; its
        ' dimensions pass through Int16.
        Dim area As New Bitmap(Convert.ToInt16(rect.Width), Convert.ToInt16(rect.Height))

        Using areaGraphics As Graphics = Graphics.FromImage(area)
            areaGraphics.Clear(color)
        End Using

        ' Saving and restoring the graphics state keeps the translation and rotation from
        ' affecting later chart drawing.
        Dim gs As System.Drawing.Drawing2D.GraphicsState = chartGraphics.Save()
        chartGraphics.DrawImage(area, Rectangle.Round(rect), 0, 0, 10, 10, GraphicsUnit.Pixel)
        ' After the 90-degree rotation the drawing x axis points down and y points left, so the
        ' DrawString coordinates center the caption in the strip, reading from top to bottom.
        chartGraphics.TranslateTransform(rect.Width / 2, rect.Height / 2)
        chartGraphics.RotateTransform(90)

        Dim yfix = rect.Y

        Using textBrush As New SolidBrush(Color.Black)
            chartGraphics.DrawString(caption, MultiYAxisFont, textBrush, -size.Width / 2 + yfix, -rect.X - size.Height / 2)
        End Using
        chartGraphics.Restore(gs)
        area.Dispose()
    End Sub


#Region " Axis creation "

    ''' <summary>
    ''' Adds an axis in four parts: a PlotArea_ area with the Y range for data series, an AxisArea_
    ''' area with visible Y labels, an AxisInfo entry (an existing entry is kept) and a two-point
    ''' transparent AxisSeries_ covering the range. SetCursor then widens the cursor area's range to
    ''' include this axis, and RelocateAxes lays everything out.
    ''' </summary>
    Public Sub CreateYAxis(name As String, caption As String, minValue As Double, maxValue As Double, color As Color, visible As Boolean)
        If InvokeRequired Then
            BeginInvoke(CType(Sub()
                                  CreateYAxis(name, caption, minValue, maxValue, color, visible)
                              End Sub, MethodInvoker))
            Return
        End If

        Dim plotArea As ChartArea = _CreateArea(String.Format("PlotArea_{0}", name))
        ChartMain.ChartAreas.Add(plotArea)
        plotArea.AxisY.Minimum = minValue
        plotArea.AxisY.Maximum = maxValue

        Dim axisArea As ChartArea = _CreateArea(String.Format("AxisArea_{0}", name), True)

        If Not _axesInfoList.ContainsKey(axisArea.Name) Then
            _axesInfoList.Add(axisArea.Name, New AxisInfo)
        End If

        ChartMain.ChartAreas.Add(axisArea)

        Dim axisSeries = _CreateAxisScaleSeries(String.Format("AxisSeries_{0}", name), minValue, maxValue)
        axisSeries.ChartArea = axisArea.Name
        ChartMain.Series.Add(axisSeries)

        axisArea.AxisY.LabelStyle.Font = DefaultArea.AxisY.LabelStyle.Font
        axisArea.AxisY.Minimum = minValue
        axisArea.AxisY.Maximum = maxValue
        axisArea.AxisY.LabelStyle.ForeColor = DefaultArea.AxisY.LabelStyle.ForeColor
        axisArea.Position.X = 0
        axisArea.InnerPlotPosition.X = DefaultArea.InnerPlotPosition.X

        ' THIS STILL COUNTS THE RELATIVE AMOUNT OF CURSORS DEPENDING ON SUCH AXIS

        SetCursor(name, minValue, maxValue)

        RelocateAxes()
    End Sub

    ''' <summary>
    ''' Every area starts transparent and full size, with X labels, lines, grids and ticks hidden,
    ''' so stacked areas show only the default area's frame. Y labels are enabled only for axis
    ''' areas, and IsStartedFromZero is off so that automatic Y scaling does not force zero into the
    ''' range.
    ''' </summary>
    Private Function _CreateArea(name As String, Optional forYAxis As Boolean = False) As ChartArea
        Dim area As New ChartArea(name) With {
            .BackColor = Color.Transparent,
            .BorderColor = Color.Transparent
        }

        area.Position.FromRectangleF(_DEFAULT_PLOT_POSITION.ToRectangleF)
        area.InnerPlotPosition.FromRectangleF(_DEFAULT_PLOT_INNER_POSITION.ToRectangleF)

        ' X-AXIS PROPERTIES
        area.AxisX.LineWidth = 0
        area.AxisX.MajorGrid.Enabled = False
        area.AxisX.MajorTickMark.Enabled = False
        area.AxisX.LabelStyle.Enabled = False
        area.AxisX.LabelStyle.Font = MultiYAxisFont

        ' Y-AXIS PROPERTIES
        area.AxisY.Name = name
        area.AxisY.MajorGrid.Enabled = False
        area.AxisY.MajorTickMark.Enabled = False
        area.AxisY.LineColor = Color.Transparent

        area.AxisY.LabelStyle.Enabled = forYAxis
        area.AxisY.LabelStyle.Font = MultiYAxisFont
        area.AxisY.IsStartedFromZero = False

        Return area
    End Function

    ''' <summary>
    ''' The only opaque area; it carries the frame and the X labels.
    ''' </summary>
    Private Function _CreateDefaultArea() As ChartArea
        Dim area As ChartArea = _CreateArea(_DEFAULT_AREA_NAME)

        area.BackColor = Color.Black
        area.BorderDashStyle = ChartDashStyle.Solid
        area.BorderColor = Color.LightGray
        area.BorderWidth = 1
        area.AxisX.LabelStyle.Enabled = True
        area.AxisX.LabelStyle.Font = MultiYAxisFont
        area.AxisY.LabelStyle.Font = MultiYAxisFont

        Return area
    End Function

    ''' <summary>
    ''' Two transparent points at X 0 and 1, with Y at min and max, give the axis area data spanning
    ''' its range. min and max are Single, so the doubles from CreateYAxis are narrowed here.
    ''' </summary>
    Private Function _CreateAxisScaleSeries(name As String, min As Single, max As Single) As Series

        Dim series As New Series(name)

        series.Points.AddXY(0.0R, min)
        series.Points.AddXY(1.0R, max)

        series.ChartType = _chartType
        series.IsVisibleInLegend = False
        series.Color = Color.Transparent
        series.BorderColor = Color.Transparent

        Return series
    End Function

    ''' <summary>
    ''' Every series added here starts annotation-enabled; AnnotationIsEnabled reads and writes the
    ''' same Tag.
    ''' </summary>
    Private Function _CreateSeries(series As Series) As Series

        series.Tag = AnnotationEnabled.Enabled
        ChartMain.Series.Add(series)

        Return series
    End Function

    Private Function _MeasureString(caption As String) As SizeF
        Return _MeasureString(caption, MultiYAxisFont)
    End Function

    ''' <summary>
    ''' Creates and disposes a Graphics for the chart on each call, which happens during layout and
    ''' on every paint of an axis caption.
    ''' </summary>
    Private Function _MeasureString(caption As String, font As Font) As SizeF
        Using g As Graphics = ChartMain.CreateGraphics()
            Return g.MeasureString(caption, font)
        End Using
    End Function

#End Region


#Region " Debug "
    ''' <summary>
    ''' Debug text listing the default area's grid settings, then every area with its ranges (plus
    ''' the caption for axis areas), then every series with its area and style.
    ''' </summary>
    Public ReadOnly Property State As String
        Get

            Dim sb As New StringBuilder()

            sb.AppendLine(String.Format("{0}Plot '{1}' state:", vbCrLf, Me.GetType().Name))

            sb.AppendLine(String.Format("{0}, X Grid: ", DefaultArea.Name))
            sb.AppendLine(String.Format("    Enabled        = {0}", DefaultArea.AxisX.MajorGrid.Enabled))
            sb.AppendLine(String.Format("    Interval       = {0}", DefaultArea.AxisX.MajorGrid.Interval))
            sb.AppendLine(String.Format("    IntervalOffset = {0}", DefaultArea.AxisX.MajorGrid.IntervalOffset))
            sb.AppendLine(String.Format("    LineColor      = {0}", DefaultArea.AxisX.MajorGrid.LineColor))
            sb.AppendLine(String.Format("    LineDashStyle  = {0}", DefaultArea.AxisX.MajorGrid.LineDashStyle))
            sb.AppendLine(String.Format("    LineWidth      = {0}", DefaultArea.AxisX.MajorGrid.LineWidth))

            sb.AppendLine(String.Format("{0}, Y Grid: ", DefaultArea.Name))
            sb.AppendLine(String.Format("    Enabled        = {0}", DefaultArea.AxisY.MajorGrid.Enabled))
            sb.AppendLine(String.Format("    Interval       = {0}", DefaultArea.AxisY.MajorGrid.Interval))
            sb.AppendLine(String.Format("    IntervalOffset = {0}", DefaultArea.AxisY.MajorGrid.IntervalOffset))
            sb.AppendLine(String.Format("    LineColor      = {0}", DefaultArea.AxisY.MajorGrid.LineColor))
            sb.AppendLine(String.Format("    LineDashStyle  = {0}", DefaultArea.AxisY.MajorGrid.LineDashStyle))
            sb.AppendLine(String.Format("    LineWidth      = {0}", DefaultArea.AxisY.MajorGrid.LineWidth))

            Dim traceAreas = (From a As ChartArea In ChartMain.ChartAreas
                             Select String.Format("Type = AREA  , Name = {0}, Y Min = {1}, Y Max = {2}, X Min = {3}, X Max = {4}, Caption = {5}",
                                                  a.Name.PadRight(50),
                                                  a.AxisY.Minimum,
                                                  a.AxisY.Maximum,
                                                  a.AxisX.Minimum,
                                                  a.AxisX.Maximum,
                                                  If(a.Name.StartsWith("AxisArea_"), _axesInfoList(a.Name).Caption, String.Empty)))

            Dim traceSeries = (From s As Series In ChartMain.Series
                              Select String.Format("Type = SERIES, Name = {0}, Area = {1}, Color = {2}, Border = {3}, Width = {4}",
                                                  s.Name.PadRight(50),
                                                  s.ChartArea,
                                                  s.Color,
                                                  s.BorderDashStyle,
                                                  s.BorderWidth))

            For Each line In traceAreas
                sb.AppendLine(line)
            Next

            For Each line In traceSeries
                sb.AppendLine(line)
            Next

            Return sb.ToString
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Default property stored in the series Tag. Unknown names read as False and writes to them
    ''' are ignored; disabled series are left out of cursor annotations.
    ''' </summary>
    Default Public Property AnnotationIsEnabled(name As String) As Boolean
        Get
            Dim s As Series = ChartMain.Series.FirstOrDefault(Function(c) c.Name = name)

            If s Is Nothing Then
                Return False
            End If

            Return If(CInt(s.Tag) <> AnnotationEnabled.Enabled, False, True)
        End Get
        Set(value As Boolean)

            Dim s As Series = ChartMain.Series.FirstOrDefault(Function(c) c.Name = name)

            If s Is Nothing Then
                Return
            End If

            s.Tag = If(value, AnnotationEnabled.Enabled, AnnotationEnabled.Disabled)
        End Set
    End Property

    ''' <summary>
    ''' Only stored. Vertical layout reads it at the next RelocateAxes, so changing it does not
    ''' relayout by itself.
    ''' </summary>
    Private _XAxisVisible As Boolean
    Public Property XAxisVisible As Boolean
        Get
            Return _XAxisVisible
        End Get
        Set(value As Boolean)
            _XAxisVisible = value
        End Set
    End Property

#End Region
End Class
