' Draws one nozzle of a mold map as a filled circle or square, with an optional border and a
' centered number. When a nozzle is placed in a parent MoldMap, it takes its location from that
' map's Source by its ID. Its border width follows its size. Painting needs that parent, because
' the number font comes from the map's GetNumberFont. Brushes are shared across all nozzles
' through a static color cache. Swapping the Annotation control raises AnnotationChanged with the
' control it replaced.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI
Public Class MoldMapNozzle
    Inherits PictureBox

#Region "Nested Declarations"

    ''' <summary>
    ''' Painting accepts only Circle and Square; OnPaint throws InvalidOperationException for any
    ''' other value, Hidden included.
    ''' </summary>
    Public Enum NozzleShape
        Circle = 0
        Square = 1
        ' No nozzle takes Hidden.
        Hidden = 2
    End Enum

    Public Class AnnotationChangedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Holds the annotation that was replaced; handlers read the new one from the sender's
        ''' Annotation property.
        ''' </summary>
        Public ReadOnly PreviousAnnotation As Control

        Friend Sub New(previousAnnotation As Control)
            Me.PreviousAnnotation = previousAnnotation
        End Sub
    End Class

    Public Event AnnotationChanged(sender As Object, e As AnnotationChangedEventArgs)
#End Region

#Region "Private Fields"

    Private _nozzleColor As Color = Color.Blue
    ''' <summary>
    ''' Nothing means no border is drawn at all.
    ''' </summary>
    Private _borderColor As Color? = Nothing
    Private _textColor As Color = Color.Black

    Private _annotation As Control
    Private _shape As NozzleShape = NozzleShape.Circle
    ''' <summary>
    ''' Zero-based index into the parent map's Source; the number shown to the user is DisplayID
    ''' instead.
    ''' </summary>
    Public ReadOnly ID As Integer
    Private _displayID As Integer = 1

    Public Const StdDimension As Integer = 50

    ''' <summary>
    ''' Kept in step with DisplayID by its setter; "1" matches the initial _displayID of 1.
    ''' </summary>
    Private _nozzleText As String = "1"
    Private _fullBorderWidth As Single = 5
    ''' <summary>
    ''' Evaluated once from the initializer value 5, giving 2.5, until OnSizeChanged recomputes both
    ''' widths.
    ''' </summary>
    Private _halfBorderWidth As Single = _fullBorderWidth / 2
#End Region

#Region "Public Properties"

    Public Property NozzleColor As Color
        Get
            Return _nozzleColor
        End Get
        Set(value As Color)
            ' Repaints only on a real change, and only once a window handle exists to invalidate.
            If _nozzleColor <> value Then
                _nozzleColor = value
                If IsHandleCreated Then Invalidate()
            End If
        End Set
    End Property

    Public Property BorderColor As Color?
        Get
            Return _borderColor
        End Get
        Set(value As Color?)
            ' Nullable.Equals also compares HasValue, so switching between Nothing and a color
            ' repaints too.
            If Not Nullable.Equals(_borderColor, value) Then
                _borderColor = value
                If IsHandleCreated Then Invalidate()
            End If
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return _textColor
        End Get
        Set(value As Color)
            If _textColor <> value Then
                _textColor = value
                If IsHandleCreated Then Invalidate()
            End If
        End Set
    End Property

    Public Property Annotation As Control
        Get
            Return _annotation
        End Get
        Set(value As Control)
            If _annotation IsNot value Then
                ' The args are built before the field is overwritten so they capture the old
                ' control; the event fires after the change, so handlers see the new value.
                Dim args As New AnnotationChangedEventArgs(_annotation)
                _annotation = value
                RaiseEvent AnnotationChanged(Me, args)
            End If
        End Set
    End Property

    Public Property Shape As NozzleShape
        Get
            Return _shape
        End Get
        Set(value As NozzleShape)
            If _shape <> value Then
                _shape = value
                If IsHandleCreated Then Invalidate()
            End If
        End Set
    End Property

    Public Property DisplayID As Integer
        Get
            Return _displayID
        End Get
        Set(value As Integer)
            If _displayID <> value Then
                _displayID = value
                ' For example, DisplayID 12 gives the text "12".
                _nozzleText = _displayID.ToString
                If IsHandleCreated Then Invalidate()
            End If
        End Set
    End Property
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves ID at 0 and every field at its initializer value.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal moldMap As MoldMap, ByVal id As Integer)
        Me.ID = id
        ' For id 0 the setter sees no change from 1, which is fine because _nozzleText already
        ' starts as "1".
        Me.DisplayID = id + 1
        Me.BackColor = Color.Transparent
        Me.Location = New Point(0, 0)
        Me.Margin = New Padding(0)
        Me.Size = New Size(StdDimension, StdDimension)
        Me.TabStop = False
    End Sub
#End Region

#Region "Overriden Methods"
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        If Parent IsNot Nothing Then
            ' CType throws InvalidCastException if the parent is any control other than a MoldMap.
            Dim parentMoldMap As MoldMap = CType(Parent, MoldMap)
            ' An ID at or past the source's count keeps the current Location.
            If Me.ID < parentMoldMap.Source.GetCount Then
                Location = CType(Parent, MoldMap).Source.GetNozzle(Me.ID).NozzleLocation
            End If
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' The border is a tenth of the smaller side; for example, a 50x40 nozzle gets a full width
        ' of 4 and a half width of 2.
        _fullBorderWidth = Math.Min(Width, Height) / 10
        _halfBorderWidth = _fullBorderWidth / 2
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        ' A nozzle the map has just replaced or taken off (ChangeNozzles, ReloadChildren) can still
        ' get a paint it had queued (Mono): it has no map to take its font from then.
        If Me.Parent Is Nothing Then Return
        Select Case Shape
            Case NozzleShape.Circle
                DrawCircle(pe.Graphics, Me.NozzleColor, Me.BorderColor)
            Case NozzleShape.Square
                DrawSquare(pe.Graphics, Me.NozzleColor, Me.BorderColor)
            Case Else
                Throw New InvalidOperationException()
        End Select

        ' The font is owned and supplied by the parent map, and the brush comes from the shared
        ' cache.
        pe.Graphics.DrawString(_nozzleText, CType(Me.Parent, MoldMap).GetNumberFont(Me, pe.Graphics), GetBrush(Me.TextColor), Me.ClientRectangle, TextFormat)
    End Sub


#End Region

#Region "Generic Methods"
    Public Const FontSize As Single = 50

    Private Const FontNozzleName As String = "Source Sans Pro"

    ''' <summary>
    ''' Centers the text both horizontally and vertically within the client rectangle.
    ''' </summary>
    Public Shared ReadOnly TextFormat As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}


    Friend Function CreateNumberFont(ByVal g As Graphics, ByVal maxNumber As Integer) As Font
        Return CreateNumberFont(g, maxNumber, Me.Size)
    End Function

    ''' <summary>
    ''' Measures a string of zeros with as many characters as maxNumber's text (123 gives "000") in
    ''' a 50px bold font. It then scales that size so the text's diagonal is 0.75 of the frame's
    ''' diagonal. Say a 50x50 frame (diagonal 35.36) and text measured 56x80 (diagonal 48.83): the
    ''' factor is 0.543, giving about 27.2px. The caller owns the returned Font.
    ''' </summary>
    Public Shared Function CreateNumberFont(ByVal g As Graphics, ByVal maxNumber As Integer, ByVal size As SizeF) As Font

        Dim str As String = maxNumber.ToString()
        str = StrDup(str.Length, "0")


        Dim b As Double = size.Height / 2
        Dim a As Double = size.Width / 2
        Dim diagFrame As Double = (b * b) + (a * a)

        Dim ft As New Font(FontNozzleName, MoldMapNozzle.FontSize, FontStyle.Bold, GraphicsUnit.Pixel, CByte(0))
        Dim size2 = g.MeasureString(str, ft)

        Dim bText As Single = size2.Height / 2
        Dim aText As Single = size2.Width / 2
        Dim diagText As Single = (bText * bText) + (aText * aText)

        Dim resizeFactor = (Math.Sqrt(diagFrame) / Math.Sqrt(diagText)) * 0.75
        ft.Dispose()
        ft = New Font(FontNozzleName, MoldMapNozzle.FontSize * resizeFactor, FontStyle.Bold, GraphicsUnit.Pixel, CByte(0))

        Return ft
    End Function

    Private Sub DrawCircle(ByVal g As Graphics, ByVal backgroundColor As Color, ByVal borderColor As Color?)
        g.FillEllipse(GetBrush(backgroundColor), Me.ClientRectangle)
        If borderColor.HasValue Then
            Dim rect As New RectangleF(ClientRectangle.Left, ClientRectangle.Top, ClientRectangle.Width, ClientRectangle.Height)
            ' Insetting by half the pen width keeps the stroke, which is centered on the ellipse
            ' outline, inside the client area; width 5 insets 2.5 on each side.
            rect.Inflate(-_halfBorderWidth, -_halfBorderWidth)

            Using borderPen As New Pen(borderColor.Value, _fullBorderWidth)
                g.DrawEllipse(borderPen, rect)
            End Using
        End If
    End Sub

    Private Sub DrawSquare(ByVal g As Graphics, ByVal backgroundColor As Color, ByVal borderColor As Color?)
        g.FillRectangle(GetBrush(backgroundColor), Me.ClientRectangle)

        If borderColor.HasValue Then
            ' CType rounds to the nearest integer, so 4.6 becomes 5.
            Dim bw As Integer = CType(_fullBorderWidth, Integer)
            ControlPaint.DrawBorder(g, Me.ClientRectangle, borderColor.Value, bw, ButtonBorderStyle.Solid, borderColor.Value, bw, ButtonBorderStyle.Solid, borderColor.Value, bw, ButtonBorderStyle.Solid, borderColor.Value, bw, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' Shared by every nozzle and keyed by color; entries are only ever added, so one brush stays
    ''' per distinct color used.
    ''' </summary>
    Private Shared _brushCache As New Dictionary(Of Color, Brush)
    Private Function GetBrush(ByVal color As Color) As Brush
        If Not _brushCache.ContainsKey(color) Then
            _brushCache.Add(color, New SolidBrush(color))
        End If
        Return _brushCache(color)
    End Function


#End Region
End Class
End Namespace
