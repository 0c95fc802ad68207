' Bitmask I/O variable on which all four bit-setting and bit-clearing members throw
' InvalidOperationException, so its bits cannot be changed through them; new values still arrive
' through the inherited Initialize.
Namespace Bitmask
    Public Class ReadOnlyBitmask
        Inherits BitmaskIoVar


        Friend Overrides Sub ClearIoBits(bitmask As Long)
            ' readonly
            Throw New InvalidOperationException
        End Sub

        Friend Overrides Sub ClearUserBits(bitmask As Long)
            ' readonly
            Throw New InvalidOperationException
        End Sub

        Friend Overrides Sub SetIoBits(bitmask As Long)
            ' readonly
            Throw New InvalidOperationException
        End Sub

        Friend Overrides Sub SetUserBits(bitmask As Long)
            ' readonly
            Throw New InvalidOperationException
        End Sub
    End Class
End Namespace
