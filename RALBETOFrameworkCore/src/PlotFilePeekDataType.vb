''' <summary>
''' Three kinds of plot-file peek data, valued 0 to 2 in order.
''' </summary>
Public Enum PlotFilePeekDataType
    FileDate
    Name
    Cycle
End Enum
