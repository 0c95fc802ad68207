' Provides a Windows Forms user control for waveform plotting by wrapping an inner chart object
' held in Plot, to which most members forward their work. The constructor prepares the AutoMapper
' mappings and runs designer initialisation before it builds the axis, plot, cursor and annotation
' collections, each owned by this control, and a CursorMonitor tied to Plot. Appearance setters
' keep their own backing field, so the last value set can always be read back, and they also push
' that value into Plot when it exists. Most forwarding members check Plot for Nothing first and
' fall back to Nothing, NaN, False or 0 when it is absent.
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing

''' <summary>
''' Provides a user interface for waveform plotting
''' </summary>
Partial Public Class WaveformGraph
	Inherits UserControl
	Implements ISupportInitialize

#Region "Properties"
	''' <summary>
	''' The mapping profile is created only when AutoMapperSvc.Mapper is still Nothing, so later
	''' graphs reuse it. The Border setter calls Mapper.Map without a null check, so this step must
	''' run before any Border value is applied.
	''' </summary>
	Public Sub New()
		' Check that Mapping Profile is loaded
		If AutoMapperSvc.Mapper Is Nothing Then AutoMapperSvc.CreateMappings()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Each collection receives this control as its owner, so its items can reach back to the
		' graph that holds them.
		_YAxes = New YAxisCollection(Me)
		_XAxes = New XAxisCollection(Me)
		_Plots = New WaveformPlotCollection(Me)
		_Cursors = New XYCursorCollection(Me)
		_Annotations = New XYAnnotationCollection(Me)

		' Plot is read only after InitializeComponent has run, so the monitor is built on whatever
		' chart that call set up.
		CursorMonitor = New CursorMonitor(Plot)

        ' Double-clicks on the inner chart are re-raised through this control's OnDoubleClick, so
        ' DoubleClick handlers attached to the graph also fire when the user clicks the chart
        ' surface.
        AddHandler Plot.DoubleClick, Sub(s, e) OnDoubleClick(e)

	End Sub

	''' <summary>
	''' The override only calls the base method, which raises the control's DoubleClick event for
	''' both direct clicks and clicks forwarded from Plot.
	''' </summary>
	Protected Overrides Sub OnDoubleClick(e As EventArgs)
		MyBase.OnDoubleClick(e)
	End Sub

    Public Property InspectorColor As Color
        Get
            Return Plot.InspectorColor
        End Get
        Set(value As Color)
            Plot.InspectorColor = value
        End Set
    End Property

    Public ReadOnly Property CursorPosition As CursorInfo
        Get
            Return If(Plot Is Nothing, Nothing, Plot.CursorPosition)
		End Get
    End Property

	''' <summary>
	''' Does nothing when Plot is absent; otherwise position and size pass to the chart unchanged.
	''' </summary>
	Public Sub ZoomPan(position As Double, size As Double)
		If Plot IsNot Nothing Then
			Plot.ZoomPan(position, size)
		End If
	End Sub

	Public ReadOnly Property MouseInfo As MouseInfo
		Get
			Return If(Plot Is Nothing, Nothing, Plot.MouseInfo)
		End Get
	End Property

	Public Sub SetCursor(xValue As Double)
		If Plot IsNot Nothing Then Plot.SetCursor(xValue)
	End Sub

#End Region

#Region "UserControl Handlers"
	''' <summary>
	''' Each time this control paints, the DisplayCursor value is written back into Plot again.
	''' </summary>
	Private Sub WaveformGraph_Load(sender As Object, e As EventArgs) Handles Me.Load
		AddHandler Paint, Sub(s, ev)
							  If Plot IsNot Nothing Then Plot.DisplayCursor = DisplayCursor
						  End Sub
	End Sub

#End Region

#Region "Public Methods"

	''' <summary>
	''' Only the inner chart is invalidated, not the UserControl surface, and Plot must be non-null
	''' here because there is no check.
	''' </summary>
	Public Shadows Sub Invalidate()
		Plot.Invalidate()
	End Sub

	''' <summary>
	''' Refresh adds a dummy entry to every plot through AddDummy rather than repainting the
	''' control.
	''' </summary>
	Public Overloads Sub Refresh()
		For Each p In Plots
			p.AddDummy()
		Next
	End Sub

#End Region

#Region "Private Variables"
	''' <summary>
	''' These backing fields hold the caption and plot-area settings, so their getters return the
	''' last assigned value even if Plot was Nothing when it was set.
	''' </summary>
	Private _caption As String
	Private _captionForeColor As Color
	Private _captionBackColor As Color
	Private _captionFont As Font
	Private _plotAreaColor As Color
	Private _inhibitPaint As Boolean

#End Region

#Region "Implementations"
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property InhibitPaint() As Boolean
		Get
			Return _inhibitPaint
		End Get
		Set
			' The flag is copied to the plots in the collection at this moment; plots added
			' afterwards do not receive it from this setter.
			_inhibitPaint = Value
			For Each p In Plots
				p.InhibitPaint = _inhibitPaint
			Next
		End Set
	End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit

    End Sub

	Public Sub EndInit() Implements ISupportInitialize.EndInit

	End Sub

#End Region

#Region "Designer Properties"

	Private _Annotations As XYAnnotationCollection
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property Annotations() As XYAnnotationCollection
		Get
			Return _Annotations
		End Get
	End Property

	Private _border As Border
	<Category("Appearance"), Description("The border style of the graph."), DefaultValue(0), RefreshProperties(RefreshProperties.Repaint)>
	Public Property Border() As Border
		Get
			Return _border
		End Get
		Set
			' The Border enum is converted to the WinForms BorderStyle through the mapper profile
			' set up in the constructor.
			_border = Value
			If Plot IsNot Nothing Then
				Plot.BorderStyle = AutoMapperSvc.Mapper.Map(Of BorderStyle)(_border)
			End If
		End Set
	End Property

	<Category("Appearance"), Description("The text of the caption that is displayed by the graph."),
	DefaultValue(CType(Nothing, String)),
	RefreshProperties(RefreshProperties.Repaint)>
	Public Property Caption() As String
		Get
			Return _caption
		End Get
		Set
			_caption = Value
			If Plot Is Nothing = False Then
				' The caption text is applied to the chart title; when Plot is Nothing the value
				' is only stored.
				Plot.SetChartTitleCaption(_caption)
			End If
		End Set
	End Property

	<Category("Appearance"), Description("The background color of the caption that is displayed by the graph."),
	DefaultValue(GetType(Color), "LightGray"),
	RefreshProperties(RefreshProperties.Repaint)>
	Public Property CaptionBackColor() As Color
		Get
			Return _captionBackColor
		End Get
		Set
			_captionBackColor = Value
			If Plot Is Nothing = False Then
				Plot.SetChartTitleBackColor(_captionBackColor)
			End If
		End Set
	End Property

	<Category("Appearance"), Description("The font of the caption that is displayed by the control."),
	DefaultValue(GetType(Font), "Source Sans Pro,12.5pt,style=Regular"),
	RefreshProperties(RefreshProperties.Repaint)>
	Public Property CaptionFont() As Font
		Get
			Return _captionFont
		End Get
		Set
			_captionFont = Value
			If Plot Is Nothing = False Then
				Plot.SetChartTitleFont(_captionFont)
			End If
		End Set
	End Property

	<Category("Appearance"), Description("The foreground color of the caption that is displayed by the graph."),
	DefaultValue(GetType(Color), "Black"),
	RefreshProperties(RefreshProperties.Repaint)>
	Public Property CaptionForeColor() As Color
		Get
			Return _captionForeColor
		End Get
		Set
			_captionForeColor = Value
			If Plot Is Nothing = False Then
				Plot.SetChartTitleForeColor(_captionForeColor)
			End If
		End Set
	End Property

	''' <summary>
	''' Auto-property whose value is only stored here and is not pushed to Plot.
	''' </summary>
	<Category("Appearance"), Description("Determines whether the caption is displayed by the graph."),
		DefaultValue(False)> _
	Public Property CaptionVisible As Boolean

	Private _Cursors As XYCursorCollection
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property Cursors() As XYCursorCollection
		Get
			Return _Cursors
		End Get
	End Property

	''' <summary>
	''' Shadows the inherited ForeColor, so setting it stores a colour without changing
	''' UserControl.ForeColor.
	''' </summary>
	Private _ForeColor As Color
	<Category("Appearance"), Description("The foreground color of the graph."),
	AmbientValue(GetType(Color), "Empty"),
	RefreshProperties(RefreshProperties.Repaint)>
	Public Shadows Property ForeColor() As Color
		Get
			Return _ForeColor
		End Get
		Set
			_ForeColor = Value
		End Set
	End Property

	Private _ImmediateUpdates As Boolean
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property ImmediateUpdates() As Boolean
		Get
			Return _ImmediateUpdates
		End Get
		Set
			_ImmediateUpdates = Value
		End Set
	End Property

	Private _InteractionModeDefault As GraphDefaultInteractionMode

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property InteractionModeDefault() As GraphDefaultInteractionMode
		Get
			Return _InteractionModeDefault
		End Get
		Set
			_InteractionModeDefault = Value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property IsDisposed() As Boolean
		Get
			Return MyBase.IsDisposed
		End Get
	End Property

	Private _plotAreaBorder As Border
	<Category("Appearance"), Description("The border style of the plot area."), DefaultValue(0), RefreshProperties(RefreshProperties.Repaint)>
	Public Property PlotAreaBorder() As Border
		Get
			Return _plotAreaBorder
		End Get
		Set
			' The field is assigned before the switch, so even a value that leads to no chart
			' change is still returned by the getter.
			_plotAreaBorder = Value
			If Plot Is Nothing = False Then
				' None sets the border line width to 0. Solid sets a 1-pixel solid black line.
				' Raised and Sunken also set the width to 0, so on the chart they look the same as
				' None. Any other value leaves the chart unchanged.
				Select Case Value
					Case Border.None
						Plot.ChartMain.BorderlineWidth = 0
						Exit Select
					Case Border.Solid
						Plot.ChartMain.BorderlineWidth = 1
						Plot.ChartMain.BorderlineDashStyle = ChartDashStyle.Solid
						Plot.ChartMain.BorderlineColor = Color.Black
						Exit Select
					Case Border.Raised, Border.Sunken
						Plot.ChartMain.BorderlineWidth = 0
						Exit Select
					Case Else
						Exit Property
				End Select
			End If
		End Set
	End Property

	<Category("Appearance"), Description("The color of the plot area of the graph."),
	DefaultValue(GetType(Color), "Black"), RefreshProperties(RefreshProperties.Repaint)>
	Public Property PlotAreaColor() As Color
		Get
			Return _plotAreaColor
		End Get
		Set
			_plotAreaColor = Value
			If Plot Is Nothing = False Then
				' The colour is applied to the background of Plot's default chart area.
				Plot.DefaultArea.BackColor = _plotAreaColor
			End If
		End Set
	End Property

#End Region

#Region "Public Properties"

	Private _Plots As WaveformPlotCollection
	''' <summary>
	''' Content serialisation makes the designer write out each plot in the collection, not just a
	''' reference to it.
	''' </summary>
	<Category("Graph"), Description("The collection of plots on the graph."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), MergableProperty(False)>
	Public ReadOnly Property Plots() As WaveformPlotCollection
		Get
			Return _Plots
		End Get
	End Property

	''' <summary>
	''' Always appends to the first plot, so at least one plot must exist.
	''' </summary>
	Public Sub PlotYAppend(yData As Double)
		Plots(0).PlotYAppend(yData)
	End Sub

	Private _UseColorGenerator As Boolean
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Overridable Property UseColorGenerator() As Boolean
		Get
			Return _UseColorGenerator
		End Get
		Set
			_UseColorGenerator = Value
		End Set
	End Property

	Private _XAxes As XAxisCollection
	<Category("Graph"), Description("The collection of x axes on the graph."), DesignerSerializationVisibility(DesignerSerializationVisibility.[Content]), MergableProperty(False)>
	Public ReadOnly Property XAxes() As XAxisCollection
		Get
			Return _XAxes
		End Get
	End Property

	Private _YAxes As YAxisCollection
	<Category("Graph"), Description("The collection of y axes on the graph."), DesignerSerializationVisibility(DesignerSerializationVisibility.[Content]), _
	 MergableProperty(False)> _
	Public ReadOnly Property YAxes() As YAxisCollection
		Get
			Return _YAxes
		End Get
	End Property

#End Region

#Region "Public Methods"

	''' <summary>
	''' Returns at the first Nothing entry. For plots [A, Nothing, B], A is cleared, B is not, and
	''' the TimeAxisSeries reset is skipped.
	''' </summary>
	Public Sub ClearData()
		For Each p In Plots
			If p Is Nothing Then Return
			p.ClearData()
		Next
		' Once every plot is cleared, the chart series named "TimeAxisSeries" is reset as well.
		Plot.ResetSeries("TimeAxisSeries")
	End Sub

	''' <summary>
	''' Each plot caches its own overlays, but only when Plot exists.
	''' </summary>
	Public Sub CacheOverlays()
		If Plot IsNot Nothing Then
			For Each p In Plots
				p.CacheOverlays()
			Next
		End If
	End Sub

	Public Sub RefreshCursor()
		If Plot IsNot Nothing Then
			Plot.RefreshCursor()
		End If
	End Sub

	Public Sub UpdateAnnotation()
		If Plot IsNot Nothing Then
			Plot.UpdateAnnotation()
		End If
	End Sub

	Public Sub ResetZoomPan()

	End Sub

	Public Sub UndoZoomPan()

	End Sub

#End Region

#Region "Events"
	<Category("Action"), Description("Occurs when the plot area is zoomed.")>
	Public Event Zoom As ActionEventHandler

#End Region

#Region "New Properties"

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property ScrollSize As Double
		Get
			' NaN lets callers tell "no chart" apart from a real size of 0; the setter ignores
			' values while Plot is Nothing.
			If Plot Is Nothing Then Return Double.NaN
			Return Plot.ScrollSize
		End Get
		Set(value As Double)
			If Plot IsNot Nothing Then Plot.ScrollSize = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property ScrollPosition As Double
		Get
			If Plot Is Nothing Then Return Double.NaN
			Return Plot.ScrollPosition
		End Get
		Set(value As Double)
			If Plot IsNot Nothing Then Plot.ScrollPosition = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property DisplayCursor As Boolean
		Get
			If Plot Is Nothing Then Return False
			Return Plot.DisplayCursor
		End Get
		Set(value As Boolean)
			If Plot IsNot Nothing Then Plot.DisplayCursor = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property Zoomable As Boolean
		Get
			If Plot Is Nothing Then Return False
			Return Plot.Zoomable
		End Get
		Set(value As Boolean)
			If Plot IsNot Nothing Then Plot.Zoomable = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property NumberOfOverlays As Integer
		Get
			' The getter falls back to 0, but the setter has no null check, so Plot must exist
			' before this property is assigned.
			If Plot Is Nothing Then Return 0
			Return Plot.NumberOfOverlays
		End Get
		Set(value As Integer)
			Plot.NumberOfOverlays = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property Pan As Boolean
		Get
			If Plot Is Nothing Then Return False
			Return Plot.Pan
		End Get
		Set(value As Boolean)
			If Plot IsNot Nothing Then Plot.Pan = value
		End Set
	End Property

	Public Sub ResetZoom()
		If Plot IsNot Nothing Then Plot.ResetZoom()
	End Sub

	Public Event CursorModeChanged(e As CursorModeEventArgs)

	''' <summary>
	''' Assigned once in the constructor from Plot.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property CursorMonitor As CursorMonitor

	''' <summary>
	''' Comes from Plot on every read, so it is Nothing whenever Plot is Nothing.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property CursorUpdater As CursorUpdater
		Get
			Return If(Plot Is Nothing, Nothing, Plot.CursorUpdater)
		End Get
	End Property

#End Region

#Region "Waveform Control Methods"
	Public Sub ClearAnnotation()
		If Plot IsNot Nothing Then
			Plot.ClearAnnotation()
		End If
	End Sub

#End Region

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property State() As String
		Get
			' Builds a diagnostic text: a header that starts with CRLF and the runtime type name,
			' then one entry per plot, then Plot's own state.
			Dim s = New System.Text.StringBuilder()
			s.AppendLine(String.Format("{0}Graph '{1}' state:", vbCrLf, Me.GetType.Name))
			For Each p In Plots
				' A missing axis shows as an empty name instead of throwing.
				Dim xName = If(p.XAxis Is Nothing, String.Empty, p.XAxis.Name)
				Dim yName = If(p.YAxis Is Nothing, String.Empty, p.YAxis.Name)
				' Entries are added with Append, not AppendLine, so with two plots the second
				' entry starts directly after the first entry's Y axis name.
				s.Append(String.Format("WaveformPlot Name = '{0}', X Axis = {1}, Y Axis = {2}", p.Name, xName, yName))
			Next
			' When Plot is absent, a fixed message takes the place of the chart state.
			Dim pstr = If(Plot Is Nothing, "No Plot instantiated!", Plot.State)
			s.Append(pstr)

			Return s.ToString()
		End Get
	End Property

	Public Sub SaveImage(filePath As String)
		If Plot IsNot Nothing Then
			' Writes the chart as PNG to the given path; nothing is written when Plot is Nothing.
			Plot.ChartMain.SaveImage(filePath, ChartImageFormat.Png)
		End If
	End Sub

	Public Sub SaveImage(imageStream As IO.Stream)
		If Plot IsNot Nothing Then
			' Same PNG output written to a caller-supplied stream, which this method does not
			' close.
			Plot.ChartMain.SaveImage(imageStream, ChartImageFormat.Png)
		End If
	End Sub

	Private _displayGrid As Boolean
	''' <summary>
	''' Master Switch for Grids.
	''' if set to true then complex grid properties are supposed to work.
	''' </summary>
	<DefaultValue(False), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), Category("Behavior"), Description("Allows the display of plot grid lines. If false, then other grid settings are ignored."), NotifyParentProperty(True)>
	Public Property DisplayGrid As Boolean
		Get
			Return _displayGrid
		End Get
		Set(value As Boolean)
			' The flag is stored first, then each WaveformPlot recomputes its grid; OfType skips
			' Nothing entries and items of other types.
			_displayGrid = value
			If Plot IsNot Nothing Then
				For Each p In Plots.OfType(Of WaveformPlot)()
					p.UpdateGrid()
				Next p
			End If
		End Set
	End Property
End Class
