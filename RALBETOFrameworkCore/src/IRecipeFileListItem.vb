' Row contract for a recipe file list table: name, file or directory kind, and validity with a
' message.
Option Explicit On

Public Interface IRecipeFileListItem
    Inherits UI.ScrollableTableV2.ITableItem

    ReadOnly Property InvalidMessage As String
    ReadOnly Property IsDirectory() As Boolean
    ReadOnly Property IsFile() As Boolean
    ReadOnly Property IsValid() As Boolean
    ReadOnly Property Name As String
End Interface
