''' <summary>
''' Four plot interaction modes; None is zero, so it is the default.
''' </summary>
Public Enum PlotInspectInteraction
    None
    Inspector
    Zoom
    Pan
End Enum
