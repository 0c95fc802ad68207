' Keeps, for each named group, a first-in first-out queue of chart series capped at
' NumberOfOverlays, and hands back the oldest ones pushed past that cap so the caller can remove
' them from its chart. Groups named in the ignore list are never stored and always give an empty
' sequence.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class OverlayManager
    Private _overlayDict As New Dictionary(Of String, Queue(Of Series))
    Private _ignoreGroups As IEnumerable(Of String) = Nothing

    Sub New(overlayCount As Integer, Optional ignoreGroups As IEnumerable(Of String) = Nothing)
        NumberOfOverlays = overlayCount
        _ignoreGroups = ignoreGroups
    End Sub

    Sub Clear()
        _overlayDict.Clear()
        ' Clearing also drops the ignore list, so previously ignored groups are tracked
        ' afterwards.
        _ignoreGroups = Nothing
    End Sub

    Sub AddGroup(overlayGroupName As String)
        If _ignoreGroups IsNot Nothing AndAlso _ignoreGroups.Contains(overlayGroupName) Then Return
        If Not _overlayDict.ContainsKey(overlayGroupName) Then
            _overlayDict.Add(overlayGroupName, New Queue(Of Series))
        End If
    End Sub

    Public Property NumberOfOverlays As Integer

    Function GetGroup(overlayGroupName As String) As IEnumerable(Of Series)
        If _ignoreGroups IsNot Nothing AndAlso _ignoreGroups.Contains(overlayGroupName) Then
            Return Enumerable.Empty(Of Series)()
        End If
        AddGroup(overlayGroupName)
        ' Returns the live queue, not a copy.
        Return _overlayDict(overlayGroupName)
    End Function

    Function AddSeries(overlayGroupName As String, series As Series) As IEnumerable(Of Series)
        If _ignoreGroups IsNot Nothing AndAlso _ignoreGroups.Contains(overlayGroupName) Then
            Return Enumerable.Empty(Of Series)()
        End If
        AddGroup(overlayGroupName)
        _overlayDict(overlayGroupName).Enqueue(series)
        ' _TrimGroup is an iterator and runs lazily: series are dequeued only while the caller
        ' enumerates this result, so an unenumerated result leaves the queue over its cap. With
        ' NumberOfOverlays = 3, enumerating after the fourth add yields the first series.
        Return _TrimGroup(overlayGroupName)
    End Function

    Private Iterator Function _TrimGroup(overlayGroupName As String) As IEnumerable(Of Series)
        If _ignoreGroups IsNot Nothing AndAlso _ignoreGroups.Contains(overlayGroupName) Then
            Exit Function
        End If
        While _overlayDict(overlayGroupName).Count > NumberOfOverlays
            Dim deadSeries = _overlayDict(overlayGroupName).Dequeue
            Yield deadSeries
        End While
    End Function
End Class
