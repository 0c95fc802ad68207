' Provides an on-screen keypad for editing each pin's closed position, stroke and preload values.
' When given a parent, it builds one ucCloseAndStrokeValue row per enabled motor and subscribes to
' shared field-click, PollCompleted and ConnectionFinished events; clearing the parent runs
' KillMe, which removes them again. Clicking a row field runs Showkeypad, which records that
' source and its original text. Apply and Apply-to-all then check the value with _Validate, write
' PendingUserValue entries and commit them, and start TimerUpdateValue, whose ticks close the pins
' and refresh the rows once no changes are pending. Preload values go through a frmWizPreLoad
' dialog instead.
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Imports Splat

Public Class ucCloseAndStrokePosition
    Implements Splat.IEnableLogger
    ''' <summary>
    ''' Index of the zone being edited, taken from the source field's Tag; -1 means nothing is
    ''' selected and blocks btnMaxStroke_Click.
    ''' </summary>
    Private SelectedZoneID As Integer = -1

    ''' <summary>
    ''' Field text captured when the keypad opens; it is written back on cancel or failed
    ''' validation, and btnApply_Click compares against it to skip an unchanged value.
    ''' </summary>
    Private _originalValue As String
    Private _SelectedNumSource As ucCloseAndStrokeSTDInput = Nothing
    ''' <summary>
    ''' Refreshed from the pin positions on each poll while a zone is selected, rounded to two
    ''' decimals; ShowPanel copies it into txtDisplay.
    ''' </summary>
    Private CurrentPosition As Single = 0
    ''' <summary>
    ''' True from Showkeypad until ClearAllSelection; while set, the poll handler does not hide the
    ''' close-all panel or re-enable the rows, so the timer's wait state is left alone.
    ''' </summary>
    Private isEditingValue As Boolean = False
    ''' <summary>
    ''' Read once when the control is constructed; ShowStrokedetail shows this stored value, not the
    ''' current pending increment.
    ''' </summary>
    Private NudgeInc As Single = Globals.Controller._slow_jog_inc.PendingUserValue
    ''' <summary>
    ''' Set when an all-pins commit starts, so that the first idle timer tick closes every pin
    ''' through btCloseAll_Click.
    ''' </summary>
    Private applyAll As Boolean = False
    ''' <summary>
    ''' Two-step completion flag for the timer: a qualifying tick that finds it False sets it, and
    ''' the next one stops the timer and resets it.
    ''' </summary>
    Private finishUpdateANDClosedPin As Boolean = False
    ''' <summary>
    ''' Copied from the selected field; txtDisplay_TextChanged trims fraction digits beyond this
    ''' count, and 0 skips that trimming.
    ''' </summary>
    Private _DecimalPlaces As Integer = 2

    ''' <summary>
    ''' Mapped to a panel in ShowPanel; any other value throws there.
    ''' </summary>
    Public Enum PanelNumber
        CommandPanel = 1
        InfoPanel = 2
        closeAllPanel = 3
        WaitUpdate = 4
    End Enum

    ''' <summary>
    ''' Public refresh of all captions and the jog increment display, also run when the control is
    ''' attached.
    ''' </summary>
    Public Sub updateLanguageJoginc()
        updateLanguage()
        updateJoginc()
    End Sub

    Private Sub updateLanguage()
        btnApply.Text = LanguageI18N.I18N_Apply
        btX.Text = LanguageI18N.I18N_Cancel
        btnApplyToAll.Text = LanguageI18N.I18N_ApplyStrokeToAll
        btnMaxStroke.Text = LanguageI18N.I18N_LoadMaxStroke
        lblMoveInc.Text = LanguageI18N.I18N_MoveIncrement
        lblInfo.Text = LanguageI18N.I18N_StrokeInfo
        lblCloseInfo.Text = LanguageI18N.I18N_CloseInfo
        lblWait.Text = LanguageI18N.I18N_Wait
        lblStroke.Text = LanguageI18N.I18N_Stroke
        lblClosePos.Text = LanguageI18N.I18N_clClosedPosition
        lblPreLoad.Text = LanguageI18N.I18N_PreLoad
        ' The decimal key uses the framework's separator, so the IndexOf and KeyPress checks on
        ' btnDot.Text match the text the keypad produces.
        btnDot.Text = RALBETO.Framework.Core.Language.NumberDecimalSeparator
        lblCurrentLabel.Text = LanguageI18N.I18N_Current + " (A)"

        ' Rows are refreshed last so they are redrawn after the caption change.
        _UpdateAllCloseAndStrokeValues()
    End Sub

#Region "Show Key pad"

    ''' <summary>
    ''' Deselects the source field, resets the editing state and returns to the info panel; because
    ''' ShowPanel writes CurrentPosition, now 0, the display reads "0" afterwards.
    ''' </summary>
    Private Sub ClearAllSelection()
        If Not _SelectedNumSource Is Nothing Then
            _SelectedNumSource.IsSelected = False
            _SelectedNumSource = Nothing
        End If
        SelectedZoneID = -1
        CurrentPosition = 0
        isEditingValue = False
        ShowPanel(PanelNumber.InfoPanel)
    End Sub

    ''' <summary>
    ''' Handles clicks on any ucSTDNumericInput field through a shared event, but only the increment
    ''' field writes its parsed value back. The commit runs for every source, and a parse failure is
    ''' reported rather than thrown.
    ''' </summary>
    Private Sub KeyPadValueChanged(ByRef ucSource As ucSTDNumericInput)

        Try
            If ucSource Is stdNudgeInc Then
                Globals.Controller._slow_jog_inc.PendingUserValue = Single.Parse(ucSource.sValue)
            End If

            CommittableVarBase.Commit()
        Catch ex As Exception
            MessageBox.WillContinue(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Classifies by a case-insensitive substring of the control name, and a null source gives
    ''' False. Callers test this before IsPreloadSource, so a name matching both counts as a close
    ''' position.
    ''' </summary>
    Private Function IsClosePositionSource() As Boolean
        If Not _SelectedNumSource Is Nothing AndAlso _SelectedNumSource.Name.ToLower.Contains("closeposition") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Any name containing "load" counts as preload; names matching neither check are treated as
    ''' stroke fields.
    ''' </summary>
    Private Function IsPreloadSource() As Boolean
        If Not _SelectedNumSource Is Nothing AndAlso _SelectedNumSource.Name.ToLower.Contains("load") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Hides all four panels, then lays the chosen one over pnlCommand's bounds, so pnlCommand
    ''' serves as the layout template even while it is hidden.
    ''' </summary>
    Private Sub ShowPanel(ByVal panelType As PanelNumber)

        Me.pnlCloseAllPin.Visible = False
        Me.pnlCommand.Visible = False
        Me.pnlInfo.Visible = False
        Me.pnlWaitUpdate.Visible = False

        Dim p As Panel

        Select Case panelType
            Case PanelNumber.closeAllPanel
                p = pnlCloseAllPin
            Case PanelNumber.CommandPanel
                p = pnlCommand
            Case PanelNumber.InfoPanel
                p = pnlInfo
            Case PanelNumber.WaitUpdate
                p = pnlWaitUpdate
            Case Else
                Throw New NotImplementedException(String.Format("Unknown PanelNumber {0}", panelType))
        End Select

        p.Width = pnlCommand.Width
        p.Height = pnlCommand.Height
        p.Location = pnlCommand.Location
        p.Visible = True

        Helper.CenterInParent(lblInfo)
        Helper.CenterInParent(btCloseAll)
        Helper.CenterInParent(lblCloseInfo)
        ' Overwrites the display on every call, which is why Showkeypad calls ShowPanel before
        ' loading the source value into txtDisplay.
        txtDisplay.Text = CurrentPosition.ToString

    End Sub

    ''' <summary>
    ''' Detaches the shared (class-level) event handlers, which otherwise keep a reference to this
    ''' control and keep calling it after removal. The rows are copied with ToList before disposal,
    ''' because disposing a control removes it from the Controls collection being enumerated.
    ''' </summary>
    Public Sub KillMe()
        RemoveHandler ucSTDNumericInput.STDNumericFieldClicked, AddressOf KeyPadValueChanged
        RemoveHandler ucCloseAndStrokeSTDInput.STDNumericFieldClicked, AddressOf Showkeypad
        RemoveHandler PMAC.PollCompleted, AddressOf _CheckIfAllPinInClosePosition
        RemoveHandler ConnectionMgr.Current.ConnectionFinished, AddressOf OnConnectionFinished

        For Each vc As ucCloseAndStrokeValue In ucVerticalScroll.Controls.OfType(Of ucCloseAndStrokeValue)().ToList()
            vc.KillMe()
            vc.Dispose()
        Next

        ' When called while the control is still parented, this raises ParentChanged and runs
        ' KillMe a second time; the repeated RemoveHandler calls and the empty row list make that
        ' second pass do nothing.
        Me.Parent = Nothing
    End Sub


    ''' <summary>
    ''' Enables or disables editing on every row; the timer disables them during a pending update
    ''' and re-enables them once it finishes.
    ''' </summary>
    Private Sub EnableDisableEditAllValue(ByVal Enable As Boolean)

        For Each vc As ucCloseAndStrokeValue In ucVerticalScroll.Controls.OfType(Of ucCloseAndStrokeValue)()
            vc.EnableDisableEdit(Enable)
        Next
    End Sub

    ''' <summary>
    ''' Clears any earlier selection first so only one field shows as selected, then opens the
    ''' command panel for the new source. The limits default to the "_ss_move_to" entry, and preload
    ''' replaces them with its own limits. The minus key starts enabled for position and stroke
    ''' edits and is disabled below when a shown lower limit is non-negative.
    ''' </summary>
    Private Sub Showkeypad(ByRef source As ucCloseAndStrokeSTDInput)

        ClearAllSelection()
        _originalValue = source.sValue
        _SelectedNumSource = source
        _DecimalPlaces = source.DecimalPlaces
        _SelectedNumSource.IsSelected = True
        ShowPanel(PanelNumber.CommandPanel)

        Dim lim As NumericLimits = _GetLimitsByName("_ss_move_to")
        If (IsClosePositionSource()) Then
            btnMinus.Enabled = True
            SelectedZoneID = _SelectedNumSource.Tag
            ' Sets the controller's indexed flag for this zone; the preload apply path and the
            ' timer tick set the same flag.
            Globals.Controller(SelectedZoneID) = True
            lblPrompt.Text = LanguageI18N.I18N_EnterDistance & " (" & LanguageI18N.I18N_clClosedPosition & ")"
            txtDisplay.Text = _SelectedNumSource.sValue
            ' ShowStrokedetail(False) hides btnApplyToAll, so it is made visible again right
            ' after.
            ShowStrokedetail(False)
            btnApplyToAll.Visible = True
            btnApplyToAll.Text = LanguageI18N.I18N_ApplyChangesToAll
        ElseIf IsPreloadSource() Then
            btnMinus.Enabled = False
            SelectedZoneID = _SelectedNumSource.Tag
            lblPrompt.Text = LanguageI18N.I18N_EnterPreLoad & " (A)"
            txtDisplay.Text = _SelectedNumSource.sValue
            ShowPreLoaddetail(True)
            btnApplyToAll.Text = LanguageI18N.I18N_applyPreLoadtoAllPins
            ' The ExtendPreloadLimit setting swaps in the extended limit entry; _Validate applies
            ' the same choice.
            lim = _GetLimitsByName(Max_Preload_Value)
            If My.Settings.ExtendPreloadLimit = True Then lim = _GetLimitsByName(Extend_Max_Preload_Value)
        Else
            btnMinus.Enabled = True
            SelectedZoneID = _SelectedNumSource.Tag
            lblPrompt.Text = LanguageI18N.I18N_EnterDistance & " (" & LanguageI18N.I18N_Stroke & ")"
            txtDisplay.Text = _SelectedNumSource.sValue
            ShowStrokedetail(True)
            btnApplyToAll.Text = LanguageI18N.I18N_ApplyStrokeToAll
        End If
        If Not lim Is Nothing Then
            LimitsLabel.Text = NumericLimits.DisplayLimits(lim)
            LimitsLabel.Visible = Not String.IsNullOrEmpty(LimitsLabel.Text)
        Else
            LimitsLabel.Visible = False
        End If
        ' lim is non-null here, because the label can only be visible from the non-null branch
        ' above.
        If (LimitsLabel.Visible) Then
            If lim.MinValue >= 0 Then btnMinus.Enabled = False
        End If
        txtDisplay.SelectAll()

        isEditingValue = True
    End Sub

    ''' <summary>
    ''' True gives the stroke layout, with max-stroke and apply-to-all and no jog controls; False
    ''' gives the close-position layout with the jog buttons. The increment field is shown in
    ''' decimal units.
    ''' </summary>
    Private Sub ShowStrokedetail(ByVal show As Boolean)
        btnMaxStroke.Visible = show
        btnApplyToAll.Visible = show
        btJogToGate.Visible = Not show
        btJogToPlaten.Visible = Not show
        pnlJog.Visible = Not show
        lblMoveInc.Text = LanguageI18N.I18N_MoveIncrement
        stdNudgeInc.iUnits = CoreEnum.StdUnitsEnum.Decimal
        stdNudgeInc.sValue = NudgeInc.ToString()
    End Sub

    ''' <summary>
    ''' Preload layout: the jog buttons are visible but pnlJog is disabled. The increment defaults
    ''' to a quarter of the non-extended maximum, so a maximum of 400 would show 100.
    ''' </summary>
    Private Sub ShowPreLoaddetail(ByVal show As Boolean)
        btnMaxStroke.Visible = Not show
        btnApplyToAll.Visible = show
        btJogToGate.Visible = show
        btJogToPlaten.Visible = show
        pnlJog.Visible = show
        pnlJog.Enabled = False
        lblMoveInc.Text = LanguageI18N.I18N_Increment
        stdNudgeInc.iUnits = CoreEnum.StdUnitsEnum.PreLoad
        stdNudgeInc.sValue = (_GetLimitsByName(Max_Preload_Value).MaxValue / 4).ToString
    End Sub


    ''' <summary>
    ''' Poll events arrive off the UI thread and are re-posted with BeginInvoke. Rows are re-enabled
    ''' only when no edit is open and the system is not waiting to home.
    ''' </summary>
    Private Sub _CheckIfAllPinInClosePosition(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.InvokeRequired = True Then
            Me.BeginInvoke(New Action(Sub() Me._CheckIfAllPinInClosePosition(sender, e)))
        Else
            If SelectedZoneID <> -1 Then
                Dim _pinPosition As Double() = Globals._pmac.PinPositionsMm
                CurrentPosition = Math.Round(_pinPosition(SelectedZoneID), 2)
            End If

            If isEditingValue = False And Not Globals._pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home Then
                If Me.pnlCloseAllPin.Visible Then
                    ShowPanel(PanelNumber.InfoPanel)
                End If
                EnableDisableEditAllValue(True)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Loads the zone's pending closed position as the stroke, which is the largest stroke
    ''' _Validate accepts.
    ''' </summary>
    Private Sub btnMaxStroke_Click(sender As Object, e As EventArgs) Handles btnMaxStroke.Click
        If (SelectedZoneID > -1) Then
            txtDisplay.Text = Globals.Controller._closed_pos(SelectedZoneID).PendingUserValue.ToString()
        End If
    End Sub

    Private Sub btX_Click(sender As Object, e As EventArgs) Handles btX.Click
        ClearAllSelection()
    End Sub

    ''' <summary>
    ''' In single-zone mode, checks against SelectedZoneID. In all-zone mode, checks each enabled
    ''' motor and returns False when none is enabled. Close position must be above 0 and at most max
    ''' travel, so with a max travel of 50, 50 passes and 50.01 fails. Stroke must be above 0 and at
    ''' most the closed position, and preload must lie within the chosen limits. Any exception is
    ''' reported and counts as invalid.
    ''' </summary>
    Private Function _Validate(value As Single, Optional allZone As Boolean = False) As Boolean

        Try

            ' Max travel always comes from the selected zone, even when checking every zone.
            Dim MaxTravalue As Single = Globals.Controller._max_travel(SelectedZoneID).PendingUserValue
            Dim lim As NumericLimits
            If Not allZone Then
                If (IsClosePositionSource()) Then
                    If (value > MaxTravalue) Then
                        MessageBox.Show(String.Format(String.Format("{0} ({1}{2})", LanguageI18N.I18N_ClosedPositionGreaterThanMaxTravel, MaxTravalue, LanguageI18N.I18N_mm), MessageBoxButtons.OK))
                        Return False
                    End If
                    If (value <= 0) Then
                        MessageBox.Show(String.Format(String.Format("{0}", LanguageI18N.I18N_ValueMustBeGreater0), MessageBoxButtons.OK))
                        Return False
                    End If
                ElseIf IsPreloadSource() Then
                    lim = _GetLimitsByName(Max_Preload_Value)
                    If My.Settings.ExtendPreloadLimit = True Then lim = _GetLimitsByName(Extend_Max_Preload_Value)
                    If value > lim.MaxValue Or value < lim.MinValue Then
                        MessageBox.Show(String.Format(LanguageI18N.I18N_ValueMustBeInRange, lim.MinValue, lim.MaxValue), MessageBoxButtons.OK)
                        Return False
                    End If
                Else
                    If (value > Globals.Controller._closed_pos(SelectedZoneID).PendingUserValue) Then
                        MessageBox.Show(String.Format(LanguageI18N.I18N_StrokeGreaterThanClosedPosition, MessageBoxButtons.OK))
                        Return False
                    End If
                    If (value <= 0) Then
                        MessageBox.Show(String.Format(LanguageI18N.I18N_StrokeGreaterThanZero, MessageBoxButtons.OK))
                        Return False
                    End If
                End If
                Return True
            Else
                ' The first failing enabled zone shows its message and ends the check; stroke is
                ' compared against each zone's own closed position.
                Dim isValid As Boolean = False
                For i = 0 To giNumMotorsMinusOne
                    If Globals.Controller._enabled(i).PendingUserValue Then
                        If (IsClosePositionSource()) Then
                            If (value > MaxTravalue) Then
                                MessageBox.Show(String.Format(String.Format("{0} ({1}{2})", LanguageI18N.I18N_ClosedPositionGreaterThanMaxTravel, MaxTravalue, LanguageI18N.I18N_mm), MessageBoxButtons.OK))
                                Return False
                            End If
                        ElseIf IsPreloadSource() Then
                            lim = _GetLimitsByName(Max_Preload_Value)
                            If My.Settings.ExtendPreloadLimit = True Then lim = _GetLimitsByName(Extend_Max_Preload_Value)
                            If value > lim.MaxValue Or value < lim.MinValue Then
                                MessageBox.Show(String.Format(LanguageI18N.I18N_ValueMustBeInRange, lim.MinValue, lim.MaxValue), MessageBoxButtons.OK)
                                Return False
                            End If
                        Else
                            If (value > Globals.Controller._closed_pos(i).PendingUserValue) Then
                                MessageBox.Show(String.Format(LanguageI18N.I18N_StrokeGreaterThanClosedPosition, MessageBoxButtons.OK))
                                Return False
                            End If
                            If (value <= 0) Then
                                MessageBox.Show(String.Format(LanguageI18N.I18N_StrokeGreaterThanZero, MessageBoxButtons.OK))
                                Return False
                            End If
                        End If
                        isValid = True
                    End If
                Next
                If isValid Then Return True

                Return False
            End If
        Catch ex As Exception
            MessageBox.WillContinue(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ignored during an active cycle or an e-stop, safety-gate or temperature condition. The text
    ''' is parsed with CSng, and a parse error shows the message and clears the selection. An
    ''' unchanged value just closes the keypad.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        If Globals.Controller.InActiveCycle() Then
            Exit Sub
        End If
        If Globals.Controller.IseStopOrSafetyGateOrTemperature Then
            Exit Sub
        End If
        Try
            Dim value As Single = CSng(txtDisplay.Text)
            If CSng(_originalValue) = value Then
                ClearAllSelection()
                Exit Sub
            End If
            If _Validate(value) = True Then
                If (IsClosePositionSource()) Then
                    ' The prompt text depends on whether the system is waiting to home.
                    Select Case MessageBox.Show(If(Globals._pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home, LanguageI18N.I18N_SetClosedPositionWithoutMoveToPos, LanguageI18N.I18N_SetClosedPositions), MessageBoxButtons.YesNo, Me)
                        Case DialogResult.Yes
                            Me.Log.Info(String.Format("Pin {0} close position changed to {1}", SelectedZoneID + 1, _SelectedNumSource.sValue))
                            Globals.Controller._closed_pos(SelectedZoneID).PendingUserValue = value
                            ' Keeps stroke no larger than the closed position: with closed 30 and
                            ' stroke 25, a new closed position of 20 also sets the stroke to 20.
                            If value < Globals.Controller._stroke(SelectedZoneID).PendingUserValue Then Globals.Controller._stroke(SelectedZoneID).PendingUserValue = value
                            CommittableVarBase.Commit()
                            ShowPanel(PanelNumber.WaitUpdate)
                            ' The wait panel stays up until the timer sees the commit applied.
                            TimerUpdateValue.Start()
                        Case Else
                            ClearAllSelection()
                    End Select
                ElseIf IsPreloadSource() Then
                    ' The guards are checked again before the preload wizard runs.
                    If Globals.Controller.InActiveCycle() Or Globals.Controller.IseStopOrSafetyGateOrTemperature() Then
                        ClearAllSelection()
                        Exit Sub
                    End If
                    Globals.Controller(SelectedZoneID) = True
                    Dim diag As New frmWizPreLoad
                    frmWizPreLoad.value = value

                    ' On OK the wizard's own outcome stands; any other result puts back the field
                    ' text and discards the uncommitted pending values.
                    If diag.ShowDialog() = DialogResult.OK Then

                    Else
                        _SelectedNumSource.sValue = _originalValue
                        CommittableVarBase.ResetPendingUserValues()
                    End If
                    diag.Dispose()
                    _UpdateAllCloseAndStrokeValues()

                    ClearAllSelection()
                Else
                    Select Case MessageBox.Show(LanguageI18N.I18N_ApplyChanges, MessageBoxButtons.YesNo, Me)
                        Case DialogResult.Yes
                            Me.Log.Info(String.Format("Pin {0} stroke changed to {1}", SelectedZoneID + 1, _SelectedNumSource.sValue))
                            Globals.Controller._stroke(SelectedZoneID).PendingUserValue = value
                            CommittableVarBase.Commit()
                            ShowPanel(PanelNumber.WaitUpdate)
                            TimerUpdateValue.Start()
                        Case Else
                            ClearAllSelection()
                    End Select
                End If
            Else
                ' Validation failure path: sends CloseGate, drops pending values and restores the
                ' field before closing the keypad.
                Globals.Controller.CloseGate()
                CommittableVarBase.ResetPendingUserValues()
                _SelectedNumSource.sValue = _originalValue
                ClearAllSelection()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
            ClearAllSelection()
        End Try

    End Sub

    ''' <summary>
    ''' Copies the typed text into the source field before validation, so every rejecting or
    ''' cancelling path below must restore _originalValue.
    ''' </summary>
    Private Sub btnApplyToAll_Click(sender As Object, e As EventArgs) Handles btnApplyToAll.Click
        If Globals.Controller.InActiveCycle() Then
            Exit Sub
        End If
        If Globals.Controller.IseStopOrSafetyGateOrTemperature Then
            Exit Sub
        End If

        Try
            _SelectedNumSource.sValue = txtDisplay.Text
            Dim value As Single = Single.Parse(txtDisplay.Text)
            If _Validate(value, True) = True Then
                If (IsClosePositionSource()) Then

                    ' Close position asks for two confirmations: apply to all, then the same
                    ' set-position prompt as single apply.
                    If (MessageBox.Show(LanguageI18N.I18N_ApplyChangesToAll, MessageBoxButtons.YesNo, Me) = DialogResult.Yes) Then
                        Select Case MessageBox.Show(If(Globals._pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home, LanguageI18N.I18N_SetClosedPositionWithoutMoveToPos, LanguageI18N.I18N_SetClosedPositions), MessageBoxButtons.YesNo, Me)
                            Case DialogResult.Yes
                                Me.Log.Info(String.Format("All Pins close position changed to {0}", value))
                                ' Only enabled motors change; disabled motors keep their values,
                                ' and each stroke is clamped to its new closed position.
                                For i = 0 To giNumMotorsMinusOne
                                    If Globals.Controller._enabled(i).PendingUserValue Then
                                        Globals.Controller._closed_pos(i).PendingUserValue = value
                                        If value < Globals.Controller._stroke(i).PendingUserValue Then Globals.Controller._stroke(i).PendingUserValue = value
                                    End If
                                Next
                                CommittableVarBase.Commit()
                                ShowPanel(PanelNumber.WaitUpdate)
                                applyAll = True
                                TimerUpdateValue.Start()
                            Case Else
                                applyAll = False
                                _SelectedNumSource.sValue = _originalValue
                                CommittableVarBase.ResetPendingUserValues()
                                ClearAllSelection()
                        End Select
                        Exit Sub
                    Else
                        applyAll = False
                        _SelectedNumSource.sValue = _originalValue
                        CommittableVarBase.ResetPendingUserValues()
                        ClearAllSelection()
                        Exit Sub
                    End If
                ElseIf IsPreloadSource() Then
                    If Globals.Controller.InActiveCycle() Or Globals.Controller.IseStopOrSafetyGateOrTemperature() Then
                        applyAll = False
                        _SelectedNumSource.sValue = _originalValue
                        CommittableVarBase.ResetPendingUserValues()
                        ClearAllSelection()
                        Exit Sub
                    End If
                    ' Sets the controller flag for enabled zones whose type is Pin before the
                    ' wizard runs.
                    For i As Integer = 0 To Globals.giNumMotorsMinusOne
                        If Globals.Controller._enabled(i).PendingUserValue AndAlso Globals.Controller._PinType(i).PendingUserValue = ZoneType.Pin Then
                            Globals.Controller(i) = True
                        End If
                    Next
                    Dim diag As New frmWizPreLoad
                    frmWizPreLoad.value = value
                    If diag.ShowDialog() = DialogResult.OK Then

                    Else
                        _SelectedNumSource.sValue = _originalValue
                        CommittableVarBase.ResetPendingUserValues()
                    End If
                    diag.Dispose()
                    _UpdateAllCloseAndStrokeValues()
                    ClearAllSelection()

                Else
                    ' This branch does not show the wait panel itself; the first timer tick does.
                    If (MessageBox.Show(LanguageI18N.I18N_ApplyChangesToAll, MessageBoxButtons.YesNo, Me) = DialogResult.Yes) Then
                        Me.Log.Info(String.Format("All Pins stroke changed to {0}", value))
                        For i = 0 To giNumMotorsMinusOne
                            If Globals.Controller._enabled(i).PendingUserValue Then
                                Globals.Controller._stroke(i).PendingUserValue = value
                            End If
                        Next
                        CommittableVarBase.Commit()
                        applyAll = True
                        TimerUpdateValue.Start()
                    Else
                        applyAll = False
                        _SelectedNumSource.sValue = _originalValue
                        CommittableVarBase.ResetPendingUserValues()
                        ClearAllSelection()
                    End If
                End If
            Else
                Globals.Controller.CloseGate()
                CommittableVarBase.ResetPendingUserValues()
                _SelectedNumSource.sValue = _originalValue
                ClearAllSelection()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
            If Not _SelectedNumSource Is Nothing Then _SelectedNumSource.sValue = _originalValue
            ClearAllSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Selects every nozzle and then closes the gate; the timer also calls this after an
    ''' apply-to-all.
    ''' </summary>
    Private Sub btCloseAll_Click(sender As Object, e As EventArgs) Handles btCloseAll.Click
        Globals.Controller.SelectAllNozzles(True)
        Globals.Controller.CloseGate()
    End Sub

    ''' <summary>
    ''' Repeats until CommittableVarBase reports no pending user changes. For preload, finishing
    ''' depends on ReadPositionUpdate. Otherwise, each qualifying tick sends a close command unless
    ''' the system is waiting to home, and the timer stops on the second qualifying tick.
    ''' </summary>
    Private Sub TimerUpdateValue_Tick(sender As Object, e As EventArgs) Handles TimerUpdateValue.Tick
        ShowPanel(PanelNumber.WaitUpdate)
        ' Lets the wait panel paint before the rest of the tick runs on the UI thread.
        Application.DoEvents()
        EnableDisableEditAllValue(False)
        If IsPreloadSource() Then
            If Not CommittableVarBase.HasUserChanges() Then
                finishUpdateANDClosedPin = Globals.Controller.ReadPositionUpdate()
                If finishUpdateANDClosedPin = True Then
                    TimerUpdateValue.Stop()
                    _UpdateAllCloseAndStrokeValues()
                    ClearAllSelection()
                    EnableDisableEditAllValue(True)
                    finishUpdateANDClosedPin = False
                Else
                    finishUpdateANDClosedPin = True
                End If
            End If

        Else
            If Not CommittableVarBase.HasUserChanges() Then
                If Not Globals._pmac.SystemState = PMAC_Commands.ActiveState.waiting_to_home Then
                    If applyAll Then
                        btCloseAll_Click(btCloseAll, New EventArgs())
                    Else
                        Globals.Controller(SelectedZoneID) = True
                        Globals.Controller.CloseGate()
                    End If
                End If
                If finishUpdateANDClosedPin = True Then
                    TimerUpdateValue.Stop()
                    _UpdateAllCloseAndStrokeValues()
                    ClearAllSelection()
                    EnableDisableEditAllValue(True)
                    finishUpdateANDClosedPin = False
                Else
                    finishUpdateANDClosedPin = True
                End If

                ' applyAll is cleared on the first tick that finds no pending values, so only that
                ' tick closes every pin. Later ticks close only SelectedZoneID.
                applyAll = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Errors are logged, not raised, so the language refresh, the timer and connection handling
    ''' carry on.
    ''' </summary>
    Private Sub _UpdateAllCloseAndStrokeValues()

        Try
            For Each vc As ucCloseAndStrokeValue In ucVerticalScroll.Controls.OfType(Of ucCloseAndStrokeValue)()
                vc.updateUI()
                vc.Refresh()
            Next
        Catch ex As Exception
            Me.Log.Error(String.Format("Error updating stroke & close position! {0}", ex.Message))
        End Try

    End Sub

#End Region


#Region "Key Pad Entry"
    ''' <summary>
    ''' Replaces the current selection with sVal and moves the caret one place on. With "12.5",
    ''' caret at 2 and nothing selected, inserting "7" gives "127.5" with the caret at 3. With all
    ''' of "12.5" selected, inserting "3" gives "3".
    ''' </summary>
    Private Sub UpdateDisplay(ByVal sVal As String)

        Dim mystring As String = txtDisplay.Text
        Dim curpos As Integer = txtDisplay.SelectionStart
        Dim sellength As Integer = txtDisplay.SelectionLength
        Dim second As String = mystring.Substring(curpos + sellength)
        Dim first As String = mystring.Substring(0, curpos)
        txtDisplay.Text = first + sVal + second
        txtDisplay.SelectionStart = curpos + 1

    End Sub


    ''' <summary>
    ''' Trims extra fraction digits. With 2 places, "1.234" finds the separator at index 1, so 5 - 2
    ''' = 3 digits exceed 2 and the text becomes "1.23". Setting Text raises this event again, and
    ''' that pass finds nothing to trim. Apply is enabled only for numeric text.
    ''' </summary>
    Private Sub txtDisplay_TextChanged(sender As Object, e As EventArgs) Handles txtDisplay.TextChanged

        If _DecimalPlaces > 0 Then
            Dim DecimalPos As Integer = txtDisplay.Text.IndexOf(btnDot.Text)

            btnDot.Enabled = _DecimalPlaces > 0 AndAlso (DecimalPos = -1)

            If DecimalPos <> -1 Then
                DecimalPos += 1
                If (txtDisplay.Text.Length - DecimalPos > _DecimalPlaces) Then
                    txtDisplay.Text = txtDisplay.Text.Substring(0, DecimalPos + _DecimalPlaces)
                End If
            End If
        End If


        btnApply.Enabled = IsNumeric(txtDisplay.Text)
    End Sub


    ''' <summary>
    ''' Digit and separator keys insert at the caret. The minus key negates a numeric value, and the
    ''' Single result is converted implicitly back to text.
    ''' </summary>
    Private Sub inputButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click, btn2.Click, btn4.Click, btn6.Click, btn8.Click, btn1.Click, btn3.Click, btn5.Click, btn7.Click, btn9.Click, btnDot.Click, btnMinus.Click

        If sender Is btnMinus Then
            If IsNumeric(txtDisplay.Text) Then txtDisplay.Text = CSng(txtDisplay.Text) * -1
        Else
            UpdateDisplay(Trim(CType(sender, System.Windows.Forms.Button).Text))

            If (sender Is btnDot) Then
                btnDot.Enabled = False
            End If
        End If

        txtDisplay.Focus()
    End Sub

    ''' <summary>
    ''' Backspace reaches the text box as normal, and every other key is suppressed and handled
    ''' here. Any negative result is reset to "0", so the physical keyboard cannot leave a negative
    ''' value, although the on-screen minus key can.
    ''' </summary>
    Public Sub txtDisplay_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDisplay.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
            Dim kc As String = e.KeyChar.ToString
            Select Case kc
                Case btnDot.Text
                    If btnDot.Enabled Then
                        UpdateDisplay(btnDot.Text)
                    End If
                Case "-"
                    txtDisplay.Text = CSng(txtDisplay.Text) * -1

                Case "+"
                    If txtDisplay.Text.StartsWith("-") Then
                        txtDisplay.Text = txtDisplay.Text.Substring(1)
                    End If
                Case "0" To "9"
                    UpdateDisplay(kc)
            End Select
            Dim parsedValue As Double
            If Double.TryParse(txtDisplay.Text, parsedValue) AndAlso parsedValue < 0 Then
                txtDisplay.Text = "0"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the last character whatever the caret position, then moves the caret to the end.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If (txtDisplay.TextLength > 0) Then
            txtDisplay.Text = txtDisplay.Text.Substring(0, txtDisplay.TextLength - 1)
            txtDisplay.SelectionStart = txtDisplay.Text.Length
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Lowers the display by the increment, floored at 0: 10.5 minus 0.25 gives 10.25. The new text
    ''' is written only if _Validate accepts it, and otherwise the old text stays after its message.
    ''' </summary>
    Private Sub btJogToPlaten_Click(sender As Object, e As EventArgs) Handles btJogToPlaten.Click
        txtDisplay.Select()
        If txtDisplay.Text = "" Then
            txtDisplay.Text = "0"
        End If
        Dim val As Single = Single.Parse((Double.Parse(txtDisplay.Text) - Double.Parse(stdNudgeInc.sValue)).ToString())
        If val < 0 Then
            val = 0
        End If
        If _Validate(val) Then txtDisplay.Text = val.ToString
    End Sub

    ''' <summary>
    ''' Raises the display by the increment, with the same floor and validation as the platen jog.
    ''' </summary>
    Private Sub btJogToGate_Click(sender As Object, e As EventArgs) Handles btJogToGate.Click
        txtDisplay.Select()
        If txtDisplay.Text = "" Then
            txtDisplay.Text = "0"
        End If
        Dim val As Single = Single.Parse((Double.Parse(txtDisplay.Text) + Double.Parse(stdNudgeInc.sValue)).ToString())
        If val < 0 Then
            val = 0
        End If
        If _Validate(val) Then txtDisplay.Text = val.ToString
    End Sub

    ''' <summary>
    ''' A null parent tears down; any other parent, outside the designer, rebuilds the rows. Each
    ''' row is placed at i * (height + 1), so 40-pixel rows sit at 0, 41 and 82. The preload label
    ''' follows zone 0's type, and all nozzles are deselected. Handlers added here are removed only
    ''' by KillMe, so each attach should be paired with a detach through a null parent.
    ''' </summary>
    Private Sub ucCloseAndStrokePosition_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Me.Parent Is Nothing Then
            KillMe()
        ElseIf Not Me.DesignMode Then
            Dim i As Integer = 0
            ucVerticalScroll.Controls.Clear()
            For j = 0 To giNumMotorsMinusOne.PendingUserValue
                If Globals.Controller._enabled(j).PendingUserValue Then
                    Dim vc As New ucCloseAndStrokeValue(j)
                    vc.Left = 0
                    vc.Top = i * vc.Height + (i * 1)
                    ucVerticalScroll.Controls.Add(vc)
                    i += 1
                End If
            Next
            lblPreLoad.Visible = Globals.Controller._PinType(0).PendingUserValue = Preupdate_Helper.ZoneType.Pin

            Helper.CenterInParent(flpLbl)

            ShowPanel(PanelNumber.InfoPanel)
            updateLanguageJoginc()
            Globals.Controller.SelectAllNozzles(False)
            AddHandler ucSTDNumericInput.STDNumericFieldClicked, AddressOf KeyPadValueChanged
            AddHandler ucCloseAndStrokeSTDInput.STDNumericFieldClicked, AddressOf Showkeypad
            AddHandler PMAC.PollCompleted, AddressOf _CheckIfAllPinInClosePosition
            AddHandler ConnectionMgr.Current.ConnectionFinished, AddressOf OnConnectionFinished
        End If
    End Sub

    ''' <summary>
    ''' Re-posts to the UI thread and then refreshes every row after a connection completes.
    ''' </summary>
    Private Sub OnConnectionFinished(sender As Object, e As EventArgs)

        If Me.InvokeRequired = True Then
            Me.BeginInvoke(New Action(Sub() Me.OnConnectionFinished(sender, e)))
        Else
            Try
                _UpdateAllCloseAndStrokeValues()
            Catch ex As Exception
                Me.Log.Error(String.Format("Error updating close and stroke positions! {0}", ex.Message))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes the stored pending increment non-negative before showing it, so -0.5 is stored and
    ''' shown as 0.5.
    ''' </summary>
    Private Sub updateJoginc()
        If Globals.Controller._slow_jog_inc.PendingUserValue < 0 Then
            Globals.Controller._slow_jog_inc.PendingUserValue = Globals.Controller._slow_jog_inc.PendingUserValue * -1
            stdNudgeInc.sValue = Globals.Controller._slow_jog_inc.PendingUserValue.ToString()
        Else
            stdNudgeInc.sValue = Globals.Controller._slow_jog_inc.PendingUserValue.ToString()
        End If
    End Sub

End Class
