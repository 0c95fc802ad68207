''' <summary>
''' Recipe storage contract covering slots on the mold, addressed by integer index, and named files
''' on disk or USB. Callers can list, rename, delete, save and load recipes, read and write user
''' settings, and track the active recipe name. The rename methods for disk and USB default
''' deleteOriginal to True, so a caller must pass False to keep the original name's file.
''' SettingsChanged and RecipeLoaded let listeners react. MoldRecipeIsEnabled, RecipePath and
''' RecipeNameMaximumLength describe where recipes are stored and the limit on name length.
''' </summary>
Public Interface IRecipeSvc
    Sub DeleteRecipeFromMold(recipeIndex As Integer)
    Sub DeleteRecipeFromDisk(recipeName As String)
    Sub DeleteRecipeFromUsb(recipeName As String, Optional directoryToDeleteFrom As String = "")

    Function GetUserSetting(settingName As String) As Object

    Sub SetUserSetting(settingName As String, settingValue As Object)

    Function GetActiveRecipeName() As String
    Function GetRecipeNamesFromMold() As IEnumerable(Of FileExplorerItem)
    Function GetRecipeNamesFromDisk() As IEnumerable(Of FileExplorerItem)
    Function GetRecipeNamesFromUsb() As IEnumerable(Of FileExplorerItem)
    Function GetRecipesFromMedia(recipesPath As String, Optional includeDirectories As Boolean = False) As IEnumerable(Of FileExplorerItem)

    Sub UpdateActiveRecipeName(newName As String)

    Sub UpdateRecipeNameOnMold(index As Integer, newName As String)
    Sub UpdateRecipeNameOnDisk(recipeName As String, newName As String, Optional deleteOriginal As Boolean = True)
    Sub UpdateRecipeNameOnUsb(recipeName As String, newName As String, Optional deleteOriginal As Boolean = True, Optional directoryToRenameFrom As String = "")


    Property MoldRecipeIsEnabled() As Boolean
    ReadOnly Property RecipePath() As String
    ReadOnly Property RecipeNameMaximumLength() As Integer

    Event SettingsChanged()
    Event RecipeLoaded(recipeName As String)
    Sub SaveRecipe(recipe As Object, fileName As String, fileLocation As String)
    Function GetRecipe(fileName As String, fileLocation As String) As Object
End Interface
