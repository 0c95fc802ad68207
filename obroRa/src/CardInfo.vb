' Holds one input's measurement and raw counts for display, and raises PropertyChanged whenever
' either value is assigned. Name, InputNumber and SignalNumber are set only by the five-argument
' constructor; the other constructors leave them at their defaults.
Imports System.ComponentModel

Public Class CardInfo : Implements INotifyPropertyChanged

    Public Sub New(measurement As Boolean)
        ' A Boolean is stored as 1 for True or 0 for False.
        Me.Measurement = If(measurement, 1, 0)
    End Sub

    Public Sub New(measurement As Double)
        Me.Measurement = measurement
    End Sub

    Public Sub New(measurement As Double, counts As Integer)
        Me.Measurement = measurement
        Me.Counts = counts
    End Sub

    Public Sub New(name As String, inputNumber As String, signalNumber As Integer, measurement As Double, counts As Integer)
        _Name = name
        _InputNumber = inputNumber
        _SignalNumber = signalNumber
        Me.Measurement = measurement
        Me.Counts = counts
    End Sub

    Public ReadOnly Property Name As String
    Public ReadOnly Property InputNumber As String
    Public ReadOnly Property SignalNumber As Integer

    Private _measurement As Double
    Public Property Measurement As Double
        Get
            Return Me._measurement
        End Get
        Set(value As Double)
            Me._measurement = value
            ' The event is raised on every assignment, even one with the same value, including
            ' assignments made in the constructors.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Measurement"))
        End Set
    End Property

    Private _counts As Integer
    Public Property Counts As Integer
        Get
            Return Me._counts
        End Get
        Set(value As Integer)
            Me._counts = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Counts"))
        End Set
    End Property

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
End Class
