' Draws a filled triangle as the button's image, pointing in the chosen direction. The image is
' redrawn when the direction, stretch mode, size or fore color changes. Each of these changes goes
' through one private routine. That routine builds a new bitmap, works out three corner points
' from the current size, and swaps the new bitmap in for the old one.
Namespace Components
Public Class ArrowButton
    Inherits Button

#Region "Properties"

    Private _direction As ArrowDirection = ArrowDirection.Down
    <System.ComponentModel.DefaultValue(ArrowDirection.Down)>
    Public Property Direction() As ArrowDirection
        Get
            Return _direction
        End Get
        Set(ByVal value As ArrowDirection)
            ' The image is redrawn only when the value really changes, so setting the same value
            ' again does not rebuild the bitmap.
            If _direction <> value Then
                _direction = value
                _CreateImage()
            End If
        End Set
    End Property

    Private _stretch As Boolean = True
    <System.ComponentModel.DefaultValue(True)>
    Public Property Stretch() As Boolean
        Get
            Return _stretch
        End Get
        Set(ByVal value As Boolean)
            If _stretch <> value Then
                _stretch = value
                _CreateImage()
            End If
        End Set
    End Property

    ''' <summary>
    ''' These private members hide the inherited Image and Text inside this class, which is why the
    ''' drawing code assigns MyBase.Image directly.
    ''' </summary>
    Private Property Image() As String

    Private Property Text() As String

#End Region

    Public Sub New()
        MyBase.New()
        ' Setting the size raises OnSizeChanged, so a new button gets its arrow image straight
        ' away.
        Me.Size = New System.Drawing.Size(20, 20)
    End Sub

    Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
        MyBase.OnForeColorChanged(e)
        _CreateImage()
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        _CreateImage()
    End Sub

    Private Sub _CreateImage()
        ' A width or height of four pixels or less leaves no room for an arrow, so the image is
        ' cleared instead.
        If Me.Width <= 4 OrElse Not Me.Height > 4 Then
            MyBase.Image = Nothing
            Return
        End If

        Dim b = New Bitmap(Me.Width, Me.Height)
        Dim g = Graphics.FromImage(b)
        g.Clear(Color.Transparent)

        Dim halfHeight = Me.Height / 2.0R
        Dim halfWidth = Me.Width / 2.0R
        Dim head1, head2, tail1, tail2 As Double

        ' With stretch, the arrow spans the middle half of each dimension, so a 40x20 button gives
        ' head1 5, head2 15, tail1 10 and tail2 30. Without stretch, h is a quarter of the shorter
        ' side, so the same button gives head1 5, head2 15, tail1 15 and tail2 25, which is a
        ' square arrow centred horizontally.
        If Stretch Then
            head1 = CDbl(Me.Height) / 4
            head2 = CDbl(Me.Height) - head1
            tail1 = CDbl(Me.Width) / 4
            tail2 = CDbl(Me.Width) - tail1
        Else
            'Stretch = False
            Dim h = Math.Min(CDbl(Me.Width), CDbl(Me.Height)) / 4
            head1 = halfHeight - h
            head2 = halfHeight + h
            tail1 = halfWidth - h
            tail2 = halfWidth + h
        End If

        Dim pointList As PointF() = Nothing
        ' The first point is the tip. For Down on a 20x20 stretched button the points are (10,15),
        ' (5,5) and (15,5). Head values always go on the y axis and tail values on the x axis.
        Select Case Direction
            Case ArrowDirection.Down
                pointList = _CreatePointList(halfWidth, head2, tail1, head1, tail2, head1)

            Case ArrowDirection.Left
                pointList = _CreatePointList(tail1, halfHeight, tail2, head1, tail2, head2)

            Case ArrowDirection.Right
                pointList = _CreatePointList(tail2, halfHeight, tail1, head2, tail1, head1)

            Case ArrowDirection.Up
                pointList = _CreatePointList(halfWidth, head1, tail2, head2, tail1, head2)
        End Select

        ' The outline is drawn before the fill, so the edge pixels of the triangle are also
        ' painted in the fore color.
        Using p As New Pen(Me.ForeColor, 1.0F)
            g.DrawPolygon(p, pointList)
        End Using
        Using br As New SolidBrush(Me.ForeColor)
            g.FillPolygon(br, pointList)
        End Using
        g.Dispose()
        b.MakeTransparent()
        ' The previous bitmap is disposed only after the new one is assigned, so the button never
        ' holds a disposed image.
        Dim oldImage = MyBase.Image
        MyBase.Image = b
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    Private Function _CreatePointList(ByVal a As Double, ByVal b As Double, ByVal c As Double, _
                                      ByVal d As Double, ByVal e As Double, ByVal f As Double) As PointF()
        Return New PointF() {New PointF(CSng(a), CSng(b)), _
                             New PointF(CSng(c), CSng(d)), _
                             New PointF(CSng(e), CSng(f))}
    End Function

End Class
End Namespace
