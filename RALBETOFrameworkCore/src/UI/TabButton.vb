' Acts as one tab in a row of sibling buttons. Clicking a tab selects it, and selecting one clears
' IsSelected on every other TabButton under the same parent. A selected tab is drawn with a thick
' coloured bar along its bottom edge, on top of the normal button paint.
Namespace UI
<System.ComponentModel.ToolboxItem(True)>
Public Class TabButton
    Inherits Button

    Public Property ucName As String = String.Empty

    Private _btIsSelected As Boolean = False
    Public Property IsSelected As Boolean
        Get
            Return _btIsSelected
        End Get
        Set(value As Boolean)

            If _btIsSelected = value Then
                Return
            End If

            _btIsSelected = value

            'When a button is selected, make sure all other sibling
            'tab buttons are unselected.
            If value AndAlso Not Me.Parent Is Nothing Then
                ' Clearing the siblings cannot recurse back here, because setting False never
                ' enters this loop. A button with no parent clears nothing else.
                For Each ctrl As Control In Me.Parent.Controls
                    If ctrl Is Me Then
                        Continue For
                    End If
                    Dim otb = TryCast(ctrl, TabButton)
                    If otb Is Nothing Then
                        Continue For
                    End If
                    otb.IsSelected = False
                Next
            End If

            ' Repaints so that the bottom bar appears or disappears.
            Me.Invalidate()

        End Set
    End Property

    Protected Overrides Sub OnClick(e As System.EventArgs)
        Me.IsSelected = True
        MyBase.OnClick(e)
    End Sub

    Protected Overrides Sub OnPaint(pevent As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(pevent)

        If Not _btIsSelected Then
            Return
        End If

        'Draws a bottom border if it is selected
        Dim bSize As Int32 = 10
        ' Only the bottom side has a width (10 px) and a solid style. The other three sides are
        ' zero-width, so their colour has no effect.
        ControlPaint.DrawBorder(pevent.Graphics, ClientRectangle, Drawing.Color.Orange, 0, ButtonBorderStyle.None, Drawing.Color.Orange, 0, ButtonBorderStyle.None,
                                Drawing.Color.Orange, 0, ButtonBorderStyle.None, UiStyles.ButtonSelectedColor, bSize, ButtonBorderStyle.Solid)

    End Sub

    Public Sub New()
        Me.AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly
        Me.BackColor = UiStyles.DarkBackgroundColor
        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
        Me.Font = New Drawing.Font("Source Sans Pro", 28.0!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Pixel, 0)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Size = New Drawing.Size(150, 61)
        ' Not selectable, so clicking a tab does not take keyboard focus from other controls.
        SetStyle(ControlStyles.Selectable, False)
    End Sub

End Class
End Namespace
