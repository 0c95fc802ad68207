''' <summary>
''' When the controller signals a following error (controller FESignalTrigger; 0 = off).
''' </summary>
Public Enum eFESignalTrigger
    DISABLED = 0
    IMMEDIATE = 1
    EOI = 2
    MOLD_OPEN = 3
End Enum
