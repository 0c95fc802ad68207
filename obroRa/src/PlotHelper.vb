' Configures a WaveformGraph from global settings and controller data. ApplyCurrentUnits sets the
' fixed Y axis ranges and then calls SetupAiRange for the analog input axis. ApplyPlotColor
' colours the traces and calls screwPlotOption once per screw to decide whether that screw's trace
' and axis are shown. The remaining members read the controller's last gathered data to set the
' caption, decide whether a new cycle needs plotting and give the sample spacing, which comes from
' the settings service when running the new simulator.
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.Core
Imports Splat

Public Class PlotHelper
  Public Shared Function GetSampleIncrement() As Double

    ' In the new simulator the "PlottingSampleRate" setting is converted with CDbl, so a missing
    ' or non-numeric value throws here.
    If TheRunMode = RunMode.NewSimulator Then
      Return CDbl(Locator.Current.GetService(Of ISettingsSvc)()("PlottingSampleRate"))
    Else
      Return _pmac.LastGatheredData.mSampleTime
    End If

  End Function


  Public Shared Sub ApplyCurrentUnits(plotControl As RALBETO.Framework.Plotting.WaveformGraph)

    ' An exception thrown by any axis assignment goes to DebugItNow, and the assignments after it
    ' in the block are skipped.
    Try
      With plotControl
        .YAxes(0).Range = New Range(CDbl(Globals.DetailPosMin), CDbl(Globals.DetailPosMax))
        .YAxes(0).Mode = RALBETO.Framework.Plotting.AxisMode.DoubleAxis

        .YAxes(5).Range = New Range(CDbl(Globals.DetailCurrentMin), CDbl(Globals.DetailCurrentMax))
        .YAxes(5).Mode = RALBETO.Framework.Plotting.AxisMode.DoubleAxis

        ' The velocity axis is symmetric around zero: DetailVelMax = 100 gives a range of -100 to
        ' 100.
        .YAxes(1).Range = New Range(CDbl(-Globals.DetailVelMax), CDbl(Globals.DetailVelMax))
        .YAxes(1).Mode = RALBETO.Framework.Plotting.AxisMode.DoubleAxis

        .YAxes(2).Range = New Range(CDbl(Globals.DetailFeMin), CDbl(Globals.DetailFeMax))
        .YAxes(2).Mode = RALBETO.Framework.Plotting.AxisMode.DoubleAxis

        ''Screw position
        If (Imm._ScrewData(0).AnalogInputInstalled.UserValue) Or (Imm._ScrewData(1).AnalogInputInstalled.UserValue) Then
          ' This runs only when at least one screw reports an analog input. Otherwise axis 3 keeps
          ' whatever range it had before.
          .YAxes(3).Range = New Range(CDbl(Globals.DetailSpMin), CDbl(Globals.DetailSpMax))
          .YAxes(3).Mode = RALBETO.Framework.Plotting.AxisMode.DoubleAxis
        End If

        ''Ai
        SetupAiRange(plotControl)
      End With

    Catch oExcept As Exception
      Globals.DebugItNow(oExcept)
    End Try

  End Sub

  Public Shared Sub SetupAiRange(plotControl As RALBETO.Framework.Plotting.WaveformGraph)
    ' The min/max settings are stored as counts and are converted to the user's pressure unit both
    ' for the check and for the axis.
    Dim PrimaryPressureUnit As PressureUnitsType = CType(My.Settings.PressureUnits, PressureUnitsType)
    ''Checking the range minimun and maximum before write to the chart.
    If Globals.IsValidRange(Globals.CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, PrimaryPressureUnit), Globals.CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, PrimaryPressureUnit)) = False Then
      ' When the converted pair fails IsValidRange, the settings fall back to 0 and
      ' PSIToeShopUnit(43500.0F) and are saved, so later calls pass the check.
      My.Settings.sngPlotAIRealMinRange = 0
      My.Settings.sngPlotAIRealMaxRange = PSIToeShopUnit(43500.0F)
      Globals.DebugItNow("Invalid Ai range in realTime Plot form and It automatic fixed")
      My.Settings.Save()
    End If

    ' The range is rebuilt from the settings, which may have just been reset, rather than from the
    ' values checked above.
    plotControl.YAxes(4).Range = New Range(CDbl(Globals.CountsToPressure(My.Settings.sngPlotAIRealMinRange, -1, PrimaryPressureUnit)), CDbl(Globals.CountsToPressure(My.Settings.sngPlotAIRealMaxRange, -1, PrimaryPressureUnit)))
  End Sub

  ''' <summary>
  ''' PM_position chooses the colour of trace 13: PMError when True, PressureControlError when
  ''' False. Trace 14 always gets PressureControlError, and the pairs 11/12 and 15/16 each share one
  ''' tolerance colour.
  ''' </summary>
  Public Shared Sub ApplyPlotColor(ByVal plotControl As WaveformGraph, Optional PM_position As Boolean = True)
    With plotControl
      DirectCast(.Plots(0), XYPlot).LineColor = PlottingTraceColors.Position
      DirectCast(.Plots(9), XYPlot).LineColor = PlottingTraceColors.Current
      DirectCast(.Plots(1), XYPlot).LineColor = PlottingTraceColors.Velocity
      DirectCast(.Plots(2), XYPlot).LineColor = PlottingTraceColors.FollowingError
      DirectCast(.Plots(8), XYPlot).LineColor = PlottingTraceColors.PressureProfile

      DirectCast(.Plots(10), XYPlot).LineColor = PlottingTraceColors.PM
      DirectCast(.Plots(12), XYPlot).LineColor = PlottingTraceColors.PMTol
      DirectCast(.Plots(11), XYPlot).LineColor = PlottingTraceColors.PMTol
      If PM_position Then
        DirectCast(.Plots(13), XYPlot).LineColor = PlottingTraceColors.PMError
      Else
        DirectCast(.Plots(13), XYPlot).LineColor = PlottingTraceColors.PressureControlError
      End If
      DirectCast(.Plots(14), XYPlot).LineColor = PlottingTraceColors.PressureControlError

      DirectCast(.Plots(15), XYPlot).LineColor = PlottingTraceColors.PMPressureTol
      DirectCast(.Plots(16), XYPlot).LineColor = PlottingTraceColors.PMPressureTol
      DirectCast(.Plots(7), XYPlot).LineColor = PlottingTraceColors.StartOfInjection3 ' start of injection
      ' Screw 1 drives plot 3 and screw 2 drives plot 4, but both pass Y axis 3. The shared axis
      ' therefore ends up with whatever visibility the last installed screw set.
      screwPlotOption(ScrewIndex.Screw1, plotControl, 3, 3, PlottingTraceColors.ScrewPosition1)

      DirectCast(.Plots(5), XYPlot).LineColor = PlottingTraceColors.StartOfInjection1
      ' Plots 5 and 6 get colours but are hidden. Plot 7 is coloured and its line style is left
      ' unchanged.
      .Plots(5).LineStyle = LineStyle.Invisible
      screwPlotOption(ScrewIndex.Screw2, plotControl, 4, 3, PlottingTraceColors.ScrewPosition2)
      DirectCast(.Plots(6), XYPlot).LineColor = PlottingTraceColors.StartOfInjection2
      .Plots(6).LineStyle = LineStyle.Invisible

    End With
  End Sub

  ''' <summary>
  ''' A trace is shown only when its screw has an analog input installed and bPltSP is on. When the
  ''' trace is hidden, the axis visibility is not touched, so an earlier call can still leave it
  ''' visible.
  ''' </summary>
  Public Shared Sub screwPlotOption(ByVal screwIndex As ScrewIndex, ByVal plotControl As WaveformGraph, ByVal AiplotIndex As Integer, ByVal SPplotIndex As Integer, ByVal lineColor As System.Drawing.Color)
    With plotControl
      If (Imm._ScrewData(CInt(screwIndex)).AnalogInputInstalled.UserValue) And My.Settings.bPltSP Then
        DirectCast(.Plots(AiplotIndex), XYPlot).LineColor = lineColor
        .Plots(AiplotIndex).Visible = True
        If My.Settings.bDisplayYAxes = True Then
          .YAxes(SPplotIndex).Visible = True
        Else
          .YAxes(SPplotIndex).Visible = False
        End If
      Else
        .Plots(AiplotIndex).Visible = False
      End If
    End With
  End Sub

  Public Shared Sub updateCaption(ByVal plotControl As WaveformGraph, ByVal MotorIndex As Integer)
    ' Returns silently when the graph is gone or disposed, or when there is no controller, so
    ' callers can use it after the form has closed.
    If plotControl Is Nothing OrElse plotControl.IsDisposed OrElse _pmac Is Nothing Then Exit Sub
    Dim CycleNumber As Integer
    With plotControl
      CycleNumber = _pmac.LastGatheredData.CycleNumber
      ' The caption comes from gZoneLabel using the controller's latest cycle number, not a number
      ' passed in.
      .Caption = gZoneLabel(MotorIndex, True, CycleNumber)
    End With
  End Sub


  Public Shared Function PlotCondition(ByVal lastGatheredCycleNumber As Integer, ByVal iMotor As Integer, ByVal injState As Globals.InjectionState) As Boolean
    Dim ret As Boolean

    ' True when the controller has gathered a different cycle: a last plotted cycle of 41 against
    ' a gathered cycle of 42 gives True, and 42 against 42 gives False.
    ret = Not (lastGatheredCycleNumber = _pmac.LastGatheredData.CycleNumber)
    Return ret
  End Function

  Public Shared Function DetailPlot(ByVal iMotor As Integer) As Boolean
    Return True
  End Function
  ''' <summary>
  ''' CInt turns Screw1 and Screw2 into 0 and 1, which index Imm._ScrewData in screwPlotOption.
  ''' </summary>
  Public Enum ScrewIndex
    Screw1
    Screw2
  End Enum
End Class
