''' <summary>
''' Stored as an Integer in My.Settings.ConnectionSelectionMode.
''' </summary>
Public Enum ConnectionSelectionMode
    UseDefault = 0
    AskEveryTime = 1
End Enum
