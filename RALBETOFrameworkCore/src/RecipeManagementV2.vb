#Region " Imports... "

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports Splat
Imports RALBETO.Framework.Core.UI

''' <summary>
''' Recipe management utility available to the user
''' </summary>
Partial Public Class RecipeManagementV2
#End Region

#Region " Input for RecipeManagementV2... "

    Implements IEnableLogger

    ''' <summary>
    ''' The file systems that are used by this control
    ''' </summary>
    Protected FileSystems As IRecipeFileSystem() = Nothing

    ''' <summary>
    ''' Gets the active recipe document
    ''' </summary>
    Protected Overridable Function GetActiveRecipeDocument() As IRecipeContent

        ' A derived control must override this. The base throws.
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the active recipe name
    ''' </summary>
    Protected Overridable Function GetActiveRecipeName() As String

        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the file systems for this control
    ''' </summary>
    Protected Overridable Function GetFileSystems() As IRecipeFileSystem()

        ' Must return the array used by ValidateFileSystems. Nothing throws during load.
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the maximum length for recipe names
    ''' </summary>
    Protected Overridable Function GetMaximumRecipeNameLength() As Integer

        ' Passed to the keyboard as the name length limit for every rename and new directory.
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets whether to show the report button
    ''' </summary>
    Protected Overridable Function GetReportSupport() As Boolean

        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Creates a new recipe
    ''' </summary>
    Protected Overridable Sub CreateNewRecipe()

        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Loads a recipe
    ''' </summary>
    Protected Overridable Sub LoadRecipe(srcFileSystem As IRecipeFileSystem, name As String)

        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Processes a report for the active recipe
    ''' </summary>
    Protected Overridable Sub ProcessReport()

        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Process a report for the given recipe
    ''' </summary>
    Protected Overridable Sub ProcessReport(fileSystem As IRecipeFileSystem, item As IRecipeFileListItem)

        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Renames the active recipe
    ''' </summary>
    Protected Overridable Sub RenameActiveRecipe(name As String)

        Throw New NotImplementedException()
    End Sub

#End Region

#Region " Component flow... "

    ''' <summary>
    ''' The control is starting
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)

        'Check that we are not at design time, if we are never attempt to
        'load a configuration
        If DesignMode = False Then
            'Enable report support
            Report.Visible = GetReportSupport()

            'Fill in the resource text
            _I18NUpdate()

            'Setup the file systems
            FileSystems = GetFileSystems()
            ' This must run before AddShowButtons and the handler loop below. It throws if
            ' FileSystems is Nothing, has fewer than two non-Nothing entries, or has no permanent
            ' entry.
            ValidateFileSystems()

            'Setup the show buttons
            AddShowButtons()

            'Setup the file systems
            For Each recipeFileSystem In FileSystems
                ' Nothing entries get no handler and are never shown in a list.
                If recipeFileSystem Is Nothing Then Continue For
                AddHandler recipeFileSystem.AvailabilityChanged, AddressOf FileSystem_AvailabilityChanged
                ' Each file system is processed in FileSystems order. Through ActivateFileSystem,
                ' the first available one ends up on the left and the next on the right.
                UpdateFileSystem(recipeFileSystem)
            Next

            'Setup the active recipe
            ActiveRecipe.Text = GetActiveRecipeName()

            'Setup active recipe drag/drop
            _activeRecipeDragManager = New UI.DragManager(ActiveRecipe, False, Nothing)

            'Select the file systems to show
            UpdateFileSystemUI()
        End If
    End Sub

#End Region

#Region " Drag and drop... "

    ''' <summary>
    ''' Reports that the active recipe name changed
    ''' </summary>
    Protected Sub OnActiveRecipeNameChanged()

        'Drop whatever we were dragging of the active recipe as it is no
        'longer valid
        ActiveRecipe.Text = GetActiveRecipeName()
        ' Any drag of the active recipe still in progress is stopped. QueryContinueDrag reads
        ' _cancelDrag and cancels on its next call.
        CancelActiveRecipeDragDrop()
    End Sub

    ''' <summary>
    ''' Creates a new drag/drop cursor
    ''' </summary>
    Private Sub _CreateDragDropCursor(cursorText As String)

        'Create the custom drag cursor
        _dragAndDropCursor = New CustomDragCursor(cursorText)

        'Drag is not canceled
        _cancelDrag = False
    End Sub

    ''' <summary>
    ''' Returns whether dragging the active recipe
    ''' </summary>
    Private Function _IsActiveRecipe(e As System.Windows.Forms.DragEventArgs) As Boolean

        'Check if the data is active recipe drag data
        If DragDropHelpers.IsDataPresent(Of ActiveRecipeDragData)(e) = True Then

            ' ActiveRecipeDragData carries no fields. Its presence alone marks a drag of the
            ' active recipe.
            Return True
        End If

        'Return whether the data is the active recipe
        Return _IsActiveRecipe(DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e))
    End Function

    ''' <summary>
    ''' Returns whether dragging the active recipe
    ''' </summary>
    Private Function _IsActiveRecipe(fsDragData As RecipeManagementFileList.DragData) As Boolean

        'Check for no data
        If fsDragData Is Nothing Then

            ' With no list drag data, this is not the active recipe.
            Return False
        End If

        'Check for no recipe
        If fsDragData.IsDirectory = True Then

            ' A directory is never the active recipe.
            Return False
        End If

        'Return whether the data is the active recipe
        Return _IsActiveRecipe(fsDragData.FileSystem, fsDragData.Item.Name)
    End Function

    ''' <summary>
    ''' Returns whether the given file system item is the active recipe
    ''' </summary>
    Private Function _IsActiveRecipe(fs As IRecipeFileSystem, recipeName As String) As Boolean

        ' The recipe counts as active only at the root of an active file system (CanNavigateUp =
        ' False). A recipe with the same name inside a subdirectory is not the active one.
        Return fs.IsActiveSystem = True AndAlso
            fs.CanNavigateUp = False AndAlso
            recipeName = ActiveRecipe.Text
    End Function

    ''' <summary>
    ''' The active recipe is being dragged
    ''' </summary>
    Private Sub _activeRecipeDragManager_StartDrag(sender As Object, e As EventArgs) Handles _activeRecipeDragManager.StartDrag

        'Setup for the drag/drop
        _CreateDragDropCursor(ActiveRecipe.Text)

        'Start the drag/drop
        ActiveRecipe.DoDragDrop(New ActiveRecipeDragData(), DragDropEffects.All)

        'Reset the drag/drop cursor
        _dragAndDropCursor = Nothing
    End Sub

    ''' <summary>
    ''' Cancels the active recipe drag
    ''' </summary>
    Private Sub CancelActiveRecipeDragDrop()

        'Cancel the drag/drop
        _cancelDrag = True
    End Sub

    ''' <summary>
    ''' Provides the drag cursor for the active recipe
    ''' </summary>
    Private Sub ActiveRecipe_GiveFeedback(sender As Object, e As System.Windows.Forms.GiveFeedbackEventArgs) Handles ActiveRecipe.GiveFeedback

        'Send the custom drag cursor
        _dragAndDropCursor.GiveFeedback(e, _cancelDrag)
    End Sub

    ''' <summary>
    ''' Handles the active recipe drag
    ''' </summary>
    Private Sub ActiveRecipe_QueryContinueDrag(sender As Object, e As System.Windows.Forms.QueryContinueDragEventArgs) Handles ActiveRecipe.QueryContinueDrag

        'Check if cancel drags
        If _cancelDrag = True Then

            'Cancel the drag now
            e.Action = DragAction.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Shows the drag over of the active recipe
    ''' </summary>
    Private Sub ActiveRecipe_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ActiveRecipe.DragEnter, ActiveRecipe.DragOver

        'Set the drag over
        DragDropHelpers.SetEffect(e, _CanDropOnActive(e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Processes the drag over of the active recipe
    ''' </summary>
    Private Sub ActiveRecipe_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ActiveRecipe.DragDrop

        'Check if can drop
        If _CanDropOnActive(e) = True Then

            'Get the data to load
            Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

            'Load the recipe if it is valid
            If fsDragData.Item.IsValid = False Then

                UI.MessageBox.Show($"{LanguageI18N.I18N_RecipeIsInvalid}{vbCrLf}{vbCrLf}{fsDragData.Item.InvalidMessage}")
            Else

                'Ask if they want to load the recipe
                If UI.MessageBox.Show(String.Format(LanguageI18N.I18N_QLoadRecipe, fsDragData.Item.Name), MessageBoxButtons.YesNo) = DialogResult.Yes Then

                    'Load the recipe
                    LoadRecipe(fsDragData.FileSystem, fsDragData.Item.Name)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns whether the drag/drop can be dropped on the active recipe
    ''' </summary>
    Private Function _CanDropOnActive(e As System.Windows.Forms.DragEventArgs) As Boolean

        'Check for loadable recipe drag data
        Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

        'Check for no data
        If fsDragData Is Nothing Then

            Return False
        End If

        'Check for dropping on the active recipe
        If _IsActiveRecipe(fsDragData) = True Then

            Return False
        End If

        'Check for no recipe
        If fsDragData.IsDirectory = True Then

            Return False
        End If

        'Return if the recipe can be loaded
        Return fsDragData.Item.IsValid
    End Function

    ''' <summary>
    ''' Shows the drag over of the rename
    ''' </summary>
    Private Sub Rename_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Rename.DragEnter, Rename.DragOver

        'Set the drag over
        DragDropHelpers.SetEffect(e, _CanDropOnRename(e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Processes the drop of the rename
    ''' </summary>
    Private Sub Rename_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Rename.DragDrop

        'Check if can drop
        If _CanDropOnRename(e) = True Then

            'Check if the active recipe is being renamed
            If DragDropHelpers.IsDataPresent(Of ActiveRecipeDragData)(e) = True Then

                'Rename the active recipe
                _ShowRenamePopup()
            Else

                'Rename the requested item
                _ShowRenamePopup(DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns whether the drag/drop can be dropped for a rename
    ''' </summary>
    Private Function _CanDropOnRename(e As System.Windows.Forms.DragEventArgs) As Boolean

        'Check for dropping the active recipe
        If DragDropHelpers.IsDataPresent(Of ActiveRecipeDragData)(e) = True Then

            ' The active recipe can always be dropped on Rename.
            Return True
        End If

        'Check for loadable recipe drag data
        Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

        'Check for no data
        If fsDragData Is Nothing Then

            ' Anything other than list drag data is refused.
            Return False
        End If

        'Check for renaming a recipe or directory
        If fsDragData.Item IsNot Nothing Then Return True

        'Return if the directory can be renamed
        Return fsDragData.FileSystem.CanNavigateUp
    End Function

    ''' <summary>
    ''' Prompts the user for a new name
    ''' </summary>
    Private Function _GetNewName(originalName As String) As String

        'Get the new name
        If KeyBoardForm.ShowKeyBoard(originalName,
                                     LanguageI18N.I18N_EnterTheNewName,
                                     Nothing,
                                     GetMaximumRecipeNameLength(),
                                     False,
                                     False,
                                     Nothing,
                                     Nothing,
                                     True, AddressOf FilePathValidator.ValidateFileName) <>
            DialogResult.OK Then

            'Handle no name
            Return String.Empty
        End If

        'Get the name
        Dim recipeName = KeyBoardForm.Value.Replace("*", "")

        'Verify that we did not get the same name
        If recipeName = originalName Then

            'Treat as if no change
            Return String.Empty
        End If

        'Return the new name
        Return recipeName
    End Function

    ''' <summary>
    ''' Renames the active recipe
    ''' </summary>
    Private Sub _ShowRenamePopup()

        'Get the new name
        Dim newName = _GetNewName(ActiveRecipe.Text)

        'Check if renamed
        If String.IsNullOrEmpty(newName) = False Then

            'Rename the recipe
            For Each recipeFileSystem In FileSystems
                ' Every active file system renames its copy of the active recipe. Entries that are
                ' not active are left alone.
                If recipeFileSystem Is Nothing OrElse recipeFileSystem.IsActiveSystem = False Then Continue For
                ' After this loop, RenameActiveRecipe updates the application's name. The label is
                ' then re-read from GetActiveRecipeName, not from newName.
                recipeFileSystem.RenameActiveRecipe(newName)
            Next

            'Rename the name used by the application
            RenameActiveRecipe(newName)

            'Reset the active recipe name
            ActiveRecipe.Text = GetActiveRecipeName()
        End If
    End Sub

    ''' <summary>
    ''' Renames the active recipe
    ''' </summary>
    Private Sub _ShowRenamePopup(fsDragData As RecipeManagementFileList.DragData)

        'Check for active recipe
        If _IsActiveRecipe(fsDragData) = True Then

            ' An item that is the active recipe is renamed through the active-recipe path. That
            ' path also updates the application name and the label.
            _ShowRenamePopup()
            ' The file-system rename below must not run a second time for the same recipe.
            Return
        End If

        'Get the new name
        Dim newName = String.Empty
        ' DragData.Name is used because Item is Nothing when the whole current directory is
        ' dragged.
        Dim originalName = fsDragData.Name
        ' Repeats until a non-conflicting name is accepted. Cancelling, or entering the unchanged
        ' name, leaves without renaming.
        Do

            'Get the new name
            newName = _GetNewName(originalName)

            'Check if renamed
            If String.IsNullOrEmpty(newName) = True Then

                ' _GetNewName returns empty for a cancelled keyboard and for an unchanged name.
                Return

                'Check if renaming an already existing item
            ElseIf fsDragData.Item Is Nothing Then

                'Check for a conflict
                If fsDragData.FileSystem.DoesSiblingDirectoryExists(newName) = True Then

                    ' Item Nothing means the current directory itself is being renamed, so
                    ' conflicts are checked among its siblings. A conflict re-prompts with no
                    ' message.
                    Continue Do
                End If
            ElseIf fsDragData.Item.IsDirectory = True Then

                'Check for a conflict
                If fsDragData.FileSystem.DoesDirectoryExists(newName) = True Then

                    ' A directory conflict also re-prompts silently.
                    Continue Do
                End If
            Else

                ' An existing recipe may be replaced only if the user agrees. Declining asks for
                ' another name.
                If fsDragData.FileSystem.DoesRecipeExists(newName) = True AndAlso
                    UI.MessageBox.Show(String.Format(LanguageI18N.I18N_QDoYouWantToOverwrite, newName),
                                       MessageBoxButtons.YesNo) <> DialogResult.Yes Then

                    ' Returns to the keyboard with the rejected name's original as the starting
                    ' text.
                    Continue Do
                End If
            End If

            'Done entering a name
            Exit Do
        Loop

        'Rename the item
        fsDragData.FileSystem.Rename(fsDragData.Item, newName)
    End Sub

    ''' <summary>
    ''' Shows the drag enter/over for the delete button
    ''' </summary>
    Private Sub Delete_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Delete.DragEnter, Delete.DragOver
        ' Allows the drop only when _CanDropOnDelete accepts the data.
        DragDropHelpers.SetEffect(e, _CanDropOnDelete(e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Processes the drop into the delete button
    ''' </summary>
    Private Sub Delete_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Delete.DragDrop

        'Check for can drop
        If _CanDropOnDelete(e) = True Then

            'Get the data to delete
            Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

            'Check if deleting a directory
            If fsDragData.IsDirectory = True Then

                'Handle the deletion of a directory
                _DeleteDirectory(fsDragData)
            Else

                'Handle the deletion of a file
                _DeleteFile(fsDragData)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the deletion of a file
    ''' </summary>
    Private Sub _DeleteFile(fsDragData As RecipeManagementFileList.DragData)

        'Prompt the user before deleting
        If UI.MessageBox.Show(String.Format(LanguageI18N.I18N_AreYouSureToDelete, fsDragData.Name),
                              MessageBoxButtons.YesNo) = DialogResult.Yes Then

            'Delete the file
            fsDragData.FileSystem.Delete(fsDragData.Item)
        End If
    End Sub

    ''' <summary>
    ''' Handles the deletion of a directory
    ''' </summary>
    Private Sub _DeleteDirectory(fsDragData As RecipeManagementFileList.DragData)

        'Prompt the user before deleting
        If UI.MessageBox.Show(String.Format(fsDragData.FileSystem.DeleteDirectoryPrompt, fsDragData.FileSystem.GetFullPath(fsDragData.Item)),
                              MessageBoxButtons.YesNo) = DialogResult.Yes AndAlso
            UI.MessageBox.Show($"{LanguageI18N.I18N_ConfirmAllDeletionSecondNotice}",
                               MessageBoxButtons.YesNo, True) = DialogResult.Yes Then

            'Delete the file
            fsDragData.FileSystem.Delete(fsDragData.Item)
        End If
    End Sub

    ''' <summary>
    ''' Returns whether the drag/drop can be dropped to delete
    ''' </summary>
    Private Function _CanDropOnDelete(e As System.Windows.Forms.DragEventArgs) As Boolean

        'Check for recipe drag data
        Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

        'Check for no data
        If fsDragData Is Nothing Then

            ' Item Nothing is a drag of the whole current directory. It is deletable when at least
            ' one file in the list can be deleted.
            Return False
        ElseIf fsDragData.Item Is Nothing Then

            'Check for at least one deletable item
            For Each item In fsDragData.FileList.Items

                'Check if the item can be deleted
                If item.IsFile = True AndAlso fsDragData.FileSystem.CanDelete(item) = True Then

                    ' Directory entries in the list are not considered, only files.
                    Return True
                End If
            Next

            'No deletable items
            Return False
        Else

            'Return if the item can be deleted
            Return fsDragData.FileSystem.CanDelete(fsDragData.Item)
        End If
    End Function

    ''' <summary>
    ''' Shows the drag enter/over for the report button
    ''' </summary>
    Private Sub Report_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Report.DragEnter, Report.DragOver
        ' Allows the drop only when _CanDropOnReport accepts the data.
        DragDropHelpers.SetEffect(e, _CanDropOnReport(e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Processes the drop into the report button
    ''' </summary>
    Private Sub Report_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Report.DragDrop

        'Check for can drop
        If _CanDropOnReport(e) = True Then

            'Check if the active recipe is being reported
            If DragDropHelpers.IsDataPresent(Of ActiveRecipeDragData)(e) = True Then

                'Report is not removed as the active recipe is processed 
                ProcessReport()
            Else

                'Process the report 
                Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)
                ' Report data has already been checked to be a valid file, so Item is not Nothing
                ' here.
                ProcessReport(fsDragData.FileSystem, fsDragData.Item)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns whether the drag/drop can be dropped for a report
    ''' </summary>
    Private Function _CanDropOnReport(e As System.Windows.Forms.DragEventArgs) As Boolean

        'Check for dropping the active recipe
        If DragDropHelpers.IsDataPresent(Of ActiveRecipeDragData)(e) = True Then

            ' The active recipe can always be reported.
            Return True
        End If

        'Check for report related drag data
        Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

        'Check for no data
        If fsDragData Is Nothing Then

            ' Refused when neither kind of drag data is present.
            Return False
        End If

        'Return if a valid recipe was dragged
        Return fsDragData.Item IsNot Nothing AndAlso
            fsDragData.Item.IsFile = True AndAlso
            fsDragData.Item.IsValid = True
    End Function

#End Region

#Region " File Systems... "

    ''' <summary>
    ''' Shows the drag cursor when the item is being dragged/dropped
    ''' </summary>
    Private Sub _FileList_GiveFeedback(sender As Object, e As System.Windows.Forms.GiveFeedbackEventArgs) Handles LeftSideFileList.GiveFeedback, RightSideFileList.GiveFeedback

        'Send the custom drag cursor
        _dragAndDropCursor.GiveFeedback(e, False)
    End Sub

    ''' <summary>
    ''' Handles the opening of a directory
    ''' </summary>
    Private Sub _FileList_ItemDoubleClick(sender As Object, e As ScrollableTableV2.ItemEventArgs) Handles LeftSideFileList.ItemDoubleClick, RightSideFileList.ItemDoubleClick

        'Get who requested an item to be opened
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Get what needs to be opened
        Dim fileItem = DirectCast(e.Item, IRecipeFileListItem)

        'Check if the item is a directory
        If fileItem.IsDirectory = True Then

            'Update the current directory
            fileList.FileSystem.ChangeDirectory(fileItem.Name)
        ElseIf fileItem.IsValid = True AndAlso
            Not _IsActiveRecipe(fileList.FileSystem, fileItem.Name) Then

            'Load the recipe
            LoadRecipe(fileList.FileSystem, fileItem.Name)
        End If
    End Sub

    ''' <summary>
    ''' Handles the dropping of a file system item
    ''' </summary>
    Private Sub _FileList_ItemDragDrop(sender As Object, e As ScrollableTableV2.ItemDragEventArgs) Handles LeftSideFileList.ItemDragDrop, RightSideFileList.ItemDragDrop

        'Get the file list that was dragged over
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Get the item that was dragged over
        Dim fileItem = DirectCast(e.Item, IRecipeFileListItem)

        'Check if can drop
        If _CanDropOnItem(fileList, fileItem, e.DragEventArgs) = True Then

            'Handle the dropping of the file list item
            _HandleDropOnFileList(fileList, e.DragEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Handles the dragging over of a file system item
    ''' </summary>
    Private Sub _FileList_ItemDragValid(sender As Object, e As ScrollableTableV2.ItemDragEventArgs) Handles LeftSideFileList.ItemDragValid, RightSideFileList.ItemDragValid

        'Get the file list that was dragged over
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Get the item that was dragged over
        Dim fileItem = DirectCast(e.Item, IRecipeFileListItem)

        'Check for copy or move drag/drop
        DragDropHelpers.SetEffect(e.DragEventArgs, _CanDropOnItem(fileList, fileItem, e.DragEventArgs), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Shows the drag cursor when the item is being dragged/dropped
    ''' </summary>
    Private Sub _FileList_ItemGiveFeedback(sender As Object, e As ScrollableTableV2.ItemGiveFeedbackEventArgs) Handles LeftSideFileList.ItemGiveFeedback, RightSideFileList.ItemGiveFeedback

        'Send the custom drag cursor
        _dragAndDropCursor.GiveFeedback(e.GiveFeedbackEventArgs, False)
    End Sub

    ''' <summary>
    ''' Begins to drag a file system item
    ''' </summary>
    Private Sub _FileList_ItemStartDrag(sender As Object, e As ScrollableTableV2.ItemEventArgs) Handles LeftSideFileList.ItemStartDrag, RightSideFileList.ItemStartDrag

        'Get the file list that will be dragged
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Setup for the drag/drop
        _CreateDragDropCursor(String.Join(" ", e.Item.Encode))

        'Start the drag/drop
        fileList.DoDragDrop(New RecipeManagementFileList.DragData(fileList, DirectCast(e.Item, IRecipeFileListItem)), DragDropEffects.All)

        'Reset the drag/drop cursor
        _dragAndDropCursor = Nothing
    End Sub

    ''' <summary>
    ''' Creates a new directory
    ''' </summary>
    Private Sub _FileList_NewDirectory(sender As Object, e As EventArgs) Handles LeftSideFileList.NewDirectory, RightSideFileList.NewDirectory

        'Get the file list that needs a new directory
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Get the name for a new directory
        Dim newName = String.Empty
        ' Asks until a name that is not an existing directory is entered.
        Do

            'Get the new name
            newName = _GetNewName(String.Empty)

            'Check for no name
            If String.IsNullOrEmpty(newName) = True Then

                ' Cancelling or entering an empty name creates nothing.
                Return
            End If

            'Check for renaming an already existing item
            If fileList.FileSystem.DoesDirectoryExists(newName) = True Then

                UI.MessageBox.Show(LanguageI18N.I18N_DirectoryAlreadyExists)
                ' The same conflict shows the message again on every retry.
                Continue Do
            End If

            'Have a new folder name
            Exit Do
        Loop

        'Create the new folder
        fileList.FileSystem.CreateDirectory(newName)
    End Sub

    ''' <summary>
    ''' Processes a drop into the table
    ''' </summary>
    Private Sub _FileList_TableDragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles LeftSideFileList.TableDragDrop, RightSideFileList.TableDragDrop

        'Get the file list that was dragged over
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Check if can drop
        If _CanDropOnTable(fileList, e) = True Then

            'Handle the dropping of the file list item
            _HandleDropOnFileList(fileList, e)
        End If
    End Sub

    ''' <summary>
    ''' Shows the drag cursor over the table
    ''' </summary>
    Private Sub _FileList_TableDragValid(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles LeftSideFileList.TableDragValid, RightSideFileList.TableDragValid

        'Get the file list that was dragged over
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Check for copy or move drag/drop
        DragDropHelpers.SetEffect(e, _CanDropOnTable(fileList, e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Begins to drag a directory
    ''' </summary>
    Private Sub _FileList_TableStartDrag(sender As Object, e As EventArgs) Handles LeftSideFileList.TableStartDrag, RightSideFileList.TableStartDrag

        'Get the file list that will be dragged
        Dim fileList = DirectCast(sender, RecipeManagementFileList)

        'Get the cursor text
        Dim cursorText As String
        ' Below the root, the dragged directory is shown by its path.
        If fileList.FileSystem.CanNavigateUp = True Then

            'Get the directory
            cursorText = fileList.FileSystem.CurrentDirectory
        Else

            ' At the root there is no directory name, so the cursor shows the first column header.
            ' This needs at least one column definition.
            cursorText = fileList.FileSystem.ColumnDefinitions(0).HeaderValue
        End If

        'Setup for the drag/drop
        _CreateDragDropCursor(cursorText)

        'Start the drag/drop
        fileList.DoDragDrop(New RecipeManagementFileList.DragData(fileList, Nothing), DragDropEffects.All)

        'Reset the drag/drop cursor
        _dragAndDropCursor = Nothing
    End Sub

    ''' <summary>
    ''' Handles the dropping on the file list
    ''' </summary>
    Private Sub _HandleDropOnFileList(fileList As RecipeManagementFileList, e As System.Windows.Forms.DragEventArgs)

        'Check for the active recipe
        If DragDropHelpers.IsDataPresent(Of ActiveRecipeDragData)(e) = True Then

            'Check whether an active file system item was dragged
            If fileList.FileSystem.IsActiveSystem = True Then

                'Create a copy of the active recipe
                _CopyRecipe(fileList.FileSystem, _CopyName(ActiveRecipe.Text), AddressOf GetActiveRecipeDocument)
            Else

                'Save the active recipe to a new file
                _CopyRecipe(fileList.FileSystem, ActiveRecipe.Text, AddressOf GetActiveRecipeDocument)
            End If

            ' When the active recipe is dropped into an active file system, the copy gets the copy
            ' suffix rather than the active recipe's own name. Any other file system receives it
            ' under the same name.
            Return
        End If

        'Get the drag data
        Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

        'Check for same file system
        If fsDragData.FileList Is fileList Then

            If fsDragData.Item Is Nothing Then Return

            'Check for a directory
            If fsDragData.Item.IsDirectory = True Then

                'Directory copy
                _CopyDirectory(fsDragData.FileSystem, fsDragData.Item.Name, fsDragData.FileSystem, _CopyName(fsDragData.Item.Name))
            Else

                'Create a copy of the recipe
                _CopyRecipe(fsDragData.FileSystem, _CopyName(fsDragData.Item.Name), Function() fsDragData.FileSystem.GetDocument(fsDragData.Item.Name))
            End If

            ' A drop of an item on the same list always duplicates under a suffixed name. It is never a move.
            Return
        End If

        'Different file systems
        If fsDragData.Item Is Nothing Then

            'Copy all recipes in the directory
            fileList.IgnoreContentsChanged = True
            ' This overload copies between the two file systems' current directories as they
            ' stand. IgnoreContentsChanged is True only for the duration of the bulk copy.
            _CopyDirectoryRecipes(fsDragData.FileSystem, fileList.FileSystem)
            ' Restored as soon as the copy returns, so later changes refresh the list again.
            fileList.IgnoreContentsChanged = False
        ElseIf fsDragData.Item.IsDirectory = True Then

            'Handle a directory copy
            _CopyDirectory(fsDragData.FileSystem, fsDragData.Item.Name, fileList.FileSystem, fsDragData.Item.Name)
        Else

            'Handle a recipe copy
            _CopyRecipe(fileList.FileSystem, fsDragData.Item.Name, Function() fsDragData.FileSystem.GetDocument(fsDragData.Item.Name))
        End If
    End Sub

    ''' <summary>
    ''' Returns a name for a copy of a recipe
    ''' </summary>
    Private Function _CopyName(recipeName As String) As String

        ' Example: "Alpha" with I18N_Copy = "Copy" gives "Alpha-Copy". Copying that again gives
        ' "Alpha-Copy-Copy".
        Return recipeName & "-" & LanguageI18N.I18N_Copy
    End Function

    ''' <summary>
    ''' Creates a copy of the recipe
    ''' </summary>
    Private Sub _CopyRecipe(destFs As IRecipeFileSystem, recipeName As String, getContent As Func(Of IRecipeContent))

        'Check for conflict recipe directory
        If destFs.DoesDirectoryExists(recipeName) = True Then

            ' A directory with the recipe's name blocks the save outright. No overwrite is
            ' offered.
            UI.MessageBox.Show(String.Format(LanguageI18N.I18N_RecipeDirectoryConflict, recipeName),
                               MessageBoxButtons.OK)
            Return
        End If

        'Check for overwriting an existing recipe
        If destFs.DoesRecipeExists(recipeName) = True Then

            'Check if can overwrite
            If destFs.CanDeleteRecipe(recipeName) = False Then

                ' An existing recipe that the file system will not delete cannot be overwritten,
                ' so no prompt is shown.
                UI.MessageBox.Show(String.Format(LanguageI18N.I18N_CannotOverwriteConflict, recipeName),
                                   MessageBoxButtons.OK)
                Return
            End If

            'Prompt before overwriting
            If UI.MessageBox.Show(String.Format(LanguageI18N.I18N_QDoYouWantToOverwrite, recipeName),
                                  MessageBoxButtons.YesNo) = DialogResult.No Then

                ' Only an explicit No cancels. Yes falls through to the save.
                Return
            End If
        End If

        'Save the recipe
        destFs.Save(recipeName, getContent.Invoke())
    End Sub

    ''' <summary>
    ''' Copies the given directory to the destination directory
    ''' </summary>
    Private Sub _CopyDirectory(srcFs As IRecipeFileSystem, srcName As String, destFs As IRecipeFileSystem, destName As String)

        'Check for conflict recipe directory
        If destFs.DoesFileExists(destName) = True Then

            ' An existing file with the target name blocks the directory copy.
            UI.MessageBox.Show(String.Format(LanguageI18N.I18N_DirectoryFileConflict, destName),
                               MessageBoxButtons.OK)
            Return
        End If

        'Create the directory if not a directory
        If destFs.DoesDirectoryExists(destName) = False Then

            ' An existing directory is reused, so its recipes are merged with the copied ones.
            destFs.CreateDirectory(destName)
        End If

        'Copy all the recipes
        _CopyDirectoryRecipes(srcFs, srcName, destFs, destName)
    End Sub

    ''' <summary>
    ''' Copies all the recipes from the starting directory to a target directory
    ''' </summary>
    Private Sub _CopyDirectoryRecipes(srcFs As IRecipeFileSystem, srcName As String, destFs As IRecipeFileSystem, destName As String)

        'Attempt to navigating to the source directory
        Dim srcClone = srcFs.Clone
        ' ChangeDirectory is called on the clones, not on srcFs or destFs.
        srcClone.ChangeDirectory(srcName)

        'Attempt to navigating to the destination directory
        Dim destClone = destFs.Clone
        ' Same rule for the destination: only the clone is navigated.
        destClone.ChangeDirectory(destName)

        'Copy all the recipes
        _CopyDirectoryRecipes(srcClone, destClone)
    End Sub

    ''' <summary>
    ''' Copies all the recipes from the starting directory to a target directory
    ''' </summary>
    Private Sub _CopyDirectoryRecipes(srcFs As IRecipeFileSystem, destFs As IRecipeFileSystem)

        'Keep track if overwrite for everything has been selected
        Dim overwriteAll = False
        ' skipAll and overwriteAll start False for each bulk copy. Once one is set, later
        ' conflicts skip or overwrite without asking.
        Dim skipAll = False
        For Each srcItem In srcFs.GetItems()

            'Ignore directories
            If srcItem.IsDirectory = True Then

                ' Only recipes directly in the source directory are copied. Subdirectories are not
                ' recursed into.
                Continue For
            End If

            'Check for overwriting an existing recipe
            If destFs.DoesRecipeExists(srcItem.Name) = False Then

                ' A recipe that does not yet exist is saved without a prompt and without a log
                ' entry.
                destFs.Save(srcItem.Name, srcFs.GetDocument(srcItem.Name))
                Continue For
            ElseIf destFs.CanDelete(srcItem) = False Then

                'The existing recipe cannot be overwritten
                UI.MessageBox.Show(String.Format(LanguageI18N.I18N_CannotOverwriteConflict, srcItem.Name))
                ' The cannot-overwrite message is checked before skipAll and overwriteAll, so it
                ' appears for each such recipe even after "skip the rest" or "overwrite the rest".
                Continue For
            ElseIf skipAll = True Then

                'Do not overwrite the destination recipe
                Continue For
            ElseIf overwriteAll = False Then

                'Check if can overwrite
                If UI.MessageBox.Show(String.Format(LanguageI18N.I18N_QDoYouWantToOverwrite, srcItem.Name),
                                      MessageBoxButtons.YesNo) = DialogResult.Yes Then

                    'Overwrite all the recipes
                    overwriteAll = UI.MessageBox.Show(LanguageI18N.I18N_OverwriteTheRest, MessageBoxButtons.YesNo) = DialogResult.Yes
                Else

                    'Do not overwrite all the recipes
                    skipAll = UI.MessageBox.Show(LanguageI18N.I18N_DoYouWantToSkipTheRest, MessageBoxButtons.YesNo) = DialogResult.Yes
                    ' Answering No skips this recipe whatever the skip-the-rest answer was. That
                    ' answer only affects later conflicts.
                    Continue For
                End If
            End If

            'Save the recipe
            destFs.Save(srcItem.Name, srcFs.GetDocument(srcItem.Name))

            ' Only overwrites reach this line, so the log records overwritten recipes and not new
            ' ones.
            Me.Log.Info($"Overwrote {srcItem} in {destFs.CurrentDirectory}")
        Next
    End Sub

    ''' <summary>
    ''' Returns whether the drag/drop can be dropped on the table
    ''' </summary>
    Private Function _CanDropOnTable(fileList As RecipeManagementFileList, e As System.Windows.Forms.DragEventArgs) As Boolean

        'Check for dropping the active recipe
        If DragDropHelpers.IsDataPresent(Of ActiveRecipeDragData)(e) = True Then

            ' The active recipe can be dropped on any list.
            Return True
        End If

        'Check for recipe drag data
        Dim fsDragData = DragDropHelpers.GetData(Of RecipeManagementFileList.DragData)(e)

        'Check for no data
        If fsDragData Is Nothing Then

            ' Any list drag data is accepted on the table. The item under the cursor does not
            ' change the rules.
            Return False
        End If

        'Any recipe drag data can be dropped
        Return True
    End Function

    ''' <summary>
    ''' Returns whether the drag/drop can be dropped on the item
    ''' </summary>
    Private Function _CanDropOnItem(fileList As RecipeManagementFileList, fileItem As IRecipeFileListItem, e As System.Windows.Forms.DragEventArgs) As Boolean

        'Same rules as AllowDropOnTable
        Return _CanDropOnTable(fileList, e)
    End Function

    ''' <summary>
    ''' Validates the file systems
    ''' </summary>
    Private Sub ValidateFileSystems()

        'Check for no file systems
        If FileSystems Is Nothing Then

            ' Raised when GetFileSystems returns Nothing.
            Throw New NotImplementedException($"{Me.GetType()} did not set {NameOf(FileSystems)}")
        End If

        'Check for at least one permanent file system, and count funtional file systems
        Dim foundPermanent = False
        ' Only non-Nothing entries count toward the minimum.
        Dim fileSystemCount = 0
        For Each recipeFileSystem In FileSystems
            If recipeFileSystem Is Nothing Then Continue For
            fileSystemCount += 1
            If recipeFileSystem.IsPermanent = True Then

                foundPermanent = True
            End If
        Next

        'Check that we found at least one permanent file system
        If foundPermanent = False Then

            ' Checked before the count, so an array with no permanent entry reports this error
            ' first.
            Throw New NotSupportedException($"{Me.GetType()} must have at least one permanent file system in {NameOf(FileSystems)}")
        End If

        'Check for at least two file systems
        If fileSystemCount < 2 Then

            ' Example: {permanent, Nothing} counts 1 and throws, even though a permanent one is
            ' present.
            Throw New NotSupportedException($"{Me.GetType()} must have at least two file systems in {NameOf(FileSystems)}")
        End If
    End Sub

    ''' <summary>
    ''' Setup the show buttons
    ''' </summary>
    Private Sub AddShowButtons()

        'Set the contents of the first button
        Dim nonDefault = True
        ' The first file system gets no button. The second reuses the designer's ShowButton, and
        ' each later one gets a clone.
        For Each recipeFileSystem In FileSystems

            'Check for default
            If nonDefault = True Then

                'No longer default
                nonDefault = False
            ElseIf recipeFileSystem IsNot Nothing Then

                'Check for default
                Dim showButtonClone As Control
                ' Tag is Nothing only until the designer button is assigned in this loop.
                If ShowButton.Tag Is Nothing Then

                    'Setup the default button
                    showButtonClone = ShowButton
                Else
                    ' The clone copies properties but not event handlers, so Click is attached
                    ' below.
                    showButtonClone = CloneControl(ShowButton)
                    pnlShowButtons.Controls.Add(showButtonClone)
                    ' The suffix uses the panel's count after the add, so the first clone gets _2.
                    showButtonClone.Name &= String.Format("{0}_{1}", ShowButton.Name, pnlShowButtons.Controls.Count)
                    ' Only the designer button's Click is wired by Handles. Clones need this
                    ' explicit handler.
                    AddHandler showButtonClone.Click, AddressOf ShowButton_Click
                End If

                'Setup the show button
                showButtonClone.Tag = recipeFileSystem
                showButtonClone.Text = recipeFileSystem.ShowButtonText
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clones all the properties from the source control
    ''' </summary>
    Private Function CloneControl(src As Control) As Control

        'Create a clone of the source control
        Dim srcType = src.[GetType]
        ' The control type needs a public parameterless constructor.
        Dim dest As Control = Activator.CreateInstance(srcType)

        'Clone all the properties
        For Each srcProperty In srcType.GetProperties(BindingFlags.Instance Or BindingFlags.Public)
            ' Read-only properties and WindowTarget are not copied.
            If srcProperty.CanWrite = False OrElse srcProperty.Name = "WindowTarget" Then

                'Skip properties that cannot be set
                Continue For
            End If

            'Check for hidden property
            Dim propertyBrowsable = srcProperty.GetCustomAttribute(Of BrowsableAttribute)
            ' Properties marked Browsable(False) are not copied.
            If propertyBrowsable IsNot Nothing AndAlso propertyBrowsable.Browsable = False Then

                Continue For
            End If

            'Set the property value
            srcProperty.SetValue(dest, srcProperty.GetValue(src))
        Next

        'Return the clone
        Return dest
    End Function

    ''' <summary>
    ''' Updates the availability of a file system
    ''' </summary>
    Private Sub FileSystem_AvailabilityChanged(sender As Object, e As EventArgs)

        'Check if needs to be invoked
        If InvokeRequired = True Then

            'Invoke the activation
            BeginInvoke(New MethodInvoker(Sub() FileSystem_AvailabilityChanged(sender, e)))
            ' BeginInvoke queues the update on the UI thread and does not wait for it.
            Return
        End If

        'Check if disposing
        If Not Parent Is Nothing Then

            'Update the availability of the file system
            UpdateFileSystem(DirectCast(sender, IRecipeFileSystem))

            'Update the file systems
            UpdateFileSystemUI()
        End If
    End Sub

    ''' <summary>
    ''' Updates the availability of a file system
    ''' </summary>
    Private Sub UpdateFileSystem(fs As IRecipeFileSystem)

        'Check for availabile file system
        If fs.IsAvailable = True Then

            'Handle the availability of the file system
            ActivateFileSystem(fs)
        Else

            'Handle the unavailability of the file system
            DeactivateFileSystem(fs)
        End If
    End Sub

    ''' <summary>
    ''' Handles the a file system becoming available
    ''' </summary>
    Private Sub ActivateFileSystem(fs As IRecipeFileSystem)

        'Check if we do not have a selected recipe device
        If LeftSideFileList.FileSystem Is Nothing Then

            'Select the active/first recipe device
            LeftSideFileList.FileSystem = fs
            ' The first file system to become available, in FileSystems order, takes the left
            ' side.
            Return
        End If

        'Get the index of the new and current drives
        Dim fsIndex = FileSystems.ToList.IndexOf(fs)
        ' A lower index in FileSystems wins the left side. For example, if the left list shows
        ' index 2 and index 0 becomes available, index 0 moves to the left and index 2 is offered
        ' to the right side instead.
        Dim currentIndex = FileSystems.ToList.IndexOf(LeftSideFileList.FileSystem)

        'Check if  the new device should be the selected drive
        If fsIndex < currentIndex Then

            'Make the drive selected
            Dim currentFs = LeftSideFileList.FileSystem
            ' The displaced file system goes on to the right-side check below, so it is not simply
            ' dropped.
            LeftSideFileList.FileSystem = fs

            'Reattach the new device
            fs = currentFs
        End If

        'Check if we do not have a non programming recipe device
        If RightSideFileList.FileSystem Is Nothing Then

            'Select the first enabled device
            RightSideFileList.FileSystem = fs
            ' The right side is filled only when it is empty. Otherwise the offered file system
            ' stays off screen until a show button selects it.
            Return
        End If
    End Sub

    ''' <summary>
    ''' Handles the removal of a file system item
    ''' </summary>
    Private Sub DeactivateFileSystem(fs As IRecipeFileSystem)

        'Check for active file system being disabled
        If fs Is LeftSideFileList.FileSystem Then

            'Attempt to change the active file system
            DeactivateLeftSideFileSystem()
        ElseIf fs Is RightSideFileList.FileSystem Then

            'Attempt to change the selected file system
            DeactivateRightSideFileSystem()
        End If
    End Sub

    ''' <summary>
    ''' Deactivates the left side file system
    ''' </summary>
    Private Sub DeactivateLeftSideFileSystem()

        'Select a file system other than the one being deactivated
        For Each fs In FileSystems
            ' The one being deactivated is expected to report IsAvailable = False, so it is passed
            ' over here.
            If fs Is Nothing OrElse fs.IsAvailable = False Then Continue For

            'Select the file system
            LeftSideFileList.FileSystem = fs
            ' The newly chosen left file system may be the one already on the right. In that case
            ' the right side is re-chosen so both lists never show the same file system.
            If fs Is RightSideFileList.FileSystem Then

                DeactivateRightSideFileSystem()
            End If

            Return
        Next

        ' This is reached only when no file system in the array reports IsAvailable.
        Throw New Exception("No active file system found")
    End Sub

    ''' <summary>
    ''' Deactivates the right side file system
    ''' </summary>
    Private Sub DeactivateRightSideFileSystem()

        ' Picks the first available file system that is not on the left, in array order.
        For Each fs In FileSystems

            'Check for available file system that is not already the left side file system
            If fs IsNot Nothing AndAlso fs.IsAvailable = True AndAlso LeftSideFileList.FileSystem IsNot fs Then

                'Found another file system
                RightSideFileList.FileSystem = fs
                Return
            End If
        Next

        'Cannot change the file system
        RightSideFileList.FileSystem = Nothing
        ' With no candidate, the right list is left without a file system.
        Return
    End Sub

#End Region

#Region " Show Buttons... "

    ''' <summary>
    ''' Shows the requested file system
    ''' </summary>
    Private Sub ShowButton_Click(sender As Object, e As EventArgs) Handles ShowButton.Click

        'Get the button that was clicked
        Dim clickedButton = DirectCast(sender, Control)

        'Select the file system to view
        RightSideFileList.FileSystem = DirectCast(clickedButton.Tag, IRecipeFileSystem)
    End Sub

#End Region

#Region " I18N... "

    ''' <summary>
    ''' Load the I18N values
    ''' </summary>
    Private Sub _I18NUpdate()

        ' These values replace the designer text at load time.
        ActiveRecipeLabel.Text = LanguageI18N.I18N_ActiveRecipeLabel
        NewRecipe.Text = LanguageI18N.I18N_NewRecipe
        RecipeInstructions.Text = LanguageI18N.I18N_RecipeInstructions
        DragInstructions.Text = LanguageI18N.I18N_DragRecipesInstructions
        Rename.Text = LanguageI18N.I18N_Rename
        Delete.Text = LanguageI18N.I18N_Delete
        Report.Text = LanguageI18N.I18N_Report
    End Sub

#End Region

#Region " File System Changes... "

    ''' <summary>
    ''' Updates the buttons and instructions
    ''' </summary>
    Private Sub UpdateFileSystemUI()

        ' Show buttons are updated before the mount instructions.
        UpdateShowButtonVisibility()
        _UpdateInstructions()
    End Sub

    ''' <summary>
    ''' Updates the visiblity of the show buttons
    ''' </summary>
    Private Sub UpdateShowButtonVisibility()

        'Show the buttons if 2 or more file systems are available
        Dim visibleCount = 0
        ' Counts only the buttons that would actually offer a choice.
        For Each showButtonObj In pnlShowButtons.Controls

            'Check if the file system is supposed to be visible
            Dim showButtonControl = DirectCast(showButtonObj, Control)
            Dim fs = DirectCast(showButtonControl.Tag, IRecipeFileSystem)
            ' The file system on the left never gets a visible button, and neither does one that
            ' is unavailable. Buttons with no Tag also stay hidden.
            Dim isVisible = fs IsNot Nothing AndAlso fs IsNot LeftSideFileList.FileSystem AndAlso fs.IsAvailable
            If isVisible = True Then

                'Update the visibility counter
                visibleCount += 1

                'Update the selected button
                CType(showButtonControl, UI.MenuButton).IsSelected = fs Is RightSideFileList.FileSystem
            End If

            'Update the visiblity of the button
            showButtonControl.Visible = isVisible
        Next

        'Check if we can show the buttons
        pnlShowButtons.Visible = visibleCount > 1

        'Check if the buttons can be shown
        If pnlShowButtons.Visible = True Then

            'Update the visible buttons
            For Each showButtonObj In pnlShowButtons.Controls

                'Update the button
                Dim visibleMenuButton = DirectCast(showButtonObj, UI.MenuButton)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Updates the instructions based on what device is to be inserted
    ''' </summary>
    Private Sub _UpdateInstructions()

        'Init instructions
        Dim instructions As New List(Of String)

        'Go through all potential file systems
        For Each fs In FileSystems

            'Check if the file system supports instructions
            If fs IsNot Nothing AndAlso fs.NeedsMountInstructions = True AndAlso
                fs.IsAvailable = False Then

                'Show the mount instructions
                instructions.Add(fs.MountInstructions)
            End If
        Next

        'Update the visibility of the instructions
        If instructions.Count = 0 Then

            ' With nothing to mount, the label is hidden and its old text is kept.
            InsertUsbInstructions.Visible = False
            Return
        End If

        'Update the instructions
        InsertUsbInstructions.Visible = True
        ' One line per unavailable file system that has mount instructions, in FileSystems order.
        InsertUsbInstructions.Text = String.Join(VbCrLf, instructions)
    End Sub

#End Region

#Region " Toolbar Operations... "

    ''' <summary>
    ''' Create a new recipe
    ''' </summary>
    Private Sub NewRecipe_Click(sender As Object, e As EventArgs) Handles NewRecipe.Click
        ' CreateNewRecipe is supplied by the derived control.
        CreateNewRecipe()
    End Sub

#End Region

#Region " Drag Manager For ActiveRecipe... "

    ''' <summary>
    ''' Holds the active recipe drag manager
    ''' </summary>
    Private WithEvents _activeRecipeDragManager As UI.DragManager

#End Region

#Region " File List/Table Drag/Drop Handlers... "

    ''' <summary>
    ''' Holds the custom drag/drop cursor
    ''' </summary>
    Private _dragAndDropCursor As CustomDragCursor

    ''' <summary>
    ''' Holds whether the drag was canceled
    ''' </summary>
    Private _cancelDrag As Boolean

    ''' <summary>
    ''' Data dragged for the active recipe
    ''' </summary>
    Private Class ActiveRecipeDragData
    End Class

#End Region

End Class
