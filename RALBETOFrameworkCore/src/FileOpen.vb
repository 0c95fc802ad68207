Imports System.IO

''' <summary>
''' The touch file picker: browses a folder (disk or USB stick), shows its files as a list, grid or
''' details, filters them (FileOpenFilterSettings), and returns the chosen files or folder through
''' Result, SelectedFiles and SelectedFolder when Open or Cancel raises CloseDialog and Close. Each
''' ...Text property left Nothing shows the text of the active language.
''' </summary>
Public Class FileOpen
    Inherits UserControl
    Implements IOutOfWorkspace, UI.BaseWorkspaceForm.IAmSpecial

    ''' <summary>
    ''' Raised by _Finish before Close, with the same result; both fire for Open and Cancel alike.
    ''' </summary>
    Public Event CloseDialog(result As DialogResult)
    ''' <summary>
    ''' Raised last in _Finish, after Result, SelectedFiles and SelectedFolder are set, so a handler
    ''' that reads them sees the final values.
    ''' </summary>
    Public Event Close As IOutOfWorkspace.CloseEventHandler Implements IOutOfWorkspace.Close
    Public Event ImageSelected()
    Public Event DirectorySelected()

    ''' <summary>
    ''' Compared against lowercased extensions in _IsShown and _list_MouseUp, so "photo.PNG" counts
    ''' as an image.
    ''' </summary>
    Private Shared ReadOnly _imageExtensions As String() = {".png", ".jpg", ".jpeg", ".bmp", ".gif"}
    ''' <summary>
    ''' Per-key overrides for the ...Text properties; a key that is missing or holds Nothing falls
    ''' back to the active language's text.
    ''' </summary>
    Private ReadOnly _texts As New Dictionary(Of String, String)
    Private ReadOnly _toolBar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
    Private ReadOnly _bottomBar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
    Private ReadOnly _pathLabel As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 40, .TextAlign = ContentAlignment.MiddleLeft}
    ''' <summary>
    ''' Each item's Tag holds its full path, which _SelectedPaths reads and File.Exists /
    ''' Directory.Exists use to tell files from folders.
    ''' </summary>
    Private WithEvents _list As New FileListView With {.Dock = DockStyle.Fill, .HideSelection = False, .FullRowSelect = True}
    ''' <summary>
    ''' Filled by _AddButton in the constructor and looked up by fixed keys in OnLoad and
    ''' _UpdateTexts, so a key used there must have been added here.
    ''' </summary>
    Private ReadOnly _buttons As New Dictionary(Of String, Button)
    ''' <summary>
    ''' Nothing until the first successful _Navigate; after that it is always a full path to a
    ''' folder that existed when it was listed.
    ''' </summary>
    Private _currentFolder As String
    ''' <summary>
    ''' -1 means the user has not sorted yet; otherwise _Fill re-sorts on this column after each
    ''' relisting.
    ''' </summary>
    Private _sortColumn As Integer = -1

    ''' <summary>
    ''' Tried first by OnLoad; if it does not exist, DefaultDirectory, then the program folder, are
    ''' used.
    ''' </summary>
    Public Property InitialDirectory As String
    ''' <summary>
    ''' Preferred by the ShowDisk button over InitialDirectory when it is not empty.
    ''' </summary>
    Public Property DefaultDirectory As String
    ''' <summary>Picks a folder: Open returns the folder shown (or the folder selected in it).</summary>
    Public Property NavigateFolders As Boolean
    ''' <summary>Shows only image files.</summary>
    Public Property NavigateImages As Boolean
    ''' <summary>Files whose name contains this text are not shown.</summary>
    Public Property ExcludeBy As String = String.Empty
    ''' <summary>
    ''' Shows the Filter button and makes _IsShown apply the stored filter settings to each file.
    ''' </summary>
    Public Property DisplayCycleFilter As Boolean
    ''' <summary>Inside a wizard the wizard's buttons take the place of Open and Cancel.</summary>
    Public Property IsWizard As Boolean
    ''' <summary>
    ''' Copied to the list and to the SelectAll button only in OnLoad, so a change after Load does
    ''' not reach the list.
    ''' </summary>
    Public Property MultiSelect As Boolean = True
    ''' <summary>
    ''' Set only by _Finish; stays at its default until Open or Cancel is pressed.
    ''' </summary>
    Public Property Result As DialogResult
    ''' <summary>
    ''' Updated on each mouse up and on Open; holds only paths that exist as files, never folders.
    ''' </summary>
    Public Property SelectedFiles As IEnumerable(Of String)
    Public Property SelectedFolder As String
    ''' <summary>With one set, a Delete (Rename) button hands the selected files to it.</summary>
    Public Property DeleteAction As Action(Of IEnumerable(Of String))
    Public Property RenameAction As Action(Of IEnumerable(Of String))
        Get
            Return _renameAction
        End Get
        Set(value As Action(Of IEnumerable(Of String)))
            ' The explorer form hands its action on in its own Load, which may come after this
            ' control's Load.
            _renameAction = value
            ' Keeps the button's visibility in step with the action even when it is set after
            ' OnLoad has run.
            If _buttons.ContainsKey("Rename") Then _buttons("Rename").Visible = value IsNot Nothing
        End Set
    End Property
    Private _renameAction As Action(Of IEnumerable(Of String))

    ''' <summary>
    ''' Controls are added fill-first: WinForms docks the last-added control first, so the bottom
    ''' bar, tool bar and path label take their edges and the list gets the rest.
    ''' </summary>
    Public Sub New()
        BackColor = Color.FromArgb(247, 247, 247)
        Font = New Font("Source Sans Pro", 14.0!, FontStyle.Regular, GraphicsUnit.Point)
        _list.Columns.Add(LanguageI18N.I18N_Name)
        _list.Columns.Add(LanguageI18N.I18N_DateTime)
        Controls.Add(_list)
        Controls.Add(_pathLabel)
        Controls.Add(_toolBar)
        Controls.Add(_bottomBar)
        ' Does nothing before the first navigation or at a drive root, where GetParent returns
        ' Nothing.
        _AddButton(_toolBar, "Back", Sub() If _currentFolder IsNot Nothing AndAlso Directory.GetParent(_currentFolder) IsNot Nothing Then _Navigate(Directory.GetParent(_currentFolder).FullName))
        _AddButton(_toolBar, "ShowDisk", Sub() _Navigate(If(String.IsNullOrEmpty(DefaultDirectory), InitialDirectory, DefaultDirectory)))
        _AddButton(_toolBar, "ShowUsb", AddressOf _ShowUsb)
        _AddButton(_toolBar, "ShowList", Sub() _SetView(View.List))
        ' The grid view is the list's Tile view.
        _AddButton(_toolBar, "ShowGrid", Sub() _SetView(View.Tile))
        _AddButton(_toolBar, "ShowDetails", Sub() _SetView(View.Details))
        _AddButton(_toolBar, "Filter", AddressOf _ShowFilter)
        _AddButton(_toolBar, "SelectAll", Sub() _SelectAll(True))
        _AddButton(_toolBar, "ClearSelection", Sub() _SelectAll(False))
        _AddButton(_toolBar, "Rename", Sub() _RunAction(RenameAction))
        _AddButton(_toolBar, "Delete", Sub() _RunAction(DeleteAction))
        ' The bottom bar flows right to left, so Cancel, added first, sits rightmost with Open to
        ' its left.
        _AddButton(_bottomBar, "Cancel", Sub() _Finish(DialogResult.Cancel))
        _AddButton(_bottomBar, "Open", Sub() _Finish(DialogResult.OK))
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Stops here in the designer, before the settings, language event and file system are
        ' touched.
        If UI.Helper.DesignMode Then Return
        _list.MultiSelect = MultiSelect
        _buttons("Filter").Visible = DisplayCycleFilter
        _buttons("SelectAll").Visible = MultiSelect
        _buttons("Rename").Visible = RenameAction IsNot Nothing
        _buttons("Delete").Visible = DeleteAction IsNot Nothing
        _bottomBar.Visible = Not IsWizard
        _UpdateTexts()
        ' Removed again in OnHandleDestroyed.
        AddHandler Language.LanguageChanged, AddressOf _UpdateTexts
        ' With InitialDirectory missing and DefaultDirectory existing, the picker opens in
        ' DefaultDirectory; with neither it opens the program folder.
        _Navigate(If(Directory.Exists(InitialDirectory), InitialDirectory, If(Directory.Exists(DefaultDirectory), DefaultDirectory, Application.StartupPath)))
    End Sub

    ''' <summary>As a workspace popup (import of a mold picture, a report's folder) it fills the workspace.</summary>
    Public Function WantFill() As Boolean Implements UI.BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        ' The language event is reached through its type, not an instance, so without removal it
        ' would keep calling _UpdateTexts on this control after its handle is gone.
        RemoveHandler Language.LanguageChanged, AddressOf _UpdateTexts
        MyBase.OnHandleDestroyed(e)
    End Sub

    ''' <summary>
    ''' Column 1 holds the modified dates, so it gets a date comparer; column 0 (names) gets a
    ''' string comparer.
    ''' </summary>
    Public Sub Sort(column As Integer, order As SortOrder)
        _sortColumn = column
        _list.HeaderClicked = column
        _list.ListViewItemSorter = If(column = 1, CType(New ListViewItemDateComparer(column, order), IComparer), New ListViewItemStringComparer(column, order))
        _list.Sorting = order
        ' Applies the comparer now; _Fill calls Sort again after relisting, because items are
        ' added in name order.
        _list.Sort()
    End Sub

    Private Sub _AddButton(bar As FlowLayoutPanel, key As String, action As Action)
        Dim button As New Button With {.AutoSize = True, .MinimumSize = New Size(120, 50), .FlatStyle = FlatStyle.Flat, .BackColor = Color.White}
        ' Wrapped in a lambda because the Click handler's signature differs from Action.
        AddHandler button.Click, Sub() action()
        ' A repeated key replaces the stored button, but the earlier one stays in the bar.
        _buttons(key) = button
        bar.Controls.Add(button)
    End Sub

    Private Sub _UpdateTexts()
        _buttons("Back").Text = LanguageI18N.I18N_Back
        _buttons("ShowDisk").Text = ShowDiskText
        _buttons("ShowUsb").Text = ShowUsbText
        _buttons("ShowList").Text = ShowListText
        _buttons("ShowGrid").Text = ShowGridText
        _buttons("ShowDetails").Text = ShowDetailsText
        _buttons("Filter").Text = FilterText
        _buttons("SelectAll").Text = SelectAllText
        _buttons("ClearSelection").Text = ClearSelectionText
        _buttons("Rename").Text = LanguageI18N.I18N_Rename
        _buttons("Delete").Text = LanguageI18N.I18N_Delete
        _buttons("Cancel").Text = CancelText
        ' Reads the ...Text properties again, so a language change updates every button whose text
        ' was not overridden.
        _buttons("Open").Text = OpenText
    End Sub

    Private Sub _Navigate(folder As String)
        ' An empty or missing folder is ignored silently, leaving the current listing and
        ' DirectorySelected untouched.
        If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return
        ' Normalised to a full path so the label, Back and SelectedFolder all work from an
        ' absolute path.
        _currentFolder = Path.GetFullPath(folder)
        _pathLabel.Text = _currentFolder
        _Fill()
        RaiseEvent DirectorySelected()
    End Sub

    ''' <summary>
    ''' Lists the sub folders, then the files that pass the image, ExcludeBy and filter settings.
    ''' </summary>
    Private Sub _Fill()
        ' BeginUpdate stops repaints while the list is rebuilt; ClearStore empties the store
        ' filled by _AddItem so it matches the list.
        _list.BeginUpdate()
        _list.Items.Clear()
        _list.ClearStore()
        ' Folders come first, sorted by name, and are never filtered; only files go through
        ' _IsShown.
        For Each folder In New DirectoryInfo(_currentFolder).GetDirectories().OrderBy(Function(d) d.Name)
            _AddItem(New FileExplorerItem(folder.Name, folder.LastWriteTime.ToString(), folder.FullName, FileExplorerItemType.Directory), folder.FullName)
        Next
        For Each file In New DirectoryInfo(_currentFolder).GetFiles().Where(AddressOf _IsShown).OrderBy(Function(f) f.Name)
            _AddItem(New FileExplorerItem(file.Name, file.LastWriteTime.ToString(), file.DirectoryName), file.FullName)
        Next
        _list.EndUpdate()
        ' Reuses the list's current order, so a user sort survives navigation and filtering.
        If _sortColumn >= 0 Then Sort(_sortColumn, _list.Sorting)
        _list.ResizeColumns(0)
    End Sub

    Private Sub _AddItem(entry As FileExplorerItem, fullPath As String)
        ' Folders show in brackets, e.g. "[Logs]", so they stand apart from files in every view.
        Dim item As New ListViewItem(If(entry.ItemType = FileExplorerItemType.Directory, $"[{entry.Name}]", entry.Name)) With {.Tag = fullPath}
        ' Sub-item tags hold their column index: 0 for the name, 1 for the date.
        item.SubItems(0).Tag = 0
        item.SubItems.Add(New ListViewItem.ListViewSubItem(item, entry.DateLastModified) With {.Tag = 1})
        ' Stored before it joins the list: under Mono a copy of a listed item lays out against the list.
        _list.AddToStore(item)
        _list.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Cheap checks run first; the plot file is only read when DisplayCycleFilter is on and a
    ''' settings service exists.
    ''' </summary>
    Private Function _IsShown(file As FileInfo) As Boolean
        If NavigateImages AndAlso Not _imageExtensions.Contains(file.Extension.ToLowerInvariant()) Then Return False
        If Not String.IsNullOrEmpty(ExcludeBy) AndAlso file.Name.Contains(ExcludeBy) Then Return False
        If Not DisplayCycleFilter Then Return True
        Dim settingsSvc = Splat.Locator.Current.GetService(Of ISettingsSvc)()
        ' Without a settings service, every file that passed the checks above is shown.
        If settingsSvc Is Nothing Then Return True
        Dim peek = PlotFilePeek.ReadFile(file.FullName)
        ' The date read from the plot file wins; files it cannot read use their last write time
        ' instead.
        Dim fileDate = If(peek Is Nothing, file.LastWriteTime, peek.FileDate)
        ' The chosen filter is stored as a number and cast to FileOpenFilter; an unknown value
        ' shows every file.
        Select Case CType(CInt(settingsSvc("FilterBySelection")), FileOpenFilter)
            Case FileOpenFilter.ByDate, FileOpenFilter.FilesCreatedTodayOnly
                Dim fromDate, toDate As Date
                ' Both bounds must parse, or the file is shown; "today only" uses the same stored
                ' range as ByDate.
                If Not Date.TryParse(CStr(settingsSvc("FilterByDateFrom")), fromDate) OrElse Not Date.TryParse(CStr(settingsSvc("FilterByDateTo")), toDate) Then Return True
                ' The range includes both ends.
                Return fileDate >= fromDate AndAlso fileDate <= toDate
            Case FileOpenFilter.ByFileName
                ' Case-insensitive substring match; an empty filter text matches every name,
                ' because IndexOf of "" is 0.
                Return file.Name.IndexOf(CStr(settingsSvc("FilterByFileName")), StringComparison.CurrentCultureIgnoreCase) >= 0
            Case FileOpenFilter.ByCycleNumber
                ' Files the plot reader cannot read are hidden here; the range includes both ends,
                ' e.g. from 10 to 20 shows cycles 10 and 20 but not 21.
                Return peek IsNot Nothing AndAlso peek.CycleNumber >= CInt(settingsSvc("FilterByCycleNumberFrom")) AndAlso peek.CycleNumber <= CInt(settingsSvc("FilterByCycleNumberTo"))
            Case Else
                Return True
        End Select
    End Function

    Private Function _SelectedPaths() As List(Of String)
        ' Paths come from each item's Tag, set in _AddItem, so folders and files are mixed here.
        Return _list.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) CStr(i.Tag)).ToList()
    End Function

    Private Sub _list_MouseUp(sender As Object, e As MouseEventArgs) Handles _list.MouseUp
        Dim paths = _SelectedPaths()
        ' Folders are dropped, so SelectedFiles lists only existing files even when folders are
        ' selected too.
        SelectedFiles = paths.Where(Function(p) File.Exists(p)).ToList()
        ' A selected folder takes precedence: ImageSelected is raised only when no folder is
        ' selected and at least one image file is.
        If paths.Any(Function(p) Directory.Exists(p)) Then
            RaiseEvent DirectorySelected()
        ElseIf SelectedFiles.Any(Function(p) _imageExtensions.Contains(Path.GetExtension(p).ToLowerInvariant())) Then
            RaiseEvent ImageSelected()
        End If
    End Sub

    Private Sub _list_DoubleClick(sender As Object, e As EventArgs) Handles _list.DoubleClick
        Dim path = _SelectedPaths().FirstOrDefault()
        If path Is Nothing Then Return
        ' A folder opens in place; a file ends the dialog with OK, except in a wizard or when a
        ' folder is being picked.
        If Directory.Exists(path) Then
            _Navigate(path)
        ElseIf Not IsWizard AndAlso Not NavigateFolders Then
            _Finish(DialogResult.OK)
        End If
    End Sub

    Private Sub _list_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles _list.ColumnClick
        ' Clicking the sorted column again while ascending flips it to descending; any other click
        ' sorts ascending, e.g. name ascending, then name descending, then date ascending.
        Sort(e.Column, If(_sortColumn = e.Column AndAlso _list.Sorting = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending))
    End Sub

    Private Sub _SetView(view As View)
        _list.View = view
        _list.ResizeColumns(0)
    End Sub

    Private Sub _SelectAll(selected As Boolean)
        For Each item As ListViewItem In _list.Items
            ' Only files get selected; folders are always deselected, even when selecting all.
            item.Selected = selected AndAlso File.Exists(CStr(item.Tag))
        Next
        ' Runs the mouse-up logic to refresh SelectedFiles and raise the events; it does not read
        ' the event arguments, so Nothing is passed.
        _list_MouseUp(_list, Nothing)
    End Sub

    Private Sub _ShowUsb()
        Dim usb = Splat.Locator.Current.GetService(Of UsbDetect)()
        ' Stays in the current folder when no USB service is registered or no stick is found.
        If usb IsNot Nothing AndAlso usb.CheckUsb() Then _Navigate(usb.DriveLetter)
    End Sub

    Private Sub _RunAction(action As Action(Of IEnumerable(Of String)))
        Dim files = _SelectedPaths().Where(Function(p) File.Exists(p)).ToList()
        ' Does nothing when nothing is set or no existing file is selected; selected folders are
        ' never passed on.
        If action Is Nothing OrElse files.Count = 0 Then Return
        action(files)
        ' Relists because the action may have renamed or deleted the files shown.
        _Fill()
    End Sub

    ''' <summary>
    ''' Shows the filter settings over the picker and lists the folder again when they close.
    ''' </summary>
    Private Sub _ShowFilter()
        Dim settings As New FileOpenFilterSettings With {
            .Dock = DockStyle.Fill, .DisplayCycleFilter = DisplayCycleFilter, .FilterSettingsText = FilterSettingsText,
            .ByDateText = ByDateText, .ByCycleNumberText = ByCycleNumberText, .ByFileNameText = ByFileNameText,
            .FromText = FromText, .ToText = ToText, .ApplyFilterText = ApplyFilterText, .NoFilterText = NoFilterText,
            .EnterFileNameToFilterByText = EnterFileNameToFilterByText, .EnterDateToFilterByText = EnterDateToFilterByText,
            .InvalidDateText = InvalidDateText, .InvalidCycleNumberText = InvalidCycleNumberText,
            .InvalidFileNameText = InvalidFileNameText, .FilesCreatedTodayOnlyText = FilesCreatedTodayOnlyText}
        ' The popup has the picker's size, is centred on its form, and ShowDialog blocks until the
        ' filter settings raise CloseDialog.
        Using popup As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.CenterParent, .Size = Size}
            popup.Controls.Add(settings)
            AddHandler settings.CloseDialog, Sub(result) popup.Close()
            popup.ShowDialog(FindForm())
        End Using
        ' Runs after the popup is disposed; the new listing then applies the settings just chosen.
        settings.KillMe()
        _Fill()
    End Sub

    Private Sub _Finish(result As DialogResult)
        ' On Cancel, SelectedFiles and SelectedFolder keep whatever earlier clicks left in them.
        Me.Result = result
        If result = DialogResult.OK Then
            Dim paths = _SelectedPaths()
            SelectedFiles = paths.Where(Function(p) File.Exists(p)).ToList()
            ' When picking folders, the first selected folder wins, else the folder shown;
            ' otherwise it is always the folder shown.
            SelectedFolder = If(NavigateFolders, If(paths.FirstOrDefault(Function(p) Directory.Exists(p)), _currentFolder), _currentFolder)
        End If
        RaiseEvent CloseDialog(result)
        RaiseEvent Close(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Like each ...Text property below: setting Nothing returns to the language text, and the
    ''' getter reads the language each time, so it follows language changes.
    ''' </summary>
    Public Property ApplyFilterText As String
        Get
            Return If(_texts.ContainsKey("ApplyFilter") AndAlso _texts("ApplyFilter") IsNot Nothing, _texts("ApplyFilter"), LanguageI18N.I18N_ApplyFilter)
        End Get
        Set(value As String)
            _texts("ApplyFilter") = value
        End Set
    End Property

    Public Property ByCycleNumberText As String
        Get
            Return If(_texts.ContainsKey("ByCycleNumber") AndAlso _texts("ByCycleNumber") IsNot Nothing, _texts("ByCycleNumber"), LanguageI18N.I18N_ByCycleNumber)
        End Get
        Set(value As String)
            _texts("ByCycleNumber") = value
        End Set
    End Property

    Public Property ByDateText As String
        Get
            Return If(_texts.ContainsKey("ByDate") AndAlso _texts("ByDate") IsNot Nothing, _texts("ByDate"), LanguageI18N.I18N_ByDate)
        End Get
        Set(value As String)
            _texts("ByDate") = value
        End Set
    End Property

    Public Property ByFileNameText As String
        Get
            Return If(_texts.ContainsKey("ByFileName") AndAlso _texts("ByFileName") IsNot Nothing, _texts("ByFileName"), LanguageI18N.I18N_ByFileName)
        End Get
        Set(value As String)
            _texts("ByFileName") = value
        End Set
    End Property

    ''' <summary>
    ''' Text of the bottom bar's Cancel button, applied by _UpdateTexts.
    ''' </summary>
    Public Property CancelText As String
        Get
            Return If(_texts.ContainsKey("Cancel") AndAlso _texts("Cancel") IsNot Nothing, _texts("Cancel"), LanguageI18N.I18N_Cancel)
        End Get
        Set(value As String)
            _texts("Cancel") = value
        End Set
    End Property

    Public Property ClearSelectionText As String
        Get
            Return If(_texts.ContainsKey("ClearSelection") AndAlso _texts("ClearSelection") IsNot Nothing, _texts("ClearSelection"), LanguageI18N.I18N_ClearSelection)
        End Get
        Set(value As String)
            _texts("ClearSelection") = value
        End Set
    End Property

    Public Property EnterDateToFilterByText As String
        Get
            Return If(_texts.ContainsKey("EnterDateToFilterBy") AndAlso _texts("EnterDateToFilterBy") IsNot Nothing, _texts("EnterDateToFilterBy"), LanguageI18N.I18N_EnterDateToFilterBy)
        End Get
        Set(value As String)
            _texts("EnterDateToFilterBy") = value
        End Set
    End Property

    Public Property EnterFileNameToFilterByText As String
        Get
            Return If(_texts.ContainsKey("EnterFileNameToFilterBy") AndAlso _texts("EnterFileNameToFilterBy") IsNot Nothing, _texts("EnterFileNameToFilterBy"), LanguageI18N.I18N_EnterFileNameToFilterBy)
        End Get
        Set(value As String)
            _texts("EnterFileNameToFilterBy") = value
        End Set
    End Property

    Public Property FilesCreatedTodayOnlyText As String
        Get
            Return If(_texts.ContainsKey("FilesCreatedTodayOnly") AndAlso _texts("FilesCreatedTodayOnly") IsNot Nothing, _texts("FilesCreatedTodayOnly"), LanguageI18N.I18N_FilesCreatedTodayOnly)
        End Get
        Set(value As String)
            _texts("FilesCreatedTodayOnly") = value
        End Set
    End Property

    Public Property FilterSettingsText As String
        Get
            Return If(_texts.ContainsKey("FilterSettings") AndAlso _texts("FilterSettings") IsNot Nothing, _texts("FilterSettings"), LanguageI18N.I18N_FilterSettings)
        End Get
        Set(value As String)
            _texts("FilterSettings") = value
        End Set
    End Property

    ''' <summary>
    ''' Text of the tool bar's Filter button, shown only when DisplayCycleFilter is on.
    ''' </summary>
    Public Property FilterText As String
        Get
            Return If(_texts.ContainsKey("Filter") AndAlso _texts("Filter") IsNot Nothing, _texts("Filter"), LanguageI18N.I18N_Filter)
        End Get
        Set(value As String)
            _texts("Filter") = value
        End Set
    End Property

    Public Property FromText As String
        Get
            Return If(_texts.ContainsKey("From") AndAlso _texts("From") IsNot Nothing, _texts("From"), LanguageI18N.I18N_From)
        End Get
        Set(value As String)
            _texts("From") = value
        End Set
    End Property

    Public Property InvalidCycleNumberText As String
        Get
            Return If(_texts.ContainsKey("InvalidCycleNumber") AndAlso _texts("InvalidCycleNumber") IsNot Nothing, _texts("InvalidCycleNumber"), LanguageI18N.I18N_InvalidCycleNumber)
        End Get
        Set(value As String)
            _texts("InvalidCycleNumber") = value
        End Set
    End Property

    Public Property InvalidDateText As String
        Get
            Return If(_texts.ContainsKey("InvalidDate") AndAlso _texts("InvalidDate") IsNot Nothing, _texts("InvalidDate"), LanguageI18N.I18N_InvalidDate)
        End Get
        Set(value As String)
            _texts("InvalidDate") = value
        End Set
    End Property

    Public Property InvalidFileNameText As String
        Get
            Return If(_texts.ContainsKey("InvalidFileName") AndAlso _texts("InvalidFileName") IsNot Nothing, _texts("InvalidFileName"), LanguageI18N.I18N_InvalidFileName)
        End Get
        Set(value As String)
            _texts("InvalidFileName") = value
        End Set
    End Property

    Public Property MustBeInListViewToNavigateText As String
        Get
            Return If(_texts.ContainsKey("MustBeInListViewToNavigate") AndAlso _texts("MustBeInListViewToNavigate") IsNot Nothing, _texts("MustBeInListViewToNavigate"), LanguageI18N.I18N_MustBeInListViewToNavigate)
        End Get
        Set(value As String)
            _texts("MustBeInListViewToNavigate") = value
        End Set
    End Property

    Public Property NoFilterText As String
        Get
            Return If(_texts.ContainsKey("NoFilter") AndAlso _texts("NoFilter") IsNot Nothing, _texts("NoFilter"), LanguageI18N.I18N_NoFilter)
        End Get
        Set(value As String)
            _texts("NoFilter") = value
        End Set
    End Property

    ''' <summary>
    ''' Text of the bottom bar's Open button; the bar is hidden in a wizard.
    ''' </summary>
    Public Property OpenText As String
        Get
            Return If(_texts.ContainsKey("Open") AndAlso _texts("Open") IsNot Nothing, _texts("Open"), LanguageI18N.I18N_Open)
        End Get
        Set(value As String)
            _texts("Open") = value
        End Set
    End Property

    Public Property SelectAllText As String
        Get
            Return If(_texts.ContainsKey("SelectAll") AndAlso _texts("SelectAll") IsNot Nothing, _texts("SelectAll"), LanguageI18N.I18N_SelectAll)
        End Get
        Set(value As String)
            _texts("SelectAll") = value
        End Set
    End Property

    Public Property ShowDetailsText As String
        Get
            Return If(_texts.ContainsKey("ShowDetails") AndAlso _texts("ShowDetails") IsNot Nothing, _texts("ShowDetails"), LanguageI18N.I18N_ShowDetails)
        End Get
        Set(value As String)
            _texts("ShowDetails") = value
        End Set
    End Property

    ''' <summary>
    ''' Text of the button that goes to DefaultDirectory, or to InitialDirectory when
    ''' DefaultDirectory is empty.
    ''' </summary>
    Public Property ShowDiskText As String
        Get
            Return If(_texts.ContainsKey("ShowDisk") AndAlso _texts("ShowDisk") IsNot Nothing, _texts("ShowDisk"), LanguageI18N.I18N_ShowDisk)
        End Get
        Set(value As String)
            _texts("ShowDisk") = value
        End Set
    End Property

    Public Property ShowGridText As String
        Get
            Return If(_texts.ContainsKey("ShowGrid") AndAlso _texts("ShowGrid") IsNot Nothing, _texts("ShowGrid"), LanguageI18N.I18N_ShowGrid)
        End Get
        Set(value As String)
            _texts("ShowGrid") = value
        End Set
    End Property

    Public Property ShowListText As String
        Get
            Return If(_texts.ContainsKey("ShowList") AndAlso _texts("ShowList") IsNot Nothing, _texts("ShowList"), LanguageI18N.I18N_ShowList)
        End Get
        Set(value As String)
            _texts("ShowList") = value
        End Set
    End Property

    Public Property ShowUsbText As String
        Get
            Return If(_texts.ContainsKey("ShowUsb") AndAlso _texts("ShowUsb") IsNot Nothing, _texts("ShowUsb"), LanguageI18N.I18N_ShowUsb)
        End Get
        Set(value As String)
            _texts("ShowUsb") = value
        End Set
    End Property

    ''' <summary>
    ''' Handed on to the filter settings by _ShowFilter, with the other filter texts.
    ''' </summary>
    Public Property ToText As String
        Get
            Return If(_texts.ContainsKey("To") AndAlso _texts("To") IsNot Nothing, _texts("To"), LanguageI18N.I18N_To)
        End Get
        Set(value As String)
            _texts("To") = value
        End Set
    End Property
End Class
