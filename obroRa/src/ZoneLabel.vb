''' <summary>
''' Wraps a motor index so its display text comes from gZoneLabel; CreateList makes one label per
''' index from 0 to giNumMotorsMinusOne.
''' </summary>
Public Class ZoneLabel
    Public ReadOnly ZoneNumber As Integer

    Public Sub New(zoneNumber As Integer)
        Me.ZoneNumber = zoneNumber
    End Sub

    Public Overrides Function ToString() As String
        Return gZoneLabel(ZoneNumber, False, -1)
    End Function

    Public Shared Function CreateList(Optional enabledZonesOnly As Boolean = False) As ZoneLabel()
        Dim lst As List(Of ZoneLabel) = New List(Of ZoneLabel)

        For index As Integer = 0 To giNumMotorsMinusOne
            ' Disabled zones, judged by the pending enabled flag, are skipped, so ZoneNumber, not
            ' array position, identifies the zone.
            If enabledZonesOnly AndAlso Controller._enabled(index).PendingUserValue = False Then Continue For
            lst.Add(New ZoneLabel(index))
        Next

        Return lst.ToArray
    End Function
End Class
