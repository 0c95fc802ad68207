''' <summary>
''' Defines metadata key names and an extended recipe service that adds a removable media path,
''' directory listing and whole-directory copying.
''' </summary>
Public Module IRecipeSvc2Module
	''' <summary>
	''' Each key string equals its own constant name.
	''' </summary>
	Public Const META_DIRECTORY_FULL_PATH As String = "META_DIRECTORY_FULL_PATH"
	Public Const META_FILE_TYPE As String = "META_FILE_TYPE"
	Public Const META_IS_INVALID As String = "META_IS_INVALID"
	Public Const META_MESSAGE As String = "META_MESSAGE"
End Module

Public Interface IRecipeSvc2
	Inherits IRecipeSvc

    Property RemovableRecipePath() As String
    Function GetDirectories(ByVal currentDirectoryPath As String) As IEnumerable(Of FileExplorerItem)
    Sub CopyDirectory(ByVal fromDirectoryPath As String, ByVal toDirectoryPath As String)

End Interface
