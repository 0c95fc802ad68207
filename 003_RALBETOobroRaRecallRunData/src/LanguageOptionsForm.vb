''' <summary>
''' Borderless host form; Anchor None keeps the language control centred when resized.
''' </summary>
Public Class LanguageOptionsForm

End Class
