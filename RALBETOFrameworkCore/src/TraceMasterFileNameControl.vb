' Shows and edits the variable part of a trace master file name, then reports the outcome through
' the CloseDialog event. A caller passes a TraceMasterFileInfo to LoadTraceMasterFileInfo, which
' puts its variable part in a label. Clicking the label opens an on-screen keyboard whose input is
' checked by ValidateFileName. Done saves the settings, writes the label text and the fixed prefix
' back into _traceMasterFileInfo, and raises CloseDialog with OK. Cancel reloads the settings and
' raises CloseDialog with Cancel and Nothing.
Imports Splat

Public Class TraceMasterFileNameControl

    Private _settingsSvc As ISettingsSvc

    Public Property _traceMasterFileInfo As TraceMasterFileInfo

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If UI.Helper.DesignMode Then Return ' Do not run the code below in the designer

        ' Resolved only outside the designer, and every later use of _settingsSvc depends on it
        ' being set.
        _settingsSvc = CType(Locator.Current.GetService(GetType(ISettingsSvc)), ISettingsSvc)

        Me.BackColor = UI.UiStyles.DarkBackgroundColor

        lblTraceMasterFileName.Text = LanguageI18N.I18N_tmFileName
        CancelButton.Text = LanguageI18N.I18N_Cancel

    End Sub

    ''' <summary>
    ''' Call this before the label is clicked or Done is pressed, since both use
    ''' _traceMasterFileInfo.
    ''' </summary>
    Public Sub LoadTraceMasterFileInfo(traceMasterFileInfo As TraceMasterFileInfo)

        _traceMasterFileInfo = traceMasterFileInfo

        DisplayTraceMasterDetails()

    End Sub

    Private Sub RecallTracesPlotOptions_Load(sender As Object, e As EventArgs) Handles Me.Load

        If UI.Helper.DesignMode Then Return ' Do not run the code below in the designer

    End Sub

    '''<summary>Occurs when the dialog should be closed.</summary>
    Public Event CloseDialog(result As DialogResult, traceMasterDetails As TraceMasterFileInfo)

    Private Sub DisplayTraceMasterDetails()

        With _traceMasterFileInfo

            TraceMasterFileNameLabel.Text = .TraceMasterFileNameVariablePart


        End With

    End Sub

    Public Sub GetTraceMasterDetailsFromEditor()

        With _traceMasterFileInfo

            .TraceMasterFileNameVariablePart = TraceMasterFileNameLabel.Text
            ' The prefix always comes from the settings, never from the loaded info.
            .TraceMasterFileNamePrefix = _settingsSvc.TraceMasterNameFixedPrefix()

        End With

    End Sub

    ''' <summary>
    ''' Settings are saved first, then the edited details are copied, so the event carries the
    ''' filled-in info.
    ''' </summary>
    Private Sub DoneButton_Click(sender As Object, e As EventArgs) Handles DoneButton.Click

        _settingsSvc.Save()

        GetTraceMasterDetailsFromEditor()

        RaiseEvent CloseDialog(DialogResult.OK, _traceMasterFileInfo)

    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click

        ' Reloading discards unsaved settings changes, and listeners get Nothing instead of
        ' details.
        _settingsSvc.Reload()

        ' Close the form
        RaiseEvent CloseDialog(DialogResult.Cancel, Nothing)

    End Sub


    ''' <summary>
    ''' This has no Handles clause here, and it ignores any sender that is not a ucSTDNumericInput.
    ''' </summary>
    Private Sub _NumericInputHandler(sender As Object, e As EventArgs)

        Try

            Dim ctl As UI.ucSTDNumericInput = TryCast(sender, UI.ucSTDNumericInput)
            If ctl Is Nothing Then Return

            KeyPadForm.ShowKeypad(ctl)

        Catch ex As Exception

            UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)

        End Try


    End Sub

    Private Sub TraceMasterFileNameLabel_Click(sender As Object, e As EventArgs) Handles TraceMasterFileNameLabel.Click
        Try

            Dim ctl As Label = TryCast(sender, Label)
            If ctl Is Nothing Then Return

            Dim result As DialogResult = KeyBoardForm.ShowKeyBoard(ctl.Text, LanguageI18N.I18N_EnterTheNewName, Nothing, 30, False, False, Nothing, Nothing, True, AddressOf ValidateFileName)

            If result = DialogResult.OK Then
                ctl.Text = KeyBoardForm.Value
            Else
                ' Clearing the name triggers TextChanged, which disables Done.
                TraceMasterFileNameLabel.Text = ""
            End If

        Catch ex As Exception

            UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)

        End Try
    End Sub

    ''' <summary>
    ''' This checks KeyBoardForm.Value, not its fileName argument. If the file already exists, it
    ''' trims the last typed character (for example "run12" becomes "run1") and returns False.
    ''' </summary>
    Public Function ValidateFileName(fileName As String) As Boolean

        If Not FilePathValidator.ValidateFileName(KeyBoardForm.Value) Then Return False

        Dim filePath As String = _settingsSvc.FullTraceMasterFilePathForVariableNamePart(_traceMasterFileInfo, KeyBoardForm.Value)

        If IO.File.Exists(filePath) Then
            UI.MessageBox.Show(String.Format("{0} I18N_AlreadyExists", filePath))
            KeyBoardForm.Value = KeyBoardForm.Value.Remove(KeyBoardForm.Value.Length - 1)
            Return False
        End If

        Return True

    End Function

    Private Sub TraceMasterFileNameLabel_TextChanged(sender As Object, e As EventArgs) Handles TraceMasterFileNameLabel.TextChanged

        ' Done is enabled only while a non-empty name is shown.
        DoneButton.Enabled = Not String.IsNullOrEmpty(TraceMasterFileNameLabel.Text)

    End Sub
End Class
