''' <summary>
''' A user control that shows hydraulic power unit status: whether the motor is running, plus an
''' enable switch and a state label for each of four signals (accumulator, filter, oil temperature,
''' oil level). On load it sets localized captions, seeds the switches from the controller's pending
''' user values, then fills the labels. While it has a parent it listens to PMAC.AlarmsChanged and
''' moves each refresh onto the UI thread. Clicking a switch stores its checked state in the
''' matching committable variable, commits, and refreshes the labels.
''' </summary>
Public Class ucHPUController


	Protected Overrides Sub OnLoad(ByVal e As EventArgs)
		MyBase.OnLoad(e)
		' The switches must be seeded before UpdateUI runs, because UpdateUI reads their Checked
		' state to decide which labels to fill.
		If Me.DesignMode Then Exit Sub
		UpdateLanguage()
		InitializeSliders()

		UpdateUI()
	End Sub
	Protected Overrides Sub OnParentChanged(e As EventArgs)
		MyBase.OnParentChanged(e)
		' Removing the handler when the control leaves its form stops the PMAC event from keeping
		' a reference to it and refreshing its labels.
		If Me.Parent Is Nothing Then
			RemoveHandler PMAC.AlarmsChanged, AddressOf UpdateUI
		Else
			AddHandler PMAC.AlarmsChanged, AddressOf UpdateUI
		End If
	End Sub

	Private Sub UpdateLanguage()
		Me.lblHdrSignalName.Text = LanguageI18N.I18N_SignalName
		lblHdrEnabled.Text = LanguageI18N.I18N_Enabled
		lblHdrValue.Text = LanguageI18N.I18N_Status

		lblMotorRunning.Text = LanguageI18N.I18N_MotorRuning
		lblAccumulator.Text = LanguageI18N.I18N_Accumulatorcharged
		lblFilter.Text = LanguageI18N.I18N_Filtersignalavailable
		lblOilTemp.Text = LanguageI18N.I18N_OilTemperaturesignalavailable
		lblOiLevel.Text = LanguageI18N.I18N_Oillevelsignalavailable

	End Sub

	Private Sub InitializeSliders()
		AccumulatorSwitch.Checked = Globals.Controller.HPU_acc_charged_enabled.PendingUserValue
		FilterSwitch.Checked = Globals.Controller.HPU_oil_filter_enabled.PendingUserValue
		OilTempSwitch.Checked = Globals.Controller.HPU_oil_temp_enabled.PendingUserValue
		OilLevelSwitch.Checked = Globals.Controller.HPU_oil_level_enabled.PendingUserValue
	End Sub

	Private Sub UpdateUI(a As Object, event1 As EventArgs)
		' The alarm event may be raised off the UI thread, so BeginInvoke queues the refresh on
		' the control's thread without blocking the caller.
		If Me.InvokeRequired Then
			BeginInvoke(New System.Action(Sub()
				UpdateUI()
			End Sub))
		Else
			UpdateUI()
		End If
	End Sub
	Private Sub UpdateUI()
		If Globals.HPU.MotorRunning Then
			lblMotorRunningState.Text = LanguageI18N.I18N_On
		Else
			lblMotorRunningState.Text = LanguageI18N.I18N_Off
		End If
		' An unchecked switch means the signal is not monitored, so its label is cleared rather
		' than left showing an old value.
		If AccumulatorSwitch.Checked = False Then
			lblAccumulatorState.Text = String.Empty
		Else
			If Globals.HPU.AccumulatorCharged Then
				lblAccumulatorState.Text = LanguageI18N.I18N_On
			Else
				lblAccumulatorState.Text = LanguageI18N.I18N_Off
			End If
		End If
		If FilterSwitch.Checked = False Then
			lblFilterState.Text = String.Empty
		Else
			If Globals.HPU.FilterOK Then
				lblFilterState.Text = LanguageI18N.I18N_OK
			Else
				lblFilterState.Text = LanguageI18N.I18N_HPUFilterClogged
			End If
		End If
		If OilTempSwitch.Checked = False Then
			lblOilTempState.Text = String.Empty
		Else
			If Globals.HPU.OilTemperatureOK Then
				lblOilTempState.Text = LanguageI18N.I18N_OK
			Else
				lblOilTempState.Text = LanguageI18N.I18N_HPUOilTempratureHigh
			End If
		End If
		If OilLevelSwitch.Checked = False Then
			lblOilLevelState.Text = String.Empty
		Else
			If Globals.HPU.OilLevelOK Then
				lblOilLevelState.Text = LanguageI18N.I18N_OK
			Else
				lblOilLevelState.Text = LanguageI18N.I18N_HPUOilLevelLow
			End If
		End If
	End Sub

	''' <summary>
	''' Toggling the motor refreshes the labels at once instead of waiting for an alarm event.
	''' </summary>
	Private Sub HPUSwitch_MotorStateChanged(sender As Object, e As EventArgs) Handles HPUSwitch.MotorStateChanged
		UpdateUI()
	End Sub
#Region " Sliders "

	Private Sub AccumulatorSwitch_Click(sender As Object, e As EventArgs) Handles AccumulatorSwitch.Click
		SetSwitch(Globals.Controller.HPU_acc_charged_enabled, AccumulatorSwitch.Checked)
	End Sub

	Private Sub FilterSwitch_ControlClick(sender As Object, e As EventArgs) Handles FilterSwitch.Click
		SetSwitch(Globals.Controller.HPU_oil_filter_enabled, FilterSwitch.Checked)
	End Sub
	Private Sub OilTempSwitch_ControlClick(sender As Object, e As EventArgs) Handles OilTempSwitch.Click
		SetSwitch(Globals.Controller.HPU_oil_temp_enabled, OilTempSwitch.Checked)
	End Sub
	Private Sub OilLevelSwitch_ControlClick(sender As Object, e As EventArgs) Handles OilLevelSwitch.Click
		SetSwitch(Globals.Controller.HPU_oil_level_enabled, OilLevelSwitch.Checked)
	End Sub

	''' <summary>
	''' Commit is called on the base type, not on this variable, so it is not limited to the value
	''' just set.
	''' </summary>
	Private Sub SetSwitch(variable As CommittableVar(Of Boolean), value As Boolean)
		variable.PendingUserValue = value
		CommittableVarBase.Commit()
		UpdateUI()
	End Sub

#End Region
End Class
