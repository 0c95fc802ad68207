''' <summary>
''' Borderless host form; Anchor None keeps the language control centred when resized.
''' </summary>
Public Class LanguageOptionsForm

    ''' <summary>
    ''' Apply sets the chosen language, then the form closes.
    ''' </summary>
    Private Sub LanguageOptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler LanguageOptions1.Controls.Find("ApplyButton", True).First().Click, Sub() Close()
    End Sub

End Class
