' Converts raw screw analog-input counts into scaled screw-position values and draws them on a
' waveform graph, either one sample appended at a time or as a whole array. Both routines do
' nothing unless the screw's analog input is installed and the bPltSP setting is on. Both pick
' plot Ai1 for screw 0 and Ai2 for any other index, and scale with (counts − forward counts) /
' range counts × stroke + minimum.
Imports RALBETO.Framework.Plotting

Public Module ScrewDataPlotHelper
  Public Sub PlotScrewPoint(screwIndex As Integer, plotControl As WaveformGraph, screwPoint As Double, increment As Double)
    Dim enabled As Boolean = Globals.Imm._ScrewData(screwIndex).AnalogInputInstalled.UserValue
    enabled = enabled AndAlso My.Settings.bPltSP

    If enabled Then
      Dim plotIndex As Integer = CType(IIf(screwIndex = 0, Globals.Plots.Ai1, Globals.Plots.Ai2), Integer)
      ' A zero range-count setting would divide by zero, so a plain 0 is appended in place of a
      ' scaled value.
      If Globals.Imm._ScrewData(screwIndex).AnalogInputSpRangeCntsUserValue = 0 Then
        plotControl.Plots.Item(plotIndex).PlotYAppend(0, increment)
      Else
        ' Example: forward counts 1000, range 2000, stroke 50, minimum 5; a reading of 2000 gives
        ' (2000 − 1000) / 2000 × 50 + 5 = 30.
        plotControl.Plots.Item(plotIndex).PlotYAppend((screwPoint - Globals.Imm._ScrewData(screwIndex).AnalogInputSpFwdCnts.UserValue) / Globals.Imm._ScrewData(screwIndex).AnalogInputSpRangeCntsUserValue * Globals.Imm._ScrewData(screwIndex).AnalogInputSPstroke.UserValue + Globals.Imm._ScrewData(screwIndex).AnalogInputSPMin.UserValue, increment)
      End If
    End If
  End Sub

  Public Sub PlotScrewData(screwIndex As Integer, screwData As Double(), plotControl As WaveformGraph, increment As Double)
    Dim enabled As Boolean = Globals.Imm._ScrewData(screwIndex).AnalogInputInstalled.UserValue
    enabled = enabled AndAlso My.Settings.bPltSP

    If enabled Then
      Dim plotIndex As Integer = CType(IIf(screwIndex = 0, Globals.Plots.Ai1, Globals.Plots.Ai2), Integer)
      Dim rng As Single = Globals.Imm._ScrewData(screwIndex).AnalogInputSpRangeCntsUserValue
      Dim saData As IEnumerable(Of Double)
      ' Unlike PlotScrewPoint, a negative range is rejected too, and the whole batch is replaced
      ' by an empty array instead of zeros.
      If rng <= 0 Then
        saData = Enumerable.Empty(Of Double)
      Else
        ' The Select is lazy, so the scaling settings are read when ToArray runs on the next plot
        ' call.
        saData = screwData.Select(Function(c) Globals.Imm._ScrewData(screwIndex).AnalogInputSPMin.UserValue + (CDbl(c) - Globals.Imm._ScrewData(screwIndex).AnalogInputSpFwdCnts.UserValue) / rng * Globals.Imm._ScrewData(screwIndex).AnalogInputSPstroke.UserValue)
      End If
      plotControl.Plots.Item(plotIndex).PlotY(saData.ToArray, 0, increment)
      plotControl.Plots(plotIndex).Visible = True
    End If
  End Sub
End Module
