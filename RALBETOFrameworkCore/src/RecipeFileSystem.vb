' Recipe storage is browsed and edited through an abstract base that implements IRecipeFileSystem,
' a Windows folder implementation that keeps recipes as .xml files, and a USB variant rooted at a
' detected drive. Callers move through folders with ChangeDirectory and NavigateUp, which update
' the shared current-directory path. Every list, read, save, rename and delete resolves against
' that path. Each change ends in OnContentChanged, which raises ContentsChanged unless a pending
' LockContentChanged count absorbs it. WindowsRecipeContent carries the XML document and a UTC
' timestamp; Read fills the timestamp from disk, and Save writes it back as the file's last write
' time.
Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports System.Windows.Forms
Imports Splat

Imports RALBETO.Framework.Core.UI

Public MustInherit Class RecipeFileSystem
  Implements IRecipeFileSystem

  Public Event AvailabilityChanged As EventHandler Implements IRecipeFileSystem.AvailabilityChanged
  Public Event ContentsChanged As EventHandler Implements IRecipeFileSystem.ContentsChanged

  ''' <summary>
  ''' Number of pending LockContentChanged calls. While it is zero, every OnContentChanged call
  ''' raises ContentsChanged at once.
  ''' </summary>
  Private _contentChangedLock As Integer = 0

  Public MustOverride ReadOnly Property AllowCurrentDirectoryDrag As Boolean Implements IRecipeFileSystem.AllowCurrentDirectoryDrag

  Public MustOverride ReadOnly Property AllowCurrentDirectoryDrop As Boolean Implements IRecipeFileSystem.AllowCurrentDirectoryDrop

  Public MustOverride ReadOnly Property ColumnDefinitions As ScrollableTableV2.IColumnDefinition() Implements IRecipeFileSystem.ColumnDefinitions

  Public MustOverride ReadOnly Property CurrentDirectory As String Implements IRecipeFileSystem.CurrentDirectory

  Public MustOverride ReadOnly Property CurrentDirectoryName As String Implements IRecipeFileSystem.CurrentDirectoryName

  Public MustOverride ReadOnly Property CanCreateDirectory As Boolean Implements IRecipeFileSystem.CanCreateDirectory

  Public MustOverride ReadOnly Property CanNavigateUp As Boolean Implements IRecipeFileSystem.CanNavigateUp

  Public MustOverride ReadOnly Property DeleteDirectoryPrompt As String Implements IRecipeFileSystem.DeleteDirectoryPrompt

  Public MustOverride ReadOnly Property IsActiveSystem As Boolean Implements IRecipeFileSystem.IsActiveSystem

  Public MustOverride ReadOnly Property IsAvailable As Boolean Implements IRecipeFileSystem.IsAvailable

  Public MustOverride ReadOnly Property IsPermanent As Boolean Implements IRecipeFileSystem.IsPermanent

  Public MustOverride ReadOnly Property NeedsMountInstructions As Boolean Implements IRecipeFileSystem.NeedsMountInstructions

  Public MustOverride ReadOnly Property ShowButtonText As String Implements IRecipeFileSystem.ShowButtonText

  ''' <summary>
  ''' Empty by default. Subclasses that need mount text override it, as the USB system does.
  ''' </summary>
  Public Overridable ReadOnly Property MountInstructions As String Implements IRecipeFileSystem.MountInstructions
    Get
      Return String.Empty
    End Get
  End Property

  Public MustOverride Function CanDelete(item As IRecipeFileListItem) As Boolean _
    Implements IRecipeFileSystem.CanDelete

  Public MustOverride Function CanDeleteRecipe(name As String) As Boolean _
    Implements IRecipeFileSystem.CanDeleteRecipe

  Public MustOverride Sub ChangeDirectory(name As String) _
    Implements IRecipeFileSystem.ChangeDirectory

  Public MustOverride Function Clone() As IRecipeFileSystem _
    Implements IRecipeFileSystem.Clone

  Public MustOverride Sub CreateDirectory(name As String) _
    Implements IRecipeFileSystem.CreateDirectory

  Public MustOverride Sub Delete(item As IRecipeFileListItem) _
    Implements IRecipeFileSystem.Delete

  Public MustOverride Function DoesDirectoryExists(directoryName As String) As Boolean _
    Implements IRecipeFileSystem.DoesDirectoryExists

  Public MustOverride Function DoesFileExists(fileName As String) As Boolean _
    Implements IRecipeFileSystem.DoesFileExists

  Public MustOverride Function DoesRecipeExists(recipeName As String) As Boolean _
    Implements IRecipeFileSystem.DoesRecipeExists

  Public MustOverride Function DoesSiblingDirectoryExists(siblingName As String) As Boolean _
    Implements IRecipeFileSystem.DoesSiblingDirectoryExists

  Public MustOverride Function GetDocument(name As String) As IRecipeContent _
    Implements IRecipeFileSystem.GetDocument

  Public MustOverride Function GetFullPath(item As IRecipeFileListItem) As String _
    Implements IRecipeFileSystem.GetFullPath

  Public MustOverride Function GetItems() As IEnumerable(Of IRecipeFileListItem) _
    Implements IRecipeFileSystem.GetItems

  Public MustOverride Function GetItems(item As IRecipeFileListItem) As IEnumerable(Of IRecipeFileListItem) _
    Implements IRecipeFileSystem.GetItems

  Public MustOverride Function ItemComparer(a As IRecipeFileListItem, b As IRecipeFileListItem, criteria As ScrollableTableV2.ColumnSort()) _
    As Integer _
    Implements IRecipeFileSystem.ItemComparer

  Public MustOverride Sub NavigateUp() _
    Implements IRecipeFileSystem.NavigateUp

  Public MustOverride Sub Rename(item As IRecipeFileListItem, name As String) _
    Implements IRecipeFileSystem.Rename

  Public MustOverride Sub Save(name As String, content As IRecipeContent) _
    Implements IRecipeFileSystem.Save

  ''' <summary>
  ''' No-op by default, so subclasses without an active recipe can ignore renames of it.
  ''' </summary>
  Public Overridable Sub RenameActiveRecipe(name As String) _
    Implements IRecipeFileSystem.RenameActiveRecipe
    ' Nothing to do
  End Sub

  Protected Sub OnAvailabilityChanged()
    RaiseEvent AvailabilityChanged(Me, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Each call absorbs exactly one later OnContentChanged, so an unmatched lock silently swallows
  ''' the next content notification.
  ''' </summary>
  Protected Sub LockContentChanged()
    _contentChangedLock += 1
  End Sub

  ''' <summary>
  ''' Consumes one pending lock, then raises only when none remain. Example: with two locks (2),
  ''' the first release (1) does not raise, and the second reaches 0 and raises once.
  ''' </summary>
  Protected Sub OnContentChanged()
    If _contentChangedLock > 0 Then
      _contentChangedLock -= 1
    End If

    If _contentChangedLock = 0 Then
      RaiseEvent ContentsChanged(Me, EventArgs.Empty)
    End If
  End Sub

End Class

Public Class WindowsRecipeContent
  Implements IRecipeContent

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Any failure while loading, such as a missing file or malformed XML, is caught and turned into
  ''' Nothing, so callers like GetDocument must check for Nothing rather than catch.
  ''' </summary>
  Public Shared Function Read(path As String) As WindowsRecipeContent
    Dim result = New WindowsRecipeContent()

    Try
      result._document.Load(path)
      ' Taken only after a successful load, so the returned instance reflects the file's own last
      ' write time.
      result._utcModifyTime = IO.File.GetLastWriteTimeUtc(path)
      Return result
    Catch exc As Exception
      Return Nothing
    End Try
  End Function

  Private ReadOnly _document As New XmlDocument
  ''' <summary>
  ''' A freshly constructed content is stamped with the current UTC time, which Save later writes
  ''' onto the file.
  ''' </summary>
  Private _utcModifyTime As DateTime = DateTime.UtcNow

  Public ReadOnly Property Document As XmlDocument Implements IRecipeContent.Document
    Get
      Return _document
    End Get
  End Property

  Public ReadOnly Property UtcModifyTime As DateTime Implements IRecipeContent.UtcModifyTime
    Get
      Return _utcModifyTime
    End Get
  End Property

End Class

Public MustInherit Class WindowsRecipeFileSystem
  Inherits RecipeFileSystem
  Implements IEnableLogger

  ''' <summary>
  ''' Absolute path that all relative names are combined with. It stays Nothing until a subclass
  ''' sets a root.
  ''' </summary>
  Protected _currentDirectory As String = Nothing

  Private ReadOnly _columnDefinitions As ScrollableTableV2.IColumnDefinition()

  Public Sub New(listHeader As String)
    ' Column 0 holds the item name and column 1 the date, and ItemComparer relies on these
    ' indexes.
    _columnDefinitions = {
        New RecipeFileListColumnDefinition(500, listHeader, ContentAlignment.MiddleLeft),
        New RecipeFileListColumnDefinition(270, "Date", ContentAlignment.MiddleLeft)
        }
  End Sub

  Protected Sub New(src As WindowsRecipeFileSystem)
    ' The clone shares the same column array and starts in the same directory, but later
    ' navigation in either one does not move the other.
    _columnDefinitions = src._columnDefinitions
    _currentDirectory = src._currentDirectory
  End Sub

  Public Overrides ReadOnly Property AllowCurrentDirectoryDrag As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property AllowCurrentDirectoryDrop As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property ColumnDefinitions As ScrollableTableV2.IColumnDefinition()
    Get
      Return _columnDefinitions
    End Get
  End Property

  Public Overrides ReadOnly Property CurrentDirectory As String
    Get
      Return _currentDirectory
    End Get
  End Property

  Public Overrides ReadOnly Property CurrentDirectoryName As String
    Get
      ' Last path segment, for example "Cakes" for a current directory of "E:\Recipes\Cakes".
      Return New IO.DirectoryInfo(CurrentDirectory).Name
    End Get
  End Property

  Public Overrides Function CanDelete(item As IRecipeFileListItem) As Boolean
    ' A null item stands for the current directory itself, which may be deleted only when it is
    ' not the root.
    If item Is Nothing Then
      Return CanNavigateUp
    Else
      Return True
    End If
  End Function

  Public Overrides Sub ChangeDirectory(name As String)
    ' Path.Combine returns name unchanged when it is rooted, so an absolute name replaces the
    ' current directory instead of nesting under it.
    _currentDirectory = IO.Path.Combine(_currentDirectory, name)
    OnContentChanged()
  End Sub

  Public Overrides Sub CreateDirectory(name As String)
    System.IO.Directory.CreateDirectory(IO.Path.Combine(Me.CurrentDirectory, name))
    OnContentChanged()
  End Sub

  Public Overrides Sub Delete(item As IRecipeFileListItem)
    ' Released once the whole deletion is done, so it raises ContentsChanged once.
    LockContentChanged()

    ' Resolved before the Try so the log message can name it. A file item gets its .xml extension
    ' here.
    Dim itemPath As String = GetFullPath(item)

    Try
      ' For the current directory, only its contents go and the folder stays, since allContent is
      ' False. A subdirectory is emptied recursively and then removed.
      If item Is Nothing Then
        _DeleteDirectoryContent(itemPath, False)
      ElseIf item.IsFile Then
        IO.File.Delete(itemPath)
      Else
        _DeleteDirectoryContent(itemPath, True)
        IO.Directory.Delete(itemPath)
      End If
    Catch exc As Exception
      Me.Log().Debug(
        String.Format("Cannot delete {0} because {1}", itemPath, exc.Message)
      )
    End Try

    OnContentChanged()
  End Sub

  ''' <summary>
  ''' Listed non-directory entries are deleted one at a time from dirPath. A single entry refused
  ''' by CanDelete clears allContent, so leftover files, subdirectories and the folder are kept.
  ''' </summary>
  Private Sub _DeleteDirectoryContent(dirPath As String, allContent As Boolean)
    ' The listing holds only .xml recipes and, when CanCreateDirectory is True, subdirectories, so
    ' other files are untouched in this first pass. Listing also creates dirPath if it is missing.
    For Each item As IRecipeFileListItem In _GetItems(dirPath)
      If Not item.IsDirectory Then
        If CanDelete(item) Then
          IO.File.Delete(_ToRecipeFileName(IO.Path.Combine(dirPath, item.Name)))
        Else
          allContent = False
        End If
      End If
    Next

    ' The second pass removes every remaining file regardless of extension and each subdirectory
    ' depth first. With allContent False, nothing beyond the listed recipes is removed.
    If allContent Then
      Dim dirInfo = New DirectoryInfo(dirPath)
      Dim fileList As List(Of FileInfo) = New List(Of FileInfo)(dirInfo.GetFiles())
      For Each fileEntry In fileList
        fileEntry.Delete()
      Next
      Dim dirList As List(Of DirectoryInfo) = New List(Of DirectoryInfo)(dirInfo.GetDirectories())
      For Each dirEntry In dirList
        _DeleteDirectoryContent(Path.Combine(dirPath, dirEntry.Name), True)
        dirEntry.Delete()
      Next
    End If
  End Sub

  Public Overrides Function DoesFileExists(fileName As String) As Boolean
    Return IO.File.Exists(IO.Path.Combine(_currentDirectory, fileName))
  End Function

  Public Overrides Function DoesRecipeExists(recipeName As String) As Boolean
    ' Example: "Cake" becomes "Cake.xml" before the check against the current directory.
    Return DoesFileExists(_ToRecipeFileName(recipeName))
  End Function

  Public Overrides Function DoesSiblingDirectoryExists(siblingName As String) As Boolean
    ' At the root there is no parent to look in, so the call is refused.
    If Not CanNavigateUp Then
      Throw New InvalidOperationException()
    Else
      ' The sibling name is used as a search pattern, so wildcard characters in it can match more
      ' than one folder.
      Return IO.Directory.GetParent(CurrentDirectory).GetDirectories(siblingName).Length > 0
    End If
  End Function

  Public Overrides Function GetDocument(name As String) As IRecipeContent
    ' Returns Nothing, through WindowsRecipeContent.Read, when the file is missing or cannot be
    ' parsed.
    Return WindowsRecipeContent.Read(IO.Path.Combine(Me.CurrentDirectory, _ToRecipeFileName(name)))
  End Function

  Public Overrides Function GetFullPath(item As IRecipeFileListItem) As String
    Dim directoryName As String = CurrentDirectory
    If item Is Nothing Then
      ' Getting fullPath of current directory
    Else
      ' Item name is relative to current directory
      Dim itemPath As String = IO.Path.Combine(directoryName, item.Name)

      ' But if item is not a folder
      If item.IsDirectory Then
        Return itemPath
      Else
        ' Add recipe extension
        Return _ToRecipeFileName(itemPath)
      End If
    End If

    Return directoryName
  End Function

  Public Overrides Function GetItems() As IEnumerable(Of IRecipeFileListItem)
    Return _GetItems(CurrentDirectory)
  End Function

  ''' <summary>
  ''' The items of a sub directory of the current directory (of the current directory itself for
  ''' a null item).
  ''' </summary>
  Public Overrides Function GetItems(item As IRecipeFileListItem) As IEnumerable(Of IRecipeFileListItem)
    Return _GetItems(GetFullPath(item))
  End Function

  Protected Function _GetItems(path As String) As IEnumerable(Of IRecipeFileListItem)
    ' Nothing, not an empty list, signals an unavailable medium, and callers that loop over the
    ' result must handle it.
    If Not IsAvailable Then
      Return Nothing
    End If

    ' Listing a path creates it, so browsing a name that does not exist leaves a new empty folder
    ' behind.
    If Not IO.Directory.Exists(path) Then
      ' Create directory if does not exist yet
      IO.Directory.CreateDirectory(path)
    End If

    Dim directoryContent = New List(Of WindowsRecipeFileListItem)()

    ' Only .xml files directly inside path count as recipes, and they are added before any
    ' folders.
    For Each filePath As String In IO.Directory.EnumerateFiles(path, "*.xml", SearchOption.TopDirectoryOnly)
      directoryContent.Add(New WindowsRecipeFileListRecipe(path, filePath))
    Next

    If CanCreateDirectory Then
      ' Getting list of directories
      Dim info = New DirectoryInfo(path)
      For Each directoryInfo As DirectoryInfo In info.GetDirectories()
        ' Exact equality skips folders that carry any extra attribute. For example, a hidden
        ' folder has Directory plus Hidden and is left out.
        If IO.FileAttributes.Directory = directoryInfo.Attributes Then
          directoryContent.Add(New WindowsRecipeFileListDirectory(path, directoryInfo.Name))
        End If
      Next
    End If

    Return directoryContent
  End Function

  Public Overrides Function ItemComparer(a As IRecipeFileListItem, b As IRecipeFileListItem, criteria As ScrollableTableV2.ColumnSort()) _
    As Integer

    ' Directories are always first
    If a.IsFile AndAlso b.IsDirectory Then
      Return -1
    End If
    If b.IsFile AndAlso a.IsDirectory Then
      Return 1
    End If

    ' The first criterion with an order and a non-zero result decides, and later ones only break
    ' ties. Example: ascending on column 0 compares "apple" and "Banana" ignoring case, giving a
    ' negative value, and Descending flips it to positive.
    For Each criterion As ScrollableTableV2.ColumnSort In criteria
      If criterion.Order <> SortOrder.None Then
        Dim comparer As Integer = 0

        Select Case criterion.Column
          Case 0
            comparer = String.Compare(a.Name, b.Name, True)
          Case 1
            ' Column 1 assumes both items are WindowsRecipeFileListItem, and the cast fails for
            ' any other implementation.
            comparer = DateTime.Compare(CType(a, WindowsRecipeFileListItem).LastWritten,
                                        CType(b, WindowsRecipeFileListItem).LastWritten)
        End Select

        If comparer <> 0 Then
          Return If(criterion.Order = SortOrder.Descending, -comparer, comparer)
        End If
      End If
    Next

    ' Reached when the items are equal on every active criterion, or when no criterion has an
    ' order.
    Return 0
  End Function

  Public Overrides Sub NavigateUp()
    ' FullName is absolute, so the USB subclass's CanNavigateUp only stops at the root when this
    ' text matches the stored root exactly.
    _currentDirectory = IO.Directory.GetParent(CurrentDirectory).FullName
    OnContentChanged()
  End Sub

  Public Overrides Sub Rename(item As IRecipeFileListItem, name As String)
    Dim oldPath, newPath As String

    ' A null item renames the current directory inside its parent, so the root itself cannot be
    ' renamed.
    If item Is Nothing Then
      ' Renaming directory
      If Not CanNavigateUp Then
        Throw New InvalidOperationException()
      End If

      ' Just renaming current directory
      newPath = IO.Directory.GetParent(Me.CurrentDirectory).FullName

      oldPath = Me.CurrentDirectory
    Else
      ' Renaming sub item
      newPath = Me.CurrentDirectory

      oldPath = IO.Path.Combine(newPath, item.Name)
    End If

    ' Apply new name
    newPath = IO.Path.Combine(newPath, name)

    ' An existing folder at the target is emptied and removed first, so renaming onto a taken name
    ' replaces that folder and everything in it.
    If item Is Nothing OrElse item.IsDirectory Then
      If IO.Directory.Exists(newPath) Then
        _DeleteDirectoryContent(newPath, True)
        IO.Directory.Delete(newPath)
      End If
      System.IO.Directory.Move(oldPath, newPath)
      ' The current directory itself moved, so it is repointed to the new path to keep later calls
      ' valid.
      If item Is Nothing Then
        ' Update current working directory
        _currentDirectory = newPath
      End If
    Else
      oldPath = _ToRecipeFileName(oldPath)
      newPath = _ToRecipeFileName(newPath)

      ' The case-insensitive check keeps a case-only rename, such as "cake.xml" to "Cake.xml",
      ' from deleting the file before moving it. Any other existing target is overwritten.
      If IO.File.Exists(newPath) AndAlso Not String.Equals(oldPath, newPath, StringComparison.OrdinalIgnoreCase) Then
        IO.File.Delete(newPath)
      End If

      System.IO.File.Move(oldPath, newPath)
    End If

    OnContentChanged()
  End Sub

  Public Overrides Sub Save(name As String, content As IRecipeContent)
    Dim recipeName As String = IO.Path.Combine(Me.CurrentDirectory, _ToRecipeFileName(name))
    content.Document.Save(recipeName)
    ' Restores the content's own timestamp, so a later Read returns the same UtcModifyTime instead
    ' of the save time.
    IO.File.SetLastWriteTimeUtc(recipeName, content.UtcModifyTime)
    OnContentChanged()
  End Sub

  Private Function _ToRecipeFileName(path As String) As String
    ' The extension test ignores case: "Cake" becomes "Cake.xml", while "Cake.XML" is kept as is.
    Return If(path.ToLower().EndsWith(".xml"), path, path + ".xml")
  End Function

End Class

Public Class UsbRecipeFileSystem : Inherits WindowsRecipeFileSystem

  Public Sub New()
    MyBase.New("RecipesOnUsb")

    ' UsbDetect comes from the Splat service locator. When no drive is present at construction,
    ' root and current directory stay Nothing until Detected fires.
    _usbDetect = DependencyResolverMixins.GetService(Of UsbDetect)(Locator.Current)
    If _usbDetect.CheckUsb() Then
      _rootDirectory = _usbDetect.DriveLetter
      _currentDirectory = _rootDirectory
    End If
  End Sub

  Protected Sub New(src As UsbRecipeFileSystem)
    MyBase.New(src)
    ' Assigning the WithEvents field also wires the Handles methods, so the clone reacts to the
    ' same detector's events.
    _rootDirectory = src._rootDirectory
    _usbDetect = src._usbDetect
  End Sub

  Public Overrides Function CanDeleteRecipe(name As String) As Boolean
    Return True
  End Function

  Public Overrides Function Clone() As IRecipeFileSystem
    Return New UsbRecipeFileSystem(Me)
  End Function

  Public Overrides ReadOnly Property CanCreateDirectory As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property CanNavigateUp As Boolean
    Get
      ' Plain string comparison: once the current directory equals the drive root text, navigating
      ' up is blocked.
      Return _currentDirectory <> _rootDirectory
    End Get
  End Property

  Public Overrides Function DoesDirectoryExists(directoryName As String) As Boolean
    Return IO.Directory.Exists(IO.Path.Combine(_currentDirectory, directoryName))
  End Function

  Public Overrides Function GetItems(item As IRecipeFileListItem) As IEnumerable(Of IRecipeFileListItem)
    ' Unlike the base overload, item must not be Nothing here. A file yields a one-element list of
    ' itself, and a directory is listed under the current directory.
    If item.IsFile Then
      Return {item}
    Else
      Return _GetItems(IO.Path.Combine(CurrentDirectory, item.Name))
    End If
  End Function

  Public Overrides ReadOnly Property DeleteDirectoryPrompt As String
    Get
      Return (LanguageI18N.I18N_ConfirmDeleteFilesInDirectory)
    End Get
  End Property

  Public Overrides ReadOnly Property IsActiveSystem As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property IsAvailable As Boolean
    Get
      ' Queried on each access, so availability reflects the detector's current check rather than
      ' a cached value.
      Return _usbDetect.CheckUsb
    End Get
  End Property

  Public Overrides ReadOnly Property IsPermanent As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property MountInstructions As String
    Get
      Return (LanguageI18N.I18N_InsertUsbForImportExport)
    End Get
  End Property

  Public Overrides ReadOnly Property NeedsMountInstructions As Boolean
    Get
      Return Not IsAvailable
    End Get
  End Property

  Public Overrides ReadOnly Property ShowButtonText As String
    Get
      Return (LanguageI18N.I18N_ShowUsb)
    End Get
  End Property

  Private WithEvents _usbDetect As UsbDetect

  Private _rootDirectory As String

  Private Sub _usbDetect_Detected() Handles _usbDetect.Detected
    ' An empty drive letter is ignored. Otherwise browsing restarts at the new drive root before
    ' listeners are told.
    If Not String.IsNullOrEmpty(_usbDetect.DriveLetter) Then
      _rootDirectory = _usbDetect.DriveLetter
      _currentDirectory = _rootDirectory
      OnAvailabilityChanged()
    End If
  End Sub

  Private Sub _usbDetect_Deleted() Handles _usbDetect.Deleted
    ' Only notifies listeners. Root and current paths keep the values of the removed drive.
    OnAvailabilityChanged()
  End Sub

End Class
