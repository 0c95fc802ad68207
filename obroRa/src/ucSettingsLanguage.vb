' Builds a language picker with one button per language object, sorted by name and laid out three
' per row in a table. Buttons for unavailable languages are disabled, and the active language
' starts selected. Clicking a button marks it selected. Apply switches the active language to the
' first selected button's language, but only if it differs, then refreshes the labels, which are
' also filled on load outside design mode.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucSettingsLanguage

	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		If DesignMode Then
			Dim b As New LanguageButton(LanguageObject.GetLanguageObject(LangIndex.German))
			LanguageTable.Controls.Add(b, 0, 0)
		Else
			Dim l As LanguageObject() = LanguageObject.GetLanguageObjects()
			Array.Sort(l, Function(a As LanguageObject, b As LanguageObject) a.Name.CompareTo(b.Name))
			
			' Rounds the row count up, so seven languages give 6 \ 3 + 1 = 3 rows.
			Dim rowCount As Integer = (l.Count - 1) \ 3 + 1

			For i As Integer = 1 To rowCount - 1
				LanguageTable.RowStyles.Add(New RowStyle(SizeType.AutoSize))
			Next
			LanguageTable.RowCount = rowCount

			Dim j As Integer = 0
			Dim k As Integer = 0
			For Each lang As LanguageObject In l
				Dim lb As New LanguageButton(lang)
				LanguageTable.Controls.Add(lb, k, j)
				If Not Language.IsAvailable(lang.Index) Then lb.Enabled = False
				If lb.LanguageObject.Index = Language.ActiveLanguage Then lb.IsSelected = True
				' The column index k cycles through 0, 1 and 2, and the row index j advances after
				' the third column.
				If k = 2 Then
					k = 0
					j += 1
				Else
					k += 1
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

		If Not DesignMode Then UpdateLanguage()
	End Sub


	Private Sub UpdateLanguage()
		Me.ApplyButton.Text = LanguageI18N.I18N_btApply
		Me.CurrentLanguageLabel.Text = LanguageI18N.I18N_CurrentLanguage

		Me.CurrentLanguage.Text = LanguageObject.GetLanguageObject(Language.ActiveLanguage).Name
	End Sub


	Private Sub ApplyButton_Click(sender As Object, e As EventArgs) Handles ApplyButton.Click
		For Each lb As LanguageButton In LanguageTable.Controls
			If lb.IsSelected Then
				If lb.LanguageObject.Index <> Language.ActiveLanguage Then
					Language.ActiveLanguage = lb.LanguageObject.Index
					UpdateLanguage()
				End If
				' Only the first selected button is considered, whether or not it changed the
				' language.
				Exit For
			End If
		Next
	End Sub


	Private Class LanguageButton
		Inherits OptionButton

		Public ReadOnly LanguageObject As LanguageObject

		Private Shared ReadOnly _font As New Font("Source Sans Pro", 20)
		Private Shared ReadOnly _margin As New Padding(50, 3, 3, 3)
		Private Shared ReadOnly _size As New Size(301, 138)

		Public Sub New(lang As LanguageObject)

			Me.LanguageObject = lang
			Me.Font = _font
			Me.Margin = _margin
			Me.Size = _size
			Me.TabStop = True

			Me.Text = lang.Name
		End Sub


		Protected Overrides Sub OnClick(e As EventArgs)
			MyBase.OnClick(e)

			' Selection is recorded here and read later by the Apply handler.
			Me.IsSelected = True
		End Sub
	End Class

End Class
