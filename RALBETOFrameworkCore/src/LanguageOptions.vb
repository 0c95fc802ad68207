Imports RALBETO.Framework.Core.UI

Public Class LanguageOptions
    ''' <summary>
    ''' Each button keeps its LanguageObject so that Apply can map the selection back to a language
    ''' index.
    ''' </summary>
    Private Class LanguageButton
        Inherits OptionButton

        Private Shared ReadOnly _font As Font = New Font("Source Sans Pro", 20)
        Private Shared ReadOnly _margin As Padding = New Padding(50, 3, 3, 3)
        Private Shared ReadOnly _size As Size = New Size(301, 138)

        Public ReadOnly LanguageObject As LanguageObject

        Public Sub New(lang As LanguageObject)
            MyBase.New()

            LanguageObject = lang

            Font = _font
            Margin = _margin
            Size = _size
            TabStop = True

            Text = lang.Name
        End Sub

        ''' <summary>
        ''' Clicking only marks the button as selected. The language changes only when Apply is
        ''' pressed.
        ''' </summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)

            IsSelected = True
        End Sub
    End Class

    Public Sub New()
        InitializeComponent()


        If DesignMode Then

            Dim btEnglish As New LanguageButton(Framework.Core.LanguageObject.GetLanguageObject(LangIndex.English))
            LanguageTable.Controls.Add(btEnglish, 0, 0)

        Else

            'Get all the languages and sort into alphabetical order
            Dim langs As LanguageObject() = LanguageObject.GetLanguageObjects()
            ' Names are compared with the current culture's rules, so the button order can differ
            ' between cultures.
            Array.Sort(langs, Function(a, b) a.Name.CompareTo(b.Name))

            'Each grouping of 3 languages is a row. Here we determine the number
            'of rows, then add new rows to the table as needed.
            Dim rows As Integer = (langs.Count - 1) \ 3 + 1

            ' The designer already supplies one row style, so only rows after the first get a new
            ' AutoSize style here.
            For i As Integer = 1 To rows - 1
                LanguageTable.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            Next
            LanguageTable.RowCount = rows

            'Add each language as a button into the table, starting at the 
            'top left and working our way down by 3 columns then right.
            Dim row As Integer = 0
            Dim column As Integer = 0
            For Each lang In langs

                Dim langBtn As LanguageButton = New LanguageButton(lang)
                LanguageTable.Controls.Add(langBtn, column, row)

                'If the language isn't yet available, disable the button.
                If Not Language.IsAvailable(lang.Index) Then
                    ' Disabled buttons still take a cell, so the grid positions don't depend on
                    ' availability.
                    langBtn.Enabled = False
                End If

                'If this is the active language, select it by default.
                If langBtn.LanguageObject.Index = Language.ActiveLanguage Then
                    langBtn.IsSelected = True
                End If

                ' Buttons fill columns 0 to 2 before the row advances. For example, the fourth
                ' language lands at column 0, row 1.
                If column = 2 Then
                    column = 0
                    row += 1
                Else
                    column += 1
                End If
            Next

            tlpMain.BackColor = UiStyles.PaleBackgroundColor
        End If
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        MyBase.OnHandleDestroyed(e)
    End Sub


    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        If Not DesignMode Then
            UpdateLanguage()
        End If
    End Sub

    ''' <summary>
    ''' Called on load and after a change, so the labels always match ActiveLanguage.
    ''' </summary>
    Private Sub UpdateLanguage()
        ApplyButton.Text = LanguageI18N.I18N_btApply
        CurrentLanguageLabel.Text = LanguageI18N.I18N_CurrentLanguage

        CurrentLanguage.Text = LanguageObject.GetLanguageObject(Language.ActiveLanguage).Name
    End Sub

    ''' <summary>
    ''' Every control in LanguageTable must be a LanguageButton, because the loop casts each one.
    ''' The first selected button wins, and with none selected nothing changes.
    ''' </summary>
    Private Sub ApplyButton_Click(sender As Object, e As EventArgs) Handles ApplyButton.Click
        'Loops through each button to find the selected one.
        For Each btLanguage As LanguageButton In LanguageTable.Controls

            If btLanguage.IsSelected Then

                'Abandons if the language was already selected.
                If btLanguage.LanguageObject.Index = Language.ActiveLanguage Then
                    Exit For
                End If

                'Otherwise updates and exits the loop.
                Language.ActiveLanguage = btLanguage.LanguageObject.Index
                ' This must run after ActiveLanguage is set, because UpdateLanguage reads the new
                ' value.
                UpdateLanguage()
                Exit For
            End If
        Next
    End Sub

End Class
