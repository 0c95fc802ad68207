Imports System.IO
Imports RALBETO.Framework.Core

''' <summary>
''' The recipes stored on the controller (CK3), in one folder, User/Setups/obroRa.
''' </summary>
Public Class CK3RecipeFileSystem
    Inherits WindowsRecipeFileSystem

    ''' <summary>
    ''' Relative, so CK3FileSystem places it at /var/ftp/User/Setups/obroRa on the controller.
    ''' </summary>
    Private Const RecipePath As String = "User/Setups/obroRa"

    ''' <summary>
    ''' A flat list entry. It is always a file and always valid, because no subfolders are listed.
    ''' </summary>
    Private Class CK3Recipe
        Inherits WindowsRecipeFileListItem

        ''' <summary>
        ''' The path here is the bare file name from the controller listing, extension included.
        ''' </summary>
        Public Sub New(path As String, lastWritten As DateTime)
            MyBase.New(path, lastWritten)
        End Sub

        Public Overrides ReadOnly Property IsDirectory As Boolean = False
        Public Overrides ReadOnly Property IsFile As Boolean = True
        Public Overrides ReadOnly Property IsValid As Boolean = True
        Public Overrides ReadOnly Property InvalidMessage As String = String.Empty

        Public Overrides Function Encode() As String()
            ' Only the name and a short date in the current culture are encoded. The time of day
            ' is dropped.
            Return {Name, LastWritten.ToShortDateString()}
        End Function
    End Class

    ''' <summary>
    ''' Holds a recipe that is parsed as soon as it is read, with no live link back to the file.
    ''' </summary>
    Private Class CK3RecipeContent
        Implements IRecipeContent

        Private ReadOnly _document As New Global.System.Xml.XmlDocument
        Private ReadOnly _utcModifyTime As DateTime

        Public Sub New(stream As Stream, modified As DateTime)
            ' Malformed XML throws here. GetDocument turns that into Nothing.
            _document.Load(stream)
            ' Stored as UTC. A time whose Kind is Unspecified is treated as local by
            ' ToUniversalTime.
            _utcModifyTime = modified.ToUniversalTime()
        End Sub

        Public ReadOnly Property Document As Global.System.Xml.XmlDocument Implements IRecipeContent.Document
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

    Public Sub New()
        MyBase.New("RecipesOnMold")
        ' The directory is fixed. Every navigation method below throws, so it never changes.
        _currentDirectory = RecipePath
    End Sub

    Private Sub New(src As CK3RecipeFileSystem)
        ' Used by Clone. Copying is left to the base constructor.
        MyBase.New(src)
    End Sub

    Private Shared Function _FileName(name As String) As String
        ' The extension check ignores case: "Part1" becomes "Part1.xml", and "Part1.XML" stays as
        ' it is.
        Return If(name.ToLower().EndsWith(".xml"), name, name & ".xml")
    End Function

    Public Overrides Function Clone() As IRecipeFileSystem
        Return New CK3RecipeFileSystem(Me)
    End Function

    ''' <summary>
    ''' These flags match the methods below that throw or return False, so callers can avoid those
    ''' calls.
    ''' </summary>
    Public Overrides ReadOnly Property CanCreateDirectory As Boolean = False
    Public Overrides ReadOnly Property CanNavigateUp As Boolean = False
    Public Overrides ReadOnly Property IsActiveSystem As Boolean = False
    Public Overrides ReadOnly Property IsPermanent As Boolean = True
    Public Overrides ReadOnly Property NeedsMountInstructions As Boolean = False

    Public Overrides ReadOnly Property IsAvailable As Boolean
        Get
            ' Follows the controller session or simulator mode, not this folder's existence.
            Return CK3FileSystem.IsAvailable
        End Get
    End Property

    Public Overrides ReadOnly Property CurrentDirectoryName As String
        Get
            ' Gives the last segment, "obroRa".
            Return RecipePath.Substring(RecipePath.LastIndexOf("/"c) + 1)
        End Get
    End Property

    Public Overrides ReadOnly Property DeleteDirectoryPrompt As String
        Get
            Return RALBETO.Framework.Core.LanguageI18N.I18N_ConfirmTabletAllDeletion
        End Get
    End Property

    Public Overrides ReadOnly Property ShowButtonText As String
        Get
            Return RALBETO.Framework.Core.LanguageI18N.I18N_RecipesOnMold
        End Get
    End Property

    Public Overrides Function CanDeleteRecipe(name As String) As Boolean
        ' Every recipe on the controller may be deleted.
        Return True
    End Function

    Public Overrides Sub ChangeDirectory(name As String)
        ' Throws for any name, because there is only one folder.
        Throw New InvalidOperationException()
    End Sub

    Public Overrides Sub CreateDirectory(name As String)
        Throw New InvalidOperationException()
    End Sub

    Public Overrides Sub NavigateUp()
        Throw New InvalidOperationException()
    End Sub

    Public Overrides Function DoesDirectoryExists(directoryName As String) As Boolean
        ' There are no subfolders or siblings to find.
        Return False
    End Function

    Public Overrides Function DoesSiblingDirectoryExists(siblingName As String) As Boolean
        Return False
    End Function

    Public Overrides Function DoesFileExists(fileName As String) As Boolean
        ' Unlike the other lookups, fileName does not go through _FileName, so the caller supplies
        ' the extension.
        Return CK3FileSystem.Exists(CK3FileSystem.Combine(RecipePath, fileName))
    End Function

    Public Overrides Function GetFullPath(item As IRecipeFileListItem) As String
        ' Nothing stands for the recipe folder itself.
        If item Is Nothing Then Return RecipePath
        Return CK3FileSystem.Combine(RecipePath, _FileName(item.Name))
    End Function

    Public Overrides Function GetItems() As IEnumerable(Of IRecipeFileListItem)
        ' Returns Nothing, not an empty list, when neither a session nor simulator mode is
        ' present.
        If Not IsAvailable Then Return Nothing
        ' Keeps only names ending in ".xml", compared without regard to case.
        Return CK3FileSystem.List(RecipePath).
            Where(Function(f) f.Key.ToLower().EndsWith(".xml")).
            Select(Function(f) DirectCast(New CK3Recipe(f.Key, f.Value), IRecipeFileListItem)).ToList()
    End Function

    Public Overrides Function GetItems(item As IRecipeFileListItem) As IEnumerable(Of IRecipeFileListItem)
        ' Nothing lies below a recipe, so the item itself is returned.
        Return {item}
    End Function

    Public Overrides Function GetDocument(name As String) As IRecipeContent
        ' Any failure, such as a missing file, no connection or bad XML, gives Nothing rather than
        ' an exception.
        Try
            Dim stream As MemoryStream = Nothing
            Dim modified As DateTime
            CK3FileSystem.Read(CK3FileSystem.Combine(RecipePath, _FileName(name)), stream, modified)
            Return New CK3RecipeContent(stream, modified)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overrides Sub Delete(item As IRecipeFileListItem)
        If item Is Nothing Then
            ' Nothing means every listed recipe in the folder, the case DeleteDirectoryPrompt asks
            ' about.
            For Each recipe In GetItems()
                CK3FileSystem.Delete(GetFullPath(recipe))
            Next
        Else
            CK3FileSystem.Delete(GetFullPath(item))
        End If
        ' Raised only after all deletes succeed. An exception above skips it.
        OnContentChanged()
    End Sub

    Public Overrides Sub Rename(item As IRecipeFileListItem, name As String)
        If item Is Nothing Then Throw New InvalidOperationException()
        Dim newPath = CK3FileSystem.Combine(RecipePath, _FileName(name))
        ' An existing target is deleted first, so a rename onto a used name replaces that recipe.
        If CK3FileSystem.Exists(newPath) Then CK3FileSystem.Delete(newPath)
        ' GetFullPath adds ".xml" to the item's name when it is missing.
        CK3FileSystem.Rename(GetFullPath(item), newPath)
        OnContentChanged()
    End Sub

    Public Overrides Sub Save(name As String, content As IRecipeContent)
        Using stream As New MemoryStream()
            ' The document is serialized to memory first, so the upload sends the whole file in
            ' one write and overwrites any recipe with that name.
            content.Document.Save(stream)
            CK3FileSystem.Write(CK3FileSystem.Combine(RecipePath, _FileName(name)), stream.ToArray())
        End Using
        OnContentChanged()
    End Sub
End Class
