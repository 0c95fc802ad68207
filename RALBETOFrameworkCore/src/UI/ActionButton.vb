' Draws a flat button that grows to fit its text. Its colours follow its state: white with
' action-coloured text normally, inverted while pressed or when AlwaysHighlight is set, and pale
' when disabled. Every state change (the highlight flag, a mouse press or release, the enabled
' flag and handle creation) goes through SetColors, the one place that sets BackColor and
' ForeColor. Painting adds an action-coloured outline when enabled and draws the whole face itself
' when disabled.
Namespace UI
<System.ComponentModel.ToolboxItem(True)>
Public Class ActionButton
    Inherits Button

    Public Sub New()
        AutoSize = True
        AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly
        FlatAppearance.BorderSize = 1
        FlatStyle = Windows.Forms.FlatStyle.Flat
        Font = New Drawing.Font("Source Sans Pro", 27.75!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel, 0)
        MinimumSize = New Drawing.Size(120, 60)
        TextAlign = Drawing.ContentAlignment.MiddleCenter

        SetColors()

    End Sub

    Private _alwaysHighlight As Boolean = False
    <System.ComponentModel.DefaultValue(False)>
    Public Property AlwaysHighlight() As Boolean
        Get
            Return _alwaysHighlight
        End Get
        Set(value As Boolean)
            If _alwaysHighlight <> value Then
                _alwaysHighlight = value
                SetColors()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Re-declared to make True the designer default, so the designer does not write out the
    ''' AutoSize value that the constructor already sets.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Shadows Property AutoSize() As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(ByVal value As Boolean)
            MyBase.AutoSize = value
        End Set
    End Property

    Private _mouseDown As Boolean = False
    Private Property IsMouseDown As Boolean
        Get
            Return _mouseDown
        End Get
        Set(value As Boolean)
            If _mouseDown <> value Then
                _mouseDown = value
                SetColors()
            End If
        End Set
    End Property

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        SetColors()
    End Sub
    Protected Overrides Sub OnMouseDown(mevent As Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(mevent)
        IsMouseDown = True
    End Sub

    Protected Overrides Sub OnMouseMove(mevent As Windows.Forms.MouseEventArgs)

        MyBase.OnMouseMove(mevent)
        If Not IsMouseDown Then
            Return
        End If
        ' Dragging outside the client area while the button is held turns the highlight off.
        ' Moving back in does not restore it, because the early return above then applies until
        ' the next press.
        IsMouseDown = ClientRectangle.Contains(mevent.Location)

    End Sub

    Protected Overrides Sub OnMouseUp(mevent As Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(mevent)
        IsMouseDown = False
    End Sub

    Protected Overrides Sub OnPaint(pevent As System.Windows.Forms.PaintEventArgs)

        Dim rect As System.Drawing.Rectangle = DisplayRectangle

        If Me.Enabled Then
            MyBase.OnPaint(pevent)
            ControlPaint.DrawBorder(pevent.Graphics, rect, UiStyles.ActionButtonColor, ButtonBorderStyle.Solid)
            Return
        End If

        'Disabled paint.
        Using disabledForeBrush As New System.Drawing.SolidBrush(UiStyles.DisabledForeColor)
            ' A disabled button skips the base paint entirely. The face is cleared to the pale
            ' colour and the text is drawn centred with the disabled brush, so the system's
            ' greyed-out rendering never appears.
            pevent.Graphics.Clear(UiStyles.PaleBackgroundColor)
            Using sf As New System.Drawing.StringFormat
                sf.Alignment = Drawing.StringAlignment.Center
                sf.LineAlignment = Drawing.StringAlignment.Center
                pevent.Graphics.DrawString(Me.Text, Me.Font, disabledForeBrush, rect, sf)
            End Using
            ControlPaint.DrawBorder(pevent.Graphics, rect, UiStyles.DisabledForeColor, ButtonBorderStyle.Solid)
        End Using
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        SetColors()
    End Sub

    Private Sub SetColors()
        ' When disabled, only BackColor changes and ForeColor keeps its last value. OnPaint
        ' ignores ForeColor in that state because it draws the text with the disabled brush.
        If Not Me.Enabled Then
            Me.BackColor = UiStyles.PaleBackgroundColor
            Return
        End If

        ' Either flag alone inverts the scheme. For example, AlwaysHighlight True with no press
        ' still shows white text on the action colour.
        If AlwaysHighlight Or IsMouseDown Then
            Me.BackColor = UiStyles.ActionButtonColor
            Me.ForeColor = Drawing.Color.White
            Return
        End If

        Me.BackColor = Drawing.Color.White
        Me.ForeColor = UiStyles.ActionButtonColor

    End Sub

End Class
End Namespace
