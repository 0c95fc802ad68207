' Lists and moves recipes between the active-recipe label, the mold slots, the local recipe folder
' and a USB drive, mostly by drag and drop onto lists, buttons and labels. Every drop is converted
' by _GetDragDropData into a DragDropData record, and its Source, Index and SelectedIndex choose
' the action. File work goes through the IRecipeSvc2 service taken from Splat's Locator, and each
' change ends with _LoadRecipesTable redrawing the affected list. The USB list also browses
' folders, with _currentDirectoryNavigated and _lastDirectoryNavigated holding the shown folder
' and its parent. Handlers are wired in Load, which relies on the services the constructor
' resolved.
Imports System.IO
Imports RALBETO.Framework.Core.UI

Imports Splat

Public Class RecipesManagement
    Implements IEnableLogger

    Private Delegate Sub _UpdateRecipeNameOnMediaDelegate(name As String, newName As String, deleteOriginal As Boolean)

    Private Delegate Sub _SaveMediaToMediaDelegate(sourcePath As String, ByRef overwrite As Boolean, bypassAll As Boolean)

    ''' <summary>
    ''' Signature of SaveMoldRecipeToUSB and SaveMoldRecipeToDisk. _SaveRecipeToMedia reads
    ''' overwrite back after each call: a True value makes it ask whether to overwrite the rest, and
    ''' bypassAll passes on a "yes to all" answer already given.
    ''' </summary>
    Private Delegate Sub _SaveMoldRecipeToMediaDelegate(moldIndex As Integer, recipesPath As String, ByRef overwrite As Boolean, bypassAll As Boolean)

    ''' <summary>
    ''' Signature of SaveActiveRecipeToUsb and SaveActiveRecipeToDisk; overwrite is read back in the
    ''' same way as for the mold delegate.
    ''' </summary>
    Private Delegate Sub _SaveActiveRecipeToMediaDelegate(recipeName As String, recipesPath As String, ByRef overwrite As Boolean)

    ''' <summary>
    ''' Refreshes a list from a fixed location, such as the disk recipe folder or the USB root.
    ''' </summary>
    Public Delegate Function GetRecipeNamesFromMediaDelegate() As IEnumerable(Of FileExplorerItem)

    ''' <summary>
    ''' Refreshes a list from a given folder; _SaveRecipeToMedia uses it in place of the folder-less
    ''' delegate whenever it is supplied.
    ''' </summary>
    Public Delegate Function GetRecipeNamesFromMediaDelegate2(directoryPath As String) As IEnumerable(Of FileExplorerItem)

    ''' <summary>
    ''' Caption of the first USB row while inside a subfolder; the constructor swaps in the
    ''' localized word but keeps the leading "&lt; ".
    ''' </summary>
    Private _metaBackPrepend As String = "< BACK"

    ''' <summary>
    ''' RecipesOnUsb.CancelDragDropOn refuses drags of rows starting with this, so the back row can
    ''' be double-clicked but never dragged.
    ''' </summary>
    Private _backSymbol As String = "<"

    ''' <summary>
    ''' Resolved from Locator in the constructor; CheckUsb, DriveLetter and the Detected/Deleted
    ''' events drive what the USB list shows.
    ''' </summary>
    Protected WithEvents _usbDetect As UsbDetect

    ''' <summary>
    ''' Resolved from Locator in the constructor; every list load, copy, rename and delete goes
    ''' through it.
    ''' </summary>
    Protected WithEvents _recipeSvc As IRecipeSvc2

    Private _userInterfaceSettings As Specialized.NameValueCollection

    ''' <summary>
    ''' One tooltip reused on every hover of the breadcrumb label.
    ''' </summary>
    Private _breadcrumbToolTip As ToolTip = New ToolTip()

    Public Sub New()
        ' Defaults to the layout without the mold list.
        Me.New(False)
    End Sub

    ''' <summary>
    ''' When displayMold is False the mold list is hidden and the disk list takes over its location
    ''' and size. Both service lookups and the table setup are skipped in design mode, so the
    ''' designer never touches the Locator.
    ''' </summary>
    Public Sub New(displayMold As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            ' Keeps the "< " prefix so the localized back row still starts with _backSymbol.
            _metaBackPrepend = String.Format("< {0}", LanguageI18N.I18N_Back)
            Me.DisplayMold = displayMold

            If Not displayMold Then
                Me.RecipesOnMold.Visible = False
                Me.RecipesOnDisk.Location = Me.RecipesOnMold.Location
                Me.RecipesOnDisk.Size = Me.RecipesOnMold.Size
            End If
            _userInterfaceSettings = DirectCast(System.Configuration.ConfigurationManager.GetSection("userInterfaceSettings"), Collections.Specialized.NameValueCollection)
            Me._recipeSvc = DirectCast(Locator.Current.GetService(GetType(IRecipeSvc2), Nothing), IRecipeSvc2)
            Me._usbDetect = DirectCast(Locator.Current.GetService(GetType(UsbDetect), Nothing), UsbDetect)
            ' Column 0 holds the recipe name, so whole-table drags take each row's name from that
            ' column.
            Me.RecipesOnDisk.IndexToDragContentDisplay = 0
            Me.RecipesOnUsb.IndexToDragContentDisplay = 0
            Me.RecipesOnDisk.Initialize()
            Me.RecipesOnUsb.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Set by a mouse press on the ActiveRecipe label and cleared on release, leave or drag start.
    ''' </summary>
    Private _mouseDown As Boolean
    Private _mouseDownLocation As Point

    ''' <summary>
    ''' Starts a drag only after the pointer moves at least 5 pixels from the press point, compared
    ''' as squared distance against 25. Example: a move of 3 and 4 pixels gives 9 + 16 = 25, so
    ''' True; 3 and 3 gives 18, so False.
    ''' </summary>
    Private Function MouseMovedFarEnough(currentLocation As Point) As Boolean
        If Not _mouseDown Then Return False
        Dim deltaX = _mouseDownLocation.X - currentLocation.X
        Dim deltaY = _mouseDownLocation.Y - currentLocation.Y
        Return deltaX * deltaX + deltaY * deltaY >= 25
    End Function

    ''' <summary>
    ''' Created fresh for each drag started from the active label; GiveFeedback only changes its
    ''' effect and shows it.
    ''' </summary>
    Private _replacementDragAndDropCursor As CustomDragCursor

#Region "Load handlers"

    ''' <summary>
    ''' Every event handler is attached here, so nothing responds to drops until the control has
    ''' loaded.
    ''' </summary>
    Private Sub ucSetupRecipesManagement_Load(s As Object, ev As EventArgs) Handles Me.Load
        If Not Me.DesignMode Then


            ' Subscribes and then applies the current language at once, so captions are right
            ' before any language change arrives.
            AddHandler Language.LanguageChanged, AddressOf _I18NUpdate
            _I18NUpdate()

            ' Sets the initial USB state from a direct check before subscribing, since a drive
            ' already present raises no Detected event.
            _UsbDetected(_usbDetect.CheckUsb())
            ' These events may arrive off the UI thread; _UsbDetected marshals itself with
            ' BeginInvoke.
            AddHandler _usbDetect.Detected, Sub()
                                                _UsbDetected(True)
                                            End Sub
            AddHandler _usbDetect.Deleted, Sub()
                                               _UsbDetected(False)
                                           End Sub


            AddHandler ActiveRecipe.MouseDown, Sub(sender As Object, e As MouseEventArgs)
                                                   _mouseDown = True
                                                   _mouseDownLocation = e.Location
                                               End Sub
            AddHandler ActiveRecipe.MouseMove, Sub(sender As Object, e As MouseEventArgs)
                                                   If MouseMovedFarEnough(e.Location) Then
                                                       ' The label's text is used as both content and name,
                                                       ' with ActiveRecipe as the source, so drop handlers
                                                       ' can tell the active recipe from list rows.
                                                       Dim dataObject = _ActivateReplacementCursor(RecipesManagementSource.ActiveRecipe, ActiveRecipe.Text, ActiveRecipe.Text)
                                                       ' Cleared before the drag: the label still gets mouse
                                                       ' moves while it runs (Mono), and each would start a
                                                       ' drag of its own, which loses the drop.
                                                       _mouseDown = False
                                                       ActiveRecipe.DoDragDrop(dataObject, DragDropEffects.All)
                                                   End If
                                               End Sub
            AddHandler ActiveRecipe.MouseLeave, Sub()
                                                    _mouseDown = False
                                                End Sub
            AddHandler ActiveRecipe.MouseUp, Sub()
                                                 _mouseDown = False
                                             End Sub
            ' Only single, non-folder rows are accepted; a whole-table drag (SelectedIndex -1) is
            ' refused explicitly.
            AddHandler ActiveRecipe.DragEnter, Sub(sender As Object, e As DragEventArgs)
                                                   If Not _IsDirectory(e) Then
                                                       Dim data = _GetDragDropData(e)
                                                       If data IsNot Nothing Then
                                                           If data.SelectedIndex = -1 Then
                                                               e.Effect = DragDropEffects.None
                                                               Return
                                                           End If
                                                           e.Effect = DragDropEffects.All
                                                       End If
                                                   End If
                                               End Sub

            AddHandler ActiveRecipe.DragDrop, AddressOf _ActiveRecipeDragDropHandler
            ' GiveFeedback fires on the drag source, so this only runs for drags started from the
            ' label, whose cursor _ActivateReplacementCursor has just created. Copy is tested
            ' first, so an effect mask holding both Copy and Move shows the copy cursor.
            AddHandler ActiveRecipe.GiveFeedback, Sub(sender As Object, e As GiveFeedbackEventArgs)
                                                      e.UseDefaultCursors = False
                                                      If (e.Effect And DragDropEffects.Copy) = DragDropEffects.Copy Then
                                                          _replacementDragAndDropCursor.gEffect = gCursorLib.gCursor.eEffect.Copy
                                                      ElseIf (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
                                                          _replacementDragAndDropCursor.gEffect = gCursorLib.gCursor.eEffect.Move
                                                      Else
                                                          _replacementDragAndDropCursor.gEffect = gCursorLib.gCursor.eEffect.No
                                                      End If
                                                      Cursor.Current = _replacementDragAndDropCursor.gCursor
                                                  End Sub


            ' Rename takes single, non-folder rows only.
            AddHandler Rename.DragEnter, Sub(sender As Object, e As DragEventArgs)
                                             Dim data = _GetDragDropData(e)
                                             If data IsNot Nothing AndAlso Not _IsDirectory(e) AndAlso data.SelectedIndex <> -1 Then
                                                 e.Effect = DragDropEffects.All
                                             End If
                                         End Sub
            AddHandler Rename.DragDrop, Sub(sender As Object, e As DragEventArgs)
                                            Dim data = _GetDragDropData(e)
                                            If data IsNot Nothing AndAlso Not _IsDirectory(e) Then
                                                ' Index -1 on a mold drag is the whole mold, which
                                                ' has no single name to rename.
                                                If data.Index = -1 And data.Source = RecipesManagementSource.RecipesOnMold Then
                                                    MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
                                                    Return
                                                End If
                                                If data.SelectedIndex <> -1 Then
                                                    _ShowRenamePopup(data.Name, data.Source, data.Index)
                                                End If
                                            End If
                                        End Sub
            ' Accepts whole-table drags as well, which go to the bulk-delete branch below.
            AddHandler Delete.DragEnter, Sub(sender As Object, e As DragEventArgs)
                                             If Not _IsDirectory(e) Then
                                                 e.Effect = DragDropEffects.All
                                             End If
                                         End Sub
            AddHandler Delete.DragDrop, Sub(sender As Object, e As DragEventArgs)
                                            Dim data = _GetDragDropData(e)
                                            If data IsNot Nothing AndAlso Not _IsDirectory(e) Then
                                                ' The checks run in order: the active label, a disk
                                                ' row naming the active recipe (case-insensitive),
                                                ' the whole mold, and any content containing "none".
                                                ' Each check stops the drop with its own message.
                                                If data.Source = RecipesManagementSource.ActiveRecipe Then
                                                    MessageBox.Show(LanguageI18N.I18N_ActiveRecipeCannotBeDeleted)
                                                    Return
                                                End If
                                                If data.Source = RecipesManagementSource.RecipesOnDisk And data.Content.Contains(_recipeSvc.GetActiveRecipeName(), StringComparer.CurrentCultureIgnoreCase) Then
                                                    MessageBox.Show(LanguageI18N.I18N_ActiveRecipeCannotBeDeleted)
                                                    Return
                                                End If
                                                If data.Index = -1 And data.Source = RecipesManagementSource.RecipesOnMold Then
                                                    MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
                                                    Return
                                                End If
                                                If data.Content.Contains("none", StringComparer.CurrentCultureIgnoreCase) Then
                                                    MessageBox.Show(LanguageI18N.I18N_InvalidRecipeToDelete)
                                                    Return
                                                End If

                                                If data.SelectedIndex <> -1 Then
                                                    If MessageBox.Show(String.Format(LanguageI18N.I18N_AreYouSureToDelete, data.Name), MessageBoxButtons.YesNo) = DialogResult.Yes Then
                                                        Select Case data.Source
                                                            Case RecipesManagementSource.RecipesOnMold
                                                                ' Mold rows show slot numbers from 1 while the
                                                                ' service takes a zero-based slot. Example: row "3"
                                                                ' deletes slot 2.
                                                                Dim moldIndex = data.Index - 1
                                                                _recipeSvc.DeleteRecipeFromMold(moldIndex)
                                                                _LoadRecipesTable(RecipesOnMold, _recipeSvc.GetRecipeNamesFromMold())
                                                            Case RecipesManagementSource.RecipesOnUsb
                                                                ' Deletes from the folder being browsed, or from the
                                                                ' USB recipe root when none is open, then reloads
                                                                ' that same folder.
                                                                Dim currentMedia = If(String.IsNullOrEmpty(_currentDirectoryNavigated), Me._recipeSvc.RemovableRecipePath, _currentDirectoryNavigated)
                                                                _recipeSvc.DeleteRecipeFromUsb(data.Name, currentMedia)
                                                                _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipesFromMedia(currentMedia, True))
                                                            Case RecipesManagementSource.RecipesOnDisk
                                                                _recipeSvc.DeleteRecipeFromDisk(data.Name)
                                                                _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
                                                        End Select
                                                    End If
                                                Else
                                                    ' No single row was picked, so this is a whole-table
                                                    ' drop.
                                                    Select Case data.Source
                                                        Case RecipesManagementSource.RecipesOnMold
                                                            MessageBox.Show(String.Format(LanguageI18N.I18N_AreYouSureToDelete, data.Name), MessageBoxButtons.YesNo)
                                                        Case RecipesManagementSource.RecipesOnUsb
                                                            ' Needs two confirmations, then deletes the .xml
                                                            ' file of every recipe listed for the breadcrumb
                                                            ' folder. The list reloads whatever the answers
                                                            ' were.
                                                            If MessageBox.Show(String.Format(LanguageI18N.I18N_ConfirmDeleteFilesInDirectory, _BreadcrumbPath), MessageBoxButtons.YesNo) = DialogResult.Yes AndAlso MessageBox.Show($"{LanguageI18N.I18N_ConfirmAllDeletionSecondNotice}", MessageBoxButtons.YesNo, True) = DialogResult.Yes Then
                                                                For Each recipeFilePath In _recipeSvc.GetRecipesFromMedia(_BreadcrumbPath, False).Select(Function(r) Path.Combine(r.DirectoryFullPath, $"{r.Name}.xml"))
                                                                    File.Delete(recipeFilePath)
                                                                Next
                                                            End If
                                                            _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipesFromMedia(_BreadcrumbPath, True))
                                                        Case RecipesManagementSource.RecipesOnDisk
                                                            If MessageBox.Show($"{LanguageI18N.I18N_ConfirmTabletAllDeletion}", MessageBoxButtons.YesNo) = DialogResult.Yes AndAlso MessageBox.Show($"{LanguageI18N.I18N_ConfirmAllDeletionSecondNotice}", MessageBoxButtons.YesNo, True) = DialogResult.Yes Then
                                                                ' Deletes every disk recipe except the one whose
                                                                ' name equals the active recipe name.
                                                                For Each recipeName In _recipeSvc.GetRecipeNamesFromDisk().Select(Function(r) r.Name).Where(Function(r) r <> _recipeSvc.GetActiveRecipeName())
                                                                    _recipeSvc.DeleteRecipeFromDisk(recipeName)
                                                                Next
                                                            End If
                                                            _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
                                                    End Select
                                                End If
                                            End If
                                        End Sub

            ' In mold mode the two buttons switch between the disk list and the USB list.
            AddHandler ShowDisk.Click, Sub()
                                           _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
                                           _ShowUsbVisibility(False)
                                       End Sub
            AddHandler ShowUSB.Click, Sub()
                                          _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipeNamesFromUsb())
                                          _ShowUsbVisibility(True)
                                      End Sub

            ' The first disk and mold loads run on the thread pool and may finish in either order;
            ' _LoadRecipesTable posts the table updates back to the UI thread.
            System.Threading.Tasks.Task.Run(Sub()
                                                _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
                                            End Sub)

            System.Threading.Tasks.Task.Run(Sub()
                                                _LoadRecipesTable(RecipesOnMold, _recipeSvc.GetRecipeNamesFromMold())
                                            End Sub)

            ActiveRecipe.Text = Me._recipeSvc.GetActiveRecipeName()


            ' Drops onto the USB list act only while a drive is present, after the invalid and
            ' "none" checks.
            AddHandler RecipesOnUsb.DragDrop, Sub(sender As Object, e As DragEventArgs)
                                                  Dim data As DragDropData = _GetDragDropData(e)
                                                  If data Is Nothing Then
                                                      Return
                                                  End If

                                                  If data.IsInvalid Then
                                                      MessageBox.Show($"{LanguageI18N.I18N_RecipeIsInvalid}{vbCrLf}{vbCrLf}{data.InvalidMessage}")
                                                      Return
                                                  End If

                                                  If data.Name.ToLower().Contains("none") Then
                                                      MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
                                                      Return
                                                  End If

                                                  If _usbDetect.CheckUsb() Then
                                                      ' A whole disk table dropped here copies the entire
                                                      ' recipe folder into the folder shown in the
                                                      ' breadcrumb.
                                                      If data.SelectedIndex = -1 AndAlso data.Source = RecipesManagementSource.RecipesOnDisk Then
                                                          _recipeSvc.CopyDirectory(_recipeSvc.RecipePath, _BreadcrumbPath)
                                                          _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipesFromMedia(_BreadcrumbPath, True))
                                                      ElseIf Not data.IsDirectory Then
                                                          Dim destinationRecipesPath = If(String.IsNullOrEmpty(_currentDirectoryNavigated), Me._recipeSvc.RemovableRecipePath, _currentDirectoryNavigated)
                                                          _SaveRecipeToMedia(data,
                                                                             destinationRecipesPath,
                                                                             AddressOf SaveMoldRecipeToUSB,
                                                                             AddressOf SaveActiveRecipeToUsb,
                                                                             RecipesOnUsb,
                                                                             AddressOf _recipeSvc.GetRecipeNamesFromUsb,
                                                                             Function(directoryPath As String) _recipeSvc.GetRecipesFromMedia(directoryPath, False))
                                                          ' Reloads the destination once more with the second
                                                          ' argument True, matching the other USB list loads.
                                                          _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipesFromMedia(destinationRecipesPath, True))
                                                      End If
                                                  End If
                                              End Sub
            AddHandler RecipesOnDisk.DragDrop, AddressOf _DiskDragDropHandler

            ' Reports take single, non-folder rows only.
            AddHandler Report.DragEnter, Sub(sender As Object, e As DragEventArgs)
                                             Dim data = _GetDragDropData(e)
                                             If data IsNot Nothing AndAlso Not _IsDirectory(e) AndAlso data.SelectedIndex <> -1 Then
                                                 e.Effect = DragDropEffects.All
                                             End If
                                         End Sub
            AddHandler Report.DragDrop, AddressOf _ReportDragDropHandler

            _AddTableRowDoubleClickHandlers(Me.RecipesOnMold)
            _AddTableRowDoubleClickHandlers(Me.RecipesOnUsb)
            _AddTableRowDoubleClickHandlers(Me.RecipesOnDisk)
            ' Header clicks sort the list shown: the USB root list when no folder is open,
            ' otherwise the open folder's contents.
            AddHandler Me.RecipesOnUsb.HeaderClick, Sub(sender As Object, e As ScrollableTable.RowClickEventArgs)
                                                        If String.IsNullOrEmpty(_currentDirectoryNavigated) Then
                                                            _LoadTableSort(DragDropHelpers.GetDragData(e.DataObject), RecipesOnUsb, _recipeSvc.GetRecipeNamesFromUsb())
                                                            Return
                                                        End If
                                                        _LoadTableSort(DragDropHelpers.GetDragData(e.DataObject), RecipesOnUsb, _recipeSvc.GetRecipesFromMedia(_currentDirectoryNavigated, True))
                                                    End Sub

            AddHandler Me.RecipesOnDisk.HeaderClick, Sub(sender As Object, e As ScrollableTable.RowClickEventArgs)
                                                         _LoadTableSort(DragDropHelpers.GetDragData(e.DataObject), RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
                                                     End Sub

            ' Mold rows whose text contains "none" (case-sensitive) cannot be dragged.
            Me.RecipesOnMold.CancelDragDropOn = New ScrollableTable.CancelDragDropDelegate(AddressOf _CancelDragDropOn)
            Me.RecipesOnUsb.CancelDragDropOn = Function(c As String) c.StartsWith(_backSymbol)

            ' Keeps the label in step with recipes loaded through the service from anywhere.
            AddHandler Me._recipeSvc.RecipeLoaded, Sub(recipeName As String)
                                                       Me.ActiveRecipe.Text = recipeName
                                                   End Sub
        End If
    End Sub

#End Region

#Region "Drag and drop"

    ''' <summary>
    ''' Packs a single-item DragData under both the Serializable and string formats, and creates the
    ''' custom cursor as a side effect so GiveFeedback has one for this drag.
    ''' </summary>
    Private Function _ActivateReplacementCursor(source As String, contentText As String, name As String) As DataObject
        Dim dragData = New DragData
        With dragData
            .Source = source
            .Content = New List(Of String)({contentText})
            .Name = name
        End With

        Dim dataObject = New DataObject()
        dataObject.SetData(DataFormats.Serializable, dragData)
        dataObject.SetData(DataFormats.StringFormat, dragData)

        _replacementDragAndDropCursor = _GetReplacementDragCursor(contentText)

        Return dataObject
    End Function

    Private Function _GetReplacementDragCursor(contentText As String) As CustomDragCursor
        Return New CustomDragCursor(contentText)
    End Function

    ''' <summary>
    ''' True only when the metadata is a ScrollableTableMetadata whose META_FILE_TYPE is Directory;
    ''' null data, other metadata types or a missing key all give False.
    ''' </summary>
    Private Function _IsDirectory(dragData As DragData) As Boolean
        If dragData IsNot Nothing Then
            Dim metadata = TryCast(dragData.Metadata, ScrollableTableMetadata)
            If metadata IsNot Nothing AndAlso metadata.ContainsKey("META_FILE_TYPE") AndAlso metadata("META_FILE_TYPE") = FileExplorerItemType.Directory Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Function _IsDirectory(e As DragEventArgs) As Boolean
        Return _IsDirectory(DragDropHelpers.GetDragData(e))
    End Function

    ''' <summary>
    ''' Order of checks: invalid recipe, then a name containing "none" in any case (e.g. "NoneA" is
    ''' refused), then whole-table and folder drags from USB. Anything else is a single recipe,
    ''' saved into the disk recipe folder through _SaveRecipeToMedia. Folder drags from sources
    ''' other than USB do nothing.
    ''' </summary>
    Private Sub _DiskDragDropHandler(sender As Object, e As DragEventArgs)
        Dim dropTargetData = _GetDragDropData(e)
        If dropTargetData Is Nothing Then
            Return
        End If

        If dropTargetData.IsInvalid Then
            MessageBox.Show($"{LanguageI18N.I18N_RecipeIsInvalid}{vbCrLf}{vbCrLf}{dropTargetData.InvalidMessage}")
            Return
        End If

        If dropTargetData.Name.ToLower().Contains("none") Then
            MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
            Return
        End If

        If dropTargetData.SelectedIndex = -1 And dropTargetData.Source = RecipesManagementSource.RecipesOnUsb Then
            ' A whole USB table copies the breadcrumb folder, not just the rows shown, into the
            ' disk recipe folder.
            _recipeSvc.CopyDirectory(_BreadcrumbPath, _recipeSvc.RecipePath)
            _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
            Return
        ElseIf _IsDirectory(e) Then
            If dropTargetData.Source = RecipesManagementSource.RecipesOnUsb Then
                ' The folder path comes from the row's own metadata, so the dragged subfolder is
                ' copied, not the open one.
                _recipeSvc.CopyDirectory(CType(DragDropHelpers.GetDragData(e.Data).Metadata("META_DIRECTORY_FULL_PATH"), String), _recipeSvc.RecipePath)
                _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
                Return
            End If
        Else
            ' No folder delegate is passed, so the disk list is refreshed from
            ' GetRecipeNamesFromDisk.
            _SaveRecipeToMedia(dropTargetData,
                               _recipeSvc.RecipePath,
                               AddressOf SaveMoldRecipeToDisk,
                               AddressOf SaveActiveRecipeToDisk,
                               RecipesOnDisk,
                               AddressOf _recipeSvc.GetRecipeNamesFromDisk)
        End If
    End Sub

    ''' <summary>
    ''' Clears sorting on every other column, then toggles the clicked one: None or Descending
    ''' becomes Ascending, and Ascending becomes Descending. Column 0 sorts by name and any other
    ''' column by DateTime.Parse of DateLastModified, which throws on text it cannot parse. Example:
    ''' the first click on the date column sorts oldest first, and a second click sorts newest
    ''' first.
    ''' </summary>
    Private Sub _LoadTableSort(_dragData As DragData, table As ScrollableTable, recipeNames As IEnumerable(Of FileExplorerItem))

        Dim dragData = _dragData

        For col_index = 0 To table.ColumnDefinitions.Count - 1 Step 1
            If col_index <> dragData.ColumnIndex Then
                table.ColumnDefinitions(col_index).Sorting = SortOrder.None
            End If
        Next

        Dim columnDefinition = table.ColumnDefinitions(dragData.ColumnIndex)
        columnDefinition.Sorting = If(columnDefinition.Sorting = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
        Dim sortedRecipeNames As IEnumerable(Of FileExplorerItem)
        If columnDefinition.Sorting = SortOrder.Ascending Then
            sortedRecipeNames = recipeNames.OrderBy(Function(t) If(dragData.ColumnIndex <> 0, DateTime.Parse(t.DateLastModified), CObj(t.Name)))
        Else
            sortedRecipeNames = recipeNames.OrderByDescending(Function(t) If(dragData.ColumnIndex <> 0, DateTime.Parse(t.DateLastModified), CObj(t.Name)))
        End If

        _LoadRecipesTable(table, sortedRecipeNames)
    End Sub

#End Region

#Region "Display mode"

    ''' <summary>
    ''' Marshals to the UI thread, then returns browsing to the USB root. A detection whose
    ''' DriveLetter is empty is handled as no drive.
    ''' </summary>
    Private Sub _UsbDetected(detected As Boolean)
        If Me.InvokeRequired Then
            BeginInvoke(Sub()
                            Me._UsbDetected(detected)
                        End Sub)
            Return
        End If

        _currentDirectoryNavigated = String.Empty
        _lastDirectoryNavigated = String.Empty
        _UpdateBreadcrumb()

        If detected Then
            If String.IsNullOrEmpty(_usbDetect.DriveLetter) Then
                _UpdateUsbDetect(False)
                RecipesOnUsb.Clear()
            Else
                _UpdateUsbDetect(True)
                _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipeNamesFromUsb())
            End If
        Else
            _UpdateUsbDetect(False)
            RecipesOnUsb.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Column 0 carries the name header on the USB and disk lists, while the mold list has its name
    ''' header in column 1 because column 0 holds the slot number.
    ''' </summary>
    Private Sub _I18NUpdate()
        ActiveRecipeLabel.Text = LanguageI18N.I18N_ActiveRecipeLabel
        NewRecipe.Text = LanguageI18N.I18N_NewRecipe
        RecipeInstructions.Text = LanguageI18N.I18N_RecipeInstructions
        DragInstructions.Text = LanguageI18N.I18N_DragRecipesInstructions
        Rename.Text = LanguageI18N.I18N_Rename
        Delete.Text = LanguageI18N.I18N_Delete
        ShowDisk.Text = LanguageI18N.I18N_ShowDisk
        ShowUSB.Text = LanguageI18N.I18N_ShowUsb
        RecipesOnUsb.ColumnDefinitions(0).HeaderValue = LanguageI18N.I18N_RecipesOnUsb
        RecipesOnUsb.ColumnDefinitions(1).HeaderValue = LanguageI18N.I18N_Date
        RecipesOnDisk.ColumnDefinitions(0).HeaderValue = LanguageI18N.I18N_RecipesOnDisk
        RecipesOnDisk.ColumnDefinitions(1).HeaderValue = LanguageI18N.I18N_Date
        RecipesOnMold.ColumnDefinitions(1).HeaderValue = LanguageI18N.I18N_RecipesOnMold
        Report.Text = LanguageI18N.I18N_Report
        InsertUsbInstructions.Text = LanguageI18N.I18N_InsertUsbForImportExport
    End Sub

#End Region

#Region "Save Recipe to Media"

    ''' <summary>
    ''' Dispatches on the drag source: the active recipe and mold go through the overridable save
    ''' delegates, and USB or disk rows are copied as files. Every branch ends by reloading the
    ''' table, from the destination folder when the folder delegate is given.
    ''' </summary>
    Private Sub _SaveRecipeToMedia(data As DragDropData, destinationRecipesPath As String, moldToMediaSaveFn As _SaveMoldRecipeToMediaDelegate, activeRecipeToMediaSaveFn As _SaveActiveRecipeToMediaDelegate, table As ScrollableTable, getRecipeNamesFromMediaFn As GetRecipeNamesFromMediaDelegate, Optional getRecipeNamesFromMediaFn2 As GetRecipeNamesFromMediaDelegate2 = Nothing)
        Dim dropTargetSource = data.Source
        If dropTargetSource = RecipesManagementSource.ActiveRecipe Then
            Dim overwrite = False

            ' overwrite is passed by reference, but the active-recipe branch does not read it
            ' afterwards.
            activeRecipeToMediaSaveFn(data.Name, destinationRecipesPath, overwrite)
        ElseIf dropTargetSource = RecipesManagementSource.RecipesOnMold Then
            Dim overwrite = False
            Dim overwriteAll = False
            ' Whole mold: the active recipe is saved first, then slots 1 to 8. Once the user
            ' answers Yes to overwrite the rest, overwriteAll is passed as both overwrite and
            ' bypassAll and no more questions are asked. Example: slot 2 reports an overwrite, the
            ' user answers No, and the question comes back the next time a slot reports one.
            If data.Index = -1 Then
                ' Save whole mold
                activeRecipeToMediaSaveFn(data.Name, destinationRecipesPath, overwrite)
                If overwrite Then
                    overwriteAll = (MessageBox.Show(LanguageI18N.I18N_OverwriteTheRest, MessageBoxButtons.YesNo) = DialogResult.Yes)
                End If

                For moldIndex = 1 To 8 Step 1
                    Dim _overwrite = overwriteAll
                    moldToMediaSaveFn(moldIndex, destinationRecipesPath, _overwrite, overwriteAll)
                    If Not overwriteAll Then
                        If _overwrite Then
                            overwriteAll = (MessageBox.Show(LanguageI18N.I18N_OverwriteTheRest, MessageBoxButtons.YesNo) = DialogResult.Yes)
                        End If
                    End If
                Next
            Else
                ' data.Index is the one-based slot number shown in the row, passed on unchanged.
                moldToMediaSaveFn(data.Index, destinationRecipesPath, overwrite, overwriteAll)
            End If
        ElseIf dropTargetSource = RecipesManagementSource.RecipesOnUsb Then
            ' USB rows are skipped while the service has no removable path. The source folder is
            ' the row's own folder if known, otherwise the USB root.
            If Not String.IsNullOrEmpty(_recipeSvc.RemovableRecipePath) Then
                Dim sourceRecipesPath = If(Not String.IsNullOrEmpty(data.DirectoryFullPath), data.DirectoryFullPath, _recipeSvc.RemovableRecipePath)
                _SaveMediaToMedia(data, table, sourceRecipesPath, destinationRecipesPath, LanguageI18N.I18N_CopyAllRecipesToTablet)
            End If
        ElseIf dropTargetSource = RecipesManagementSource.RecipesOnDisk Then
            _SaveMediaToMedia(data, table, _recipeSvc.RecipePath, destinationRecipesPath, LanguageI18N.I18N_CopyAllRecipesToUsb)
        End If

        If getRecipeNamesFromMediaFn2 IsNot Nothing Then
            _LoadRecipesTable(table, getRecipeNamesFromMediaFn2(destinationRecipesPath))
        Else
            _LoadRecipesTable(table, getRecipeNamesFromMediaFn())
        End If
    End Sub

    ''' <summary>
    ''' Creates the destination folder first, because _CheckMediaFileExists lists it. A whole table
    ''' dropped on its own folder makes "-Copy" duplicates after one question. One dropped on
    ''' another folder overwrites same-named recipes after one warning. A single row goes through
    ''' _PromptMediaToMedia.
    ''' </summary>
    Private Sub _SaveMediaToMedia(data As DragDropData, table As ScrollableTable, sourceRecipesPath As String, destinationRecipesPath As String, message As String)
        If Not Directory.Exists(destinationRecipesPath) Then
            Directory.CreateDirectory(destinationRecipesPath)
        End If

        If data.SelectedIndex = -1 Then
            If sourceRecipesPath = destinationRecipesPath Then
                If MessageBox.Show($"{LanguageI18N.I18N_MakeCopyOfAllRecipes}", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' Make copy of all recipes
                    For Each recipeName In data.TableContents.Select(Function(ByVal tc) tc(table.IndexToDragContentDisplay))
                        _SaveMediaToMedia(recipeName, sourceRecipesPath, recipeName, destinationRecipesPath, FileOverwriteMode.Copy)
                    Next
                End If
            Else
                If MessageBox.Show($"{message}{vbCrLf}{vbCrLf}{LanguageI18N.I18N_ExistingRecipeOverwritten}.", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    For Each recipeName In data.TableContents.Select(Function(ByVal tc) tc(table.IndexToDragContentDisplay))
                        _SaveMediaToMedia(recipeName, sourceRecipesPath, recipeName, destinationRecipesPath, FileOverwriteMode.Overwrite)
                    Next
                End If
            End If
        Else
            Dim recipeName = data.Name

            ' recipeName is passed by reference and may come back as a user-chosen copy name,
            ' which the copy below then uses.
            Dim result = _PromptMediaToMedia(data.Name,
                                             sourceRecipesPath,
                                             recipeName,
                                             destinationRecipesPath)
            ' Yes means overwrite and No means write under the new name; both copy, and only
            ' Cancel stops.
            If result <> DialogResult.Cancel Then
                _SaveMediaToMedia(data.Name, sourceRecipesPath, recipeName, destinationRecipesPath, FileOverwriteMode.Overwrite)
            End If
        End If
    End Sub

#Region "Abstract operations"

    ''' <summary>
    ''' The base version of this and each overridable below throws, so a derived class must override
    ''' every one that the drops it allows will reach.
    ''' </summary>
    Protected Overridable Sub SaveMoldRecipeToUSB(moldIndex As Integer,
                                                  recipesPath As String,
                                                  ByRef overwrite As Boolean,
                                                  bypassAll As Boolean)
        Throw New Exception()
    End Sub

    Protected Overridable Sub SaveMoldRecipeToDisk(moldIndex As Integer,
                                                   recipesPath As String,
                                                   ByRef overwrite As Boolean,
                                                   bypassAll As Boolean)
        Throw New Exception()
    End Sub

    Protected Overridable Sub SaveActiveRecipeToUsb(recipeName As String, recipesPath As String, ByRef overwrite As Boolean)
        Throw New Exception()
    End Sub

    Protected Overridable Sub SaveActiveRecipeToDisk(recipeName As String, recipesPath As String, ByRef overwrite As Boolean)
        Throw New Exception()
    End Sub

    ''' <summary>
    ''' Called with the drag source, the row's SelectedIndex (0 from a rename) and the recipe name.
    ''' </summary>
    Protected Overridable Sub SetActiveRecipe(source As String, junctionBoxIndex As Integer, recipeName As String)
        Throw New Exception()
    End Sub

    ''' <summary>
    ''' Called with a zero-based slot, computed from the one-based number shown in the row.
    ''' </summary>
    Protected Overridable Sub SetMoldRecipe(source As String, junctionBoxIndex As Integer, recipeName As String)
        Throw New Exception()
    End Sub

    ''' <summary>
    ''' Reached only from the Report button drop, after its checks.
    ''' </summary>
    Protected Overridable Sub ProcessReport(source As String, name As String)
        Throw New Exception()
    End Sub

    ''' <summary>
    ''' Set once in the constructor; chooses between the switching layout (one list at a time) and
    ''' the side-by-side layout.
    ''' </summary>
    Protected Property DisplayMold As Boolean

    Protected Overridable Sub CreateNewRecipe()
        Throw New Exception()
    End Sub

    ''' <summary>
    ''' Reads the label, which the service's RecipeLoaded event, renames and loads keep up to date.
    ''' </summary>
    Protected ReadOnly Property ActiveRecipeName As String
        Get
            Return Me.ActiveRecipe.Text
        End Get
    End Property

    ''' <summary>
    ''' Returns the text of ActiveRecipeLabel, the caption _I18NUpdate sets.
    ''' </summary>
    Protected ReadOnly Property SelectedRecipeName As String
        Get
            Return Me.ActiveRecipeLabel.Text
        End Get
    End Property

#End Region

#End Region

#Region "Abstract method implementations"

    ''' <summary>
    ''' Opens the on-screen keyboard with the length limit and file-name check from the service,
    ''' then renames according to the source. A declined overwrite reopens the keyboard through
    ''' recursion. The disk list, and the USB list when a drive is present, reload afterwards even
    ''' if the keyboard was cancelled. Returns False only for names containing "none".
    ''' </summary>
    Private Function _ShowRenamePopup(recipeName As String, source As String, index As Integer) As Boolean
        If recipeName.Contains("none") Then
            MessageBox.Show(LanguageI18N.I18N_InvalidRecipeToRename)
            Return False
        End If
        Dim currentMedia = String.Empty
        If KeyBoardForm.ShowKeyBoard(recipeName, LanguageI18N.I18N_EnterTheNewName, Nothing, _recipeSvc.RecipeNameMaximumLength, False, False, Nothing, Nothing, True, AddressOf FilePathValidator.ValidateFileName) = DialogResult.OK Then
            Dim newRecipeName = KeyBoardForm.Value

            Select Case source
                Case RecipesManagementSource.ActiveRecipe
                    ' Asterisks are removed for the label and the service, while SetActiveRecipe
                    ' receives the name as typed.
                    Me.ActiveRecipe.Text = newRecipeName.Replace("*", "")
                    _recipeSvc.UpdateActiveRecipeName(newRecipeName.Replace("*", ""))
                    SetActiveRecipe(RecipesManagementSource.ActiveRecipe, 0, newRecipeName)

                Case RecipesManagementSource.RecipesOnMold
                    ' Row number to zero-based slot, e.g. row 1 renames slot 0.
                    Me._recipeSvc.UpdateRecipeNameOnMold(index - 1, newRecipeName)
                    _LoadRecipesTable(RecipesOnMold, _recipeSvc.GetRecipeNamesFromMold())

                Case RecipesManagementSource.RecipesOnUsb
                    Dim currentUsbRecipes = _recipeSvc.GetRecipeNamesFromUsb()
                    currentMedia = If(String.IsNullOrEmpty(_currentDirectoryNavigated), Me._recipeSvc.RemovableRecipePath, _currentDirectoryNavigated)
                    ' If the name exists in the USB root list and the overwrite is declined, the
                    ' keyboard opens again for the same recipe.
                    If Not _RenameConfirmation(currentUsbRecipes, newRecipeName) Then
                        Me._ShowRenamePopup(recipeName, source, index)
                    Else
                        Me._recipeSvc.UpdateRecipeNameOnUsb(recipeName, newRecipeName, True, currentMedia)
                    End If
                    _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipesFromMedia(currentMedia, True))

                Case RecipesManagementSource.RecipesOnDisk
                    Dim currentDiskRecipes = _recipeSvc.GetRecipeNamesFromDisk()
                    If Not _RenameConfirmation(currentDiskRecipes, newRecipeName) Then
                        Me._ShowRenamePopup(recipeName, source, index)
                    Else
                        Me._recipeSvc.UpdateRecipeNameOnDisk(recipeName, newRecipeName, True)
                    End If
                    _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
            End Select
        End If
        ' Reloading the disk list here also covers the mold and active-recipe renames, which may
        ' change disk files.
        _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
        'don't load additional usb files unless usb is connected
        If _usbDetect.CheckUsb() Then
            currentMedia = If(String.IsNullOrEmpty(_currentDirectoryNavigated), Me._recipeSvc.RemovableRecipePath, _currentDirectoryNavigated)
            _LoadRecipesTable(RecipesOnUsb, _recipeSvc.GetRecipesFromMedia(currentMedia, True))
        End If

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Overwrite mode deletes the destination file first. Any other mode appends "-" and the
    ''' localized copy word to the destination name. File.Copy then replaces an existing file of
    ''' that name. Example: "Alpha" in Copy mode is written as "Alpha-&lt;copy word&gt;.xml".
    ''' </summary>
    Private Sub _SaveMediaToMedia(sourceRecipeName As String,
                               sourceRecipesPath As String,
                               destinationRecipeName As String,
                               destinationRecipesPath As String,
                               overwriteMode As FileOverwriteMode)

        Dim _destinationRecipeName = destinationRecipeName
        Select Case overwriteMode
            Case FileOverwriteMode.Overwrite

                File.Delete(Path.Combine(destinationRecipesPath, $"{destinationRecipeName}.xml"))
            Case Else
                _destinationRecipeName = $"{destinationRecipeName}-{LanguageI18N.I18N_Copy}"
        End Select

        File.Copy(Path.Combine(sourceRecipesPath, $"{sourceRecipeName}.xml"), Path.Combine(destinationRecipesPath, $"{_destinationRecipeName}.xml"), True)
    End Sub

    ''' <summary>
    ''' Returns Yes when the target name is free. When source and target are the same path, it acts
    ''' as if No was answered and goes straight to the copy-name prompt. For No, the keyboard
    ''' suggests "&lt;name&gt;-&lt;copy word&gt;". An empty answer means Cancel, and a chosen name
    ''' that is also taken starts the overwrite question again for that name. A No result leaves the
    ''' new name in destinationRecipeName.
    ''' </summary>
    Private Function _PromptMediaToMedia(sourceRecipeName As String,
                                      sourceRecipesPath As String,
                                      ByRef destinationRecipeName As String,
                                      destinationRecipesPath As String) As DialogResult

        If Not _CheckMediaFileExists(destinationRecipeName, destinationRecipesPath) Then
            Return DialogResult.Yes
        Else
            Dim dialogResult As DialogResult

            ' Compares folder plus name without extension, so copying a recipe onto its own folder
            ' never offers to overwrite itself.
            If Path.Combine(sourceRecipesPath, sourceRecipeName) = Path.Combine(destinationRecipesPath, destinationRecipeName) Then
                dialogResult = DialogResult.No
            Else
                dialogResult = MessageBox.Show($"{destinationRecipeName} {LanguageI18N.I18N_Exists}.{vbCrLf}{vbCrLf}{LanguageI18N.I18N_DoYouWantToOverwrite}",
                                                   MessageBoxButtons.YesNoCancel)
            End If

            If dialogResult = DialogResult.Yes Then
                Return DialogResult.Yes
            ElseIf dialogResult = DialogResult.Cancel Then
                Return DialogResult.Cancel
            ElseIf dialogResult = DialogResult.No Then
                'Give a copy option
                'do not overwrite, make a copy
                destinationRecipeName = _PromptMediaFileName($"{destinationRecipeName}-{LanguageI18N.I18N_Copy}")
                If String.IsNullOrEmpty(destinationRecipeName) Then Return DialogResult.Cancel
                If _CheckMediaFileExists(destinationRecipeName, destinationRecipesPath) Then
                    Return _PromptMediaToMedia(sourceRecipeName,
                                     sourceRecipesPath,
                                     destinationRecipeName,
                                     destinationRecipesPath)
                End If
                Return DialogResult.No
            Else
                Return DialogResult.Cancel
            End If

        End If
    End Function

    ''' <summary>
    ''' Allows any length and returns an empty string when the keyboard is cancelled, which callers
    ''' treat as Cancel.
    ''' </summary>
    Private Function _PromptMediaFileName(sourceRecipeName As String) As String
        Dim theName = sourceRecipeName
        If KeyBoardForm.ShowKeyBoard(theName, LanguageI18N.I18N_EnterTheNewName, Nothing, Int32.MaxValue, False, False, Nothing, Nothing, True, AddressOf FilePathValidator.ValidateFileName) = DialogResult.OK Then
            theName = KeyBoardForm.Value
        Else
            theName = String.Empty
        End If

        Return theName
    End Function

    ''' <summary>
    ''' Matches file names without extension using case-sensitive equality, so a file of any
    ''' extension with the same base name counts. Directory.GetFiles throws if the folder is
    ''' missing.
    ''' </summary>
    Private Function _CheckMediaFileExists(destinationRecipeName As String, destinationRecipesPath As String) As Boolean
        Return Directory.GetFiles(destinationRecipesPath).
            Select(Function(f) Path.GetFileNameWithoutExtension(f)).
            Any(Function(f) f = destinationRecipeName)
    End Function

    ''' <summary>
    ''' True when no listed recipe has the new name, or when the user agrees to overwrite.
    ''' </summary>
    Private Function _RenameConfirmation(currentRecipes As IEnumerable(Of FileExplorerItem), newRecipeName As String) As Boolean
        If currentRecipes.Where(Function(r) r.Name = newRecipeName).Count > 0 Then
            If MessageBox.Show(String.Format(LanguageI18N.I18N_QDoYouWantToOverwrite, newRecipeName), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' After the invalid and "none" checks, the load question is asked first; dropping the active
    ''' recipe on itself asks and then does nothing. A single USB row is copied to disk before
    ''' loading when copyFile is True. The label text is then re-read from the service, not taken
    ''' from the dropped name.
    ''' </summary>
    Private Sub _ActiveRecipeDragDropHandler(sender As Object, e As DragEventArgs, copyFile As Boolean)
        Dim data As DragDropData = _GetDragDropData(e)
        If data Is Nothing Then
            Return
        End If

        If data.IsInvalid Then
            MessageBox.Show($"{LanguageI18N.I18N_RecipeIsInvalid}{vbCrLf}{vbCrLf}{data.InvalidMessage}")
            Return
        End If

        If data.Name.ToLower().Contains("none") Then
            MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
            Return
        End If

        If MessageBox.Show(String.Format(LanguageI18N.I18N_QLoadRecipe, data.Name), MessageBoxButtons.YesNo) = DialogResult.Yes AndAlso data.Source <> RecipesManagementSource.ActiveRecipe Then
            If data.Index = -1 And data.Source = RecipesManagementSource.RecipesOnMold Then
                MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
                Return
            ElseIf data.SelectedIndex <> -1 Then
                If data.Source = RecipesManagementSource.RecipesOnUsb Then
                    'Copy data to disk first
                    If copyFile Then
                        ' Double-click passes copyFile False because it has already run
                        ' _DiskDragDropHandler itself.
                        _DiskDragDropHandler(sender, e)
                    End If
                End If
                SetActiveRecipe(data.Source, data.SelectedIndex, data.Name)
                Me.ActiveRecipe.Text = Me._recipeSvc.GetActiveRecipeName()
                _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
            End If
        End If
    End Sub

    ''' <summary>
    ''' The overload AddHandler uses; a drop from USB always copies the file to disk first.
    ''' </summary>
    Private Sub _ActiveRecipeDragDropHandler(sender As Object, e As DragEventArgs)
        _ActiveRecipeDragDropHandler(sender, e, True)
    End Sub

    ''' <summary>
    ''' Folders and whole-table drags are ignored without a message; "none" names and the whole mold
    ''' get an error message.
    ''' </summary>
    Private Sub _ReportDragDropHandler(sender As Object, e As DragEventArgs)
        Dim data As DragDropData = _GetDragDropData(e)
        If data Is Nothing Then
            Return
        End If
        If _IsDirectory(e) OrElse data.SelectedIndex = -1 Then
            Return
        End If

        If data.Name.ToLower().Contains("none") Then
            MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
            Return
        End If

        If data.Index = -1 And data.Source = RecipesManagementSource.RecipesOnMold Then
            MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
            Return
        End If


        ProcessReport(data.Source, data.Name)
    End Sub

    ''' <summary>
    ''' sender is the mold row that was dropped on. Its first child shows the one-based slot number
    ''' and its second the current recipe. Drags that come from the mold itself are ignored.
    ''' Example: a drop on row "3" stores into slot 2, and the question names slot 3.
    ''' </summary>
    Private Sub _MoldTableRowDragDropHandler(sender As Object, e As DragEventArgs)
        Dim data As DragDropData = _GetDragDropData(e)
        If data Is Nothing Then
            Return
        End If
        If data.Name.ToLower().Contains("none") Then
            MessageBox.Show(LanguageI18N.I18N_InvalidOperation)
            Return
        End If

        Dim dropTargetData = _GetDropTargetData(sender)
        Dim JBOXindex As Integer = Integer.Parse(dropTargetData.Item1) - 1
        Dim currentMoldRecipeName As String = dropTargetData.Item2

        If data.Source <> RecipesManagementSource.RecipesOnMold Then
            ' If the slot currently holds a "none" entry, the question leaves out the "will be
            ' replaced" line.
            If MessageBox.Show(If(currentMoldRecipeName.Contains("none"), String.Format(LanguageI18N.I18N_StoreRecipe, data.Name, LanguageI18N.I18N_InMoldSlot, JBOXindex + 1), $"{String.Format(LanguageI18N.I18N_StoreRecipe, data.Name, LanguageI18N.I18N_InMoldSlot, JBOXindex + 1)} {vbCrLf}{vbCrLf} {LanguageI18N.I18N_Recipe} '{currentMoldRecipeName}' {LanguageI18N.I18N_WillBeReplaced}"), MessageBoxButtons.YesNo) = DialogResult.Yes Then
                SetMoldRecipe(data.Source, JBOXindex, data.Name)
                _LoadRecipesTable(RecipesOnMold, _recipeSvc.GetRecipeNamesFromMold())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows containing "none" (case-sensitive) cannot be dragged from the mold list.
    ''' </summary>
    Private Function _CancelDragDropOn(content As String)
        If content.Contains("none") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Expects the row to have at least two child controls: the slot number first and the recipe
    ''' name second.
    ''' </summary>
    Private Function _GetDropTargetData(sender As Object) As Tuple(Of String, String)
        Dim controlsCollection = DirectCast(sender, Control).Controls
        Return Tuple.Create(Of String, String)(
            controlsCollection(0).Text,
            controlsCollection(1).Text)
    End Function

    Private Function _GetDragDropData(e As DragEventArgs) As DragDropData
        Return _GetDragDropData(e.Data)
    End Function

    ''' <summary>
    ''' For mold drags, Content(0) is the slot number text and "#" stands for the whole mold.
    ''' Example: "4" gives Index 4 and "#" gives -1. Every other source gets -1. Since And evaluates
    ''' both sides, Content(0) is read for every source, so Content must never be empty. The folder
    ''' path and folder flag come from the metadata when present.
    ''' </summary>
    Private Function _GetDragDropData(e As IDataObject) As DragDropData
        Dim data = DragDropHelpers.GetDragData(e)
        Dim sourceIsMold = data.Source = RecipesManagementSource.RecipesOnMold
        Dim content = data.Content
        Dim resolvedMoldRecipeIndex = If(sourceIsMold And content(0) = "#", "-1", content(0))

        Dim result = New DragDropData With {
            .Index = If(sourceIsMold, Integer.Parse(resolvedMoldRecipeIndex), -1),
            .Name = data.Name,
            .Source = data.Source,
            .Content = data.Content,
            .SelectedIndex = data.SelectedIndex,
            .TableContents = data.TableContents,
            .IsInvalid = data.IsInvalid,
            .InvalidMessage = data.InvalidMessage
        }

        If data.Metadata IsNot Nothing Then
            If data.Metadata.ContainsKey("META_DIRECTORY_FULL_PATH") Then
                result.DirectoryFullPath = data.Metadata("META_DIRECTORY_FULL_PATH")
            End If

            If data.Metadata.ContainsKey("META_FILE_TYPE") Then
                result.IsDirectory = (data.Metadata("META_FILE_TYPE") = FileExplorerItemType.Directory)
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Always posts to the UI thread. In mold mode the switch buttons appear only with a drive, and
    ''' the instructions label is hidden. Otherwise the buttons and instructions are shown here, but
    ''' the _ShowUsbVisibility update posted afterwards hides the buttons again.
    ''' </summary>
    Private Sub _UpdateUsbDetect(detected As Boolean)
        BeginInvoke(Sub()

                        If Me.DisplayMold Then
                            Me.ShowUSB.Visible = detected
                            Me.ShowDisk.Visible = detected

                            InsertUsbInstructions.Visible = False
                        Else
                            Me.ShowUSB.Visible = True
                            Me.ShowDisk.Visible = True
                            InsertUsbInstructions.Visible = True
                        End If

                        Me._ShowUsbVisibility(detected)
                    End Sub)
    End Sub

    ''' <summary>
    ''' In mold mode one list is visible at a time, and the button for the hidden list is enabled.
    ''' In the other layout both lists stay visible and the USB list is enabled only while a drive
    ''' is present.
    ''' </summary>
    Private Sub _ShowUsbVisibility(show As Boolean)
        BeginInvoke(Sub()

                        If Me.DisplayMold Then
                            RecipesOnUsb.Visible = show
                            RecipesOnDisk.Visible = Not show

                            ShowDisk.Enabled = show
                            ShowUSB.Enabled = Not show
                        Else
                            ShowDisk.Visible = False
                            ShowUSB.Visible = False
                            RecipesOnUsb.Visible = True
                            RecipesOnDisk.Visible = True

                            RecipesOnUsb.Enabled = show
                            RecipesOnDisk.Enabled = True
                        End If

                    End Sub)

    End Sub

    ''' <summary>
    ''' Marshals to the UI thread, clears the table and rebuilds it. The table's control name is
    ''' matched against the source constants to pick the row format. USB rows carry their folder and
    ''' file type in metadata, and invalid disk or USB files carry the invalid flag and message.
    ''' </summary>
    Private Sub _LoadRecipesTable(table As ScrollableTable, recipes As IEnumerable(Of FileExplorerItem))
        If Me.InvokeRequired Then
            BeginInvoke(Sub()
                            Me._LoadRecipesTable(table, recipes)
                        End Sub)
            Return
        End If

        table.Clear()
        Select Case table.Name
            Case RecipesManagementSource.RecipesOnMold, RecipesManagementSource.RecipesOnDisk
            Case RecipesManagementSource.RecipesOnUsb
                ' A known parent folder adds a back row marked as a Directory pointing at that
                ' parent, so double-clicking it navigates up by the same path as any folder row.
                If Not String.IsNullOrEmpty(_lastDirectoryNavigated) Then
                    Dim metadata = New ScrollableTableMetadata()
                    metadata.Add("META_DIRECTORY_FULL_PATH", _lastDirectoryNavigated)
                    metadata.Add("META_FILE_TYPE", FileExplorerItemType.Directory)

                    table.AddRow({$"{_metaBackPrepend}", ""}, metadata, False)
                End If
        End Select

        For Each recipeName In recipes
            Dim index = recipes.ToList().IndexOf(recipeName)

            Select Case table.Name
                Case RecipesManagementSource.RecipesOnMold
                    ' Slot numbers are the 1-based position in the sequence, e.g. the first item
                    ' shows as "1".
                    table.AddRow({$"{index + 1}", $"{recipes(index).Name}"}, Nothing, False)
                Case RecipesManagementSource.RecipesOnDisk
                    Dim metadata = New ScrollableTableMetadata()
                    If recipeName.ItemType = FileExplorerItemType.File And recipeName.IsInvalid Then
                        metadata.Add("META_IS_INVALID", True)
                        metadata.Add("META_MESSAGE", recipeName.InvalidMessage)
                    End If

                    table.AddRow({$"{recipeName.Name}", $"{recipeName.DateLastModifiedShort}"}, metadata, False)
                Case RecipesManagementSource.RecipesOnUsb
                    Dim metadata = New ScrollableTableMetadata()
                    If recipeName.ItemType = FileExplorerItemType.File And recipeName.IsInvalid Then
                        metadata.Add("META_IS_INVALID", True)
                        metadata.Add("META_MESSAGE", recipeName.InvalidMessage)
                    End If

                    metadata.Add("META_DIRECTORY_FULL_PATH", recipeName.DirectoryFullPath)
                    metadata.Add("META_FILE_TYPE", If(recipeName.ItemType = FileExplorerItemType.Directory, FileExplorerItemType.Directory, FileExplorerItemType.File))
                    ' Folder rows show the localized folder label in the date column.
                    Dim dateLastModified As String = If(recipeName.ItemType = FileExplorerItemType.Directory,
                                                        LanguageI18N.I18N_FileFolder, recipeName.DateLastModifiedShort)

                    table.AddRow({$"{recipeName.Name}", dateLastModified}, metadata, False)
            End Select


        Next

        table.LoadCompleted()

        'Add drag/drop data for each row
        If table Is RecipesOnMold Then
            _AddMoldTableRowDragDropHandlers()
        End If

    End Sub

    Private Sub _AddMoldTableRowDragDropHandlers()
        For Each row As Control In Me.RecipesOnMold.Rows
            AddHandler row.DragDrop, AddressOf _MoldTableRowDragDropHandler
        Next
    End Sub

    ''' <summary>
    ''' A folder row lists its subfolders and then its recipes, updates navigation and the
    ''' breadcrumb, and stops. Any other row is handled like a drop on the active label. USB rows
    ''' are copied to disk first and stop there if invalid. The handler runs with copyFile False, so
    ''' the file is not copied twice.
    ''' </summary>
    Private Sub _AddTableRowDoubleClickHandlers(table As ScrollableTable)
        AddHandler table.RowDoubleClick,
        Sub(sender As Object, e As ScrollableTable.RowClickEventArgs)
            Dim dragData = DragDropHelpers.GetDragData(e.DataObject)
            If dragData.SelectedIndex <> -1 Then

                Dim contentItems = New List(Of FileExplorerItem)
                Dim invalid As Boolean = False
                Dim invalidMessage As String = ""
                If dragData.Metadata IsNot Nothing Then
                    Dim metadata = TryCast(dragData.Metadata, ScrollableTableMetadata)
                    If metadata.ContainsKey("META_IS_INVALID") Then
                        invalid = metadata("META_IS_INVALID")
                        invalidMessage = metadata("META_MESSAGE")
                    End If
                    If metadata.ContainsKey("META_FILE_TYPE") AndAlso metadata("META_FILE_TYPE") = FileExplorerItemType.Directory Then
                        Dim directories = _recipeSvc.GetDirectories(metadata("META_DIRECTORY_FULL_PATH"))
                        contentItems.AddRange(directories)
                        contentItems.AddRange(_recipeSvc.GetRecipesFromMedia(metadata("META_DIRECTORY_FULL_PATH"), False))
                        ' The folder is the drive root when its full path equals its root.
                        ' Example: "E:\" resets navigation so the USB root path is used again,
                        ' while "E:\Recipes" becomes the current folder with "E:\" as its parent.
                        If Path.GetFullPath(metadata("META_DIRECTORY_FULL_PATH")) = Path.GetPathRoot(metadata("META_DIRECTORY_FULL_PATH")) Then
                            _lastDirectoryNavigated = String.Empty
                            _currentDirectoryNavigated = String.Empty
                        Else
                            _currentDirectoryNavigated = metadata("META_DIRECTORY_FULL_PATH")
                            _lastDirectoryNavigated = Directory.GetParent(_currentDirectoryNavigated).FullName
                        End If
                        _LoadRecipesTable(RecipesOnUsb, contentItems)
                        _UpdateBreadcrumb()
                        Return
                    End If
                End If

                ' Built only to reuse the drop code; coordinates, key state and effects are zero
                ' or None.
                Dim dropTargetData = _GetDragDropData(New DragEventArgs(e.DataObject, 0, 0, 0, DragDropEffects.None, DragDropEffects.None))
                dragData.IsInvalid = invalid
                dragData.InvalidMessage = invalidMessage
                ' Writes the invalid flag and message from the row metadata back into the drag
                ' data, so _DiskDragDropHandler can show the invalid message and stop.
                DragDropHelpers.SetDragData(dragData)
                Dim module_DragEventArgs = New DragEventArgs(e.DataObject, 0, 0, 0, DragDropEffects.None, DragDropEffects.None)
                If dropTargetData.Source = RecipesManagementSource.RecipesOnUsb Then
                    _DiskDragDropHandler(sender, module_DragEventArgs)
                    If dragData.IsInvalid Then
                        Return
                    End If
                End If
                _ActiveRecipeDragDropHandler(sender, module_DragEventArgs, False)
                If table Is RecipesOnMold Then
                    _LoadRecipesTable(RecipesOnMold, _recipeSvc.GetRecipeNamesFromMold())
                    Return
                End If
                If table Is RecipesOnUsb Then
                    _recipeSvc.GetRecipesFromMedia(dropTargetData.DirectoryFullPath, False)
                    Return
                End If
                If table Is RecipesOnDisk Then
                    _LoadRecipesTable(RecipesOnDisk, _recipeSvc.GetRecipeNamesFromDisk())
                    Return
                End If
            End If
        End Sub
    End Sub

    ''' <summary>
    ''' With no drive, the label shows the insert prompt; otherwise it shows the current folder
    ''' path.
    ''' </summary>
    Private Sub _UpdateBreadcrumb()
        If Not _usbDetect.CheckUsb() Then
            Me.InsertUsbInstructions.Text = LanguageI18N.I18N_InsertUsbForImportExport
            Return
        End If
        Me.InsertUsbInstructions.Text = Me._BreadcrumbText
    End Sub

    ''' <summary>
    ''' Parent of the open USB folder; empty at the root, where no back row is shown.
    ''' </summary>
    Protected _lastDirectoryNavigated As String

    ''' <summary>
    ''' Open USB folder; empty means the service's removable recipe root.
    ''' </summary>
    Protected _currentDirectoryNavigated As String

    ''' <summary>
    ''' Uses the full path if it fits within the label width less 20 pixels. Otherwise it keeps the
    ''' longest tail that still fits, prefixed with "...", growing one character at a time from the
    ''' end. If even "..." plus the last character is too wide, the result is empty.
    ''' </summary>
    Private ReadOnly Property _BreadcrumbText As String
        Get
            Const margin As Integer = 20
            Dim text As String
            If TextRenderer.MeasureText(_BreadcrumbPath, InsertUsbInstructions.Font).Width <= InsertUsbInstructions.Width - margin Then
                text = _BreadcrumbPath
            Else
                Dim result = String.Empty
                For i = _BreadcrumbPath.Length - 1 To 0 Step -1
                    Dim candidate = $"...{_BreadcrumbPath.Substring(i)}"
                    If TextRenderer.MeasureText(candidate, InsertUsbInstructions.Font).Width > InsertUsbInstructions.Width - margin Then
                        Exit For
                    End If
                    result = candidate
                Next

                text = result
            End If

            Return text
        End Get
    End Property

    ''' <summary>
    ''' The open folder, falling back to the service's removable recipe path at the root.
    ''' </summary>
    Private ReadOnly Property _BreadcrumbPath As String
        Get
            If Not String.IsNullOrEmpty(_currentDirectoryNavigated) Then
                Return Me._currentDirectoryNavigated
            End If
            Return Me._recipeSvc.RemovableRecipePath
        End Get
    End Property

    ''' <summary>
    ''' Shows the untrimmed path, which the label itself may cut off.
    ''' </summary>
    Private Sub InsertUsbInstructions_MouseHover(sender As Object, e As EventArgs) Handles InsertUsbInstructions.MouseHover
        Me._breadcrumbToolTip.SetToolTip(InsertUsbInstructions, Me._BreadcrumbPath)
    End Sub

    Private Sub NewRecipe_Click(sender As Object, e As EventArgs) Handles NewRecipe.Click
        Me.CreateNewRecipe()
    End Sub

End Class
