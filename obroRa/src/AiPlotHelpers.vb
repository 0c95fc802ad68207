''' <summary>
''' Builds, styles and feeds analog-input traces on a WaveformGraph, plus injection traces found by
''' name. SetupAiPlots creates one plot per active analog input through GetAiPlot and tags it with
''' an AiPlotInfo holding the ID, analog index and dependent motor indices. AiPlots later recognizes
''' AI traces purely by that tag, so a plot added any other way is ignored by the coloring,
''' visibility and plotting helpers. PlotAi, in its gathered and realtime forms, walks those tagged
''' plots, decides per plot whether the current motor should see it, and can stack drawn traces
''' apart with a growing offset.
''' </summary>
Public Class AiPlotHelpers

    ''' <summary>
    ''' Maps an injection value onto the analog-input axis and appends it to the first plot named
    ''' InjName; if no plot has that name nothing happens.
    ''' </summary>
    Public Shared Sub AppendInjPoint(ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph,
                                     ByVal injectionAxis As RALBETO.Framework.Plotting.YAxis,
                                     ByVal analogInputAxis As RALBETO.Framework.Plotting.YAxis,
                                     ByVal Value As Double,
                                     ByVal InjName As String)

        Dim p = plotControl.Plots.FirstOrDefault(Function(w) w.Name = InjName)

        If p IsNot Nothing Then
            ' With analog Range.Value 10 and Minimum 0, injection Range.Value 5 and Value 1, scale
            ' is 2, offset is 5 and the appended point is 7. Both divisions are Double, so a zero
            ' injection Range.Value gives an infinite or NaN point rather than an exception.
            Dim ainScale = analogInputAxis.Range.Value / injectionAxis.Range.Value
            Dim ainOffset = (analogInputAxis.Range.Value / 2) + analogInputAxis.Range.Minimum
            p.PlotYAppend((Value * ainScale) + ainOffset)
        End If

    End Sub

    ''' <summary>
    ''' Applies line color, style, sampling increment and both axes to the first plot named InjName
    ''' and turns its annotations off; a missing name leaves the graph unchanged.
    ''' </summary>
    Public Shared Sub SetupoInjPlotOption(ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph,
                                          ByVal timeAxis As RALBETO.Framework.Plotting.XAxis,
                                          ByVal analogInputAxis As RALBETO.Framework.Plotting.YAxis,
                                          ByVal samplingInterval As Double,
                                          ByVal InjName As String,
                                          ByVal lineColor As Color)

        Dim plot = plotControl.Plots.FirstOrDefault(Function(w) w.Name = InjName)
        If plot IsNot Nothing Then
            With plot
                .LineColor = lineColor
                .LineStyle = RALBETO.Framework.Plotting.LineStyle.Empty
                .DefaultIncrement = samplingInterval
                .XAxis = timeAxis
                .YAxis = analogInputAxis
                .AnnotationEnabled = False
            End With
        End If
    End Sub

    ''' <summary>
    ''' Adds a new tagged plot for each active analog input when AI display is enabled or forcePlot
    ''' is set; AI plots already on the graph are left in place.
    ''' </summary>
    Public Shared Sub SetupAiPlots(ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph, ByVal timeAxis As RALBETO.Framework.Plotting.XAxis, ByVal aiAxis As RALBETO.Framework.Plotting.YAxis, Optional ByVal forcePlot As Boolean = False)

        If DisplayAiPlots() Or forcePlot Then
            For Each ID In (Globals.GlobalAiObj.GetActiveIDs(ValueSelector.LiveValue))
                ' The tag keeps both the ID and its analog index, because coloring and the
                ' mandatory check work on the index while the active list is keyed by ID.
                Dim i = Globals.GlobalAiObj.GetAnalogIndexFromID(ID)
                Dim deps = Globals.GlobalAiObj.GetDependentMotorIndices(i, ValueSelector.LiveValue)
                Dim p = GetAiPlot(New AiPlotInfo(ID, i, deps))
                plotControl.Plots.Add(p)
                p.XAxis = timeAxis
                p.YAxis = aiAxis
            Next
        End If

    End Sub

    Public Shared Function DisplayAiPlots() As Boolean

        ' Non-short-circuit And, so bPltPressure is read even when no analog input is defined;
        ' both must be true for AI traces to be set up or drawn.
        Return Globals.Controller.Capabilities.HasAnalogInputDefined(ValueSelector.LiveValue) And My.Settings.bPltPressure

    End Function

    Public Shared Sub SetAiVisibility(ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph, ByVal visible As Boolean)

        For Each p In AiPlots(plotControl)
            p.Visible = visible
        Next

    End Sub

    ''' <summary>
    ''' Colors each AI trace by its analog index and copies the color name into
    ''' OverrideAnnotationColor so the trace's annotation matches its line.
    ''' </summary>
    Public Shared Sub SetAiLineColors(ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph)

        For Each p In AiPlots(plotControl)
            Dim ai = CType(p.Tag, AiPlotInfo)
            p.LineColor = RALBETO.Framework.Core.PlottingTraceColors.GetColor(ai.Index)
            p.SetCustomProperty("OverrideAnnotationColor", p.LineColor.Name)
        Next

    End Sub

    ''' <summary>
    ''' Same as above, except the trace that is mandatory for motorIndex gets the fixed AnalogInput
    ''' color so it stands apart from the per-index palette.
    ''' </summary>
    Public Shared Sub SetAiLineColors(ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph, ByVal motorIndex As Integer)

        For Each p In AiPlots(plotControl)
            Dim ai = CType(p.Tag, AiPlotInfo)
            p.LineColor = If(IsMandatory(motorIndex, ai.Index),
                             RALBETO.Framework.Core.PlottingTraceColors.AnalogInput,
                             RALBETO.Framework.Core.PlottingTraceColors.GetColor(ai.Index))
            p.SetCustomProperty("OverrideAnnotationColor", p.LineColor.Name)
        Next

    End Sub

    ''' <summary>
    ''' Creates an unattached, visible, dotted blue plot of width 2; the AiPlotInfo tag is what
    ''' AiPlots uses to pick it out, and the caller must add it to the graph and set its axes.
    ''' </summary>
    Public Shared Function GetAiPlot(ByVal aiPlotInfo As AiPlotInfo) As RALBETO.Framework.Plotting.WaveformPlot

        Dim plot As New RALBETO.Framework.Plotting.WaveformPlot()
        plot.FillMode = RALBETO.Framework.Plotting.PlotFillMode.None
        plot.FillToBaseColor = Color.Empty
        plot.LineColor = Color.Blue
        plot.LineStyle = RALBETO.Framework.Plotting.LineStyle.Dot
        plot.LineWidth = 2
        plot.Tag = aiPlotInfo
        plot.Visible = True

        Return plot

    End Function

    Public Shared Sub DebugAiPlots(ByVal graph As RALBETO.Framework.Plotting.WaveformGraph, ByVal motorIndex As Integer)

    End Sub

    Public Shared Sub DebugAiPlots(ByVal graph As RALBETO.Framework.Plotting.WaveformGraph)

    End Sub

    ''' <summary>
    ''' Returns a deferred query that is re-evaluated against the current Plots on every
    ''' enumeration; a Nothing graph gives an empty sequence instead of failing.
    ''' </summary>
    Public Shared Function AiPlots(ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph) As IEnumerable(Of RALBETO.Framework.Plotting.WaveformPlot)

        If plotControl IsNot Nothing Then
            Return (From w In plotControl.Plots Where w.Tag IsNot Nothing And TypeOf w.Tag Is AiPlotInfo)
        Else
            Return Enumerable.Empty(Of RALBETO.Framework.Plotting.WaveformPlot)
        End If

    End Function

    ''' <summary>
    ''' True only for controller type hGateDF when the analog index equals the motor index; any
    ''' exception while reading the controller type is logged and treated as not mandatory.
    ''' </summary>
    Public Shared Function IsMandatory(motorIndex As Integer, aiIndex As Integer) As Boolean

        Try
            Return (Globals.Controller._Type.IoValue = PMAC_Commands.ControllerType.hGateDF And aiIndex = motorIndex)
        Catch ex As Exception
            Globals.DebugItNow(String.Format("AiPlotHelpers error calculating IsMandatory ""{0}""", ex.Message))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Gathered-data form: replaces each shown trace with the last gathered samples, using
    ''' sampleTime as the X increment.
    ''' </summary>
    Public Shared Sub PlotAi(ByVal motorIndex As Integer, ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph, ByVal hasOffset As Boolean, ByVal sampleTime As Double)
        _PlotAi(motorIndex, plotControl, hasOffset, Nothing, False, sampleTime)
    End Sub

    ''' <summary>
    ''' Realtime form: appends one point per shown trace from extraAiData, indexed by the trace's
    ''' position among the AI plots.
    ''' </summary>
    Public Shared Sub PlotAi(ByVal motorIndex As Integer, ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph, ByVal extraAiData() As Single, ByVal hasOffset As Boolean, ByVal increment As Double)
        _PlotAi(motorIndex, plotControl, hasOffset, extraAiData, True, increment)
    End Sub

    Private Shared Sub _PlotAi(ByVal motorIndex As Integer, ByVal plotControl As RALBETO.Framework.Plotting.WaveformGraph, ByVal hasOffset As Boolean, ByVal aiData() As Single, ByVal isRealtime As Boolean, ByVal sampleIncrement As Double)

        If DisplayAiPlots() Then
            ' offset grows by CInt(PSIToeShopUnit(100)) only after a trace is drawn, so with
            ' hasOffset the first drawn trace is unshifted, the second is raised by one step and
            ' the third by two; skipped traces do not use up a step.
            Dim offset As Integer = 0
            For Each p As RALBETO.Framework.Plotting.WaveformPlot In AiPlots(plotControl)
                Dim ai = CType(p.Tag, AiPlotInfo)
                Dim isMandatoryPlot = IsMandatory(motorIndex, ai.Index)
                ' Position among the AI plots selects the column in aiData or
                ' ActualExtraAi.Contents, so the tagged plots must be in the same order as the
                ' acquired channels.
                Dim i = AiPlots(plotControl).ToList.IndexOf(p)
                ' Only one of sampleData and aiValue is filled per mode; the other stays empty or
                ' zero and is ignored by the inner _PlotAi.
                Dim sampleData(-1) As Double
                Dim aiValue As Double
                If isRealtime Then
                    aiValue = aiData(i) + (If(hasOffset, offset, 0))
                Else
                    Dim gd = Globals._pmac.LastGatheredData
                    ' Takes at most ActualExtraAi.Count - 3 values of channel i, adding the
                    ' current offset to each when hasOffset is set.
                    sampleData = (From v In gd.ActualExtraAi.Contents(i)
                                  Select If(hasOffset, v + offset, v)).Take(gd.ActualExtraAi.Count - 3).ToArray
                End If

                ' Mandatory traces are always drawn; a trace with no dependent motors is drawn
                ' only when DisplayOptionalAi is on; otherwise it is drawn only if motorIndex is
                ' among its dependents.
                If isMandatoryPlot Then
                    _PlotAi(p, offset, isRealtime, aiValue, sampleData, sampleIncrement)
                Else
                    If ai.Dependents.Count = 0 Then
                        If My.Settings.DisplayOptionalAi Then
                            _PlotAi(p, offset, isRealtime, aiValue, sampleData, sampleIncrement)
                        End If
                    Else
                        If ai.Dependents.Contains(motorIndex) Then
                            _PlotAi(p, offset, isRealtime, aiValue, sampleData, sampleIncrement)
                        End If
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Realtime appends a single point, while gathered mode replaces the whole trace starting at X
    ''' 0. offset is ByRef, so the caller's stacking counter advances after every drawn trace, even
    ''' when hasOffset is off.
    ''' </summary>
    Private Shared Sub _PlotAi(ByVal aiPlot As RALBETO.Framework.Plotting.WaveformPlot, ByRef offset As Integer, ByVal isRealtime As Boolean, ByVal realtimeData As Double, ByVal sampleData() As Double, ByVal sampleIncrement As Double)

        If isRealtime Then
            aiPlot.PlotYAppend(realtimeData, sampleIncrement)
        Else
            aiPlot.PlotY(sampleData, 0, sampleIncrement)
        End If
        offset += CInt(Globals.PSIToeShopUnit(100))

    End Sub

End Class

''' <summary>
''' Tag payload identifying an AI plot; Dependents is copied into a new list at construction, so
''' later changes to the source sequence do not affect it.
''' </summary>
Public Class AiPlotInfo

    Public Property Dependents As List(Of Integer)
    Public Property Index As Integer
    Public Property ID As Integer

    Public Sub New(id As Integer, index As Integer, dependents As IEnumerable(Of Integer))
        Me.ID = id
        Me.Index = index
        Me.Dependents = New List(Of Integer)(dependents)
    End Sub

    Public Overrides Function ToString() As String
        Dim s As String = "ID={0}, Index={1}, Dependents=[{2}]"
        ' Dependents are joined with commas, for example ID=3, Index=1, Dependents=[0,2]; an empty
        ' list prints Dependents=["None"] with the quotes.
        Return String.Format(s, ID, Index, If(Dependents.Count <> 0,
                                              Dependents.Select(Function(d) d.ToString).Aggregate(Function(c, n) c & "," & n),
                                              """None"""))
    End Function

End Class
