' Holds one snapshot of polled machine data as arrays: pin positions, extra analog inputs with
' their IDs, currents, screw positions, injection signals and system state. Copy fills this
' snapshot from another one, resizing each target array to the source length. Resize matches the
' array lengths to the motor count, the live active extra-input IDs and whether the controller
' reports current, and returns whether anything changed. PmacData instead takes list copies of
' _pmac's values while holding its data lock.
Imports Splat

Public Class PolledData
    Implements Splat.IEnableLogger

    ''' <summary>
    ''' Variable arrays start empty, with upper bound -1, so the Length checks in Resize and Copy
    ''' never meet Nothing.
    ''' </summary>
    Public PinPositionMm(-1) As Double
    Public ExtraAIs(-1) As Single
    Public XaiIDs(-1) As Integer
    Public Current(-1) As Double
    Public ScrewPositions(1) As Integer
    Public InjectionSignals(3) As Boolean
    Public SystemState As PMAC_Commands.ActiveState

    Sub New()
        ReDim PinPositionMm(-1)
        ReDim ExtraAIs(-1)
        ReDim XaiIDs(-1)
        ReDim Current(-1)
    End Sub

    Public Sub Copy(ByVal src As PolledData)
        ' Pins of type 3 are stored as their closed position minus the reading, as the gathered data
        ' stores them: closed 10, read 3 gives 7. Other pins copy unchanged. Each source index also
        ' indexes the controller's pin tables.
        ArrayCopy(PinPositionMm, src.PinPositionMm.Select(Function(val As Double, idx As Integer) If(Controller._PinType(idx).PendingUserValue = PMAC_Commands.PinType.k_Thermal, Controller._closed_pos(idx).PendingUserValue - val, val)).ToArray())
        ArrayCopy(ExtraAIs, src.ExtraAIs)
        ArrayCopy(XaiIDs, src.XaiIDs)
        ArrayCopy(Current, src.Current)
        ArrayCopy(ScrewPositions, src.ScrewPositions)
        ArrayCopy(InjectionSignals, src.InjectionSignals)
        SystemState = src.SystemState
    End Sub

    ''' <summary>
    ''' ByRef is needed because ReDim puts a new array in dest. Without it, the caller's field would
    ''' keep its old length.
    ''' </summary>
    Private Sub ArrayCopy(Of T)(ByRef dest() As T, ByVal src() As T)
        If dest.Length <> src.Length Then
            ReDim dest(src.Length - 1)
        End If
        Array.Copy(src, dest, src.Length)
    End Sub

    Public Function Resize() As Boolean
        ' Or evaluates all three calls, so every resize step runs even after an earlier one
        ' reports a change. OrElse would skip the later steps.
        Return _ResizeMotorArrays() Or _ResizeXaiArrays() Or _ResizeCurrentArrays()
    End Function
    Private Function _ResizeMotorArrays() As Boolean  'returns true if made a change to any array length
        If PinPositionMm.Length <> giNumMotors.IoValue Then
            ' Preserve keeps the existing readings. Going from 4 motors to 6 keeps the first 4
            ' values and adds two zeros. A count of 0 gives an empty array.
            ReDim Preserve PinPositionMm(giNumMotors.IoValue - 1)
            Return True
        Else : Return False
        End If
    End Function
    Private Function _ResizeXaiArrays() As Boolean
        If GlobalAiObj Is Nothing Then Return False
        Dim active = GlobalAiObj.GetActiveIDs(ValueSelector.LiveValue)
        If ExtraAIs.Length <> active.Count Then
            Me.Log.Info($"_ResizeXaiArrays: going from {ExtraAIs.Length}/{XaiIDs.Length} to {active.Count}")
            Try
                ReDim ExtraAIs(active.Count - 1)
                ReDim XaiIDs(active.Count - 1)
            Catch ex As Exception
                DebugItNow("+++++++++++")
                DebugItNow(ex.Message)
                DebugItNow($"ExtraAIs is nothing is {ExtraAIs Is Nothing}, XaiIDs is nothing is {XaiIDs Is Nothing}")
                If ExtraAIs IsNot Nothing Then DebugItNow($"ExtraAIs.Count = {ExtraAIs.Count}")
                If XaiIDs IsNot Nothing Then DebugItNow($"XaiIDs.Count = {XaiIDs.Count}")
                DebugItNow($"Target count = {active.Count}")
                DebugItNow("+++++++++++")
            End Try
        Else : If active.SequenceEqual(XaiIDs) Then Return False
        End If
        Array.Copy(active.ToArray, XaiIDs, active.Count)
        Return True
    End Function
    Private Function _ResizeCurrentArrays() As Boolean
        Dim hasCurrent As Boolean = False
        ' With no controller, the data is treated as having no current.
        If Controller IsNot Nothing Then hasCurrent = Controller.Capabilities.HasCurrent

        If Not hasCurrent Then
            If Current.Length = 0 Then Return False
            ReDim Current(-1)
            Return True
        Else
            If Current.Length <> giNumMotors.IoValue Then
                ReDim Preserve Current(giNumMotors.IoValue - 1)
                Return True
            Else : Return False
            End If
        End If
    End Function

End Class
Public Class PmacData
    ''' <summary>
    ''' The constructor replaces these initial lists. ReadOnly fields may still be assigned inside
    ''' New.
    ''' </summary>
    Public ReadOnly PinPosition As New List(Of Double)
    Public ReadOnly ExtraAiData As New List(Of Single)
    Public ReadOnly ScrewPositions As New List(Of Integer)
    Public ReadOnly ExtraAiIDs As New List(Of Integer)
    Public ReadOnly Currents As New List(Of Double)

    Public Sub New()
        ' The lock keeps all five copies from the same poll of _pmac.
        SyncLock _pmac.DataLock
            PinPosition = New List(Of Double)(_pmac.PinPositionsMmFromClosed)
            ExtraAiData = New List(Of Single)(_pmac.ExtraAnalogInputs)
            ScrewPositions = New List(Of Integer)(_pmac.ScrewPositions)
            ExtraAiIDs = New List(Of Integer)(_pmac.XaiIDs)
            Currents = New List(Of Double)(_pmac.Current)
        End SyncLock

    End Sub
End Class
