''' <summary>
''' None is value 0, so an unset field means no interaction mode.
''' </summary>
Public Enum PlotInspectInteraction
    None
    Inspector
    Zoom
    Pan
    ' The inspector under the other names that callers use.
    PlotInspector = Inspector : Cursor = Inspector : Pointer = Inspector
End Enum
