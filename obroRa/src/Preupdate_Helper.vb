Public Module Preupdate_Helper
    ''' <summary>
    ''' Zone type as stored in the pin type parameter (p1157+n); a regular pin is k_regular.
    ''' </summary>
    Public Enum ZoneType
        Pin = 0
    End Enum
End Module
