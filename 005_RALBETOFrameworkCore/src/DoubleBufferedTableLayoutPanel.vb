''' <summary>
''' TableLayoutPanel that paints double-buffered, so frequently updated cells do not flicker.
''' </summary>
Public Class DoubleBufferedTableLayoutPanel
    Inherits TableLayoutPanel

    Public Sub New()
        DoubleBuffered = True
    End Sub
End Class
