''' <summary>
''' Holds plotted pressure points with an elapsed-time offset, plus a base for pressure variables
''' whose IO values are in PSI and whose user values are in the configured units. Conversions go
''' through ConvertPressureUnits with a PressureConversion built from the analog input setup: the
''' variable's own input's pending offset and span when that input is active, otherwise a zero
''' offset with the largest active span.
''' </summary>
Public Class PressureProfilePlot
    Public Property Pressures As List(Of PointF)
    Public Property OffsetElapsedTime As Single

    Public Sub New()
        Pressures = New List(Of PointF)
    End Sub
End Class

Public MustInherit Class PressureVar
    Inherits IoVar(Of Single)

    Protected Overrides Function IoToUserValue(value As Single) As Single
        Return ConvertPressureUnits(value, PressureUnitsType.PSI, My.Settings.PressureUnits, GetPressureConversion)
    End Function

    Protected Overrides Function UserToIoValue(value As Single) As Single
        Return ConvertPressureUnits(value, My.Settings.PressureUnits, PressureUnitsType.PSI, GetPressureConversion)
    End Function

    Protected MustOverride ReadOnly Property AiID As Integer

    Private Function GetPressureConversion() As PressureConversion
        ' Integer.MinValue marks a variable with no analog input, and the conversion is then
        ' Nothing.
        If AiID = Integer.MinValue Then Return Nothing

        If GlobalAiObj.GetActiveIDs(ValueSelector.PendingValue).Contains(AiID) Then
            Dim ActiveIndex As Integer = GlobalAiObj.GetAnalogIndexFromID(AiID)
            Return New PressureConversion(GlobalAiObj._offset(ActiveIndex).PendingUserValue, GlobalAiObj._span(ActiveIndex).PendingUserValue, 15000.0!, My.Settings.PressureUnits)
        Else
            Dim largest_span_selected As Single = 0.0!
            For Each i In GlobalAiObj.GetActiveIndices(ValueSelector.PendingValue)
                If largest_span_selected < GlobalAiObj._span(i).PendingUserValue Then
                    largest_span_selected = GlobalAiObj._span(i).PendingUserValue
                End If
            Next

            Dim offset As Single = 0.0!
            Dim span As Single
            Dim units As PressureUnitsType

            ' When no active input has a positive span, including when none is active, the fixed
            ' span is given in PSI instead of the user's units.
            If largest_span_selected <= 0.0! Then
                span = 43500!
                units = PressureUnitsType.PSI
            Else
                span = largest_span_selected
                units = My.Settings.PressureUnits
            End If

            Return New PressureConversion(offset, span, 15000.0!, units)
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the user value from the pending IO value, held in PSI, in the given units, and
    ''' makes the pending user value match it.
    ''' </summary>
    Public Sub ChangeUnits(units As PressureUnitsType)
        UserValue = ConvertPressureUnits(PendingIoValue, PressureUnitsType.PSI, units, Nothing)
        PendingUserValue = UserValue
    End Sub

    ''' <summary>
    ''' The value may come in any units; it is stored as pending in the configured units.
    ''' </summary>
    Public Sub SetPendingUserValue(value As Single, units As PressureUnitsType)
        PendingUserValue = ConvertPressureUnits(value,
                                                units,
                                                My.Settings.PressureUnits,
                                                Nothing)
    End Sub
End Class
