''' <summary>
''' Clock showing the current date and time, updated every second.
''' </summary>
Public Class ucDateTime
    Inherits UserControl

    ''' <summary>
    ''' Both format flags are read on every call to _ShowTime, so a change appears at the next tick.
    ''' The first text, set in the constructor, uses the default False, which gives the short
    ''' formats.
    ''' </summary>
    Public Property UseLongDate As Boolean
    Public Property UseLongTime As Boolean

    Private ReadOnly lblTime As New Label
    ''' <summary>
    ''' This is the forms Timer, since it has Tick, so _ShowTime runs on the UI thread and can set
    ''' the label directly.
    ''' </summary>
    Private WithEvents _timer As New Timer With {.Interval = 1000}

    Public Sub New()
        lblTime.AutoSize = True
        lblTime.TextAlign = ContentAlignment.MiddleCenter
        lblTime.Font = New Font("Source Sans Pro", 14)
        Controls.Add(lblTime)
        ' This shows the time once before starting the timer, so the label is not blank for the
        ' first second.
        _ShowTime()
        _timer.Start()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        _ShowTime()
    End Sub

    Private Sub _ShowTime()
        ' The time is read once so that the date line and the time line come from the same
        ' instant, even across midnight.
        Dim now = DateTime.Now
        lblTime.Text = If(UseLongDate, now.ToLongDateString(), now.ToShortDateString()) & Environment.NewLine &
                       If(UseLongTime, now.ToLongTimeString(), now.ToShortTimeString())
    End Sub
End Class
