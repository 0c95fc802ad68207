''' <summary>
''' A label that samples an integer source at a fixed interval and shows progress as a growing row
''' of asterisks. StartSampling clears the text and samples, then starts the timer. Each tick
''' appends one asterisk and either collects a sample and raises SamplesUpdated or, once
''' SamplesToTake samples exist, stops and raises SamplingDone. With five samples that is six ticks,
''' about 4.8 seconds at the default 800 ms. Average throws on an empty sample list, so read it
''' after at least one SamplesUpdated. SamplesToTake is clamped to at least 1 and SampleInterval to
''' at least 100 ms.
''' </summary>
Public Class clsWaitTimer
    Inherits Label

    Public Sub StartSampling(ByVal getSample As Func(Of Integer))
        Me.Text = String.Empty
        _samples.Clear()
        _getSample = getSample
        _tickTimer.Start()
    End Sub


    Private _samplesToTake As Integer = 5
    Public Event SamplingDone As EventHandler
    Public Event SamplesUpdated As EventHandler


    Private WithEvents _tickTimer As New Timer
    Private _samples As New List(Of Integer)
    Private _getSample As Func(Of Integer)


    Public Sub New()
        Me.Font = New Drawing.Font("Microsoft Sans Serif", 20)
        Me.ForeColor = Color.Red
        Me.Height = 50
        Me.Text = String.Empty
        Me.TextAlign = ContentAlignment.MiddleCenter
        Me.Width = 300

        _tickTimer.Interval = 800
    End Sub

    Public ReadOnly Property Average As Integer
        Get
            Return CInt(_samples.Average())
        End Get
    End Property

    <ComponentModel.DefaultValue(5)> Public Property SamplesToTake As Integer
        Get
            Return _samplesToTake
        End Get
        Set(ByVal value As Integer)
            _samplesToTake = Math.Max(1, value)
        End Set
    End Property

    <ComponentModel.DefaultValue(800)> Public Property SampleInterval As Integer
        Get
            Return _tickTimer.Interval
        End Get
        Set(ByVal value As Integer)
            _tickTimer.Interval = Math.Max(100, value)
        End Set
    End Property

    Private Sub _tickTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _tickTimer.Tick
        Me.Text &= "*"
        If _samples.Count < _samplesToTake Then
            _samples.Add(_getSample.Invoke())
            RaiseEvent SamplesUpdated(Me, EventArgs.Empty)
        Else
            _tickTimer.Stop()

            RaiseEvent SamplingDone(Me, EventArgs.Empty)
        End If
    End Sub
End Class
