''' <summary>
''' Criteria by which files offered for opening can be filtered, or None.
''' </summary>
Public Enum FileOpenFilter
    None
    ByDate
    ByFileName
    ByCycleNumber
    FilesCreatedTodayOnly
End Enum
