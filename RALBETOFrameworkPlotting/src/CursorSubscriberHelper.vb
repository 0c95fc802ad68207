''' <summary>
''' Wires cursor sharing between waveform graphs. The collection overload returns Nothing for a null
''' or empty list. Otherwise it puts every graph's CursorUpdater and CursorMonitor into a new
''' CursorController and runs the provider overload for each updater. That overload drops every
''' monitor's subscriptions and stops when the updater already has subscribers. Otherwise, only if
''' displayCommonCursor is True, it subscribes every monitor, so three fresh graphs give nine
''' subscriptions, each monitor hearing every updater including its own. Unsubscribing calls
''' UnSubscribe on every monitor, which also clears each plot's annotations, then empties both
''' controller lists.
''' </summary>
Public Class CursorSubscriberHelper
    Public Shared Function SubscribePlotCursorObservers(displayCommonCursor As Boolean, graphs As IEnumerable(Of WaveformGraph)) As CursorController

        If graphs Is Nothing OrElse
            graphs.Count = 0 Then
            Return Nothing
        End If

        'Note: If the data is returning some times and 
        '      it's coming null this method will return null.
        Dim controller As New CursorController()

        controller.Providers.AddRange(graphs.Select(Function(o) o.CursorUpdater))
        controller.Subscribers.AddRange(graphs.Select(Function(o) o.CursorMonitor))

        For Each updater In controller.Providers
            CursorSubscriberHelper.SubscribePlotCursorObservers(updater, displayCommonCursor, controller.Subscribers, controller)
        Next

        Return controller
    End Function

    Public Shared Sub UnsubscribePlotCursorObservers(cursorController As CursorController)

        If Not cursorController Is Nothing Then
            _UnsubscribePlotCursorObservers(cursorController.Subscribers)
            cursorController.Providers.Clear()
            cursorController.Subscribers.Clear()
        End If
    End Sub

    Public Shared Sub SubscribePlotCursorObservers(cursorProvider As CursorUpdater, displayCommonCursor As Boolean, observers As IEnumerable(Of CursorMonitor), ByRef cursorController As CursorController)

        If cursorProvider IsNot Nothing Then

            If cursorProvider.Subscribers.Any Then
                _UnsubscribePlotCursorObservers(observers)
                Exit Sub
            End If

            CursorSubscriberHelper._SubscribePlotCursorObservers(cursorProvider, displayCommonCursor, observers)
        End If
    End Sub

    Private Shared Sub _SubscribePlotCursorObservers(cursorProvider As CursorUpdater, displayCommonCursor As Boolean, observers As IEnumerable(Of CursorMonitor))
        If cursorProvider IsNot Nothing AndAlso
            cursorProvider.Subscribers.Any Then

            CursorSubscriberHelper._UnsubscribePlotCursorObservers(observers)
        End If

        If displayCommonCursor Then
            For Each monitor In observers
                monitor.Subscribe(cursorProvider)
            Next monitor
        End If
    End Sub

    Private Shared Sub _UnsubscribePlotCursorObservers(observers As IEnumerable(Of CursorMonitor))
        For Each monitor In observers
            monitor.UnSubscribe()
        Next monitor
    End Sub
End Class
