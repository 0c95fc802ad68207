''' <summary>
''' Two removable media events; Added is zero, so it is the default.
''' </summary>
Public Enum RemovableMediaEvent
    Added
    Removed
End Enum
