''' <summary>
''' Marks a file explorer entry as either a file or a directory.
''' </summary>
Public Enum FileExplorerItemType
    [File]
    Directory
End Enum
