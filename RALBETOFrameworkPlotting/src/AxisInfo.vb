' Holds one axis's display settings: side, offset, width, caption text and colour, and axis and
' label visibility; Visible starts True.
Imports System.Drawing

Public Class AxisInfo
    Public Property IsLeftSideAxis As Boolean
    Public Property Offset As Double
    Public Property Width As Double
    Public Property Caption As String
    Public Property CaptionBackColor As System.Drawing.Color
    Public Property Visible As Boolean = True
    Public Property LabelVisible As Boolean
End Class
