' Hosts an editor for plot display and scale options whose values live in a settings service found
' through Splat. The constructor creates the text holder and the PlotOptions object and fetches
' the service. Load then subscribes to keypad, language and saved events and fills texts, control
' values and Options in turn. Each control is tied to the setting whose key equals its Name, so
' edits go straight into the service. Done validates and saves, Cancel reloads, and both raise
' CloseDialog for the host, while KillMe detaches the handlers that Load attached.
Imports System.ComponentModel
Imports System.Configuration
Imports RALBETO.Framework.Core.UI

Public Class RecallTracesPlotOptions

	''' <summary>
	''' Settings service shared by every handler here; it stays Nothing in design mode or when the
	''' locator has no registration.
	''' </summary>
	Private _settingsSvc As ISettingsSvc

	Public Sub New()
		' This call is required by the designer. 
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		If Helper.DesignMode Then Return
		I18N = New RecallTracesPlotOptionsI18N
		Options = New PlotOptions
		' The result may be Nothing, which is why Load and KillMe both check it before touching
		' its events.
		_settingsSvc = Splat.Locator.Current.GetService(Of ISettingsSvc)()
		Dim _NameValueColl As System.Collections.Specialized.NameValueCollection = DirectCast(ConfigurationManager.GetSection("userInterfaceSettings"), System.Collections.Specialized.NameValueCollection)
		BackColor = UiStyles.DarkBackgroundColor
	End Sub

	''' <summary>
	''' Call this when the control is discarded, because the keypad, language and service events
	''' keep a reference to this instance and would keep invoking its handlers.
	''' </summary>
	Public Sub KillMe()
		' The keypad, language and settings handlers added in Load are removed here.
		RemoveHandler KeyPadForm.KeyPadValueChanged, AddressOf _KeyPadValueChanged
		RemoveHandler Language.LanguageChanged, AddressOf _LanguageChanged
		' Mirrors Load, which subscribes to Saved only when a service exists.
		If _settingsSvc IsNot Nothing Then RemoveHandler _settingsSvc.Saved, AddressOf _SettingsSaved
	End Sub

	Private Sub _LanguageChanged()
		_UpdateI18N()
	End Sub

	''' <summary>
	''' After a save, Options is rebuilt from the stored values and the controls are resynced, so
	''' both match what was persisted.
	''' </summary>
	Private Sub _SettingsSaved()
		_UpdateOptions()
		_UpdateUiValues()
	End Sub

	Private Sub RecallTracesPlotOptions_Load(sender As Object, e As EventArgs) Handles Me.Load

		If Helper.DesignMode Then Return
		' Without a service nothing is subscribed or loaded, and the controls keep their designer
		' values.
		If _settingsSvc Is Nothing Then Return

		AddHandler KeyPadForm.KeyPadValueChanged, AddressOf _KeyPadValueChanged

		' Subscribe to language changes and update our I18N object.
		AddHandler Language.LanguageChanged, AddressOf _LanguageChanged
		AddHandler _settingsSvc.Saved, AddressOf _SettingsSaved
		' Checking AutoScale disables the manual scale inputs, and unchecking re-enables them.
		AddHandler AutoScale.Click, Sub(s, ev) _EnableScaled(Not AutoScale.Checked)

		' Order matters: texts first, then control values read from the service, then the Options
		' snapshot.
		Call _UpdateI18N()
		Call _UpdateUiValues()
		Call _UpdateOptions()

	End Sub

	Private Sub _EnableScaled(enable As Boolean)
		' Matches every descendant whose Name starts with "Scale", including ScaleGroup and labels
		' such as ScaleTimeLabel. AutoScale does not match, so it stays usable, e.g. checking it
		' gives enable = False for all matches.
		Dim c = From child In ControlsHelpers.GetChildren(Me) Where child.Name.StartsWith("Scale")
		For Each child In c
			child.Enabled = enable
		Next
	End Sub

	''' <summary>
	''' Hidden from designer serialization because the object is created at run time, not persisted
	''' in the form code.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
	Public Property I18N As RecallTracesPlotOptionsI18N
	Private Sub _UpdateI18N()
		DisplayGroup.Text = I18N.DisplayGroupText
		DisplayPosition.Text = I18N.DisplayPositionText
		DisplayScrewPosition.Text = I18N.DisplayScrewPositionText
		DisplayVelocity.Text = I18N.DisplayVelocityText
		DisplayYAxes.Text = I18N.DisplayYAxesText
		DisplayXAxes.Text = I18N.DisplayXAxesText
		DisplayFollowingError.Text = I18N.DisplayFollowingErrorText
		DisplayPressure.Text = I18N.DisplayPressureText
		DisplayShowPlotGrid.Text = I18N.DisplayShowPlotGridText

		ScaleGroup.Text = I18N.ScaleGroupText
		ScalePositionLabel.Text = I18N.PositionLabelText
		MaximumLabel.Text = I18N.MaximumLabelText
		MinimumLabel.Text = I18N.MinimumLabelText
		ReportFormatLabel.Text = I18N.ReportFormatText
		NumberOfImagesPerRowLabel.Text = I18N.NumberOfImagesPerRowText
		ScalePressureLabel.Text = I18N.PressureLabelText
		ScaleFollowingErrorLabel.Text = I18N.FollowingErrorLabelText
		ScaleScrewPositionLabel.Text = I18N.ScrewPositionLabelText
		ScaleVelocityLabel.Text = I18N.VelocityLabelText
		CancelButton.Text = I18N.CancelButtonText
		DoneButton.Text = I18N.DoneButtonText
		ScaleTimeLabel.Text = I18N.TimeLabelText
		AutoScale.Text = I18N.AutoScaleText
		LanguageButton.Text = I18N.LanguageText
		DisplayOptionalAi.Text = I18N.DisplayOptionalAiText
		DisplayCurrent.Text = I18N.DisplayCurrentText
		' This label takes its text from the shared LanguageI18N rather than the I18N object, so
		' replacing I18N does not change it.
		ScaleCurrentLabel.Text = LanguageI18N.I18N_Current

	End Sub

	''' <summary>
	''' Raised with OK after a save and with Cancel after a reload; the host decides how to close.
	''' </summary>
	Public Event CloseDialog(ByVal result As DialogResult)
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
	Public Property Options As PlotOptions

	Public Property DisplayLanguageOption As Boolean
		Get
			Return LanguageButton.Visible
		End Get
		Set(value As Boolean)
			LanguageButton.Visible = value
		End Set
	End Property

	Private Sub _UpdateUiValues()
		' Each OptionButton and CheckBox reads the setting named like itself, with the value
		' converted to Boolean on assignment.
		For Each btn As OptionButton In ControlsHelpers.GetChildren(Of OptionButton)(Me)
			btn.Checked = _settingsSvc(btn.Name)
		Next
		For Each btn As UI.CheckBox In ControlsHelpers.GetChildren(Of UI.CheckBox)(Me)
			btn.Checked = _settingsSvc(btn.Name)
		Next
		For Each NumInput As ucSTDNumericInput In ControlsHelpers.GetChildren(Of ucSTDNumericInput)(Me)
			' Doubles are shown with the input's own precision, e.g. DecimalPlaces 2 builds
			' "{0:F2}" and 3.14159 shows as "3.14"; other types use default formatting.
			If _settingsSvc(NumInput.Name).GetType = GetType(Double) Then
				NumInput.Text = String.Format("{0:F" & NumInput.DecimalPlaces.ToString & "}", _settingsSvc(NumInput.Name))
			Else
				NumInput.Text = String.Format("{0}", _settingsSvc(NumInput.Name))
			End If
		Next
		' AutoScale has just received its stored state, so the enabled state of the scale inputs
		' is reapplied to match it.
		_EnableScaled(Not AutoScale.Checked)
	End Sub

	''' <summary>
	''' Options is a snapshot: control edits change only the service, and Options catches up on Load
	''' or when Saved fires.
	''' </summary>
	Private Sub _UpdateOptions()
		With Options
			.DisplayPosition = _settingsSvc("DisplayPosition")
			.DisplayScrewPosition = _settingsSvc("DisplayScrewPosition")
			.DisplayVelocity = _settingsSvc("DisplayVelocity")
			.DisplayYAxes = _settingsSvc("DisplayYAxes")
			.DisplayXAxes = _settingsSvc("DisplayXAxes")
			.DisplayFollowingError = _settingsSvc("DisplayFollowingError")
			.DisplayPressure = _settingsSvc("DisplayPressure")
			.DisplayShowTraceStatistics = _settingsSvc("DisplayShowTraceStatistics")
			.DisplayShowPlotGrid = _settingsSvc("DisplayShowPlotGrid")
			.ScalePositionDefault = _settingsSvc("ScalePositionDefault")
			.ScalePositionCustomMaximum = _settingsSvc("ScalePositionCustomMaximum")
			.ScalePositionCustomMinimum = _settingsSvc("ScalePositionCustomMinimum")
			.ScaleReportFormatNumberOfImagesPerRow = _settingsSvc("ScaleReportFormatNumberOfImagesPerRow")
			.ScaleReportFormatImageScale = _settingsSvc("ScaleReportFormatImageScale")
			.ScalePressureMaximum = _settingsSvc("ScalePressureMaximum")
			.ScaleFollowingErrorMaximum = _settingsSvc("ScaleFollowingErrorMaximum")
			.ScaleScrewPositionMaximum = _settingsSvc("ScaleScrewPositionMaximum")
			.ScalePressureMinimum = _settingsSvc("ScalePressureMinimum")
			.ScaleFollowingErrorMinimum = _settingsSvc("ScaleFollowingErrorMinimum")
			.ScaleScrewPositionMinimum = _settingsSvc("ScaleScrewPositionMinimum")
			.ScaleVelocityMinimum = _settingsSvc("ScaleVelocityMinimum")
			.ScaleVelocityMaximum = _settingsSvc("ScaleVelocityMaximum")
			.ScaleTimeMaximum = _settingsSvc("ScaleTimeMaximum")
			.ScaleTimeMinimum = _settingsSvc("ScaleTimeMinimum")
			.AutoScale = _settingsSvc("AutoScale")
			.DisplayOptionalAi = _settingsSvc("DisplayOptionalAi")
			.DisplayCurrent = _settingsSvc("DisplayCurrent")
		End With
	End Sub

	Private Sub DoneButton_Click(sender As Object, e As EventArgs) Handles DoneButton.Click
		' Runs before Save so that a non-positive images-per-row value is never persisted.
		_ValidateReportFormat()
		_settingsSvc.Save()
		RaiseEvent CloseDialog(DialogResult.OK)
	End Sub
	Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
		' Edits were written into the service as they were made, so cancelling relies on Reload to
		' bring back the stored values.
		_settingsSvc.Reload()
		RaiseEvent CloseDialog(DialogResult.Cancel)
	End Sub
	' validate that a report format has been selected 
	Private Sub _ValidateReportFormat()
		' For example, 0 or -1 becomes 2, while 3 is kept.
		If _settingsSvc("ScaleReportFormatNumberOfImagesPerRow") <= 0 Then
			_settingsSvc("ScaleReportFormatNumberOfImagesPerRow") = 2
		End If
	End Sub

	''' <summary>
	''' Shared by the check boxes: it writes Checked to the same-named setting, and any exception
	''' from the service is shown in a message box instead of escaping the click.
	''' </summary>
	Private Sub _CheckBoxClickHandler(sender As Object, e As EventArgs) Handles AutoScale.Click, DisplayPosition.Click, DisplayScrewPosition.Click, DisplayVelocity.Click, DisplayYAxes.Click, DisplayXAxes.Click, DisplayFollowingError.Click, DisplayPressure.Click, DisplayShowPlotGrid.Click, DisplayOptionalAi.Click, DisplayCurrent.Click
		Try
			Dim btn As UI.CheckBox = TryCast(sender, UI.CheckBox)
			If btn Is Nothing Then Return
			_settingsSvc(btn.Name) = btn.Checked
		Catch ex As Exception
			UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
		End Try
	End Sub

	''' <summary>
	''' Clicking a numeric input only opens the keypad for it; the entered value comes back through
	''' _KeyPadValueChanged.
	''' </summary>
	Private Sub _NumericInputHandler(sender As Object, e As EventArgs) Handles ScaleCurrentMinimum.Click, ScaleCurrentMaximum.Click, ScalePositionCustomMaximum.Click, ScaleFollowingErrorMinimum.Click, ScaleFollowingErrorMaximum.Click, ScaleScrewPositionMinimum.Click, ScaleScrewPositionMaximum.Click, ScalePressureMinimum.Click, ScalePressureMaximum.Click, ScaleReportFormatNumberOfImagesPerRow.Click, ScalePositionCustomMinimum.Click, ScaleVelocityMinimum.Click, ScaleVelocityMaximum.Click, ScaleTimeMinimum.Click, ScaleTimeMaximum.Click
		Try
			Dim n As ucSTDNumericInput = TryCast(sender, ucSTDNumericInput)
			If n Is Nothing Then Return
			KeyPadForm.ShowKeypad(n)
		Catch ex As Exception
			UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
		End Try
	End Sub

	''' <summary>
	''' The parse type follows DecimalPlaces: with 0, "12" stores Integer 12, and "12.5" throws and
	''' is reported in the message box; otherwise Double.Parse is used with the current culture.
	''' </summary>
	Private Sub _KeyPadValueChanged(ByRef ucSource As INumericInput)
		Try
			Dim value
			If ucSource.DecimalPlaces = 0 Then
				value = Integer.Parse(ucSource.Text)
			Else
				value = Double.Parse(ucSource.Text)
			End If
			' update settings service
			_settingsSvc(ucSource.Name) = value
		Catch ex As Exception
			UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
		End Try
	End Sub

	''' <summary>
	''' Plain holder of display strings; _UpdateI18N copies from it on Load and on each language
	''' change.
	''' </summary>
	Public Class RecallTracesPlotOptionsI18N
		Public Property DisplayGroupText As String
		Public Property DisplayPositionText As String
		Public Property DisplayScrewPositionText As String
		Public Property DisplayVelocityText As String
		Public Property DisplayYAxesText As String
		Public Property DisplayXAxesText As String
		Public Property DisplayFollowingErrorText As String
		Public Property DisplayPressureText As String
		Public Property DisplayShowTraceStatsText As String
		Public Property DisplayShowPlotGridText As String
		Public Property ScaleGroupText As String
		Public Property PositionLabelText As String
		Public Property MaximumLabelText As String
		Public Property MinimumLabelText As String
		Public Property ScalePositionCustomText As String
		Public Property ScalePositionDefaultText As String
		Public Property ReportFormatText As String
		Public Property NumberOfImagesPerRowText As String
		Public Property ImageScaleLabelText As String
		Public Property PressureLabelText As String
		Public Property FollowingErrorLabelText As String
		Public Property ScrewPositionLabelText As String
		Public Property VelocityLabelText As String
		Public Property CancelButtonText As String
		Public Property DoneButtonText As String
		Public Property TimeLabelText As String
		Public Property AutoScaleText As String
		Public Property LanguageText As String
		Public Property DisplayOptionalAiText As String
		Public Property DisplayCurrentText As String
	End Class

End Class
