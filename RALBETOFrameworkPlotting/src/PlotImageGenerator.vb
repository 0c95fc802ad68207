' Draws a set of points as one waveform line on a graph hosted in an invisible form and returns
' the saved graph as a string. The constructor sizes the graph. GetPlot then fits both axes to the
' data, feeds the points in order and saves the image. It reads Title, XTitle and YTitle as it
' goes, so those must be set before it is called.
Imports RALBETO.Framework.Core

Public Class PlotImageGenerator

    Private WithEvents _mainForm As New Form
    Private WithEvents _mainGraph As New WaveformGraph
    Private WithEvents _timeAxis As New XAxis
    Private WithEvents _yAxis As New YAxis
    Private WithEvents _thePlot As New WaveformPlot
    Private _imageSize As Size

    Public Sub New(ByVal imageSize As Size)
        _imageSize = imageSize
        _InitializeGraph()
    End Sub

    ''' <summary>
    ''' Returns an empty string for a null or empty sequence, and otherwise whatever
    ''' ImageHelpers.GetImage builds from the saved graph. The sequence is enumerated several times
    ''' (Count, two range passes and the plotting loop), so it must yield the same points each time.
    ''' </summary>
    Public Function GetPlot(ByVal series As IEnumerable(Of PointF)) As String
        Using _mainForm
            _mainForm.Show()
            If series Is Nothing Then
                Return String.Empty
            ElseIf series.Count = 0 Then
                Return String.Empty
            End If

            _mainGraph.Plots.Clear()
            _SetOptions(series)
            ' A NaN X marks that no point has been plotted yet. The first point starts the
            ' waveform at its own X. Each later point is appended with its distance from the
            ' previous X as the step, so (1,5) then (3,7) gives a start of 1 and a step of 2.
            Dim lastPoint As New PointF(Single.NaN, Single.NaN)
            For Each point In series
                If Single.IsNaN(lastPoint.X) Then
                    _thePlot.PlotY(New Double() {point.Y}, point.X, point.X - 0)
                    lastPoint = point
                Else
                    _thePlot.PlotYAppend(point.Y, point.X - lastPoint.X)
                    lastPoint = point
                End If
            Next
            Using _ms As New IO.MemoryStream
                _mainGraph.SaveImage(_ms)
                Return ImageHelpers.GetImage(_ms)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Pads the range by a tenth of the data span on each side, so values from 2 to 12 give a span
    ''' of 10, a padding of 1 and a range of 1 to 13. Max and Min throw on an empty sequence, which
    ''' GetPlot rules out beforehand.
    ''' </summary>
    Private Function _GetRange(ByVal values As IEnumerable(Of Double)) As Range
        Dim max As Double = values.Max
        Dim min As Double = values.Min
        Dim span As Double = (max - min) * 0.1
        Return New Range(values.Min - span, values.Max + span)
    End Function

    Private Sub _SetOptions(ByVal series As IEnumerable(Of PointF))
        _mainGraph.Caption = Title
        _mainGraph.Plots.AddRange(New WaveformPlot() {_thePlot})
        _mainGraph.XAxes.AddRange(New XAxis() {_timeAxis})
        _mainGraph.YAxes.AddRange(New YAxis() {_yAxis})

        _timeAxis.Range = _GetRange(series.Select(Function(p) CDbl(p.X)))
        _yAxis.Range = _GetRange(series.Select(Function(p) CDbl(p.Y)))

        _timeAxis.Caption = XTitle
        _timeAxis.Visible = True
        _timeAxis.MajorDivisions.GridVisible = True
        _timeAxis.MajorDivisions.Interval = 1

        _yAxis.Caption = YTitle
        _yAxis.CaptionBackColor = Color.LightGray
        _yAxis.Visible = True
        _yAxis.MajorDivisions.GridVisible = True

        _thePlot.LineWidth = 2
        _thePlot.LineColor = Color.Red
        _thePlot.XAxis = _timeAxis
        _thePlot.YAxis = _yAxis
    End Sub

    Private Sub _InitializeGraph()
        _mainForm.SuspendLayout()
        _mainForm.ShowInTaskbar = False
        ' Zero opacity and no taskbar entry keep the form unseen when GetPlot shows it.
        _mainForm.Opacity = 0

        _mainForm.ShowInTaskbar = False
        _mainGraph.Location = New Point(0, 0)
        _mainGraph.Name = "mainGraph"
        _mainGraph.Size = _imageSize
        _mainGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                    Or System.Windows.Forms.AnchorStyles.Left) _
                                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        _mainForm.Controls.Add(_mainGraph)
        _mainForm.ResumeLayout()
    End Sub

    Public Property XTitle As String
    Public Property YTitle As String
    Public Property Title As String
End Class
