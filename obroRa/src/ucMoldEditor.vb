' Lets the operator select nozzles on a mold map and, for the selected ones, switch their enabled
' flag or a control mode on the controller, then commit the change. Clicking a nozzle flips its
' selection and calls UpdateUI. UpdateUI sets the button states by applying each toggle to pending
' user values as a trial, validating every selected nozzle through one of two SequenceErrorManager
' instances, and then discarding the pending values. The button handlers apply the toggle for
' real, commit it, redraw the nozzle shapes and clear the selection.
Imports System.Drawing

Imports RALBETO.Framework.Core.UI
Imports Splat

Partial Public Class ucMoldEditor
    Implements IEnableLogger

    ''' <summary>
    ''' Each manager validates one kind of trial change: this one the control mode, the next one the
    ''' enabled flag. Both are emptied at the start of UpdateUI and whenever the parent changes.
    ''' </summary>
    Private _errorManagerControl As New SequenceErrorManager
    Private _errorManagerEnable As New SequenceErrorManager

    ''' <summary>
    ''' Id of the posted status-bar message about openable nozzles, or -1 while none is posted. It
    ''' stops the message from being posted twice and tells UpdateUI which message to remove.
    ''' </summary>
    Private _controllableEnabledNozzleAlarmId As Integer = -1

    ''' <summary>
    ''' Deselecting every nozzle runs UpdateUI, which drops pending trial values, before the alarm
    ''' manager refreshes.
    ''' </summary>
    Public Sub KillMe()
        SetAllPinStates(False)
        UpdateUI()
        HardwareAlarmManager.Current.RefreshAlarm()
    End Sub

    Public Property ShowEditMold As Boolean
        Get
            Return btMoldMap.Visible
        End Get
        Set(value As Boolean)
            btMoldMap.Visible = value
        End Set
    End Property

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        Try
            If Not DesignMode Then
                UpdateLanguage()

                ' Force the type of nozzle
                ucMoldMap.NozzleType = GetType(EditorNozzle)

                ' Set the initial mold map
                ucMoldMap.Source = gActiveSetup
                Me.Log.Debug($"Mold editor OnLoad reloaded mold map {gActiveSetup.MoldImage}")

                ' Starting with nothing selected runs UpdateUI once, so the button states and the
                ' status-bar message match the freshly loaded map.
                SetAllPinStates(False)
            End If
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try

    End Sub

    Protected Overrides Sub OnParentChanged(e As System.EventArgs)
        MyBase.OnParentChanged(e)
        ' Clears error messages whenever the control is attached elsewhere or detached.
        _errorManagerControl.RemoveAllErrorMessages()
        _errorManagerEnable.RemoveAllErrorMessages()
    End Sub

    Private Sub btClearAll_Click(sender As System.Object, e As System.EventArgs) Handles btClearAll.Click
        SetAllPinStates(False)
    End Sub

    Private Sub btEnableDisable_Click(sender As System.Object, e As System.EventArgs) Handles btEnableDisable.Click

        ' Changes are refused silently during an active cycle or while the e-stop, safety gate or
        ' temperature check is raised.
        If Globals.Controller.InActiveCycle Then Return

        If Globals.Controller.IseStopOrSafetyGateOrTemperature Then Return

        If MessageBox.Show(LanguageI18N.I18N_msgAreyouEnableDisable, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Return

        ' UpdateUI reset the pending values after its trial, so the toggle is applied again here
        ' before Commit.
        ToggleEnableNozzles()
        CommittableVarBase.Commit()

        ' Wait for all data to be commited
        Dim buttonText = btEnableDisable.Text
        ' Blocks this handler while pumping UI messages until no user changes remain. The button
        ' text grows by " ." on each pass and restarts at "." once it is longer than 30
        ' characters; the saved text is restored afterwards.
        While CommittableVarBase.HasUserChanges
            Application.DoEvents()
            btEnableDisable.Text += " ."
            If btEnableDisable.Text.Length > 30 Then btEnableDisable.Text = "."
        End While
        btEnableDisable.Text = buttonText
        ' Shapes are refreshed only after the commit. Clearing the selection then reruns UpdateUI.
        UpdateShapes()
        SetAllPinStates(False)
    End Sub

    Private Sub UpdateShapes()
        For Each nozzle As EditorNozzle In ucMoldMap.Nozzles
            nozzle.UpdateShape()
        Next
    End Sub


    Private Sub btClosedControl_Click(sender As System.Object, e As System.EventArgs) Handles btClosedControl.Click
        If Globals.Controller.InActiveCycle Then Return

        If Globals.Controller.IseStopOrSafetyGateOrTemperature Then Return

        If MessageBox.Show(LanguageI18N.I18N_msgAreyoukeepClosed, MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ' Follows the same order as the enable button but does not wait for the commit to
            ' finish.
            ToggleKeepPinCloseOfSelectedNozzles()
            CommittableVarBase.Commit()
            UpdateShapes()
            SetAllPinStates(False)
        End If
    End Sub

    Private Sub btMoldMap_Click(sender As System.Object, e As System.EventArgs) Handles btMoldMap.Click
        ' reset all selected nozzles
        SetAllPinStates(False)

        _errorManagerControl.RemoveAllErrorMessages()
        _errorManagerEnable.RemoveAllErrorMessages()
        HardwareAlarmManager.Current.RefreshAlarm()
        ' When the popup closes, the callback rebinds the map to gActiveSetup and reloads its
        ' children, so the editor shows the setup as it stands afterwards.
        BaseWorkspaceForm.ShowPopup(New ucSetupRecipesMoldMap(), Sub(popup, result, context)
                                                                     ' Set the initial mold map
                                                                     ucMoldMap.Source = gActiveSetup
                                                                     Me.Log.Debug($"Mold editor ucSetupRecipesMoldMap popup reloaded mold map {gActiveSetup.MoldImage}")
                                                                     ucMoldMap.Invalidate()
                                                                     ucMoldMap.ReloadChildren(True)
                                                                 End Sub)
    End Sub

    Private Sub _ucMoldMap_MustSaveRecipe() Handles ucMoldMap.MustSaveRecipe
        MustSaveActiveRecipe()
        CommittableVarBase.Commit()
    End Sub

    Private Sub ucMoldMap_NozzleClicked(sender As Object, e As MoldMap.NozzleClickedEventArgs) Handles ucMoldMap.NozzleClicked
        For Each nozzle As EditorNozzle In ucMoldMap.Nozzles
            ' Nozzles are matched by ID, and only the first match is flipped before UpdateUI
            ' re-evaluates the buttons.
            If nozzle.ID = e.Nozzle.ID Then
                nozzle.Selected = Not nozzle.Selected
                UpdateUI()
                Exit For
            End If
        Next
    End Sub

#Region "Update language"
    Private Sub UpdateLanguage()
        btMoldMap.Text = LanguageI18N.I18N_EditMoldMap
        btClearAll.Text = LanguageI18N.I18N_ClearSelectedPins
        btEnableDisable.Text = LanguageI18N.I18N_enableDisable
        btClosedControl.Text = LanguageI18N.I18N_ClosedControl
    End Sub

#End Region

    Protected Overrides Sub OnControlRemoved(e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlRemoved(e)
        ' Reload the children
        ucMoldMap.ReloadChildren(False)
    End Sub

    ''' <summary>
    ''' Every selection change ends in UpdateUI, so the buttons and trial validations follow the
    ''' selection.
    ''' </summary>
    Private Sub SetAllPinStates(ByVal state As Boolean)
        For Each nozzle As EditorNozzle In ucMoldMap.Nozzles
            nozzle.Selected = state
        Next
        UpdateUI()
    End Sub

    Private Sub ToggleKeepPinCloseOfSelectedNozzles()
        For Each nozzle As EditorNozzle In ucMoldMap.Nozzles
            If nozzle.Selected Then
                ' On selected nozzles only, any value other than 3 becomes 3, and 3 becomes 0.
                If (Globals.Controller._control_mode(nozzle.ID).PendingUserValue <> 3) Then
                    Globals.Controller._control_mode(nozzle.ID).PendingUserValue = 3
                Else
                    Globals.Controller._control_mode(nozzle.ID).PendingUserValue = 0
                End If

            End If
        Next
    End Sub

    Private Sub ToggleEnableNozzles()
        For Each nozzle As EditorNozzle In ucMoldMap.Nozzles
            If nozzle.Selected Then
                Globals.Controller._enabled(nozzle.ID).PendingUserValue = Not Globals.Controller._enabled(nozzle.ID).PendingUserValue
            End If
        Next
    End Sub


    Private Sub UpdateUI()

        _errorManagerControl.RemoveAllErrorMessages()
        _errorManagerEnable.RemoveAllErrorMessages()


        Dim hasOneSelectedNozzle As Boolean = False
        Dim hasOneOpenableNozzle As Boolean = False
        Dim selectedNozzles As New LinkedList(Of Integer)
        Dim hasOneEnableableNozzle As Boolean = False
        For Each nozzle As EditorNozzle In ucMoldMap.Nozzles
            If nozzle.Selected Then
                hasOneSelectedNozzle = True
                selectedNozzles.AddLast(nozzle.ID)
            End If
            If Not hasOneOpenableNozzle Then
                ' A nozzle counts as openable when it is blue and either selected and a circle, or
                ' unselected and a square. Example: a lone blue square sets the flag while
                ' unselected but not once selected.
                If nozzle.NozzleColor = Color.Blue Then
                    If nozzle.Selected Then
                        hasOneOpenableNozzle = (nozzle.Shape = MoldMapNozzle.NozzleShape.Circle)
                    Else
                        hasOneOpenableNozzle = (nozzle.Shape = MoldMapNozzle.NozzleShape.Square)
                    End If
                End If
            End If
            ' A nozzle counts as enableable when it is a square and either selected and not blue,
            ' or unselected and blue. Neither flag changes again once it is true.
            If Not hasOneEnableableNozzle Then
                If nozzle.Shape = MoldMapNozzle.NozzleShape.Square Then
                    If nozzle.Selected Then
                        hasOneEnableableNozzle = (nozzle.NozzleColor <> Color.Blue)
                    Else
                        hasOneEnableableNozzle = (nozzle.NozzleColor = Color.Blue)
                    End If
                End If
            End If

            ' The scan covers every nozzle, so all selected nozzles are listed for validation.
        Next

        btClearAll.Enabled = hasOneSelectedNozzle

        ' While either flag is false the message is posted at most once; it is removed when both
        ' flags become true.
        If hasOneOpenableNozzle AndAlso hasOneEnableableNozzle Then
            If _controllableEnabledNozzleAlarmId <> -1 Then
                ucStatusBar.RemovePersistentMessage(_controllableEnabledNozzleAlarmId)
                _controllableEnabledNozzleAlarmId = -1
            End If
        Else
            If _controllableEnabledNozzleAlarmId = -1 Then
                _controllableEnabledNozzleAlarmId = ucStatusBar.PostPersistentMessage(LanguageI18N.I18N_MustHaveOneOpenableNozzle)
            End If
        End If

        ' Trial run: the control-mode toggle is written to the pending values so that
        ' ValidateSequence checks the state the button would produce.
        If hasOneSelectedNozzle Then ToggleKeepPinCloseOfSelectedNozzles()

        ' Do we have an openable nozzle than can be control closed selected ? 
        Dim isControlClosable = True
        For Each nozzleId In selectedNozzles

            _errorManagerControl.ValidateSequence(nozzleId)
            ' Once any selected nozzle reports errors, the button stays disabled for this pass.
            If _errorManagerControl.HasErrors Then
                isControlClosable = False
            End If
        Next

        btClosedControl.Enabled = (hasOneSelectedNozzle AndAlso hasOneOpenableNozzle = True AndAlso isControlClosable)

        ' Discards the control-mode trial so the enable check starts from unmodified pending
        ' values.
        If hasOneSelectedNozzle Then CommittableVarBase.ResetPendingUserValues()

        'Reset have to  be done after perform in order to choose one pin enbleable at time .
        If hasOneSelectedNozzle Then ToggleEnableNozzles()

        ' Do we have an enable nozzle than can be enable selected ? 
        Dim isControlEnbable = True
        For Each nozzleId In selectedNozzles

            _errorManagerEnable.ValidateSequence(nozzleId)
            If _errorManagerEnable.HasErrors Then isControlEnbable = False
        Next

        btEnableDisable.Enabled = (hasOneSelectedNozzle AndAlso hasOneEnableableNozzle AndAlso isControlEnbable)

        ' Drops the second trial, so UpdateUI leaves no pending user change behind.
        If hasOneSelectedNozzle Then CommittableVarBase.ResetPendingUserValues()

    End Sub


End Class
