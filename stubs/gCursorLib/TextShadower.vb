' Stand-in for gCursorLib's TextShadower (gCursorLib is not served by any package registry):
' the drop-shadow settings a gCursor of type Complex draws its text with.
Public Class TextShadower
    Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
    Public Property Blur As Single
    Public Property Font As Font
    Public Property Offset As PointF = New PointF(2, 2)
    Public Property Padding As Padding
    Public Property ShadowColor As Color = Color.Black
    ' Transparency in percent: 0 is opaque, 100 invisible.
    Public Property ShadowTransp As Integer
    Public Property Text As String = String.Empty
    Public Property TextColor As Color = Color.Black

    ' Draws the shadow of text under layout: several passes spread over Blur pixels.
    Friend Sub DrawShadow(g As Graphics, text As String, font As Font, layout As RectangleF, format As StringFormat)
        Dim passes = Math.Max(1, CInt(Math.Ceiling(Blur)))
        Dim alpha = CInt(255 * (100 - ShadowTransp) / 100 / passes)
        Using brush As New SolidBrush(Color.FromArgb(Math.Max(1, alpha), ShadowColor))
            For i = 0 To passes - 1
                Dim spread = If(passes = 1, 0, Blur * (i / (passes - 1) - 0.5F))
                Dim r = layout
                r.Offset(Offset.X + spread, Offset.Y + spread)
                g.DrawString(text, font, brush, r, format)
            Next
        End Using
    End Sub
End Class
