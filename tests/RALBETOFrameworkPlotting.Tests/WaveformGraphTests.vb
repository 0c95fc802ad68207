Imports System.Windows.Forms.DataVisualization.Charting
Imports RALBETO.Framework.Plotting
Imports Xunit

''' <summary>
''' Each test builds its own shown TwoAxisGraph and disposes its form at the end.
''' </summary>
Public Class WaveformGraphTests

    ''' <summary>
    ''' A shown graph with a position and a velocity plot, each on its own Y axis, over a 0..10 time
    ''' axis, as the cycle plot displays build it.
    ''' </summary>
    Private Class TwoAxisGraph
        Implements IDisposable

        Public ReadOnly Form As New Form With {.Width = 640, .Height = 400}
        Public ReadOnly Graph As New WaveformGraph With {.Dock = DockStyle.Fill}
        Public ReadOnly Time As New XAxis
        Public ReadOnly PositionAxis As New YAxis
        Public ReadOnly VelocityAxis As New YAxis
        Public ReadOnly Position As New WaveformPlot With {.LineColor = Color.Yellow, .LineWidth = 3}
        Public ReadOnly Velocity As New WaveformPlot With {.LineColor = Color.Orange, .LineWidth = 3}

        ''' <summary>
        ''' Both plots share the time axis, and each gets its own Y axis with its own range and
        ''' caption colours. The form is shown and messages are pumped so the graph is on screen
        ''' before the tests read its chart.
        ''' </summary>
        Public Sub New()
            Form.Controls.Add(Graph)
            Graph.Plots.AddRange({Position, Velocity})
            Graph.XAxes.Add(Time)
            Graph.YAxes.AddRange({PositionAxis, VelocityAxis})
            Position.XAxis = Time
            Position.YAxis = PositionAxis
            Velocity.XAxis = Time
            Velocity.YAxis = VelocityAxis
            Time.Range = New Range(0, 10)
            PositionAxis.Caption = "Position (mm)"
            PositionAxis.CaptionBackColor = Color.Violet
            PositionAxis.Range = New Range(0, 20)
            VelocityAxis.Caption = "Velocity (mm/sec)"
            VelocityAxis.CaptionBackColor = Color.Aqua
            VelocityAxis.Range = New Range(-50, 50)
            Form.Show()
            Application.DoEvents()
        End Sub

        Public ReadOnly Property Chart As Chart
            Get
                ' The chart is the first Chart among the controls of the graph's first child
                ' control, so this property depends on that nesting.
                Return Graph.Controls(0).Controls.OfType(Of Chart)().First()
            End Get
        End Property

        Public Function Series(plot As WaveformPlot) As Series
            ' Each plot's series is found by the plot's Name.
            Return Chart.Series(plot.Name)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Form.Dispose()
        End Sub
    End Class

    <Fact>
    Public Sub TwoPlotsOnTwoAxesWithCursor()
        Using g As New TwoAxisGraph
            ' PlotY gives X = start + index × step, so Position gets X 0 to 6. Velocity starts at
            ' 1 with step 2, giving 1, 3 and 5, and the append adds its step 2 to the last X,
            ' giving 7.
            g.Position.PlotY({0, 2, 4, 6, 8, 10, 12}, 0, 1)
            g.Velocity.PlotY({0, 20, 40}, 1, 2)
            g.Velocity.PlotYAppend(-30, 2)
            ' At 2.5 the position lies between (2, 4) and (3, 6), giving 5.00. The velocity lies
            ' between (1, 0) and (3, 20), giving 0 + 20 × 1.5 / 2 = 15.00.
            g.Graph.SetCursor(2.5)
            g.Graph.DisplayCursor = True
            g.Graph.UpdateAnnotation()
            Application.DoEvents()

            Dim pos = g.Series(g.Position)
            Dim vel = g.Series(g.Velocity)
            Assert.Equal({0.0, 1, 2, 3, 4, 5, 6}, pos.Points.Select(Function(p) p.XValue))
            Assert.Equal({0.0, 2, 4, 6, 8, 10, 12}, pos.Points.Select(Function(p) p.YValues(0)))
            Assert.Equal({1.0, 3, 5, 7}, vel.Points.Select(Function(p) p.XValue))
            Assert.Equal({0.0, 20, 40, -30}, vel.Points.Select(Function(p) p.YValues(0)))

            Dim posArea = g.Chart.ChartAreas(pos.ChartArea)
            Dim velArea = g.Chart.ChartAreas(vel.ChartArea)
            ' Each Y axis has its own chart area named after it and carrying that axis' range,
            ' while the X range is the shared time axis' 0 to 10.
            Assert.Equal("PlotArea_" & g.PositionAxis.Name, posArea.Name)
            Assert.Equal({0.0, 20.0}, {posArea.AxisY.Minimum, posArea.AxisY.Maximum})
            Assert.Equal({-50.0, 50.0}, {velArea.AxisY.Minimum, velArea.AxisY.Maximum})
            Assert.Equal({0.0, 10.0}, {posArea.AxisX.Minimum, posArea.AxisX.Maximum})

            Assert.Equal(2.5, g.Graph.CursorPosition.PositionXScaled)
            ' The cursor readout shows the time and each plot's value interpolated at the cursor.
            Dim readout = g.Chart.Annotations.OfType(Of AnnotationGroup)().Single().Annotations.Select(Function(a) a.Name & "=" & CType(a, TextAnnotation).Text)
            ' The readout annotations are named after the axis captions; the time value 2.50 is
            ' checked by its text alone.
            Assert.Contains("Position (mm)=5.00", readout)
            Assert.Contains("Velocity (mm/sec)=15.00", readout)
            Assert.Contains("2.50", readout.Select(Function(r) r.Split("="c)(1)))
        End Using
    End Sub

    <Fact>
    Public Sub DrawnImageShowsVisiblePlotsOnly()
        Using g As New TwoAxisGraph
            g.Position.PlotY({0, 4, 8, 12, 16, 20, 16, 12, 8, 4, 0}, 0, 1)
            g.Velocity.PlotY({-40, 40, -40, 40}, 0, 3)
            ' The velocity plot is hidden before drawing, so its orange line must stay out of the
            ' image.
            g.Velocity.Visible = False
            Application.DoEvents()

            Using image As New IO.MemoryStream
                g.Graph.SaveImage(image)
                Using bmp As New Bitmap(image)
                    Dim colors As New HashSet(Of Integer)
                    ' Every second column is scanned, which is enough to meet the thick lines and
                    ' the caption background.
                    For x = 0 To bmp.Width - 1 Step 2
                        For y = 0 To bmp.Height - 1
                            colors.Add(bmp.GetPixel(x, y).ToArgb())
                        Next
                    Next
                    ' Yellow comes from the position line and violet from the position axis
                    ' caption background.
                    Assert.Contains(Color.Yellow.ToArgb(), colors)
                    Assert.Contains(Color.Violet.ToArgb(), colors)
                    Assert.DoesNotContain(Color.Orange.ToArgb(), colors)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The tolerance-region trace is one PlotY point followed by appends whose argument is the step
    ''' from the previous point.
    ''' </summary>
    <Fact>
    Public Sub AppendsStepFromTheLastPoint()
        Using g As New TwoAxisGraph
            ' The first point is (0, 1). The appends then step X by 2, 0 and 1 while setting Y, so
            ' a zero step makes a vertical edge at X 2. The last append, with no step, moved X by
            ' 1, from 3 to 4.
            g.Position.PlotY({1}, 0, 0)
            g.Position.PlotYAppend(1, 2)
            g.Position.PlotYAppend(5, 0)
            g.Position.PlotYAppend(5, 1)
            g.Position.PlotYAppend(1)

            Dim pos = g.Series(g.Position)
            Assert.Equal({0.0, 2, 2, 3, 4}, pos.Points.Select(Function(p) p.XValue))
            Assert.Equal({1.0, 1, 5, 5, 1}, pos.Points.Select(Function(p) p.YValues(0)))

            ' PlotY with no values clears every point of the series.
            g.Position.PlotY({}, 0, 1)
            Assert.Empty(g.Series(g.Position).Points)
        End Using
    End Sub

    ''' <summary>
    ''' The I/O state strips append 0/1 forever to a filled plot; it keeps the axis' strip-chart
    ''' count of points, each coloured with the fill colour at the time it came.
    ''' </summary>
    <Fact>
    Public Sub FilledPlotKeepsStripChartCountOfColouredPoints()
        Using g As New TwoAxisGraph
            ' Setting a fill mode turns the series into an Area chart.
            g.Position.FillMode = PlotFillMode.PolygonLeftToRight
            For i = 1 To 150
                ' Odd i appends 1 in red and even i appends 0 in green; each point takes the
                ' colour set just before it.
                g.Position.FillToBaseColor = If(i Mod 2 = 0, Color.Green, Color.Red)
                g.Position.PlotYAppend(i Mod 2)
            Next

            Dim pos = g.Series(g.Position)
            Assert.Equal(SeriesChartType.Area, pos.ChartType)
            ' Only the last 100 of the 150 points are kept. The last X is 150, from i=150 in
            ' green, with the i=149 point in red before it.
            Assert.Equal(100, pos.Points.Count)
            Assert.Equal(150.0, pos.Points.Last().XValue)
            Assert.Equal(Color.Green, pos.Points.Last().Color)
            Assert.Equal(Color.Red, pos.Points(pos.Points.Count - 2).Color)
        End Using
    End Sub

    <Fact>
    Public Sub RemovedPlotLeavesTheChart()
        Using g As New TwoAxisGraph
            ' Removing the plot from Plots also takes its series out of the chart.
            g.Graph.Plots.Remove(g.Velocity)

            Assert.DoesNotContain(g.Chart.Series, Function(s) s.Name.Contains(g.Velocity.Name))
            Assert.Equal({g.Position}, g.Graph.Plots)
        End Using
    End Sub
End Class
