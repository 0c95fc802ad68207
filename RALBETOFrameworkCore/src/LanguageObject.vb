''' <summary>
''' Holds a fixed set of twelve display languages, each pairing the name shown to users with its
''' LangIndex value. The private constructor registers every instance in the shared lookup; _lookup
''' is declared before the language fields, and shared fields initialize in declaration order, so
''' the dictionary exists before they add to it. A second instance for the same index would make
''' Dictionary.Add throw. GetLanguageObjects returns a new array in fixed order on each call, and
''' GetLanguageObject falls back to English for any unregistered index. ToString returns the name
''' for display.
''' </summary>
Public NotInheritable Class LanguageObject
    Public ReadOnly Name As String
    Public ReadOnly Index As LangIndex

    Private Shared ReadOnly _lookup As New Dictionary(Of LangIndex, LanguageObject)

    Private Shared ReadOnly Chinese As New LanguageObject("中文", LangIndex.Chinese)
    Private Shared ReadOnly Czech As New LanguageObject("Česky", LangIndex.Czech)
    Private Shared ReadOnly Dutch As New LanguageObject("Nederlands", LangIndex.Dutch)
    Private Shared ReadOnly English As New LanguageObject("English", LangIndex.English)
    Private Shared ReadOnly French As New LanguageObject("Français", LangIndex.French)
    Private Shared ReadOnly German As New LanguageObject("Deutsch", LangIndex.German)
    Private Shared ReadOnly Italian As New LanguageObject("Italiano", LangIndex.Italian)
    Private Shared ReadOnly Japanese As New LanguageObject("日本語", LangIndex.Japanese)
    Private Shared ReadOnly Portuguese As New LanguageObject("Português", LangIndex.Portuguese)
    Private Shared ReadOnly Spanish As New LanguageObject("Español", LangIndex.Spanish)
    Private Shared ReadOnly Swedish As New LanguageObject("Svenska", LangIndex.Swedish)
    Private Shared ReadOnly Polish As New LanguageObject("Polish", LangIndex.Polish)

    Public Shared Function GetLanguageObjects() As LanguageObject()
        Return {Chinese, Czech, Dutch, English, French, German, Italian, Japanese, Portuguese, Spanish, Swedish, Polish}
    End Function

    Public Shared Function GetLanguageObject(index As LangIndex) As LanguageObject
        If _lookup.ContainsKey(index) Then
            Return _lookup(index)
        Else
            Return English
        End If
    End Function

    Private Sub New(Name As String, index As LangIndex)
        Me.Name = Name
        Me.Index = index
        _lookup.Add(index, Me)
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
