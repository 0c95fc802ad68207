''' <summary>
''' Chooses between a live value at 0 and a pending value at 1.
''' </summary>
Public Enum ValueSelector
    LiveValue = 0
    PendingValue = 1
End Enum
