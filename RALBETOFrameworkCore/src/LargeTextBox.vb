' Shows a single large-font label filling a user control, inside a painted one-pixel solid border,
' so the text reads as a boxed value. Content and TextAlign read and write the label directly.
Imports System.Windows.Forms
Imports RALBETO.Framework.Core.UI


Partial Public Class LargeTextBox
    Inherits UserControl

    Public Property Content() As String
        Get
            Return _contentLabel.Text
        End Get
        Set(ByVal Value As String)
            _contentLabel.Text = Value
        End Set
    End Property

    Public Property TextAlign() As ContentAlignment
        Get
            Return _contentLabel.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            _contentLabel.TextAlign = Value
        End Set
    End Property


    Public Sub New()
        SuspendLayout()
        ' The one-pixel padding keeps the docked label inside the border drawn in OnPaint, so the
        ' label does not cover it.
        Padding = New System.Windows.Forms.Padding(1)
        _contentLabel = New System.Windows.Forms.Label()
        '_contentLabel
        '
        _contentLabel.Anchor = System.Windows.Forms.AnchorStyles.Top

        _contentLabel.Font = New System.Drawing.Font("Source Sans Pro", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _contentLabel.Dock = System.Windows.Forms.DockStyle.Fill
        _contentLabel.Name = "ContentLabel"
        _contentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Controls.Add(_contentLabel)
        ResumeLayout()


        ' The label fills the control and would take every click, so its Click is raised again as
        ' the control's own Click.
        AddHandler _contentLabel.Click, Sub(s, e) Me.OnClick(e)

    End Sub


    Protected Overrides Sub OnPaint(e as PaintEventArgs)

        MyBase.OnPaint(e)
        ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, UiStyles.NumericInputBorderColor, ButtonBorderStyle.Solid)
    End Sub

End Class
