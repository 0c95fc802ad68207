Imports System.IO
Imports System.Reflection
Imports RALBETO.Framework.Core
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests run one at a time, as the assembly attribute above sets, because Language keeps its active
''' language, path and event as shared state. Each test points Language at a fresh temporary folder,
''' and Dispose puts English and the base directory back before deleting the folder.
''' </summary>
Public Class LanguageTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(_folder)
        ' Each line splits on tabs into the key, three empty fields, the English text and the
        ' French text. The second line has no French field, which the fallback check below relies
        ' on.
        File.WriteAllLines(Path.Combine(_folder, "Test.Language.txt"), {
            "Greeting" & vbTab & vbTab & vbTab & vbTab & "Hello" & vbTab & "Bonjour",
            "OnlyEnglish" & vbTab & vbTab & vbTab & vbTab & "Only English"})
        Language.ActiveLanguage = LangIndex.English
        Language.LanguagePath = _folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Language.ActiveLanguage = LangIndex.English
        Language.LanguagePath = AppDomain.CurrentDomain.BaseDirectory
        Directory.Delete(_folder, True)
    End Sub

    <Fact>
    Public Sub ChangingTheLanguageRaisesTheEventAndSwitchesTexts()
        Dim raised = 0
        Dim handler As Language.LanguageChangedEventHandler = Sub() raised += 1
        AddHandler Language.LanguageChanged, handler
        Try
            Assert.Equal("Hello", Language.sTxt("Greeting"))
            ' Switching to French raises LanguageChanged once. Setting French again at the end
            ' leaves the count at 1, so setting an unchanged language raises nothing.
            Language.ActiveLanguage = LangIndex.French
            Assert.Equal(1, raised)
            Assert.Equal("Bonjour", Language.sTxt("Greeting"))
            ' A key without a French text falls back to its English text, and an unknown key comes
            ' back as the key itself.
            Assert.Equal("Only English", Language.sTxt("OnlyEnglish"))
            Assert.Equal("NoSuchKey", Language.sTxt("NoSuchKey"))
            Assert.Equal(",", Language.NumberDecimalSeparator)
            Language.ActiveLanguage = LangIndex.French
            Assert.Equal(1, raised)
        Finally
            RemoveHandler Language.LanguageChanged, handler
        End Try
    End Sub

    <Fact>
    Public Sub OnlyLanguagesWithTextsAreAvailable()
        Assert.True(Language.IsAvailable(LangIndex.French))
        ' German is not available because the test file has no text for it.
        Assert.False(Language.IsAvailable(LangIndex.German))
    End Sub

    <Fact>
    Public Sub TheShippedLanguageFilesHoldEveryKeyOfLanguageI18N()
        ' The keys are the first tab-separated field of every line in every language file copied
        ' beside the tests.
        Dim keys = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.Language.txt").
            SelectMany(Function(f) File.ReadAllLines(f)).Select(Function(l) l.Split(ControlChars.Tab)(0)).ToList()
        ' Each public static property of LanguageI18N needs the key left after cutting its
        ' five-character prefix; for example, I18N_Open needs a line starting with Open.
        Dim missing = GetType(LanguageI18N).GetProperties(BindingFlags.Public Or BindingFlags.Static).
            Select(Function(p) p.Name.Substring("I18N_".Length)).Where(Function(k) Not keys.Contains(k)).ToList()
        Assert.Empty(missing)
    End Sub
End Class
