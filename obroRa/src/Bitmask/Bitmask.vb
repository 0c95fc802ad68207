' Exposes the bits of a Long-valued I/O variable as individual Boolean variables, and reports
' changes to selected I/O bits to the controller's HMI. A BitmaskBit holds no value of its own:
' its getters mask the owner's values, and its setters call the owner's Set/Clear methods. On
' WriteOnlyBitmask those methods rebuild the pending Long and assign it through the overridden
' PendingIoValue setter. That setter finds the changed bits, writes the parameter registered for
' each one to Globals.Controller.HmiChanged, and then stores the value. A bit must be registered
' with RegisterHmiBit before its changes are reported.
Imports RALBETO.Framework.Core

Namespace Bitmask

    Public Class WriteOnlyBitmask
        Inherits BitmaskIoVar

        Private _hmiBits As New Dictionary(Of Long, PMAC_Commands.k_HMI_New_Parameters)

        Public Overrides Property PendingIoValue As Long
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(value As Long)
                ' XOR keeps only the bits that differ between the old and new value, e.g. old
                ' 0b0101 and new 0b0110 give 0b0011.
                Dim mask = value Xor PendingIoValue
                While mask <> 0
                    Try
                        ' In two's complement, mask And -mask isolates the lowest set bit: 0b0011
                        ' gives 0b0001. Subtracting it leaves 0b0010 for the next pass, so each
                        ' changed bit is visited once, lowest first, and the loop ends at zero.
                        Dim bit = mask And -mask
                        ' The lookup key is always a single bit, so only single-bit registrations
                        ' can match. When several registered bits change together, HmiChanged is
                        ' written once per bit in ascending order.
                        If _hmiBits.ContainsKey(bit) Then
                            Globals.Controller.HmiChanged.PendingIoValue = CInt(_hmiBits(bit))
                        End If
                        mask = mask - bit
                    Catch
                        Throw
                    End Try
                End While

                ' The base value is stored only after the notifications, so PendingIoValue still
                ' returns the old value while they run.
                MyBase.PendingIoValue = value
            End Set
        End Property

        Friend Overrides Sub ClearIoBits(bitmask As Long)
            ' Going through Me.PendingIoValue instead of the base property makes clearing and
            ' setting I/O bits pass through the HMI notification above.
            Me.PendingIoValue = Me.PendingIoValue And Not bitmask
        End Sub

        Friend Overrides Sub ClearUserBits(bitmask As Long)
            ' User-side bits go to PendingUserValue, which this class does not override, so they
            ' write no HMI parameter.
            Me.PendingUserValue = Me.PendingUserValue And Not bitmask
        End Sub
        Friend Overrides Sub SetIoBits(bitmask As Long)
            Me.PendingIoValue = Me.PendingIoValue Or bitmask
        End Sub
        Friend Overrides Sub SetUserBits(bitmask As Long)
            Me.PendingUserValue = Me.PendingUserValue Or bitmask
        End Sub

        Friend Sub RegisterHmiBit(bitmask As Long, hmiParameter As PMAC_Commands.k_HMI_New_Parameters)
            ' Dictionary.Add throws on a duplicate key, so each bit can be registered only once.
            _hmiBits.Add(bitmask, hmiParameter)
        End Sub
    End Class

    Public Class ReadWriteBitmask
        Inherits WriteOnlyBitmask

    End Class

    Public Class BitmaskBit
        Inherits CommittableVar(Of Boolean)
        Public ReadOnly Owner As BitmaskIoVar
        Public ReadOnly Position As Integer
        Public ReadOnly Bitmask As Long
        Public Sub New(owner As BitmaskIoVar, position As Integer, Optional notInSetup As Boolean = False)
            MyBase.New(False)
            ' Positions up to 41 are accepted; the mask is 1L shifted left by the position, e.g.
            ' position 3 gives 8.
            If position >= 42 Then Throw New ArgumentOutOfRangeException("position")

            Me.Owner = owner
            Me.Position = position
            Me.Bitmask = 1L << position

            If notInSetup Then
                ' A notInSetup bit is removed from the owner's InSetupMask while the rest of that
                ' mask is kept.
                owner.InSetupMask = owner.InSetupMask And Not Me.Bitmask
            End If
        End Sub

        Public Overrides Property ProcessName As String
            Get
                ' The name is derived from the owner, e.g. owner "Valves" and position 5 give
                ' "Valves.5", so assigning a name throws.
                Return String.Format("{0}.{1}", Owner.ProcessName, Position)
            End Get
            Set(value As String)
                Throw New InvalidOperationException()
            End Set
        End Property

        Protected Overrides Sub AddToUpdateList()
            ' Do nothing - this var is stored in the owner, not a separate address.
        End Sub

        Protected Overrides Sub RemoveFromUpdateList()
            ' Do nothing - the var for this bit is updated at the owner level
        End Sub

        Public Overrides Sub Initialize(value As Boolean)
            Throw New InvalidOperationException
        End Sub

        Public Overrides ReadOnly Property IoValue As Boolean
            Get
                Return (Owner.IoValue And Me.Bitmask) <> 0
            End Get
        End Property
        Public Overrides Property PendingIoValue As Boolean
            Get
                Return (Owner.PendingIoValue And Me.Bitmask) <> 0
            End Get
            Set(value As Boolean)
                ' The owner is called only when the bit actually changes, so rewriting the same
                ' value leaves the owner untouched.
                If value <> Me.PendingIoValue Then
                    If Not value Then Owner.ClearIoBits(Me.Bitmask) Else Owner.SetIoBits(Me.Bitmask)
                End If
            End Set
        End Property
        Public Overrides Property UserValue As Boolean
            Get
                Return (Owner.UserValue And Me.Bitmask) <> 0
            End Get
            Protected Set(value As Boolean)
                Throw New InvalidOperationException
            End Set
        End Property
        Public Overrides Property PendingUserValue As Boolean
            Get
                Return (Owner.PendingUserValue And Me.Bitmask) <> 0
            End Get
            Set(value As Boolean)
                If value <> Me.PendingUserValue Then
                    If Not value Then Owner.ClearUserBits(Me.Bitmask) Else Owner.SetUserBits(Me.Bitmask)
                End If
            End Set
        End Property

        Public Overrides Function ToString() As String
            ' Reports the pending user value, not the I/O value.
            Return If(PendingUserValue, "True", "False")
        End Function

    End Class

End Namespace
