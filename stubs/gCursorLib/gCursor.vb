' Stand-in for gCursorLib's gCursor (gCursorLib is not served by any package registry): a component
' that draws an image and a caption into a bitmap and turns it into a drag cursor.
Imports System.ComponentModel
Imports System.IO

Public Class gCursor
    Inherits Component

    Public Enum eEffect
        None
        Copy
        Move
        No
    End Enum
    Public Enum eScrolling
        None
    End Enum
    Public Enum eTextAutoFit
        ' The text box grows to the text in gFont.
        Font
        ' The text is laid out inside gTextBox.
        GCursor_Default
    End Enum
    Public Enum eTextFade
        None
    End Enum
    Public Enum eType
        ' Image and caption.
        Custom
        ' Image and caption, the caption's shadow drawn by gTextShadower.
        Complex
    End Enum

    ' Largest cursor side the .cur format holds in its directory entry, as a multiple of 8
    ' (Mono's X11 cursors need whole bytes per row).
    Private Const MaxSide As Integer = 248

    Private _cursor As Cursor
    Private _builtEffect As eEffect

    Public Sub New()
    End Sub

    Public Sub New(container As IContainer)
        container?.Add(Me)
    End Sub

    Public Property gBlackBitBack As Boolean = True
    Public Property gBoxShadow As Boolean
    Public Property gCursorImage As Bitmap
    Public Property gEffect As eEffect
    Public Property gFont As Font = SystemFonts.DefaultFont
    Public Property gHotSpot As ContentAlignment = ContentAlignment.MiddleLeft
    ' Transparencies in percent: 0 is opaque, 100 invisible.
    Public Property gIBTransp As Integer
    Public Property gITransp As Integer
    Public Property gTBTransp As Integer
    Public Property gTTransp As Integer
    Public Property gImage As Bitmap
    Public Property gImageBox As Size = New Size(32, 32)
    Public Property gImageBorderColor As Color = Color.Black
    Public Property gImageBoxColor As Color = Color.White
    Public Property gScrolling As eScrolling
    Public Property gShowImageBox As Boolean
    Public Property gShowTextBox As Boolean
    Public Property gText As String = String.Empty
    Public Property gTextAlignment As ContentAlignment = ContentAlignment.MiddleLeft
    Public Property gTextAutoFit As eTextAutoFit
    Public Property gTextBorderColor As Color = Color.Black
    Public Property gTextBox As Size = New Size(100, 32)
    Public Property gTextBoxColor As Color = Color.White
    Public Property gTextColor As Color = Color.Black
    Public Property gTextFade As eTextFade
    Public Property gTextMultiline As Boolean
    Public Property gTextShadow As Boolean
    Public Property gTextShadowColor As Color = Color.Black
    Public Property gTextShadower As TextShadower
    Public Property gType As eType

    ''' <summary>The cursor as last built; rebuilt when the effect changed since.</summary>
    Public ReadOnly Property gCursor As Cursor
        Get
            If _cursor Is Nothing OrElse _builtEffect <> gEffect Then MakeCursor()
            Return _cursor
        End Get
    End Property

    ''' <summary>Builds the cursor from the current settings; with showNow it becomes the current cursor.</summary>
    Public Sub MakeCursor(Optional showNow As Boolean = False)
        Using bmp = DrawBitmap()
            Dim hotSpot = AlignIn(New Rectangle(Point.Empty, bmp.Size), Size.Empty, gHotSpot)
            Dim old = _cursor
            _cursor = New Cursor(New MemoryStream(ToCur(bmp, hotSpot)))
            _builtEffect = gEffect
            old?.Dispose()
        End Using
        If showNow Then Cursor.Current = _cursor
    End Sub

    Private Function DrawBitmap() As Bitmap
        Dim text = If(gText, String.Empty)
        Dim format As New StringFormat With {.Alignment = HAlign(gTextAlignment), .LineAlignment = VAlign(gTextAlignment)}
        If Not gTextMultiline Then format.FormatFlags = StringFormatFlags.NoWrap
        Dim textSize = gTextBox
        If gTextAutoFit = eTextAutoFit.Font Then
            Using mg = Graphics.FromImage(New Bitmap(1, 1))
                Dim measured = mg.MeasureString(If(gTextMultiline, text, text.Replace(vbCr, "").Replace(vbLf, " ")), gFont)
                textSize = New Size(CInt(Math.Ceiling(measured.Width)) + 4, CInt(Math.Ceiling(measured.Height)) + 4)
            End Using
        End If
        If text.Length = 0 Then textSize = Size.Empty
        Dim shadow = If(gBoxShadow, 4, 0)
        Dim width = gImageBox.Width + textSize.Width + shadow
        Dim height = Math.Max(gImageBox.Height, textSize.Height) + shadow
        Dim bmp As New Bitmap(Math.Max(1, width), Math.Max(1, height))
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.Transparent)
            Dim imageRect As New Rectangle(0, (height - shadow - gImageBox.Height) \ 2, gImageBox.Width, gImageBox.Height)
            Dim textRect As New Rectangle(gImageBox.Width, (height - shadow - textSize.Height) \ 2, textSize.Width, textSize.Height)
            If gShowImageBox Then DrawBox(g, imageRect, gImageBoxColor, gImageBorderColor, gIBTransp)
            If gShowTextBox AndAlso text.Length > 0 Then DrawBox(g, textRect, gTextBoxColor, gTextBorderColor, gTBTransp)
            If gImage IsNot Nothing Then DrawFaded(g, gImage, Fit(gImage.Size, imageRect), gITransp)
            If text.Length > 0 Then
                If gType = eType.Complex AndAlso gTextShadower IsNot Nothing Then
                    gTextShadower.DrawShadow(g, text, gFont, textRect, format)
                ElseIf gTextShadow Then
                    Using b As New SolidBrush(Color.FromArgb(Alpha(gTTransp), gTextShadowColor))
                        g.DrawString(text, gFont, b, New RectangleF(textRect.X + 2, textRect.Y + 2, textRect.Width, textRect.Height), format)
                    End Using
                End If
                Using b As New SolidBrush(Color.FromArgb(Alpha(gTTransp), gTextColor))
                    g.DrawString(text, gFont, b, textRect, format)
                End Using
            End If
            DrawEffect(g, AlignIn(imageRect, New Size(16, 16), ContentAlignment.BottomRight))
            If gCursorImage IsNot Nothing Then
                Dim pointer = AlignIn(New Rectangle(0, 0, width, height), New Size(16, 16), gHotSpot)
                g.DrawImage(gCursorImage, New Rectangle(pointer, New Size(16, 16)))
            End If
        End Using
        ' Too large for a cursor: scaled down, keeping the aspect ratio; the width padded to a multiple of 8.
        Dim fitted = If(bmp.Width <= MaxSide AndAlso bmp.Height <= MaxSide, New Rectangle(Point.Empty, bmp.Size), Fit(bmp.Size, New Rectangle(0, 0, MaxSide, MaxSide)))
        Dim result As New Bitmap(((fitted.Width + 7) \ 8) * 8, fitted.Height)
        Using g = Graphics.FromImage(result)
            g.Clear(Color.Transparent)
            g.DrawImage(bmp, New Rectangle(0, 0, fitted.Width, fitted.Height))
        End Using
        bmp.Dispose()
        Return result
    End Function

    ' Copy shows a plus, Move an arrow, No a struck-through circle.
    Private Sub DrawEffect(g As Graphics, at As Point)
        Dim r As New Rectangle(at, New Size(15, 15))
        Select Case gEffect
            Case eEffect.Copy
                g.FillRectangle(Brushes.White, r)
                g.DrawRectangle(Pens.Black, r)
                g.DrawLine(Pens.Black, r.Left + 3, r.Top + 7, r.Right - 3, r.Top + 7)
                g.DrawLine(Pens.Black, r.Left + 7, r.Top + 3, r.Left + 7, r.Bottom - 3)
            Case eEffect.Move
                g.FillRectangle(Brushes.White, r)
                g.DrawRectangle(Pens.Black, r)
                g.FillPolygon(Brushes.Black, {New Point(r.Left + 3, r.Top + 5), New Point(r.Left + 9, r.Top + 5), New Point(r.Left + 9, r.Top + 2),
                                              New Point(r.Right - 2, r.Top + 7), New Point(r.Left + 9, r.Bottom - 2), New Point(r.Left + 9, r.Bottom - 5), New Point(r.Left + 3, r.Bottom - 5)})
            Case eEffect.No
                Using p As New Pen(Color.Red, 2)
                    g.DrawEllipse(p, r)
                    g.DrawLine(p, r.Left + 3, r.Top + 3, r.Right - 3, r.Bottom - 3)
                End Using
        End Select
    End Sub

    Private Sub DrawBox(g As Graphics, r As Rectangle, fill As Color, border As Color, transp As Integer)
        If gBoxShadow Then
            Using b As New SolidBrush(Color.FromArgb(Alpha(transp) \ 2, Color.Black))
                g.FillRectangle(b, New Rectangle(r.X + 4, r.Y + 4, r.Width, r.Height))
            End Using
        End If
        Using b As New SolidBrush(Color.FromArgb(Alpha(transp), fill)), p As New Pen(Color.FromArgb(Alpha(transp), border))
            g.FillRectangle(b, r)
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
        End Using
    End Sub

    Private Shared Sub DrawFaded(g As Graphics, image As Image, r As Rectangle, transp As Integer)
        Using attributes As New Imaging.ImageAttributes()
            attributes.SetColorMatrix(New Imaging.ColorMatrix With {.Matrix33 = Alpha(transp) / 255.0F})
            g.DrawImage(image, r, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes)
        End Using
    End Sub

    Private Shared Function Alpha(transp As Integer) As Integer
        Return Math.Max(0, Math.Min(255, CInt(255 * (100 - transp) / 100)))
    End Function

    ' The largest rectangle of the aspect of size that fits in box, centred.
    Private Shared Function Fit(size As Size, box As Rectangle) As Rectangle
        If size.Width <= 0 OrElse size.Height <= 0 Then Return box
        Dim f = Math.Min(box.Width / size.Width, box.Height / size.Height)
        Dim s As New Size(Math.Max(1, CInt(size.Width * f)), Math.Max(1, CInt(size.Height * f)))
        Return New Rectangle(box.X + (box.Width - s.Width) \ 2, box.Y + (box.Height - s.Height) \ 2, s.Width, s.Height)
    End Function

    ' Top-left corner of an item of size placed in box at the given alignment.
    Private Shared Function AlignIn(box As Rectangle, size As Size, align As ContentAlignment) As Point
        Dim x = box.Left, y = box.Top
        If (align And (ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter)) <> 0 Then x += (box.Width - size.Width) \ 2
        If (align And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0 Then x += box.Width - size.Width
        If (align And (ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight)) <> 0 Then y += (box.Height - size.Height) \ 2
        If (align And (ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight)) <> 0 Then y += box.Height - size.Height
        Return New Point(Math.Max(0, Math.Min(box.Right - 1, x)), Math.Max(0, Math.Min(box.Bottom - 1, y)))
    End Function

    Private Shared Function HAlign(a As ContentAlignment) As StringAlignment
        If (a And (ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter)) <> 0 Then Return StringAlignment.Center
        If (a And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0 Then Return StringAlignment.Far
        Return StringAlignment.Near
    End Function

    Private Shared Function VAlign(a As ContentAlignment) As StringAlignment
        If (a And (ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight)) <> 0 Then Return StringAlignment.Center
        If (a And (ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight)) <> 0 Then Return StringAlignment.Far
        Return StringAlignment.Near
    End Function

    ' A 32-bit .cur file of bmp (Cursor(Stream) reads it on .NET and on Mono). With gBlackBitBack,
    ' pixels the mask hides are written black so they leave the screen under them unchanged.
    Private Function ToCur(bmp As Bitmap, hotSpot As Point) As Byte()
        Dim w = bmp.Width, h = bmp.Height
        Dim maskStride = ((w + 31) \ 32) * 4
        Dim dibSize = 40 + w * h * 4 + maskStride * h
        Using ms As New MemoryStream(), bw As New BinaryWriter(ms)
            bw.Write(CShort(0)) : bw.Write(CShort(2)) : bw.Write(CShort(1))
            bw.Write(CByte(w)) : bw.Write(CByte(h)) : bw.Write(CByte(0)) : bw.Write(CByte(0))
            bw.Write(CShort(hotSpot.X)) : bw.Write(CShort(hotSpot.Y)) : bw.Write(dibSize) : bw.Write(22)
            bw.Write(40) : bw.Write(w) : bw.Write(h * 2) : bw.Write(CShort(1)) : bw.Write(CShort(32))
            bw.Write(0) : bw.Write(dibSize - 40) : bw.Write(0) : bw.Write(0) : bw.Write(0) : bw.Write(0)
            For y = h - 1 To 0 Step -1
                For x = 0 To w - 1
                    Dim c = bmp.GetPixel(x, y)
                    If gBlackBitBack AndAlso c.A < 128 Then c = Color.FromArgb(c.A, 0, 0, 0)
                    bw.Write(c.B) : bw.Write(c.G) : bw.Write(c.R) : bw.Write(c.A)
                Next
            Next
            For y = h - 1 To 0 Step -1
                Dim row(maskStride - 1) As Byte
                For x = 0 To w - 1
                    If bmp.GetPixel(x, y).A < 128 Then row(x \ 8) = row(x \ 8) Or CByte(&H80 >> (x Mod 8))
                Next
                bw.Write(row)
            Next
            bw.Flush()
            Return ms.ToArray()
        End Using
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _cursor?.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
