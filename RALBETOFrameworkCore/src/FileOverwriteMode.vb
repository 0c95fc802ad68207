''' <summary>
''' Chooses between replacing an existing file and writing a copy instead.
''' </summary>
Public Enum FileOverwriteMode
    Overwrite
    Copy
End Enum
