Option Explicit On


''' <summary>
''' Declares the members of a recipe store that is browsed by directory. Callers can list, look up,
''' load, save, rename and delete items, and can move with ChangeDirectory and NavigateUp. Read-only
''' Boolean properties and the CanDelete checks let callers test whether an action applies before
''' running it.
''' </summary>
Public Interface IRecipeFileSystem
    ''' <summary>
    ''' CanDelete and CanDeleteRecipe let callers check before calling Delete.
    ''' </summary>
    Function CanDelete(ByVal item As IRecipeFileListItem) As Boolean
    Function CanDeleteRecipe(ByVal name As String) As Boolean
    Sub ChangeDirectory(ByVal name As String)
    Function Clone() As IRecipeFileSystem
    Sub CreateDirectory(ByVal name As String)
    Sub Delete(ByVal item As IRecipeFileListItem)
    Function DoesDirectoryExists(ByVal directoryName As String) As Boolean
    Function DoesFileExists(ByVal fileName As String) As Boolean
    Function DoesRecipeExists(ByVal recipeName As String) As Boolean
    Function DoesSiblingDirectoryExists(ByVal siblingName As String) As Boolean
    ''' <summary>
    ''' GetDocument returns the same IRecipeContent type that Save accepts, so a loaded document can
    ''' be passed straight back to Save under a new name.
    ''' </summary>
    Function GetDocument(ByVal name As String) As IRecipeContent
    Function GetFullPath(ByVal item As IRecipeFileListItem) As String
    Function GetItems() As IEnumerable(Of IRecipeFileListItem)
    Function GetItems(ByVal item As IRecipeFileListItem) As IEnumerable(Of IRecipeFileListItem)
    ''' <summary>
    ''' Returns an Integer that orders a against b by the given sort criteria, applied as an array.
    ''' </summary>
    Function ItemComparer(ByVal a As IRecipeFileListItem, ByVal b As IRecipeFileListItem,
        ByVal criteria As UI.ScrollableTableV2.ColumnSort()) As Integer
    Sub NavigateUp()
    Sub Rename(ByVal item As IRecipeFileListItem, ByVal name As String)
    Sub RenameActiveRecipe(ByVal name As String)
    Sub Save(ByVal name As String, ByVal content As IRecipeContent)
    ReadOnly Property AllowCurrentDirectoryDrag As Boolean
    ReadOnly Property AllowCurrentDirectoryDrop As Boolean
    ReadOnly Property CanCreateDirectory As Boolean
    ReadOnly Property CanNavigateUp As Boolean
    ''' <summary>
    ''' The column definitions and ItemComparer's ColumnSort criteria both come from
    ''' UI.ScrollableTableV2, so sorting uses that table's column model.
    ''' </summary>
    ReadOnly Property ColumnDefinitions As UI.ScrollableTableV2.IColumnDefinition()
    ReadOnly Property CurrentDirectory As String
    ReadOnly Property CurrentDirectoryName As String
    ReadOnly Property DeleteDirectoryPrompt As String
    ReadOnly Property IsActiveSystem As Boolean
    ReadOnly Property IsAvailable As Boolean
    ReadOnly Property IsPermanent As Boolean
    ReadOnly Property MountInstructions As String
    ReadOnly Property NeedsMountInstructions As Boolean
    ReadOnly Property ShowButtonText As String
    ''' <summary>
    ''' Both events use the plain EventHandler shape and carry no data beyond sender and EventArgs.
    ''' </summary>
    Event AvailabilityChanged As EventHandler
    Event ContentsChanged As EventHandler
End Interface
