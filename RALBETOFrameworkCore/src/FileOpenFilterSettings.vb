''' <summary>
''' Lets the user choose how to filter a file-open list: by a date range, by files created today, by
''' file name, or by a cycle number range. Each choice and bound is written straight into the shared
''' ISettingsSvc under fixed keys, and the Apply and No Filter buttons save those settings and raise
''' CloseDialog. On load, the handlers are wired and then _UpdateUiValues restores the controls from
''' the stored settings. The date and cycle-number bounds are reordered by the _Validate methods
''' only when Apply is pressed. The host supplies every displayed text through properties and must
''' call KillMe to detach from the keypad event.
''' </summary>
Public Class FileOpenFilterSettings
    Private _settingsSvc As ISettingsSvc
    ''' <summary>
    ''' Skips the service lookup when DesignMode reports true. Otherwise it resolves ISettingsSvc
    ''' from Splat's locator, and every handler below reads and writes through that service.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        If DesignMode Then
            Exit Sub
        End If
        _settingsSvc = CType(Splat.Locator.Current.GetService(GetType(ISettingsSvc), Nothing), ISettingsSvc)
    End Sub

    ''' <summary>
    ''' Undoes the KeyPadValueChanged subscription made in Load; without it the keypad event keeps a
    ''' reference to this instance and keeps calling _KeyPadValueChanged.
    ''' </summary>
    Public Sub KillMe()
        RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf _KeyPadValueChanged
    End Sub

    ''' <summary>
    ''' All wiring happens here rather than in the constructor, so it runs once the control is shown
    ''' and never in the designer.
    ''' </summary>
    Private Sub FileOpenFilterSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DesignMode Then
            Exit Sub
        End If

        AddHandler Language.LanguageChanged, AddressOf _I18NUpdate

        ' The validators normalise the stored bounds before Save persists them, so the saved From
        ' value is never later than a non-empty To value.
        AddHandler ApplyFilterButton.Click, Sub(s As Object, ev As EventArgs)
                                                _ValidateDates()
                                                _ValidateCycleNumbers()
                                                _settingsSvc.Save()

                                                RaiseEvent CloseDialog(DialogResult.OK)
                                            End Sub

        ' Also closes with OK; the host tells the two buttons apart through NoFilter and the
        ' stored FilterBySelection of None.
        AddHandler NoFilterButton.Click, Sub(s As Object, ev As EventArgs)
                                             _ClearSettings()
                                             _settingsSvc.Save()

                                             RaiseEvent CloseDialog(DialogResult.OK)
                                         End Sub

        AddHandler ByDateOptionButton.CheckedChanged, Sub(s As Object, ev As EventArgs)
                                                          _SetState("FilterByDate", ByDateOptionButton.Checked)
                                                          ' Read back in _UpdateUiValues against FileOpenFilter
                                                          ' members. CheckedChanged also fires on uncheck, so
                                                          ' this value is written either way.
                                                          _settingsSvc("FilterBySelection") = CInt(FileOpenFilter.ByDate)

                                                          ' Choosing an option only ever enables Apply; it is
                                                          ' disabled again only by _UpdateUiValues.
                                                          If ByDateOptionButton.Checked Then
                                                              ApplyFilterButton.Enabled = True
                                                          End If
                                                      End Sub

        ' Shares the date inputs with the ByDate option, so it enables the same FilterByDate
        ' group.
        AddHandler FilesCreatedTodayOnlyOptionButton.CheckedChanged, Sub(s As Object, ev As EventArgs)
                                                                         _SetState("FilterByDate", FilesCreatedTodayOnlyOptionButton.Checked)
                                                                         _settingsSvc("FilterBySelection") = CInt(FileOpenFilter.FilesCreatedTodayOnly)

                                                                         ' The From bound becomes today at midnight and the
                                                                         ' To bound today plus 23:59:59, both in the
                                                                         ' culture's general format. Because CheckedChanged
                                                                         ' also fires on uncheck, these dates are rewritten
                                                                         ' when leaving this option too.
                                                                         FilterByDateFrom.Content = Today.ToString("G")
                                                                         _settingsSvc("FilterByDateFrom") = FilterByDateFrom.Content

                                                                         FilterByDateTo.Content = (Today + New TimeSpan(23, 59, 59)).ToString("G")
                                                                         _settingsSvc("FilterByDateTo") = FilterByDateTo.Content

                                                                         If FilesCreatedTodayOnlyOptionButton.Checked Then
                                                                             ApplyFilterButton.Enabled = True
                                                                         End If
                                                                     End Sub

        ' Enables only the controls whose names start with FilterByFileName, and records the
        ' file-name mode.
        AddHandler ByFileNameOptionButton.CheckedChanged, Sub(s As Object, ev As EventArgs)
                                                              _SetState("FilterByFileName", ByFileNameOptionButton.Checked)
                                                              _settingsSvc("FilterBySelection") = CInt(FileOpenFilter.ByFileName)
                                                              If ByFileNameOptionButton.Checked Then
                                                                  ApplyFilterButton.Enabled = True
                                                              End If
                                                          End Sub

        ' Enables the FilterByCycleNumber controls, which are visible only when DisplayCycleFilter
        ' was true at load.
        AddHandler ByCycleNumberOptionButton.CheckedChanged, Sub(s As Object, ev As EventArgs)
                                                                 _SetState("FilterByCycleNumber", ByCycleNumberOptionButton.Checked)
                                                                 _settingsSvc("FilterBySelection") = CInt(FileOpenFilter.ByCycleNumber)
                                                                 If ByCycleNumberOptionButton.Checked Then
                                                                     ApplyFilterButton.Enabled = True
                                                                 End If
                                                             End Sub

        ' Opens the on-screen keyboard with FilePathValidator.ValidateFileName as its check.
        ' Cancelling clears the name, and the result is stored either way.
        AddHandler Me.FilterByFileName.Click, Sub(s As Object, ev As EventArgs)
                                                  If KeyBoardForm.ShowKeyBoard("", EnterFileNameToFilterByText, Nothing, Integer.MaxValue, False, False, Nothing, Nothing, True, AddressOf FilePathValidator.ValidateFileName) = DialogResult.OK Then
                                                      FilterByFileName.Content = KeyBoardForm.Value
                                                  Else
                                                      FilterByFileName.Content = String.Empty
                                                  End If
                                                  _settingsSvc("FilterByFileName") = FilterByFileName.Content
                                              End Sub

        ' From and To share one prompt; the control passed in decides which setting key is
        ' written.
        AddHandler FilterByDateFrom.Click, Sub(s As Object, ev As EventArgs)
                                               _UpdateDateEntry(EnterDateToFilterByText, FilterByDateFrom)
                                           End Sub

        AddHandler FilterByDateTo.Click, Sub(s As Object, ev As EventArgs)
                                             _UpdateDateEntry(EnterDateToFilterByText, FilterByDateTo)
                                         End Sub

        ' Texts are applied before the values are restored.
        _I18NUpdate()

        AddHandler KeyPadForm.KeyPadValueChanged, AddressOf _KeyPadValueChanged

        ' Setting Checked in here fires the CheckedChanged handlers attached above, so they
        ' rewrite FilterBySelection. A restored FilesCreatedTodayOnly choice also re-stamps both
        ' dates to today.
        _UpdateUiValues()
    End Sub

    ''' <summary>
    ''' The setting key is taken from ctl.Name, so each date control's name must match its settings
    ''' key. A parsed entry is stored as a short date string, and an invalid or cancelled entry is
    ''' stored as empty.
    ''' </summary>
    Private Sub _UpdateDateEntry(prompt As String, ctl As LargeTextBox)
        If KeyBoardForm.ShowKeyBoard("", prompt, Nothing, Integer.MaxValue, False, False, Nothing, Nothing, True, Nothing) = DialogResult.OK Then
            Dim d As DateTime
            If DateTime.TryParse(KeyBoardForm.Value, d) Then
                ctl.Content = d.ToShortDateString
            Else
                UI.MessageBox.Show(InvalidDateText, MessageBoxButtons.OK, Me)
                ctl.Content = String.Empty
            End If
        Else
            ctl.Content = String.Empty
        End If
        _settingsSvc(ctl.Name) = ctl.Content
    End Sub
    ''' <summary>
    ''' A date that is empty or fails to parse keeps Date's default value and is treated as unset.
    ''' </summary>
    Private Sub _ValidateDates()
        Dim fromDateValue As Date
        If Not String.IsNullOrEmpty(_settingsSvc("FilterByDateFrom")) Then
            Date.TryParse(_settingsSvc("FilterByDateFrom"), fromDateValue)
        End If
        Dim toDateValue As Date
        If Not String.IsNullOrEmpty(_settingsSvc("FilterByDateTo")) Then
            Date.TryParse(_settingsSvc("FilterByDateTo"), toDateValue)
        End If

        ' If only To is set, it becomes the sole From bound and To is cleared, so a single bound
        ' is always kept in From.
        If fromDateValue = Nothing Then
            If toDateValue = Nothing Then
            Else
                _settingsSvc("FilterByDateFrom") = toDateValue.ToShortDateString
                _settingsSvc("FilterByDateTo") = String.Empty
            End If
        ElseIf fromDateValue > Nothing Then
            If toDateValue = Nothing Then
            ElseIf toDateValue < fromDateValue Then
                _settingsSvc("FilterByDateFrom") = toDateValue.ToShortDateString
                _settingsSvc("FilterByDateTo") = fromDateValue.ToShortDateString
            End If
        End If

    End Sub
    ''' <summary>
    ''' Zero means unset. For example, From 0 and To 5 becomes From 5 and To 0, and From 8 and To 3
    ''' becomes From 3 and To 8.
    ''' </summary>
    Private Sub _ValidateCycleNumbers()
        Dim fromCycleNumberValue As Integer
        fromCycleNumberValue = _settingsSvc("FilterByCycleNumberFrom")
        Dim toCycleNumberValue As Integer
        toCycleNumberValue = _settingsSvc("FilterByCycleNumberTo")

        If fromCycleNumberValue = Nothing Then
            If toCycleNumberValue = Nothing Then
            Else
                _settingsSvc("FilterByCycleNumberFrom") = toCycleNumberValue
                _settingsSvc("FilterByCycleNumberTo") = 0
            End If
        End If
        ' Tests the locals read before the first block, so a value just moved by that block is not
        ' compared again.
        If fromCycleNumberValue > Nothing Then
            If toCycleNumberValue = Nothing Then
            ElseIf toCycleNumberValue < fromCycleNumberValue Then
                _settingsSvc("FilterByCycleNumberFrom") = toCycleNumberValue
                _settingsSvc("FilterByCycleNumberTo") = fromCycleNumberValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Read only by _UpdateUiValues during Load, so it must be set before the control loads.
    ''' </summary>
    Property DisplayCycleFilter As Boolean
    Private Sub _UpdateUiValues()

        If DisplayCycleFilter Then
            ByCycleNumberOptionButton.Visible = True
            FilterByCycleNumberFrom.Visible = True
            FilterByCycleNumberTo.Visible = True

            FilterByCycleNumberFrom.Text = If(_settingsSvc("FilterByCycleNumberFrom") = 0, "0", _settingsSvc("FilterByCycleNumberFrom").ToString)
            FilterByCycleNumberTo.Text = If(_settingsSvc("FilterByCycleNumberTo") = 0, "0", _settingsSvc("FilterByCycleNumberTo").ToString)
        Else
            ByCycleNumberOptionButton.Visible = False
            FilterByCycleNumberFrom.Visible = False
            FilterByCycleNumberTo.Visible = False
        End If

        FilterByDateFrom.Content = _settingsSvc("FilterByDateFrom")
        FilterByDateTo.Content = _settingsSvc("FilterByDateTo")
        FilterByFileName.Content = _settingsSvc("FilterByFileName")

        Select Case _settingsSvc("FilterBySelection")
            Case FileOpenFilter.ByDate
                ByDateOptionButton.Checked = True
            Case FileOpenFilter.ByFileName
                ByFileNameOptionButton.Checked = True
            Case FileOpenFilter.ByCycleNumber
                ByCycleNumberOptionButton.Checked = True
            Case FileOpenFilter.FilesCreatedTodayOnly
                FilesCreatedTodayOnlyOptionButton.Checked = True
        End Select

        ApplyFilterButton.Enabled = ByDateOptionButton.Checked Or ByFileNameOptionButton.Checked Or ByCycleNumberOptionButton.Checked Or FilesCreatedTodayOnlyOptionButton.Checked
        _SetState("FilterByDate", ByDateOptionButton.Checked)
        _SetState("FilterByFileName", ByFileNameOptionButton.Checked)
        _SetState("FilterByCycleNumber", ByCycleNumberOptionButton.Checked)
        _SetState("FilterByDate", ByDateOptionButton.Checked Or FilesCreatedTodayOnlyOptionButton.Checked)
    End Sub

    ''' <summary>
    ''' Enables or disables each control from ControlsHelpers.GetChildren(Me) whose name starts with
    ''' the prefix. For example, FilterByDate covers both the date boxes and their labels.
    ''' </summary>
    Private Sub _SetState(controlPrefix As String, state As Boolean)
        For Each child In ControlsHelpers.GetChildren(Me).Where(Function(ctl) ctl.Name.StartsWith(controlPrefix))
            child.Enabled = state
        Next
    End Sub

    ''' <summary>
    ''' Clears both the visible controls and the stored values. The cycle numbers go back to 0, the
    ''' value the validators treat as unset.
    ''' </summary>
    Private Sub _ClearSettings()
        NoFilter = True

        FilterByDateFrom.Content = String.Empty
        _settingsSvc("FilterByDateFrom") = FilterByDateFrom.Content
        FilterByDateTo.Content = String.Empty
        _settingsSvc("FilterByDateTo") = FilterByDateTo.Content
        FilterByFileName.Content = String.Empty
        _settingsSvc("FilterByFileName") = FilterByFileName.Content
        FilterByCycleNumberFrom.Text = String.Empty
        _settingsSvc("FilterByCycleNumberFrom") = 0
        FilterByCycleNumberTo.Text = String.Empty
        _settingsSvc("FilterByCycleNumberTo") = 0

        ByDateOptionButton.Checked = False
        ByFileNameOptionButton.Checked = False
        ByCycleNumberOptionButton.Checked = False
        FilesCreatedTodayOnlyOptionButton.Checked = False

        ' Written after the unchecks because each uncheck fires a CheckedChanged handler that
        ' stores its own selection value.
        _settingsSvc("FilterBySelection") = CInt(FileOpenFilter.None)
    End Sub

    ''' <summary>
    ''' Runs at load and on every Language.LanguageChanged, reading the host-set text properties
    ''' below.
    ''' </summary>
    Private Sub _I18NUpdate()

        FilterSettingsLabel.Text = FilterSettingsText

        ByDateOptionButton.Text = ByDateText
        ByCycleNumberOptionButton.Text = ByCycleNumberText
        ByFileNameOptionButton.Text = ByFileNameText

        FilterByDateFromLabel.Text = FromText
        FilterByCycleNumberFromLabel.Text = FromText
        FilterByDateToLabel.Text = ToText
        FilterByCycleNumberToLabel.Text = ToText

        ApplyFilterButton.Text = ApplyFilterText
        NoFilterButton.Text = NoFilterText

        FilesCreatedTodayOnlyOptionButton.Text = FilesCreatedTodayOnlyText
    End Sub
    ''' <summary>
    ''' Display texts supplied by the host; _I18NUpdate copies them onto the labels and buttons.
    ''' </summary>
    Property FilterSettingsText As String
    Property ByDateText As String
    Property ByCycleNumberText As String
    Property ByFileNameText As String
    Property FromText As String
    Property ToText As String
    Property ApplyFilterText As String
    Property NoFilterText As String

    Property FromDate As Date
    Property ToDate As Date
    Property FromCycleNumber As Integer
    Property ToCycleNumber As Integer
    Property FileName As String
    Property NoFilter As Boolean

    Property EnterFileNameToFilterByText As String
    Property EnterDateToFilterByText As String

    Property InvalidDateText As String
    Property InvalidCycleNumberText As String
    Property InvalidFileNameText As String

    Property FilesCreatedTodayOnlyText As String

    ''' <summary>
    ''' Raised with OK by both Apply and No Filter.
    ''' </summary>
    Public Event CloseDialog(result As DialogResult)

    ''' <summary>
    ''' Opens the shared keypad for either cycle-number input; the entered value comes back through
    ''' _KeyPadValueChanged.
    ''' </summary>
    Private Sub _TextBoxClickedHandler(s As Object, e As EventArgs) Handles FilterByCycleNumberFrom.Click, FilterByCycleNumberTo.Click
        Try
            Dim ctl As UI.ucSTDNumericInput = TryCast(s, UI.ucSTDNumericInput)
            If ctl Is Nothing Then
                Exit Sub
            End If
            KeyPadForm.ShowKeypad(ctl)
        Catch ex As Exception
            UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The value is parsed as an Integer when the input has no decimal places and as a Double
    ''' otherwise. A parse failure lands in the Catch, shows the message and leaves the setting
    ''' unchanged.
    ''' </summary>
    Private Sub _KeyPadValueChanged(ByRef ucSource As INumericInput)
        Try
            Dim newValue
            If ucSource.DecimalPlaces = 0 Then
                newValue = Integer.Parse(ucSource.Text)
            Else
                newValue = Double.Parse(ucSource.Text)
            End If
            ' Zero or negative entries are replaced by 1. For example, typing 0 shows
            ' InvalidCycleNumberText, resets the text to 1 and stores 1.
            If newValue <= 0 Then
                UI.MessageBox.Show(InvalidCycleNumberText, MessageBoxButtons.OK, Me)
                newValue = 1
                ucSource.Text = newValue.ToString
            End If
            ' Keyed by the control's name, so the input names must match the
            ' FilterByCycleNumberFrom and FilterByCycleNumberTo settings.
            _settingsSvc(ucSource.Name) = newValue
        Catch ex As Exception
            UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
        End Try
    End Sub


End Class
