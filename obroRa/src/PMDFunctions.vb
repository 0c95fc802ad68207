Public Module PMDFunctions
    ''' <summary>
    ''' Commands written to HmiChanged (p609, PMAC_Commands.k_HMI_New_Parameters).
    ''' </summary>
    Public Enum EHmiAutoCmd
        ClearMvmntErr = 15
    End Enum
End Module
