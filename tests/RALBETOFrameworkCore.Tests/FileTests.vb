Imports System.IO
Imports System.Xml
Imports RALBETO.Framework.Core
Imports Xunit

''' <summary>
''' Each test gets a new instance of this class, so every test has its own random temporary folder,
''' which the constructor creates and Dispose deletes with all its contents.
''' </summary>
Public Class FileTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>The recipe store on disk as the main program sets it up: "Active" is loaded.</summary>
    Private Class DiskRecipes
        Inherits ApplicationRecipeFileSystem

        Public Sub New(path As String)
            MyBase.New(path)
        End Sub

        Public Overrides Function Clone() As IRecipeFileSystem
            Return New DiskRecipes(CurrentDirectory)
        End Function

        ''' <summary>
        ''' Only the name "Active" counts as active, so the first test expects CanDelete to refuse
        ''' that recipe and allow deleting the others.
        ''' </summary>
        Protected Overrides Function IsActiveRecipe(name As String) As Boolean
            Return name = "Active"
        End Function
    End Class

    Public Sub New()
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' The text must be valid XML content, because LoadXml parses it. For example, "2" gives the
    ''' document "&lt;Recipe&gt;2&lt;/Recipe&gt;", which the rename check compares against.
    ''' </summary>
    Private Shared Function _Recipe(text As String) As IRecipeContent
        Dim content As New WindowsRecipeContent()
        content.Document.LoadXml($"<Recipe>{text}</Recipe>")
        Return content
    End Function

    <Fact>
    Public Sub RecipesAreSavedListedRenamedAndDeletedOnDisk()
        Dim recipes As New DiskRecipes(Directory.CreateDirectory(Path.Combine(_folder, "Recipes")).FullName)
        Dim changes = 0
        AddHandler recipes.ContentsChanged, Sub() changes += 1

        recipes.Save("Active", _Recipe("1"))
        recipes.Save("Other", _Recipe("2"))
        ' Sorted before comparing, because the test does not assume any order from GetItems.
        Assert.Equal({"Active", "Other"}, recipes.GetItems().Select(Function(i) i.Name).OrderBy(Function(n) n))

        Dim other = recipes.GetItems().Single(Function(i) i.Name = "Other")
        ' After the rename, the same content must be found under the new name and not under the
        ' old one.
        recipes.Rename(other, "Renamed")
        Assert.Equal("<Recipe>2</Recipe>", recipes.GetDocument("Renamed").Document.OuterXml)
        Assert.False(recipes.DoesRecipeExists("Other"))

        Assert.False(recipes.CanDelete(recipes.GetItems().Single(Function(i) i.Name = "Active")))
        recipes.Delete(recipes.GetItems().Single(Function(i) i.Name = "Renamed"))
        Assert.Equal({"Active"}, recipes.GetItems().Select(Function(i) i.Name))
        ' The four expected events are the two saves, the rename and the delete. CanDelete and the
        ' lookups are not expected to raise ContentsChanged.
        Assert.Equal(4, changes)
    End Sub

    <Fact>
    Public Sub ANewRecipeIsSavedWithTheTimeItWasMade()
        Dim recipes As New DiskRecipes(_folder)
        recipes.Save("New", _Recipe("1"))
        ' The store is expected to write the recipe as name plus ".xml". The one-minute tolerance
        ' absorbs clock and file-system timestamp granularity.
        Assert.Equal(Date.UtcNow, File.GetLastWriteTimeUtc(Path.Combine(_folder, "New.xml")), TimeSpan.FromMinutes(1))
    End Sub

    <Fact>
    Public Sub APackageExtractsToTheSameFilesAndRefusesEntriesOutsideTheTarget()
        Dim source = Path.Combine(_folder, "source")
        Directory.CreateDirectory(Path.Combine(source, "bin"))
        File.WriteAllText(Path.Combine(source, "version.txt"), "1.2.3")
        File.WriteAllBytes(Path.Combine(source, "bin", "app"), {1, 2, 3})

        Dim package = PackageManager.CreatePackage(source, _folder, "update.tar")
        PackageManager.ExtractPackage(package, Path.Combine(_folder, "out"))

        ' An empty result from CompareFiles is taken to mean the extracted tree matches the
        ' source.
        Assert.Equal(String.Empty, PackageManager.CompareFiles(source, Path.Combine(_folder, "out")))
        ' "1.2" is a prefix of the stored "1.2.3", and a match is expected.
        Assert.True(PackageManager.ContainsContent(Path.Combine(_folder, "out", "version.txt"), "1.2"))

        ' This hand-written tar holds the entry "../escaped.txt", which would resolve from "out2"
        ' to "_folder/escaped.txt".
        Dim evil = Path.Combine(_folder, "evil.tar")
        Using stream = File.Create(evil), tar As New ICSharpCode.SharpZipLib.Tar.TarOutputStream(stream, Text.Encoding.UTF8)
            Dim entry = ICSharpCode.SharpZipLib.Tar.TarEntry.CreateTarEntry("../escaped.txt")
            entry.Size = 1
            tar.PutNextEntry(entry)
            tar.Write({65}, 0, 1)
            tar.CloseEntry()
        End Using
        Assert.Throws(Of InvalidDataException)(Sub() PackageManager.ExtractPackage(evil, Path.Combine(_folder, "out2")))
        ' Besides the exception, no file may exist at the place the escaping entry points to.
        Assert.False(File.Exists(Path.Combine(_folder, "escaped.txt")))
    End Sub
End Class
