' Lays out text labels inside one chart annotation group that spans the plot area, with selecting,
' moving and resizing from the chart turned off. CreateAnnotation adds a TextAnnotation tagged
' with the requested name. RelocateAnnotations then puts all annotations sharing a tag on one row,
' packed right to left, and stacks further rows upward. Sizes come from measuring text in
' AnnotationFont and converting pixels to percentages. A chart resize recomputes the group width
' and reruns the layout.
Imports System.Drawing
Imports System.Windows.Forms.DataVisualization.Charting

Public Class AnnotationManager
    Private Const _MAX_ANNOTATIONS As Integer = 5
    Private _annotationGroup As New AnnotationGroup
    Private _currentAnnotationStackHeight As Double
    Private _graphics As Graphics
    Private _SuspendLayout As Boolean
    Private _count As Integer

    Public Sub New(chart As RALBETO.Framework.Plotting.Plot)
        Me.Chart = chart.ChartMain
        ' One Graphics from the chart serves every text measurement, so measured sizes are in this
        ' chart's pixels.
        _graphics = Me.Chart.CreateGraphics
        DefaultXAxisColor = Color.LightGray

        'make the width and the height of area whatever its Height is i.e.
        '   using 0 for width will make the annotation start from the last
        '   visible point of the plot area, or the try out a small value for 
        '   width instead i.e. 0.00001 (using 0 will make the annotation not 
        '   displayed in some rare cases)
        Me._annotationGroup.Width = 100
        Me._annotationGroup.Height = 0.001 'in order for IntervalOffset to work in this app when z-index of this annotaiton is >= 2
        'disable any modification on the annotation group via chart
        'we don't expect moving or resizing from chart side
        Me._annotationGroup.AllowSelecting = False
        Me._annotationGroup.AllowMoving = False
        Me._annotationGroup.AllowResizing = False

        ' Zero-sized charts are skipped, which keeps the scaling helpers from dividing by a zero
        ' chart width or height.
        AddHandler Me.Chart.SizeChanged,
            Sub(s, e)
                If Me.Chart.Width <> 0 AndAlso Me.Chart.Height <> 0 Then
                    _ResizeAnnotationGroup()
                End If
            End Sub
    End Sub

    Private Sub _ResizeAnnotationGroup()
        Dim _plotArea As ChartArea = Me.Chart.ChartAreas("PlotArea_Default")
        Me._annotationGroup.Width = _plotArea.InnerPlotPosition.Width - 1

        Me.RelocateAnnotations()
    End Sub

    Public Property SuspendLayout As Boolean
        Get
            Return _SuspendLayout
        End Get
        Set(value As Boolean)
            _SuspendLayout = value
        End Set
    End Property

    Public Function CreateAnnotation(name As String, Optional color As Color = Nothing) As String
        Dim txtAnnotation As TextAnnotation
        Dim tabName As String = name

        ' Any existing name that merely starts with the requested name counts as a clash. The
        ' suffix comes from one counter shared by all names, so adding A, A, B, B yields A, A.1,
        ' B, B.2.
        If Me._annotationGroup.Annotations.Any(
            Function(a)
                Return a.Name.StartsWith(name)
            End Function) Then

            name = $"{name}.{_count + 1}"
            _count += 1
        End If

        ' ForeColor falls back to red when no color is passed. Height is fixed here from the
        ' current font and chart height and is not updated by relocation.
        txtAnnotation = New TextAnnotation() With
            {
            .AnchorAlignment = ContentAlignment.BottomRight,
            .Alignment = ContentAlignment.BottomRight,
            .BackColor = Color.BlanchedAlmond,
            .Name = name,
            .Tag = tabName,
            .Text = String.Empty,
            .ForeColor = If(color <> Nothing, color, Color.Red),
            .AnchorX = 0,
            .AnchorY = 0,
            .Width = 100,
            .Height = Me._GetItemHeightScaled(),
            .Font = Me.AnnotationFont
        }

        Me._annotationGroup.Annotations.Add(txtAnnotation)

        'ALTERNATIVE -2: relocates the annotations again
        Me.RelocateAnnotations()

        Return name
    End Function

    Private Function _GetItemHeight() As Double
        Return Me._graphics.MeasureString("0123456789", Me.AnnotationFont).Height
    End Function

    ''' <summary>
    ''' Converts the pixel line height to a percentage of chart height: a 20 px line on a 400 px
    ''' chart gives 5.
    ''' </summary>
    Private Function _GetItemHeightScaled() As Double
        Return 100 * Me._GetItemHeight / Me.Chart.Height
    End Function

    Private Function _GetItemWidth(text As String) As Double
        Return Me._graphics.MeasureString(text, Me.AnnotationFont).Width
    End Function

    ''' <summary>
    ''' Converts text width to a percentage of the group's pixel width. With group width 80 on a 500
    ''' px chart the group is 400 px, so 40 px of text gives 10.
    ''' </summary>
    Private Function _GetItemWidthScaled(text As String) As Double
        Return (100 * Me._GetItemWidth(text)) / (Me._annotationGroup.Width / 100 * Me.Chart.Width)
    End Function

    Public Sub Resize(heightPercent As Double)
        Me.RelocateAnnotations()
    End Sub

    Public ReadOnly Property Annotations As AnnotationCollection
        Get
            Return Me._annotationGroup.Annotations
        End Get
    End Property

    Public Sub RelocateAnnotations()
        ' While SuspendLayout is True nothing moves, so several annotations can be added and laid
        ' out once.
        If Not Me.SuspendLayout Then
            Me._currentAnnotationStackHeight = 0
            ' Grouping by Tag, the name passed to CreateAnnotation, makes suffixed copies share a
            ' row; non-text annotations are ignored.
            Dim groups = Me._annotationGroup.Annotations.OfType(Of TextAnnotation).GroupBy(Function(a) a.Tag)

            For Each grp In groups
                Dim initialAnchorX As Double = 100
                For Each ann In (From s In grp Select s)
                    ' Each item takes the running X, then X moves left by its own text width so
                    ' the next item sits to its left; the whole row shares one AnchorY.
                    ann.AnchorX = initialAnchorX
                    ann.AnchorY = 100 - Me._currentAnnotationStackHeight

                    initialAnchorX -= Me._GetItemWidthScaled(ann.Text)
                Next
                Me._currentAnnotationStackHeight += Me.Chart.ChartAreas("PlotArea_Default").InnerPlotPosition.Height * Me._GetItemHeightScaled() / Me._annotationGroup.Height
                initialAnchorX = 100
            Next
        End If
    End Sub

    Public ReadOnly Property Group As AnnotationGroup
        Get
            Return Me._annotationGroup
        End Get
    End Property

    ''' <summary>
    ''' Clear keeps _count, so later names continue the earlier suffix numbering.
    ''' </summary>
    Public Sub Clear()
        Me._annotationGroup.Annotations?.Clear()
        Me._currentAnnotationStackHeight = 0
    End Sub

    Public Property Visible As Boolean
        Get
            Return Me._annotationGroup.Visible
        End Get
        Set(value As Boolean)
            Me._annotationGroup.Visible = value
        End Set
    End Property

    Public Property AnnotationFont As New Drawing.Font("Source Sans Pro", 12, FontStyle.Bold)

    Default Public ReadOnly Property Item(index As String) As TextAnnotation
        Get
            Return If(Me._annotationGroup.Annotations.FirstOrDefault(Function(a) a.Name = index) Is Nothing,
                Nothing,
                CType(Me._annotationGroup.Annotations(index), TextAnnotation))
        End Get
    End Property

    Public Property Chart As Chart

    Public Property DefaultXAxisColor As Color
End Class
