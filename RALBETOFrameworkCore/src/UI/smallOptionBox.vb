Namespace UI
    ''' <summary>
    ''' The small round option box of OptionButton2: shows the selected or not-selected option
    ''' image, with an outline when HasOutline is set. Its owner sets IsSelected.
    ''' </summary>
    <System.ComponentModel.ToolboxItem(True)>
    Public Class smallOptionBox
        Inherits Button

        Private _isSelected As Boolean
        Private _hasOutline As Boolean

        Public Property IsSelected As Boolean
            Get
                Return _isSelected
            End Get
            Set(value As Boolean)
                _isSelected = value
                Invalidate()
            End Set
        End Property

        Public Property HasOutline As Boolean
            Get
                Return _hasOutline
            End Get
            Set(value As Boolean)
                _hasOutline = value
                Invalidate()
            End Set
        End Property

        ''' <summary>While False the box only shows its state and is not enabled.</summary>
        Public Property InEditMode As Boolean
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
            pevent.Graphics.Clear(If(Parent Is Nothing, BackColor, Parent.BackColor))
            Dim image = If(_isSelected, OptionButton.OptionSelected, OptionButton.OptionNotSelected)
            pevent.Graphics.DrawImage(image, ClientRectangle)
            If _hasOutline Then
                pevent.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                pevent.Graphics.DrawEllipse(Pens.Gray, 1, 1, Width - 3, Height - 3)
            End If
        End Sub
    End Class
End Namespace
