Public Class AsciiHexHelpers

    '/// <summary>
    '/// Converts 3 bytes to a 24 byte array.
    '/// </summary>
    '/// <param name="arr">The array holding 3 bytes.</param>
    '/// <returns>The resulting array.</returns>
    Public Shared Function F3To24(ByVal arr As Byte(), ByVal maxZones As Integer) As Byte()
        Return F3To24(arr, 0, maxZones)
    End Function

    ''' <summary>
    ''' The result has maxZones + 1 elements (the VB upper bound) and holds only the low maxZones +
    ''' 1 bits.
    ''' </summary>
    Public Shared Function F3To24(ByVal arr As Byte(), ByVal offset As Integer, ByVal maxZones As Integer) As Byte()
        Dim resu As Byte() = New Byte(maxZones) {}
        Dim ix As Integer
        ' The first byte is the most significant.
        Dim x As Long = ((arr(offset) * 256 + arr(offset + 1)) * 256 + arr(offset + 2))
        ' The lowest bit lands in resu(maxZones). Example: {0,0,5} with maxZones 23 gives 1 at
        ' indexes 21 and 23.
        For ix = maxZones To 0 Step -1
            resu(ix) = x And 1
            x = x >> 1
        Next
        Return resu
    End Function
    '///<summary>
    '/// Converts a 24 byte array to 3 bytes.
    '/// </summary>
    '/// <param name="arr">The array with 24 bytes.</param>
    '/// <returns>The resulting array.</returns>
    Public Shared Function F24To3(ByVal arr As Byte(), ByVal maxZones As Integer) As Byte()
        Dim resu As Byte() = New Byte(2) {}
        Dim ret As Long = 0

        ' arr(0) is the most significant bit, and any nonzero element counts as 1. Example: 1 at
        ' indexes 21 and 23 gives ret 5, which becomes {0,0,5}.
        For i As Integer = 0 To maxZones
            ret = ret * 2

            If arr(i) <> 0 Then
                ret += 1
            End If
        Next

        resu(2) = ret Mod 256
        ' "/" divides in floating point; subtracting the remainder first keeps the quotient exact.
        ret -= resu(2)
        ret = ret / 256
        resu(1) = ret Mod 256
        ret -= resu(1)
        ret = ret / 256
        resu(0) = ret Mod 256
        Return resu
    End Function

End Class
