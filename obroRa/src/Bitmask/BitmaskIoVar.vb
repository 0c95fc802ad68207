' Base for Long-valued bitmask I/O variables that announce value changes through
' IoValueChangedEventArgs and can limit save triggering to a set of masked bits.
Namespace Bitmask
    Public MustInherit Class BitmaskIoVar
        Inherits IoVar(Of Long)
        Public Event IoValueChanged(sender As Object, e As IoValueChangedEventArgs)

        Private _firstTime As Boolean = True
        ''' <summary>
        ''' -1 means no setup mask, so TriggerSave falls back to the base value.
        ''' </summary>
        Friend InSetupMask As Long = -1

        Public Class IoValueChangedEventArgs

            Public Sub New(firstTime As Boolean, oldValue As Long, newValue As Long)
                FirstUpdate = firstTime
                Me.OldValue = oldValue
                Me.NewValue = newValue
            End Sub

            Public ReadOnly FirstUpdate As Boolean
            Public ReadOnly OldValue As Long
            Public ReadOnly NewValue As Long

        End Class

        Friend MustOverride Sub ClearIoBits(bitmask As Long)
        Friend MustOverride Sub ClearUserBits(bitmask As Long)
        Friend MustOverride Sub SetIoBits(bitmask As Long)
        Friend MustOverride Sub SetUserBits(bitmask As Long)

        Public Overrides Sub Initialize(value As Long)
            ' The first call always raises IoValueChanged, even for an unchanged value; the event
            ' args capture the old IoValue before the base stores the new one.
            If _firstTime OrElse value <> IoValue Then
                Dim e As New IoValueChangedEventArgs(_firstTime, IoValue, value)
                MyBase.Initialize(value)
                _firstTime = False

                RaiseEvent IoValueChanged(Me, e)
            End If
        End Sub

        Public Overrides Property TriggerSave As Boolean
            Get
                If InSetupMask = -1 OrElse Not MyBase.TriggerSave Then Return MyBase.TriggerSave
                ' Example: IoValue 0101, PendingIoValue 0110 and mask 0011 give 0011, so true;
                ' mask 1000 gives 0, so false.
                Return ((IoValue Xor PendingIoValue) And InSetupMask) <> 0
            End Get
            Set(value As Boolean)
                MyBase.TriggerSave = value
            End Set
        End Property
    End Class
End Namespace
