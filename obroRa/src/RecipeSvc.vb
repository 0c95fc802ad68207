Imports System.IO
Imports System.Linq
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.Schema
Imports Splat
Imports RALBETO.Framework.Core

''' <summary>
''' Allows programmatic access to recipes. Abstract recipe storage medium semantics (e.g., Flash disk, Mold storage, Files,
''' etc...).
''' </summary>
Public Class RecipeSvc
    Implements IRecipeSvc2, IRecipeFileSchema, IEnableLogger

    ''' <summary>
    ''' Resolved through Splat in the constructor. ISettingsSvc and UsbDetect must be registered
    ''' before this class is created, or construction fails.
    ''' </summary>
    Private ReadOnly _settings As ISettingsSvc

    Private WithEvents _usbDetect As UsbDetect
    Private _fileIoRetryCount As Integer
    Private _fileIoRetryInterval As Integer

    Property MoldRecipeIsEnabled As Boolean Implements IRecipeSvc2.MoldRecipeIsEnabled
    Dim _removableRecipePath As String

    ReadOnly Property RecipePath As String Implements IRecipeSvc.RecipePath
        Get
            Return Globals.sSoftwareSetupPath
        End Get
    End Property

    ''' <summary>
    ''' The getter falls back to the drive-letter default when the stored path is empty or its
    ''' folder no longer exists. The setter stores any value unchecked, so a bad path only shows up
    ''' when the property is read.
    ''' </summary>
    Property RemovableRecipePath As String Implements IRecipeSvc2.RemovableRecipePath
        Get
            'If something went wrong with the provided Removable Recipe Path, we'll fall back on a default Drive Letter.
            If String.IsNullOrEmpty(_removableRecipePath) Then
                Return Globals.GetRemovableRecipePath(_usbDetect.DriveLetter)
            Else
                If Not Directory.Exists(_removableRecipePath) Then
                    Return Globals.GetRemovableRecipePath(_usbDetect.DriveLetter)
                Else
                    Return _removableRecipePath
                End If
            End If
        End Get
        Set(value As String)
            _removableRecipePath = value
        End Set
    End Property

    ''' <summary>
    ''' Not enforced by any method in this class.
    ''' </summary>
    ReadOnly Property RecipeNameMaximumLength As Integer Implements IRecipeSvc.RecipeNameMaximumLength
        Get
            Return 128
        End Get
    End Property

    ''' <summary>
    ''' Occurs when user setting saved.
    ''' </summary>
    Event SettingsChanged() Implements IRecipeSvc.SettingsChanged

    ''' <summary>
    ''' Occurs when the active recipe name is successfully changed.
    ''' </summary>
    Event RecipeLoaded(recipeName As String) Implements IRecipeSvc.RecipeLoaded

    ''' <summary>
    ''' Initializes a new instance of the <see cref="RecipeSvc"/> class.
    ''' </summary>
    Public Sub New()

        _settings = Locator.Current.GetService(Of ISettingsSvc)
        _fileIoRetryCount = _settings("FileIoRetryCount")
        _fileIoRetryInterval = _settings("FileIoRetryInterval")

        _usbDetect = Locator.Current.GetService(Of UsbDetect)
        _usbDetect.CheckUsb()
    End Sub

    ''' <summary>
    ''' Deletes the recipe from mold memory.
    ''' </summary>
    Sub DeleteRecipeFromMold(recipeIndex As Integer) Implements IRecipeSvc2.DeleteRecipeFromMold
    End Sub

    ''' <summary>
    ''' Deletes the recipe from the mold's USB if it exists.
    ''' </summary>
    ''' <paramref name="recipeName">The recipe name.</paramref>
    ''' <paramref name="directoryToDeleteFrom">The removable directory to delete from.</paramref>
    Sub DeleteRecipeFromUsb(recipeName As String, Optional directoryToDeleteFrom As String = "") Implements IRecipeSvc2.DeleteRecipeFromUsb
        Try
            ' With no stick present, returns silently and the caller gets no indication.
            If _usbDetect.CheckUsb() = False Then Exit Sub
            ' An empty directory argument selects RemovableRecipePath.
            _DeleteRecipeOnMedia(recipeName, If(String.IsNullOrEmpty(directoryToDeleteFrom), RemovableRecipePath, directoryToDeleteFrom))
        Catch ex As Exception
            ' Errors are logged and swallowed, not rethrown.
            Me.Log().ErrorException("Failed deleting recipe from USB!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the recipe from the Gravity's Disk if it exists.
    ''' </summary>
    ''' <paramref name="recipeName">The recipe name.</paramref>
    Sub DeleteRecipeFromDisk(recipeName As String) Implements IRecipeSvc2.DeleteRecipeFromDisk
        Try
            _DeleteRecipeOnMedia(recipeName, RecipePath)
        Catch ex As Exception
            Me.Log().ErrorException("Failed deleting recipe from disk!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds and deletes recipe from the given path.
    ''' </summary>
    Private Sub _DeleteRecipeOnMedia(recipeName As String, recipesPath As String)
        ' Names are passed without extension and ".xml" is appended; "Mould A" becomes
        ' "<path>\Mould A.xml".
        Dim recipeFilePath As String = Path.Combine(recipesPath, recipeName & ".xml")

        ' A missing file is not treated as an error.
        If File.Exists(recipeFilePath) Then
            File.Delete(recipeFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Saves the recipe to the location
    ''' </summary>
    Public Sub SaveRecipe(recipe As Object, fileName As String, fileLocation As String) Implements IRecipeSvc.SaveRecipe
    End Sub

    ''' <summary>
    ''' Update a User Setting and save the settings file.
    ''' </summary>
    ''' <param name="settingName">User setting name.</param>
    ''' <param name="settingValue">New setting Value.</param>
    Public Sub SetUserSetting(settingName As String, settingValue As Object) Implements IRecipeSvc.SetUserSetting
        Try
            ' The value is set before Save. If Save throws, the new value stays in memory unsaved
            ' and SettingsChanged is not raised.
            _settings(settingName) = settingValue
            _settings.Save()
            RaiseEvent SettingsChanged()
        Catch ex As Exception
            Me.Log().ErrorException("Failed saving user setting!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renames activeRecipe on the Gravity Disk and on the mold.
    ''' </summary>
    ''' <paramref name="newName">New name to assign to activeRecipe.</paramref>
    Sub UpdateActiveRecipeName(newName As String) Implements IRecipeSvc.UpdateActiveRecipeName
        ' Goes through the disk rename with deleteOriginal True, which also reloads the recipe
        ' because it is the active one.
        UpdateRecipeNameOnDisk(Globals.gActiveSetup.Name, newName, True)
    End Sub

    ''' <summary>
    ''' Renames recipe on the mold if it exists.
    ''' </summary>
    ''' <paramref name="newName">The New recipe name.</paramref>
    ''' <paramref name="index">The index of the recipe saved in the mould.</paramref>
    Sub UpdateRecipeNameOnMold(index As Integer, newName As String) Implements IRecipeSvc2.UpdateRecipeNameOnMold
    End Sub

    ''' <summary>
    ''' Renames the recipe on the mold's USB if it exists.
    ''' </summary>
    ''' <paramref name="recipeName">The recipe name.</paramref>
    ''' <paramref name="newName">The New recipe name.</paramref>
    ''' <paramref name="deleteOriginal">Flag indicating if the original recipe should be deleted.</paramref>
    ''' <paramref name="directoryToRenameFrom">The Removable directory to rename from.</paramref>
    Public Sub UpdateRecipeNameOnUsb(recipeName As String, newName As String, Optional deleteOriginal As Boolean = True, Optional directoryToRenameFrom As String = "") Implements IRecipeSvc2.UpdateRecipeNameOnUsb
        Try
            If _usbDetect.CheckUsb() = False Then Exit Sub
            _UpdateRecipeOnMedia(recipeName, newName, If(String.IsNullOrEmpty(directoryToRenameFrom), RemovableRecipePath, directoryToRenameFrom), deleteOriginal)
        Catch ex As Exception
            Me.Log().ErrorException("Failed updating recipe name on USB!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renames recipe on the on the Gravity's Disk if it exists.
    ''' </summary>
    ''' <paramref name="recipeName">The recipe name.</paramref>
    ''' <paramref name="newName">The New recipe name.</paramref>
    ''' <paramref name="deleteOriginal">Flag indicating if the original recipe should be deleted.</paramref>
    Public Sub UpdateRecipeNameOnDisk(recipeName As String, newName As String, Optional deleteOriginal As Boolean = True) Implements IRecipeSvc2.UpdateRecipeNameOnDisk
        Try
            _UpdateRecipeOnMedia(recipeName, newName, RecipePath, deleteOriginal)

            'Load new Recipe if it was activeRecipe so we don't revert to stacked name on next Timer event.

            If recipeName = gActiveSetup.Name Then
                'Reload from Disk and Mold
                Setup.RecallAndCommit(newName, True, False)

                ' Raised only when the renamed recipe was active, and only after RecallAndCommit
                ' returns without throwing.
                RaiseEvent RecipeLoaded(newName)
            End If
        Catch ex As Exception
            Me.Log().ErrorException("Failed updating recipe name on disk!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds and updates recipe from the given path.
    ''' </summary>
    ''' <param name="recipeName">Current name of the recipe.</param>
    ''' <param name="newName">New name of the recipe.</param>
    ''' <param name="recipesPath">Path to the recipe.</param>
    ''' <param name="deleteOriginal">Flag indicating if the original recipe should be deleted.</param>
    ''' <remarks>Handles both renames and deletes of the original primary condition.</remarks>
    Private Sub _UpdateRecipeOnMedia(recipeName As String, newName As String, recipesPath As String, deleteOriginal As Boolean)
        ' Does nothing when the source file is missing. Otherwise it calls the five-argument
        ' overload with the same folder as source and destination.
        Dim recipeFilePath As String = Path.Combine(recipesPath, recipeName & ".xml")

        If File.Exists(recipeFilePath) Then
            _UpdateRecipeOnMedia(recipeName, recipesPath, newName, recipesPath, deleteOriginal)

        End If
    End Sub

    ''' <summary>
    ''' Updates recipe name from the given media.
    ''' </summary>
    ''' <param name="recipeName">The recipe name.</param>
    ''' <param name="sourceRecipesPath">Path to the source media.</param>
    ''' <param name="newRecipeName">The new recipe name.</param>
    ''' <param name="destinationRecipesPath">Path to the destination media.</param>
    ''' <param name="deleteOriginal">Flag indicating if the original recipe should be deleted.</param>
    ''' <remarks>Handles both renames and deletes of original recipes.</remarks>
    Private Sub _UpdateRecipeOnMedia(recipeName As String, sourceRecipesPath As String, newRecipeName As String, destinationRecipesPath As String, deleteOriginal As Boolean)
        'rename/copy to new name
        File.Copy(Path.Combine(sourceRecipesPath, String.Format("{0}.xml", recipeName)), Path.Combine(destinationRecipesPath, String.Format("{0}.temp.xml", newRecipeName)), True)
        'delete the old
        File.Delete(Path.Combine(destinationRecipesPath, String.Format("{0}.xml", newRecipeName)))
        ' The rename goes through "<new>.temp.xml". Renaming A to B copies A.xml to B.temp.xml,
        ' deletes any B.xml, copies B.temp.xml to B.xml, deletes B.temp.xml, and finally deletes
        ' A.xml.
        File.Copy(Path.Combine(destinationRecipesPath, String.Format("{0}.temp.xml", newRecipeName)), Path.Combine(destinationRecipesPath, String.Format("{0}.xml", newRecipeName)), True)
        'delete the temp
        File.Delete(Path.Combine(destinationRecipesPath, String.Format("{0}.temp.xml", newRecipeName)))

        ' With deleteOriginal False the whole operation is a copy under the new name.
        If deleteOriginal AndAlso Not String.Equals(Path.GetFullPath(Path.Combine(sourceRecipesPath, String.Format("{0}.xml", recipeName))), Path.GetFullPath(Path.Combine(destinationRecipesPath, String.Format("{0}.xml", newRecipeName))), StringComparison.OrdinalIgnoreCase) Then
            File.Delete(Path.Combine(sourceRecipesPath, String.Format("{0}.xml", recipeName)))
        End If
    End Sub

    ''' <summary>
    ''' Get active recipe name.
    ''' </summary>
    Public Function GetActiveRecipeName() As String Implements IRecipeSvc.GetActiveRecipeName
        Return Globals.gActiveSetup.Name
    End Function

    ''' <summary>
    ''' Gets a recipe by file name and location.
    ''' </summary>
    Public Function GetRecipe(fileName As String, fileLocation As String) As Object Implements IRecipeSvc.GetRecipe
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the recipes of a directory to another.
    ''' </summary>
    ''' <param name="fromDirectoryPath">The from directory path.</param>
    ''' <param name="toDirectoryPath">The to directory path.</param>
    Public Sub CopyDirectory(fromDirectoryPath As String, toDirectoryPath As String) Implements IRecipeSvc2.CopyDirectory

        ' State carried across the loop. overwriteAll is set after a confirmed overwrite, so the
        ' next item prompts "overwrite the rest?".
        Dim overwriteAll As Boolean = False
        ' Once set by a declined overwrite it is never cleared, so the "skip the rest?" prompt
        ' repeats before every remaining item.
        Dim overwriteNone As Boolean = False
        ' When True, existing destination files are deleted and replaced without a per-file
        ' prompt.
        Dim skipExisting As Boolean = False

        ' The source folder is created if it is missing, so an absent source copies nothing. Files
        ' are copied whether or not they pass schema validation.
        For Each recipe As FileExplorerItem In GetRecipesFromMedia(fromDirectoryPath)
            Dim recipeName As String = recipe.Name
            Dim recipeFileName As String = String.Format("{0}.xml", recipe.Name)

            Dim recipeFilePath As String = Path.Combine(recipe.DirectoryFullPath, recipeFileName)
            Dim newFilePath As String = Path.Combine(toDirectoryPath, recipeFileName)

            If overwriteAll Then
                ' Asked before checking whether this item exists. Yes makes later overwrites
                ' silent; No brings back the per-file prompt.
                Dim result As DialogResult = UI.MessageBox.Show(LanguageI18N.I18N_OverwriteTheRest, MessageBoxButtons.YesNo)

                If result = DialogResult.Yes Then
                    skipExisting = True
                Else
                    skipExisting = False
                End If

                overwriteAll = False
            End If

            If overwriteNone Then
                Dim result As DialogResult = UI.MessageBox.Show(LanguageI18N.I18N_DoYouWantToSkipTheRest, MessageBoxButtons.YesNo)

                If result = DialogResult.Yes Then
                    ' Ends the whole copy; items already copied stay in place.
                    Exit Sub
                End If
            End If

            ' Files not yet at the destination are copied without any prompt.
            If File.Exists(newFilePath) Then
                If Not skipExisting Then
                    Dim result As DialogResult = UI.MessageBox.Show(String.Format(LanguageI18N.I18N_QDoYouWantToOverwrite, recipe.Name), MessageBoxButtons.YesNo)

                    If result = DialogResult.No Then
                        overwriteNone = True
                        Continue For
                    End If

                    ' Delete destination recipe before performing the copy.
                    File.Delete(newFilePath)

                    ' Copies the file.
                    File.Copy(recipeFilePath, newFilePath)
                    overwriteAll = True

                    Me.Log().Info($"Overwrote {recipeFilePath} to {newFilePath}")
                Else
                    ' Delete destination recipe before performing the copy.
                    File.Delete(newFilePath)

                    ' Cleared so the "overwrite the rest?" prompt is not repeated while silent
                    ' overwriting is on.
                    overwriteAll = False

                    ' Copies the file.
                    File.Copy(recipeFilePath, newFilePath)

                    Me.Log().Info($"Overwrote {recipeFilePath} to {newFilePath}")
                End If
            Else
                ' Copies the file.
                File.Copy(recipeFilePath, newFilePath)
                Me.Log().Info($"Copied {recipeFilePath} to {newFilePath}")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a collection of recipe names from the Gravity's Disk.
    ''' </summary>
    Public Function GetRecipeNamesFromDisk() As IEnumerable(Of FileExplorerItem) Implements IRecipeSvc2.GetRecipeNamesFromDisk
        Try
            Dim diskRecipesPath As String = RecipePath

            If Directory.Exists(diskRecipesPath) Then
                Return GetRecipesFromMedia(RecipePath)
            End If

        Catch ex As Exception
            Me.Log().ErrorException("Failed gettting recipe names from disk!", ex)
        End Try

        ' An empty list, not Nothing, is returned when the folder is missing or listing fails.
        Return New List(Of FileExplorerItem)
    End Function

    ''' <summary>
    ''' Builds a collection of recipe names from the Gravity's USB if available.
    ''' </summary>
    Public Function GetRecipeNamesFromUsb() As IEnumerable(Of FileExplorerItem) Implements IRecipeSvc.GetRecipeNamesFromUsb
        Dim recipes As New List(Of FileExplorerItem)

        Try
            ' Gets directories first
            Dim removableRecipesPath As String = RemovableRecipePath
            ' Listed before the USB check. If the folder does not exist, GetDirectories throws
            ' here and the whole result is empty, files included.
            Dim currentDirectories As IEnumerable(Of FileExplorerItem) = GetDirectories(removableRecipesPath)

            If _usbDetect.CheckUsb AndAlso Directory.Exists(removableRecipesPath) Then
                recipes.AddRange(GetRecipesFromMedia(removableRecipesPath))
            End If

            ' Folders are appended after the files, so files come first in the list.
            recipes.AddRange(currentDirectories)
        Catch ex As Exception
            Me.Log().ErrorException("Failed gettting recipe names from USB!", ex)
        End Try

        Return recipes
    End Function

    ''' <summary>
    ''' Gets the directories existing in the RecipePath.
    ''' </summary>
    ''' <param name="currentDirectoryPath">The current directory.</param>
    Public Function GetDirectories(currentDirectoryPath As String) As IEnumerable(Of FileExplorerItem) Implements IRecipeSvc2.GetDirectories
        Dim directoriesItems As IEnumerable(Of FileExplorerItem) =
            (From di As DirectoryInfo In New DirectoryInfo(currentDirectoryPath).GetDirectories()
             Where di.Attributes.HasFlag(FileAttributes.Directory)
             Select New FileExplorerItem(di.Name, di.LastWriteTime.ToString(), di.FullName, FileExplorerItemType.Directory))

        Return directoriesItems
    End Function

    ''' <summary>
    ''' Gets the Recipes existing in the RecipePath.
    ''' </summary>
    ''' <param name="recipesPath">The path to search recipes.</param>
    ''' <param name="includeDirectories">Optional flag to decide if the method should return the current directories before the files.</param>
    Public Function GetRecipesFromMedia(recipesPath As String, Optional includeDirectories As Boolean = False) As IEnumerable(Of FileExplorerItem) Implements IRecipeSvc.GetRecipesFromMedia
        Dim recipes As IEnumerable(Of String)

        ' Listing has a side effect: a missing folder is created, including on the USB stick.
        If Not Directory.Exists(recipesPath) Then Directory.CreateDirectory(recipesPath)

        ' Only the top folder is searched; recipes in subfolders are not listed.
        recipes = Directory.EnumerateFiles(recipesPath, "*.xml", SearchOption.TopDirectoryOnly)

        Dim recipesList As New List(Of FileExplorerItem)

        If includeDirectories Then
            recipesList.AddRange(GetDirectories(recipesPath))
        End If

        recipesList.AddRange(From filepath As String In recipes
                             Let fi As FileInfo = New FileInfo(filepath)
                             Let errorMessage As String = _GetSchemaMessage(filepath)
                             Let valid As Boolean = Not String.IsNullOrEmpty(errorMessage)
                             Select New FileExplorerItem(fi.Name, fi.LastWriteTime.ToString(), fi.DirectoryName, FileExplorerItemType.File) With {.IsInvalid = valid, .InvalidMessage = errorMessage})

        Return recipesList
    End Function

    Private Shared Function _GetSchemaMessage(filePath As String) As String
        Dim msg As String = ""
        ValidateSchema(filePath, msg)
        Return msg
    End Function

    Private _schemas As XmlSchemaSet = Nothing
    ''' <summary>
    ''' Built once on first read. If the resource fails to load, an empty set is cached and never
    ''' rebuilt.
    ''' </summary>
    ReadOnly Property Schemas As XmlSchemaSet Implements IRecipeFileSchema.Schemas
        Get
            If _schemas Is Nothing Then
                _schemas = New XmlSchemaSet

                Try
                    Dim schema As String

                    schema = My.Resources.SetupGraph
                    Dim schemaDocument = XDocument.Parse(schema)

                    _schemas.Add("", schemaDocument.CreateReader())
                Catch ex As Exception
                    Me.Log().Debug("Cannot find setup schema")
                End Try

            End If

            Return _schemas
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when no message was collected. msg receives all validation messages joined
    ''' with no separator, or the exception text. Being Shared, it rebuilds the schema set on every
    ''' call instead of using Schemas.
    ''' </summary>
    Shared Function ValidateSchema(filePath As String, ByRef msg As String) As Boolean
        Dim validationMsg As String = ""

        Try
            Dim schema As New XmlSchemaSet

            Dim schemaXDoc As XDocument
            Dim schemaContent As String

            schemaContent = My.Resources.SetupGraph
            schemaXDoc = XDocument.Parse(schemaContent)

            schema.Add("", schemaXDoc.CreateReader())

            Dim xdoc = XDocument.Load(filePath)

            xdoc.Validate(schema,
                          Sub(sender As Object, args As ValidationEventArgs)
                              validationMsg &= args.Message
                          End Sub, False)
        Catch ex As Exception
            ' Load or parse failures become the message, so a missing or malformed file counts as
            ' invalid.
            validationMsg &= ex.Message

        End Try

        msg = validationMsg

        Return String.IsNullOrEmpty(validationMsg)
    End Function

    ''' <summary>
    ''' Builds a collection of recipe names from the mold.
    ''' </summary>
    Public Function GetRecipeNamesFromMold() As IEnumerable(Of FileExplorerItem) Implements IRecipeSvc2.GetRecipeNamesFromMold
        Return {New FileExplorerItem("N/A", Date.Now.ToString, "N/A", FileExplorerItemType.File)}

    End Function

    ''' <summary>
    ''' Get a User Setting.
    ''' </summary>
    ''' <param name="settingName">User setting name.</param>
    Public Function GetUserSetting(settingName As String) As Object Implements IRecipeSvc.GetUserSetting
        Try
            Return _settings(settingName)
        Catch ex As Exception
            Dim msg As String = $"Failed getting user setting '{settingName}'"

            Me.Log().ErrorException(msg, ex)

            ' On failure Nothing is returned; the error text is only logged.
            Return Nothing
        End Try
    End Function
End Class

Public Class GatherDataSample
    Public Samples As Integer
    Public Success As Boolean
End Class
