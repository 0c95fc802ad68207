''' <summary>
''' Holds the cursor providers and monitors gathered for one set of graphs. Both lists are created
''' empty here and are filled and emptied by CursorSubscriberHelper.
''' </summary>
Public Class CursorController
    Public Sub New()
        Me._Providers = New List(Of CursorUpdater)
        Me._Subscribers = New List(Of CursorMonitor)
    End Sub

    Private _Providers As List(Of CursorUpdater)
    Public ReadOnly Property Providers As List(Of CursorUpdater)
        Get
            Return Me._Providers
        End Get
    End Property

    Private _Subscribers As List(Of CursorMonitor)
    Public ReadOnly Property Subscribers As List(Of CursorMonitor)
        Get
            Return Me._Subscribers
        End Get
    End Property
End Class
