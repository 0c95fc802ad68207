' Connects a graph's double-click to a PlotInspect popup, applies the user's choices to that graph
' and raises shared events so other listeners can mirror them. The cursor position is kept in the
' supplied settings as text. ApplyCursor restores it with a fallback, and SaveCursor writes the
' cursor and zoom/pan state and then saves.
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class PlotInspectHelpers
  Public Shared Sub ConnectDoublClickHandler(ByVal waveformGraph As WaveformGraph, ByVal settings As ICoreSettings)
    AddHandler waveformGraph.DoubleClick,
      Sub(s, ev)
        ' A new popup is built on every double-click, using the same settings object the handler
        ' was connected with.
        Dim inspectPopup As New PlotInspect(settings)
        BaseWorkspaceForm.ShowPopup(inspectPopup,
          Sub(popup, result, context)
            ' Any result other than OK leaves the graph and all listeners unchanged.
            If result <> DialogResult.OK Then Return

            Dim plotInspect = CType(popup, PlotInspect)
            waveformGraph.DisplayCursor = plotInspect.DisplayPlotInspector
            waveformGraph.Zoomable = plotInspect.Zoomable
            waveformGraph.Pan = plotInspect.Pan

            ' A zoom reset takes precedence: when it is requested, neither the common cursor event
            ' nor the interaction event is raised.
            If plotInspect.ResetPlotZoom Then
              RaiseEvent PlotsResetInteraction()
            Else
              ' This passes the value stored in My.Settings, not a flag read from the popup.
              RaiseEvent DisplayPlotCommonCursorChanged(My.Settings.DisplayPlotCommonCursor)

              ' Checked in order: None, then Inspector, then Zoom, then Pan, and only the first
              ' match is raised. If none is set, no interaction event fires.
              If plotInspect.DisplayPlotCommonInspector Then
                If plotInspect.InteractionModeNone Then
                  RaiseEvent PlotsInteractionChanged(PlotInspectInteraction.None)
                ElseIf plotInspect.DisplayPlotInspector Then
                  RaiseEvent PlotsInteractionChanged(PlotInspectInteraction.Inspector)
                ElseIf plotInspect.Zoomable Then
                  RaiseEvent PlotsInteractionChanged(PlotInspectInteraction.Zoom)
                ElseIf plotInspect.Pan Then
                  RaiseEvent PlotsInteractionChanged(PlotInspectInteraction.Pan)
                End If
              End If

            End If

          End Sub)
      End Sub
  End Sub

  Public Shared Sub ApplyCursor(ByVal waveformGraph As WaveformGraph, ByVal timeAxis As XAxis, ByVal settings As ICoreSettings)
    Dim dblPosition As Double
    ' When the stored text is missing or unparsable, the cursor goes to the middle of the time
    ' axis; a range value of 10 puts it at 5.
    If Double.TryParse(settings.SettingsGet("CursorPosition"), dblPosition) Then
      waveformGraph.SetCursor(dblPosition)
    Else
      waveformGraph.SetCursor(0.5 * timeAxis.Range.Value)
    End If
    ' CBool throws on text that is not a boolean, such as an empty setting.
    waveformGraph.DisplayCursor = CBool(settings.SettingsGet("DisplayPlotInspector"))
  End Sub

  Public Shared Sub SaveCursor(ByVal waveformGraph As WaveformGraph, ByVal settings As ICoreSettings)

    ' A NaN position is not written, so the last valid stored position is kept.
    If waveformGraph.CursorPosition IsNot Nothing AndAlso
      Not Double.IsNaN(waveformGraph.CursorPosition.PositionXScaled) Then

        ' Both the "{0}" formatting here and Double.TryParse in ApplyCursor use the current
        ' culture.
        settings.SettingsSet("CursorPosition",
                            String.Format("{0}", waveformGraph.CursorPosition.PositionXScaled))
    End If

    If waveformGraph.MouseInfo IsNot Nothing Then

      settings.SettingsSet("ZoomPanPosition",
                            String.Format("{0}", waveformGraph.MouseInfo.ScaleViewPosition))

      settings.SettingsSet("ZoomPanSize",
                             String.Format("{0}", waveformGraph.MouseInfo.ScaleViewSize))

    End If

    ' Saves even when nothing above was written.
    settings.SettingsSave()
  End Sub

  ''' <summary>
  ''' The events are Shared, so a subscriber hears changes raised from every connected graph.
  ''' </summary>
  Public Shared Event DisplayPlotCommonCursorChanged(ByVal enable As Boolean)
  Public Shared Event PlotsResetInteraction()
  Public Shared Event PlotsInteractionChanged(ByVal interaction As PlotInspectInteraction)

End Class
