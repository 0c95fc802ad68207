' Provides a settings panel that loads three error-count settings from a settings service into
' numeric inputs and option buttons, and writes user changes back. The constructor resolves the
' service and builds a table of minimum, maximum and default limits keyed by setting name. Load
' then subscribes to keypad, language and service events and fills in the texts and values. Keypad
' entries and option toggles are saved as soon as they happen, closing saves once more, and KillMe
' detaches the handlers that Load added.
Imports Splat

Public Class ErrorViewerSettings : Implements Splat.IEnableLogger, UI.BaseWorkspaceForm.IAmSpecial
    Private _settingsSvc As ISettingsSvc

    ' Defining min/max/default values for the settings
    Private Const _MIN_ERRORS_TO_SAVE As Double = 100
    Private Const _MAX_ERRORS_TO_SAVE As Double = 500
    Private Const _ERRORS_TO_SAVE_DEFAULT As Double = 100

    Private Const _MIN_ERRORS_TO_DISPLAY_MAX As Double = 50
    Private Const _MAX_ERRORS_TO_DISPLAY_MAX As Double = 500
    Private Const _ERRORS_TO_DISPLAY_DEFAULT As Double = 200

    Private Const _MIN_ERRORS_TO_DISPLAY_FROM_PAST As Double = 1
    Private Const _MAX_ERRORS_TO_DISPLAY_FROM_PAST As Double = 360
    Private Const _ERRORS_TO_DISPLAY_FROM_PAST_DEFAULT As Double = 7

    ''' <summary>
    ''' Each entry holds setting name, minimum, maximum, default and a text. The name must equal a
    ''' numeric input control's Name, because _GetLimitsValues looks entries up by control name; the
    ''' fifth item is not read in this class.
    ''' </summary>
    Private _errorMap As New List(Of Tuple(Of String, Double, Double, Double, String))

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' The service and the limits table are set up only at runtime, so in design mode
        ' _settingsSvc stays Nothing and Load skips all wiring.
        If Not UI.Helper.DesignMode Then
            _settingsSvc = Splat.Locator.Current.GetService(Of ISettingsSvc)()
            '                   SETTING NAME                MIN                                 MAX                                     DEFAULT                                     Language.I18N_TEXT
            _errorMap.Add(Tuple.Create("ErrorsToSave", _MIN_ERRORS_TO_SAVE, _MAX_ERRORS_TO_SAVE, _ERRORS_TO_SAVE_DEFAULT, LanguageI18N.I18N_ErrorsToSave))
            _errorMap.Add(Tuple.Create("ErrorsToDisplayMaximum", _MIN_ERRORS_TO_DISPLAY_MAX, _MAX_ERRORS_TO_DISPLAY_MAX, _ERRORS_TO_DISPLAY_DEFAULT, LanguageI18N.I18N_ErrorsToDisplayMaximum))
            _errorMap.Add(Tuple.Create("ErrorsToDisplayFromPast", _MIN_ERRORS_TO_DISPLAY_FROM_PAST, _MAX_ERRORS_TO_DISPLAY_FROM_PAST, _ERRORS_TO_DISPLAY_FROM_PAST_DEFAULT, LanguageI18N.I18N_ErrorsToDisplayFromPast))
        End If
    End Sub

    Private Sub ErrorViewerSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not UI.Helper.DesignMode AndAlso _settingsSvc IsNot Nothing Then
            ' These four subscriptions are undone in KillMe, which must run before the form is
            ' discarded to stop further callbacks.
            AddHandler KeyPadForm.KeyPadValueChanged, AddressOf _KeyPadValueChanged

            AddHandler Language.LanguageChanged, AddressOf _UpdateI18N

            AddHandler _settingsSvc.Saved, AddressOf _UpdateUiValues
            AddHandler _settingsSvc.Reloaded, AddressOf _UpdateUiValues

            ' Attach validating events (to enable / disable numeric input fields)
            AddHandler MaximumOfErrorsToDisplay.CheckedChanged, Sub(s As Object, ev As EventArgs)
                                                                    _ValidateOption(MaximumOfErrorsToDisplay, ErrorsToDisplayMaximum)
                                                                End Sub
            AddHandler FromPastErrorsToDisplay.CheckedChanged, Sub(s As Object, ev As EventArgs)
                                                                   _ValidateOption(FromPastErrorsToDisplay, ErrorsToDisplayFromPast)
                                                               End Sub

            ' Fills labels and values once; afterwards the language and service events above
            ' refresh them.
            _UpdateI18N()
            _UpdateUiValues()
        End If
    End Sub

    Private Sub _UpdateI18N()
        ErrorsToSaveLabel.Text = LanguageI18N.I18N_HowManyErrorsToSave
        HowManyErrorsToDisplayLabel.Text = LanguageI18N.I18N_HowManyErrorsToInclude
        MaximumOfErrorsToDisplay.Text = LanguageI18N.I18N_MaximumOf
        FromPastErrorsToDisplay.Text = LanguageI18N.I18N_FromPast
    End Sub

    Private Sub _UpdateUiValues()
        ' Load settings into the numeric inputs
        For Each ctrl As UI.ucSTDNumericInput In ControlsHelpers.GetChildren(Of UI.ucSTDNumericInput)(Me)
            ' get limits values
            ctrl.NumericSource = ctrl

            Dim limitsValues As Tuple(Of Double, Double, Double) = _GetLimitsValues(ctrl.Name)

            ctrl.NumericSource.MinValue = limitsValues.Item1
            ctrl.NumericSource.MaxValue = limitsValues.Item2
            ctrl.NumericSource.DefaultValue = limitsValues.Item3

            ' Double settings use the control's DecimalPlaces, so with DecimalPlaces 2 the format
            ' becomes "{0:F2}" and 7 shows as "7.00"; other types use their default text.
            If _settingsSvc(ctrl.Name).GetType = GetType(Double) Then
                ctrl.Text = String.Format("{0:F" + ctrl.DecimalPlaces.ToString + "}", _settingsSvc(ctrl.Name))
            Else
                ctrl.Text = String.Format("{0}", _settingsSvc(ctrl.Name))
            End If
        Next

        ' Check the selected option
        For Each b As UI.OptionButton In ControlsHelpers.GetChildren(Of UI.OptionButton)(Me)
            If CBool(_settingsSvc(b.Name)) Then
                b.Checked = True
                Return
            End If
        Next
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Saves before switching back to the previously shown tab.
        _settingsSvc.Save()
        UI.BaseWorkspaceForm.LoadTab(UI.BaseWorkspaceForm.LastTab)
    End Sub

    ''' <summary>
    ''' Enables the paired numeric input only while its option is checked, stores the checked state
    ''' under the button's Name, saves and logs the stored value.
    ''' </summary>
    Private Sub _ValidateOption(optionButton As UI.OptionButton, inputBox As UI.ucSTDNumericInput)
        Dim settingName As String = optionButton.Name
        inputBox.Enabled = optionButton.Checked
        ' Update settings
        _settingsSvc(settingName) = optionButton.Checked
        _settingsSvc.Save()
        ' Log the operation
        Me.Log.Info($"Setting {settingName} changed to {_settingsSvc(settingName)}")
    End Sub

    ''' <summary>
    ''' Returns minimum, maximum and default for the named setting; First throws if no entry has
    ''' that name.
    ''' </summary>
    Private Function _GetLimitsValues(setting As String) As Tuple(Of Double, Double, Double)
        Dim e = _errorMap.First(Function(x) x.Item1 = setting)
        Return Tuple.Create(e.Item2, e.Item3, e.Item4)
    End Function

    Public Sub KillMe()
        RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf _KeyPadValueChanged
        RemoveHandler Language.LanguageChanged, AddressOf _UpdateI18N
        ' The service handlers exist only when Load ran with a resolved service.
        If _settingsSvc IsNot Nothing Then
            RemoveHandler _settingsSvc.Saved, AddressOf _UpdateUiValues
            RemoveHandler _settingsSvc.Reloaded, AddressOf _UpdateUiValues
        End If
    End Sub

    Private Sub _KeyPadValueChanged(ByRef ucSource As INumericInput)
        Try
            ' Parsing as Integer makes text such as "7.5" fail, and the exception message is shown
            ' instead of saving; the source control's Name is used as the setting key.
            Dim val As Object = Integer.Parse(ucSource.Text)
            _settingsSvc(ucSource.Name) = val
            _settingsSvc.Save()
        Catch ex As Exception
            UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Always asks the workspace to fill the available area.
    ''' </summary>
    Public Function WantFill() As Boolean Implements UI.BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function
End Class
