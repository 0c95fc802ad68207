Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Reflection

''' <summary>
''' The texts of the user interface in the active language. They come from the language files
''' (*.Language.txt) in LanguagePath: UTF-8, one text a line, tab-separated. Column 0 holds the
''' key, columns 1 to 3 are notes for translators, and from column 4 on each column holds the
''' language whose LangIndex is that column number (4 English, 5 French, ...). A text missing in
''' the active language falls back to English; a key found nowhere gives the key itself.
''' </summary>
Public NotInheritable Class Language

    Public Shared Event LanguageChanged()

    ''' <summary>
    ''' The culture numbers are written and read in, whatever the language.
    ''' </summary>
    Public Shared ReadOnly English As CultureInfo = CultureInfo.GetCultureInfo("en-US")

    Private Shared ReadOnly _cultureNames As New Dictionary(Of LangIndex, String) From {
        {LangIndex.English, "en-US"}, {LangIndex.French, "fr-FR"}, {LangIndex.German, "de-DE"},
        {LangIndex.Italian, "it-IT"}, {LangIndex.Portuguese, "pt-PT"}, {LangIndex.Spanish, "es-ES"},
        {LangIndex.Czech, "cs-CZ"}, {LangIndex.Chinese, "zh-CN"}, {LangIndex.Swedish, "sv-SE"},
        {LangIndex.Dutch, "nl-NL"}, {LangIndex.Japanese, "ja-JP"}, {LangIndex.Polish, "pl-PL"}}

    Private Shared ReadOnly _lock As New Object()
    Private Shared _languagePath As String = Application.StartupPath
    Private Shared _texts As Dictionary(Of String, String())
    Private Shared _activeLanguage As LangIndex = LangIndex.English

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The folder of the language files. Setting it reloads the texts on the next lookup.
    ''' </summary>
    Public Shared Property LanguagePath As String
        Get
            Return _languagePath
        End Get
        Set(value As String)
            SyncLock _lock
                _languagePath = value
                _texts = Nothing
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Setting another language makes it the culture of the calling thread and raises
    ''' LanguageChanged. An index that is no language gives English.
    ''' </summary>
    Public Shared Property ActiveLanguage As LangIndex
        Get
            Return _activeLanguage
        End Get
        Set(value As LangIndex)
            If Not _cultureNames.ContainsKey(value) Then value = LangIndex.English
            If value = _activeLanguage Then Return
            _activeLanguage = value
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            RaiseEvent LanguageChanged()
        End Set
    End Property

    Private Shared ReadOnly Property Culture As CultureInfo
        Get
            Return CultureInfo.GetCultureInfo(_cultureNames(_activeLanguage))
        End Get
    End Property

    Public Shared ReadOnly Property NumberDecimalSeparator As String
        Get
            Return Culture.NumberFormat.NumberDecimalSeparator
        End Get
    End Property

    Public Shared ReadOnly Property ListSeparator As String
        Get
            Return Culture.TextInfo.ListSeparator
        End Get
    End Property

    ''' <summary>
    ''' A language is available when the language files hold at least one text in it.
    ''' </summary>
    Public Shared Function IsAvailable(index As LangIndex) As Boolean
        Return _LoadTexts().Values.Any(Function(t) Not String.IsNullOrEmpty(_Column(t, index)))
    End Function

    ''' <summary>
    ''' The text of key in the active language.
    ''' </summary>
    Public Shared Function sTxt(key As String) As String
        Dim texts As String() = Nothing
        If key Is Nothing OrElse Not _LoadTexts().TryGetValue(key, texts) Then Return key
        Dim text = _Column(texts, _activeLanguage)
        If String.IsNullOrEmpty(text) Then text = _Column(texts, LangIndex.English)
        Return If(String.IsNullOrEmpty(text), key, text)
    End Function

    ''' <summary>
    ''' The text of an enum value: its Description names a shared property of i18nType that gives
    ''' the text. Without one, the value's name.
    ''' </summary>
    Public Shared Function EnumDescription_I18N(i18nType As Type, value As [Enum]) As String
        Dim field = value.GetType().GetField(value.ToString())
        Dim description = field?.GetCustomAttribute(Of DescriptionAttribute)()
        If description Is Nothing Then Return value.ToString()
        Dim prop = i18nType.GetProperty(description.Description, BindingFlags.Public Or BindingFlags.Static)
        Return If(prop Is Nothing, value.ToString(), CStr(prop.GetValue(Nothing)))
    End Function

    Private Shared Function _Column(texts As String(), index As LangIndex) As String
        Return If(CInt(index) < texts.Length, texts(index), Nothing)
    End Function

    Private Shared Function _LoadTexts() As Dictionary(Of String, String())
        SyncLock _lock
            If _texts Is Nothing Then
                _texts = New Dictionary(Of String, String())
                If Directory.Exists(_languagePath) Then
                    For Each file In Directory.GetFiles(_languagePath, "*.Language.txt").OrderBy(Function(f) f)
                        For Each line In IO.File.ReadAllLines(file, Text.Encoding.UTF8)
                            Dim columns = line.Split(ControlChars.Tab)
                            If columns.Length > LangIndex.English AndAlso columns(0) <> String.Empty Then
                                _texts(columns(0)) = columns.Select(Function(c) c.Replace("\n", vbCrLf)).ToArray()
                            End If
                        Next
                    Next
                End If
            End If
            Return _texts
        End SyncLock
    End Function
End Class
