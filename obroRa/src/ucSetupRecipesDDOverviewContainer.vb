' Shows one overview row per enabled motor in a single-column table, builds those rows in the
' background and fills them in lazily as they come into view. The constructor collects the enabled
' motor numbers, then a creation worker produces each row control and the UI thread adds it to the
' table. When that worker completes, a population worker asks each unpopulated row to fill itself,
' about 100 ms apart. Scrolling or resizing repopulates the rows that intersect the visible area
' and hooks the shared plot cursor and interaction events. The selected motor is kept in
' ucSetupRecipesDDEditor.CurrentZone and mirrored onto the rows through IsSelected, while PMAC
' data-gathering, injection and poll events are forwarded to every plot in the rows.
Imports System.ComponentModel
Imports System.Threading
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports System.Collections.Generic
Imports RALBETO.Framework.Plotting


<ToolboxItem(False)> _
Partial Public Class ucSetupRecipesDDOverviewContainer
    Inherits UserControl

    ''' <summary>
    ''' Raised only when SelectedZone actually changes value, after the rows' IsSelected flags have
    ''' been updated.
    ''' </summary>
    Public Event SelectionChanged As EventHandler

    Private WithEvents _creationWorker As New BackgroundWorker
    Private WithEvents _populationWorker As New BackgroundWorker
    Private WithEvents tlpContent As TableLayoutPanel
    ''' <summary>
    ''' Table size and location at the last repopulation; compared on each move or resize to skip
    ''' repopulating for small scrolls.
    ''' </summary>
    Private _lastSize As Size
    Private _lastLocation As Point
    ''' <summary>
    ''' Enabled motor numbers in display order; entry i is the motor shown by the table control at
    ''' index i, which both workers rely on.
    ''' </summary>
    Private _activeMotors As New List(Of Integer)
    ''' <summary>
    ''' Created by _SubscribePlots; Nothing until the first subscription.
    ''' </summary>
    Private _cursorController As CursorController

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedZone As Integer
        Get
            ' The value lives in ucSetupRecipesDDEditor.CurrentZone, not in this control, so
            ' reading it reflects changes made elsewhere.
            Return ucSetupRecipesDDEditor.CurrentZone
        End Get
        Set(value As Integer)
            ' Assigning the current value does nothing and raises no event; otherwise only the row
            ' whose MotorNumber matches ends up selected, and it is scrolled into view.
            If Not SelectedZone = value Then
                ucSetupRecipesDDEditor.CurrentZone = value
                For Each c As ucSetupRecipesDDOverview In tlpContent.Controls
                    If c.MotorNumber = value Then
                        c.IsSelected = True
                        vScroller.MakeVisible(c)
                    Else
                        c.IsSelected = False
                    End If
                Next
                RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Sub New()
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.None

        ' Rows, workers and PMAC subscriptions exist only at run time; in the designer a
        ' placeholder label is shown instead.
        If LicenseManager.CurrentContext.UsageMode = LicenseUsageMode.Runtime Then

            _BuildActiveMotorList()

            tlpContent = New TableLayoutPanel
            ' Layout stays suspended while rows are added and is resumed only when the creation
            ' worker completes.
            tlpContent.SuspendLayout()
            tlpContent.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            tlpContent.AutoSize = True
            tlpContent.ColumnCount = 1
            tlpContent.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            tlpContent.Location = New Point(0, 0)
            tlpContent.Size = New Size(Width, Height)
            tlpContent.Margin = New Padding(0)
            ' One auto-sized row per enabled motor, so row heights follow each overview control.
            tlpContent.RowCount = _activeMotors.Count
            While tlpContent.RowStyles.Count < tlpContent.RowCount
                tlpContent.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            End While
            _lastLocation = tlpContent.Location
            _lastSize = tlpContent.Size
            Controls.Add(tlpContent)

            vScroller = New VerticalScroller(Me)

            ' With no enabled motors no worker runs and the table stays empty.
            If _activeMotors.Count > 0 Then
                _creationWorker.WorkerReportsProgress = True
                _creationWorker.RunWorkerAsync()
            End If

            ' These handlers are detached in OnParentChanged once the control loses its parent.
            AddHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringChangedHandler
            AddHandler PMAC.StartOfInjectionOccurred, AddressOf _StartOfInjectionOccuredHandler
            AddHandler PMAC.PollCompleted, AddressOf _PollCompletedHandler
        Else
            Dim lbl As Label = New Label
            lbl.Anchor = AnchorStyles.None
            lbl.Text = "Motor Overview"
            Controls.Add(lbl)
        End If
    End Sub

    ''' <summary>
    ''' Adds motor index i, from 0 to giNumMotorsMinusOne, when its enabled setting's pending user
    ''' value is True; if Globals.Controller is Nothing the list stays empty.
    ''' </summary>
    Private Sub _BuildActiveMotorList()
        If Globals.Controller IsNot Nothing Then
            For i = 0 To Globals.giNumMotorsMinusOne
                If Globals.Controller._enabled(i).PendingUserValue = True Then
                    _activeMotors.Add(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Losing the parent detaches all PMAC and plot-helper handlers, including the ones
    ''' PopulateVisibleChildren attaches.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)

        If Parent Is Nothing Then
            RemoveHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringChangedHandler
            RemoveHandler PMAC.StartOfInjectionOccurred, AddressOf _StartOfInjectionOccuredHandler
            RemoveHandler PMAC.PollCompleted, AddressOf _PollCompletedHandler
            RemoveHandler PlotInspectHelpers.DisplayPlotCommonCursorChanged, AddressOf _SubscribePlots
            RemoveHandler PlotInspectHelpers.PlotsResetInteraction, AddressOf _PlotsResetInteraction
            RemoveHandler PlotInspectHelpers.PlotsInteractionChanged, AddressOf _PlotsInteractionHandler
        End If
    End Sub

    ''' <summary>
    ''' PMAC events can arrive off the UI thread, so each of these handlers re-posts itself with
    ''' BeginInvoke before touching the plots.
    ''' </summary>
    Private Sub _DataGatheringChangedHandler()
        If InvokeRequired Then
            BeginInvoke(Sub() _DataGatheringChangedHandler())
        Else
            cwDataPlotDisplay.HandleDataGatheringChanged(_PlotList)
        End If
    End Sub

    Private Sub _StartOfInjectionOccuredHandler(ByVal iInj As Globals.InjectionState)
        If InvokeRequired Then
            BeginInvoke(Sub() _StartOfInjectionOccuredHandler(iInj))
        Else
            cwDataPlotDisplay.HandleStartOfInjectionOccured(_PlotList, iInj)
        End If
    End Sub

    Private Sub _PollCompletedHandler(sender As Object, e As EventArgs)
        If InvokeRequired Then
            BeginInvoke(Sub() _PollCompletedHandler(sender, e))
        Else
            cwDataPlotDisplay.HandlePollCompleted(_PlotList)
        End If
    End Sub

    ''' <summary>
    ''' All cwDataPlotDisplay controls among what ControlsHelpers.GetChildren returns for the table,
    ''' evaluated anew on each use.
    ''' </summary>
    Private ReadOnly Property _PlotList As IEnumerable(Of cwDataPlotDisplay)
        Get
            Return ControlsHelpers.GetChildren(tlpContent).OfType(Of cwDataPlotDisplay)()
        End Get
    End Property

    ''' <summary>
    ''' Starts at the current control count so rows already in the table are not created again; each
    ''' new row goes to the UI through ReportProgress rather than being added here.
    ''' </summary>
    Private Sub _creationWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _creationWorker.DoWork
        For i = tlpContent.Controls.Count To _activeMotors.Count - 1
            _creationWorker.ReportProgress(i, CreateMotorControl(_activeMotors(i)))
        Next
    End Sub

    ''' <summary>
    ''' Appends the row delivered by the creation worker, so rows land in the same order as
    ''' _activeMotors.
    ''' </summary>
    Private Sub _creationWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles _creationWorker.ProgressChanged
        If e.UserState IsNot Nothing Then
            tlpContent.Controls.Add(CType(e.UserState, Control))
        End If
    End Sub

    ''' <summary>
    ''' Resumes the layout suspended in the constructor, then starts filling rows in.
    ''' </summary>
    Private Sub _creationWorker_Finished(sender As Object, e As EventArgs) Handles _creationWorker.RunWorkerCompleted
        tlpContent.ResumeLayout()
        _populationWorker.WorkerReportsProgress = True
        _populationWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Reports the index of every row not yet populated; Populate itself runs in the progress
    ''' handler.
    ''' </summary>
    Private Sub _populationWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _populationWorker.DoWork
        For i = 0 To _activeMotors.Count - 1
            Dim mc As ucSetupRecipesDDOverview = CType(tlpContent.Controls(i), ucSetupRecipesDDOverview)
            If Not mc.Populated Then
                _populationWorker.ReportProgress(i, Nothing)
                Thread.Sleep(100) 'Sleep so the UI can be updated
            End If
        Next
    End Sub

    ''' <summary>
    ''' Populates the row at the reported index on the UI thread.
    ''' </summary>
    Private Sub _populationWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles _populationWorker.ProgressChanged
        If InvokeRequired Then
            BeginInvoke(Sub() _populationWorker_ProgressChanged(sender, e))
        Else
            Dim mc As ucSetupRecipesDDOverview
            mc = CType(tlpContent.Controls(e.ProgressPercentage), ucSetupRecipesDDOverview)
            mc.Populate()
        End If
    End Sub

    Private Function CreateMotorControl(ByVal iMotor As Integer) As ucSetupRecipesDDOverview
        Dim oNewMotor As ucSetupRecipesDDOverview
        oNewMotor = ucSetupRecipesDDOverview.Create(iMotor)
        oNewMotor.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        oNewMotor.MotorNumber = iMotor
        ' A new row starts selected only when its motor is the current zone; its Selected event
        ' routes clicks through SelectedZone.
        oNewMotor.IsSelected = iMotor = SelectedZone
        AddHandler oNewMotor.Selected, AddressOf ucSetupRecipesDDOverview_Selected
        Return oNewMotor
    End Function

    Private Sub ucSetupRecipesDDOverview_Selected(sender As Object, e As System.EventArgs)
        SelectedZone = CType(sender, ucSetupRecipesDDOverview).MotorNumber
    End Sub

    ''' <summary>
    ''' For example, with a last Y of -300, a move to -315 (difference 15) is ignored while -325
    ''' (difference 25) repopulates; the baseline changes only on repopulation, so small steps add
    ''' up until they pass 20.
    ''' </summary>
    Private Sub tlpMain_LocationSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlpContent.LocationChanged, tlpContent.SizeChanged
        'Populating too frequently leads to poor UI performance - so we do a cheap check first

        If _lastSize.Height = tlpContent.Height AndAlso Math.Abs(_lastLocation.Y - tlpContent.Location.Y) <= 20 Then
            'Do Nothing
        Else
            PopulateVisibleChildren()
            _lastSize = tlpContent.Size
            _lastLocation = tlpContent.Location
        End If
    End Sub

    ''' <summary>
    ''' Visible window in table coordinates: with tlpContent.Top = -300 and a height of 400, rows
    ''' reaching into 300 to 700 count as exposed.
    ''' </summary>
    Private Sub PopulateVisibleChildren()
        Dim exposedTop As Integer = -tlpContent.Top
        Dim exposedBottom As Integer = exposedTop + Me.Height
        Dim populationOccured As Boolean = False

        For Each c As ucSetupRecipesDDOverview In tlpContent.Controls
            ' A row is skipped when it is not the selected zone, its top lies outside the window
            ' and its bottom does not lie inside it; with the window 300 to 700, a row spanning
            ' 100 to 350 is populated through its bottom and one spanning 650 to 900 through its
            ' top.
            If (c.MotorNumber <> SelectedZone AndAlso ((exposedTop > c.Top) OrElse (c.Top > exposedBottom))) AndAlso Not (exposedTop <= c.Bottom AndAlso Not c.Bottom > exposedBottom) Then
                ' Rows follow table order, so the first skipped row after one that Populate filled
                ' ends the scan.
                If populationOccured Then Exit For
            Else
                ' Only when Populate returns True is the row counted and, if it is the selected
                ' zone, marked selected and scrolled into view.
                If c.Populate() Then
                    If c.MotorNumber = SelectedZone Then
                        c.IsSelected = True
                        vScroller.MakeVisible(c)
                    End If
                    populationOccured = True
                End If
            End If
        Next
        ' Subscribes the cursor controller to the plots now present, unless it already has
        ' subscribers.
        _SubscribePlots()
        ' This runs at each scroll and resize, so each handler is removed first to be attached once.
        RemoveHandler PlotInspectHelpers.DisplayPlotCommonCursorChanged, AddressOf _SubscribePlots
        RemoveHandler PlotInspectHelpers.PlotsResetInteraction, AddressOf _PlotsResetInteraction
        RemoveHandler PlotInspectHelpers.PlotsInteractionChanged, AddressOf _PlotsInteractionHandler
        AddHandler PlotInspectHelpers.DisplayPlotCommonCursorChanged, AddressOf _SubscribePlots
        AddHandler PlotInspectHelpers.PlotsResetInteraction, AddressOf _PlotsResetInteraction
        AddHandler PlotInspectHelpers.PlotsInteractionChanged, AddressOf _PlotsInteractionHandler
    End Sub

    Private Sub _PlotsInteractionHandler(interaction As PlotInspectInteraction)
        For Each _cwDataPlot As cwDataPlotDisplay In _CwDataPlots
            ' Settings wrapper for this plot; the chosen mode flag is set and written with Save,
            ' and Zoom and Pan leave the cursor display unchanged.
            Dim _delegate As New PlotInspect(CType(_cwDataPlot, ICoreSettings))
            Select Case interaction
                Case PlotInspectInteraction.None
                    _cwDataPlot.cwPlot.DisplayCursor = False
                    _delegate.InteractionModeNone = True
                Case PlotInspectInteraction.Inspector
                    _cwDataPlot.cwPlot.DisplayCursor = True
                    _delegate.DisplayPlotInspector = True
                Case PlotInspectInteraction.Zoom
                    _delegate.Zoomable = True
                Case PlotInspectInteraction.Pan
                    _delegate.Pan = True
            End Select
            _delegate.Save()
            _delegate = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Resets zoom on every plot, hides its cursor and stores the common inspector with no
    ''' interaction mode and a reset zoom and pan.
    ''' </summary>
    Private Sub _PlotsResetInteraction()
        For Each _cwDataPlot As cwDataPlotDisplay In _CwDataPlots
            _cwDataPlot.cwPlot.ResetZoom()
            _cwDataPlot.cwPlot.DisplayCursor = False
            Dim _delegate As New PlotInspect(CType(_cwDataPlot, ICoreSettings))
            _delegate.DisplayPlotCommonInspector = True
            _delegate.InteractionModeNone = True
            _delegate.ResetZoomPan()
            _delegate = Nothing
        Next
    End Sub

    ''' <summary>
    ''' True subscribes the cursor controller, False unsubscribes it.
    ''' </summary>
    Private Sub _SubscribePlots(enable As Boolean)
        If enable Then
            _SubscribePlots()
        Else
            _UnsubscribePlots()
        End If
    End Sub

    Private Sub _SubscribePlots()
        ' An existing controller with subscribers is kept; one with none, such as one created
        ' before any row had a plot, is replaced on the next call.
        If (_cursorController IsNot Nothing) AndAlso (_cursorController.Subscribers.Count > 0) Then
            Return
        End If
        ' Builds the controller from the DisplayPlotCommonCursor setting and the plots currently
        ' in the rows.
        _cursorController = CursorSubscriberHelper.SubscribePlotCursorObservers(My.Settings.DisplayPlotCommonCursor, _Plots)
    End Sub

    Private Sub _UnsubscribePlots()
        CursorSubscriberHelper.UnsubscribePlotCursorObservers(_cursorController)
    End Sub

    ''' <summary>
    ''' The WaveformGraph of each plot in _CwDataPlots.
    ''' </summary>
    Private ReadOnly Property _Plots As IEnumerable(Of WaveformGraph)
        Get
            Return _CwDataPlots.Select(Function(p) p.cwPlot)
        End Get
    End Property

    ''' <summary>
    ''' The CwPlot of each overview row that has one, taken from the table's direct children only.
    ''' </summary>
    Private ReadOnly Property _CwDataPlots As IEnumerable(Of cwDataPlotDisplay)
        Get
            Return tlpContent.Controls.OfType(Of ucSetupRecipesDDOverview).Where(Function(c) c.CwPlot IsNot Nothing).Select(Function(c) c.CwPlot)
        End Get
    End Property

    ''' <summary>
    ''' Disposes each overview row in the table, on the UI thread.
    ''' </summary>
    Private Sub ucSetupRecipesDDOverviewContainer_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If InvokeRequired Then
            BeginInvoke(Sub() ucSetupRecipesDDOverviewContainer_Disposed(sender, e))
        Else
            For Each o As ucSetupRecipesDDOverview In tlpContent.Controls.OfType(Of ucSetupRecipesDDOverview)()
                o.Dispose()
            Next
        End If
    End Sub
End Class
