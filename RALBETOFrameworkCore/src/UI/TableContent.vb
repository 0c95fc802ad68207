' A label that, while a sort order is set, paints its own text at the left edge, vertically
' centred, followed by an up or down arrow image. With no sort order it paints as a plain label.
' Setting Sorting repaints the control.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI
    Public Class TableContent
        Inherits Label

        Private _graphics As Graphics
        Private _sorting As SortOrder

        ''' <summary>
        ''' The sort arrows, read from the resources once and shared by every sorted header, as
        ''' OptionButton shares its images.
        ''' </summary>
        Friend Shared ReadOnly UpArrow As Bitmap = My.Resources.UpArrow32
        Friend Shared ReadOnly DownArrow As Bitmap = My.Resources.DownArrow32

        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
            If Sorting = SortOrder.None Then
                MyBase.OnPaint(e)
            Else
                Dim headerString As SizeF = e.Graphics.MeasureString(Text, Font)
                ' Centres the measured text vertically: a 40-pixel-high client area with
                ' 16-pixel-high text gives an offset of 12.
                Dim headerStringY As Single = (ClientRectangle.Height - headerString.Height) / 2
                Dim upArrowY As Double = (ClientRectangle.Height - UpArrow.Height) / 2

                Dim headerStringPos As New PointF(ClientRectangle.X, ClientRectangle.Y + headerStringY)

                Using textBrush As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(Text, Font, textBrush, headerStringPos)
                End Using

                ' The arrow starts where the measured text ends and is centred on its own height,
                ' not the text's.
                Dim arrowPos = New PointF(headerStringPos.X + headerString.Width, CSng(ClientRectangle.Y + upArrowY))

                ' None was handled above, so Descending is the only case left and it gets the down
                ' arrow.
                Dim bitmap As Bitmap = If(Sorting = SortOrder.Ascending, UpArrow, DownArrow)

                e.Graphics.DrawImage(bitmap, arrowPos)
            End If
        End Sub

        Public Property Sorting As SortOrder
            Get
                Return _sorting
            End Get
            Set(value As SortOrder)
                _sorting = value
                ' Without this the arrow would not change until something else caused a repaint.
                Me.Invalidate()
            End Set
        End Property

    End Class
End Namespace
