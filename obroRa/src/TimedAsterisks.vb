' Appends one asterisk to the label's text every 1.5 seconds, with the timer running only while
' the label has a parent and is visible.
Imports System.Drawing
Imports System.Windows.Forms

Public Class TimedAsterisks
    Inherits Label

    Private WithEvents _tickTimer As Timer

    Public Sub New()
        MyBase.New()

        _tickTimer = New Timer()
        _tickTimer.Interval = 1500

        BackColor = Color.White
        Font = New Font("Microsoft Sans Serif", 20.0F)
        ForeColor = Color.Red
        Height = 50
        ' Nothing here clears the text afterwards, so asterisks keep accumulating across hide and
        ' show cycles.
        Text = String.Empty
        TextAlign = ContentAlignment.MiddleCenter
        Width = 300
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)

        UpdateState()
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)

        UpdateState()
    End Sub

    Private Sub _tickTimer_Tick(sender As Object, e As EventArgs) Handles _tickTimer.Tick
        Text &= "*"
    End Sub

    Private Sub UpdateState()
        ' Skipped in the designer, so the timer stays off there.
        If DesignMode = False Then
            _tickTimer.Enabled = ((Parent IsNot Nothing) And (Visible))
        End If
    End Sub
End Class
