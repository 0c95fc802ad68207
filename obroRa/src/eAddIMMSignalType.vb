''' <summary>
''' Meaning of the additional IMM signal (p403), in the order of ImmParameters.AdditionalIMMSignal.
''' </summary>
Public Enum eAddIMMSignalType
    None = 0
    SOI_2_Only = 1
    Purge_DO = 2
    SOP_Only = 3
    SOP_Stage_1 = 4
End Enum
