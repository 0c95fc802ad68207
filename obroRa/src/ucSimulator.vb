' Lets the operator view and edit the simulated injection molding machine held by the current
' network connection, and restart the simulator with a chosen recipe. OnLoad copies the machine's
' values into the inputs, records each starting value in _initialValues, and only then sets
' _allowUpdates, so the change handlers write back to the machine only after loading is done.
' While the control is in use, each handler writes one field to the live model. When the control
' loses its parent, the current values are compared with the recorded ones and the model is saved
' to disk if any differ. Double-clicking a recipe, or dropping one on the reload target, saves its
' name and reconnects the simulator.
Imports System.IO
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports System.Xml

Public Class ucSimulator

#Region "Private vars"
    ''' <summary>
    ''' Maps each loaded input to its value as text at load time, as sValue for numeric inputs and
    ''' Checked.ToString() for switches and option buttons. OnParentChanged compares against these.
    ''' Dictionary.Add throws on a repeated key, so each control can be recorded only once.
    ''' </summary>
    Private _initialValues As New Dictionary(Of Control, String)
    ''' <summary>
    ''' The two status labels below are created only when a debugger is attached, and the tick
    ''' handler is the only code that writes to them.
    ''' </summary>
    Private _simulatorState As Label = Nothing
    Private _simulatorCycle As Label = Nothing
    ''' <summary>
    ''' Created only together with the debug labels, so a Tick event never finds those labels
    ''' missing.
    ''' </summary>
    Private WithEvents _tickTimer As Timer = Nothing

    ''' <summary>
    ''' Reads the current connection on every access, so after a reconnect the new simulator is
    ''' used. CType throws InvalidCastException if the device server is not a NetworkDeviceServer.
    ''' </summary>
    Private ReadOnly Property theSimulator As Networking.SimulatorServer
        Get
            Return CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator
        End Get
    End Property

    Private ReadOnly Property theIMM As Networking.Models.Imm
        Get
            Return theSimulator.Imm
        End Get
    End Property

    ''' <summary>
    ''' Stays False until OnLoad has filled every input. Every change handler returns early while it
    ''' is False, so setting controls from code does not write back to the model. The stage distance
    ''' handlers also clear it briefly while they restore a rejected value.
    ''' </summary>
    Private _allowUpdates As Boolean = False
    ''' <summary>
    ''' The recipes on disk. RecipeList uses this by default and when the disk option is selected.
    ''' </summary>
    Private _fsApp As ApplicationRecipeFileSystem = Nothing
    ''' <summary>
    ''' The built-in recipe list. _LoadRecipe copies from it whenever RecipeList is not showing
    ''' _fsApp.
    ''' </summary>
    Private _fsDefault As _DefaultFileSystem = Nothing

    Public Sub New()
        _allowUpdates = False
        InitializeComponent()
        If (Me.DesignMode) Then
            Return
        End If

        _fsApp = New obroRaRecipeFileSystem()
        _fsDefault = New _DefaultFileSystem()

        ' Assigned directly because the option-button handlers below ignore changes while
        ' _allowUpdates is False.
        Me.RecipeList.FileSystem = _fsApp

        ' Sets the radio buttons to match the file system chosen above.
        obRecipeDefaults.Checked = False
        obRecipesDisk.Checked = True
    End Sub

    ''' <summary>
    ''' Numeric inputs read their limits from Tag. Every Tag must be set before SetupNumericLimits
    ''' walks the child controls, or that input gets no limits.
    ''' </summary>
    Private Sub _SetupValidation()
        tboxPackDuration.Tag = NumericLimitsExtensions.TimeLimit
        tboxCoolingDuration.Tag = NumericLimitsExtensions.TimeLimit
        tboxSecondScrewDelay.Tag = NumericLimitsExtensions.TimeLimit
        tboxScrewRecovery.Tag = NumericLimitsExtensions.TimeLimit
        tboxStage1Distance.Tag = NumericLimitsExtensions.Sp_dest
        tboxStage1Duration.Tag = NumericLimitsExtensions.TimeLimit
        tboxStage2Distance.Tag = NumericLimitsExtensions.Sp_dest
        tboxStage2Duration.Tag = NumericLimitsExtensions.TimeLimit

        ControlsHelpers.GetChildren(Me).SetupNumericLimits()
    End Sub

#End Region

#Region "Overridden methods"
    ''' <summary>
    ''' Order matters here: labels first, then the starting values, then validation, and only last
    ''' the step that enables updates.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        If (Me.DesignMode) Then
            Return
        End If

        I18N()

        ' The second-screw controls are shown only when the controller reports a second injection
        ' unit. When it does not, they get no starting value and are not checked on close.
        Dim enable2nd As Boolean = Globals.Controller.inj_2_enabled.IoValue

        lblSecondScrewDelay.Visible = enable2nd
        lblSecondScrewTrigger.Visible = enable2nd
        tboxSecondScrewDelay.Visible = enable2nd
        tlpScrewTriggerOptions.Visible = enable2nd

        ' Durations are stored in milliseconds but shown in seconds with two decimals. For
        ' example, 2500 ms is shown as "2.50". Distances are shown unchanged. All starting values
        ' come from screw 0, even though the handlers write to both screws.
        Dim imm = CType(ConnectionMgr.Current.DeviceServer, NetworkDeviceServer).Simulator.Imm
        SetInitialValue(tboxStage1Distance, imm.Screws(0).Stages(0).Distance.ToString())
        SetInitialValue(tboxStage1Duration, (imm.Screws(0).Stages(0).Duration / 1000.0).ToString("F2"))
        SetInitialValue(tboxStage2Distance, imm.Screws(0).Stages(1).Distance.ToString())
        SetInitialValue(tboxStage2Duration, (imm.Screws(0).Stages(1).Duration / 1000.0).ToString("F2"))
        SetInitialValue(tboxScrewRecovery, (imm.Screws(0).RecoveryDuration / 1000.0).ToString("F2"))
        SetInitialValue(tboxPackDuration, (imm.PackDuration / 1000.0).ToString("F2"))
        SetInitialValue(tboxCoolingDuration, (imm.CoolingDuration / 1000.0).ToString("F2"))

        ' Each option button's Tag holds its trigger enum value. SetInitialValue and
        ' obScrewTrigger_CheckedChanged both read that Tag, so the Tags must be set before the
        ' starting value is applied.
        If (enable2nd) Then
            SetInitialValue(tboxSecondScrewDelay, (imm.SecondScrewTriggerDelay / 1000.0).ToString("F2"))
            obScrewTriggerEOI.Tag = Networking.Models.Imm.ScrewTrigger.EOI
            obScrewTriggerMC.Tag = Networking.Models.Imm.ScrewTrigger.MC
            obScrewTriggerSOI.Tag = Networking.Models.Imm.ScrewTrigger.SOI
            obScrewTriggerSOP.Tag = Networking.Models.Imm.ScrewTrigger.SOP
            ' Passing any one button is enough, because the overload goes through every option
            ' button under that button's parent.
            SetInitialValue(obScrewTriggerEOI, imm.SecondScrewTrigger)
        End If

        ' Each switch's checked side stands for one state: gate Closed, E-stop NotPressed, mode
        ' Automatic. The click handlers use the same mapping.
        SetInitialValue(switchSafetyGate, imm.SafetyGate = Networking.Models.Imm.SafetyGateCondition.Closed)
        SetInitialValue(switchEstop, imm.EStop = Networking.Models.Imm.EStopCondition.NotPressed)
        SetInitialValue(switchAutoManual, imm.Mode = Networking.Models.Imm.OperatingMode.Automatic)

        ' Debug-only status panel. Captions go in column 0 and their live values in column 1, on
        ' rows 0 and 2 of tlpDebug.
        If (Debugger.IsAttached) Then
            Dim lbl As New Label()
            lbl.Anchor = AnchorStyles.Right
            lbl.Text = LanguageI18N.I18N_SimulatorState
            lbl.AutoSize = True
            tlpDebug.Controls.Add(lbl, 0, 0)

            lbl = New Label()
            lbl.Anchor = AnchorStyles.Right
            lbl.Text = LanguageI18N.I18N_IMMCycle
            lbl.AutoSize = True
            tlpDebug.Controls.Add(lbl, 0, 2)

            lbl = New Label()
            lbl.Anchor = AnchorStyles.Left
            lbl.AutoSize = True
            tlpDebug.Controls.Add(lbl, 1, 0)
            _simulatorState = lbl

            lbl = New Label()
            lbl.Anchor = AnchorStyles.Left
            lbl.AutoSize = True
            tlpDebug.Controls.Add(lbl, 1, 2)
            _simulatorCycle = lbl

            ' Polls twice a second, since nothing here is notified when the simulator state or
            ' cycle changes.
            _tickTimer = New Timer()
            _tickTimer.Interval = 500
            _tickTimer.Start()
            ' Calls the handler once right away so the labels are filled before the first 500 ms
            ' tick.
            Call tickTimer_Tick(_tickTimer, EventArgs.Empty)
        End If

        ' Runs while _allowUpdates is still False, so applying limits cannot set off a write to
        ' the model.
        _SetupValidation()

        _allowUpdates = True
    End Sub

    ''' <summary>
    ''' A control that has been removed from its parent is treated as closed. That is when the timer
    ''' stops and changes are saved.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)

        If (Me.Parent IsNot Nothing) Then
            Return
        End If

        If (_tickTimer IsNot Nothing) Then
            _tickTimer.Stop()
        End If

        ' One difference from the starting values is enough to save, since Write saves the whole
        ' model once. The check is by text, so "2.50" retyped as "2.5" counts as a change, while a
        ' value edited and then set back does not.
        For Each pair In _initialValues
            Dim isChanged As Boolean = False
            ' Matches the exact runtime type. Any other type, including a subclass of these two,
            ' goes to Case Else and is cast to ucSwitch.
            Select Case pair.Key.GetType()
                Case GetType(ucSTDNumericInput)
                    isChanged = CType(pair.Key, ucSTDNumericInput).sValue <> pair.Value

                Case GetType(OptionButton)
                    isChanged = CType(pair.Key, OptionButton).Checked.ToString() <> pair.Value

                Case Else
                    isChanged = CType(pair.Key, ucSwitch).Checked.ToString() <> pair.Value
            End Select

            If (isChanged) Then
                ' One has changed, save it
                theIMM.Write(Path.Combine(Globals.sAppStartupPath, "Simulator", "imm.xml"))
                ' The file has already been written with every current value, so the other
                ' controls need no checking.
                Exit For
            End If
        Next
    End Sub
#End Region

#Region "Private methods"
    ''' <summary>
    ''' Checks the sibling whose Tag equals value and clears the others, recording every sibling's
    ''' state. For example, with the trigger MC only obScrewTriggerMC is recorded as "True" and the
    ''' other three as "False". Equals on the boxed enum needs the same enum type and value.
    ''' </summary>
    Private Sub SetInitialValue(control As OptionButton, value As Object)
        For Each c As OptionButton In ControlsHelpers.GetChildren(Of OptionButton)(control.Parent)
            c.Checked = value.Equals(c.Tag)

            _initialValues.Add(c, c.Checked.ToString())
        Next
    End Sub

    ''' <summary>
    ''' The text is both shown and recorded, so an unedited input compares equal on close.
    ''' </summary>
    Private Sub SetInitialValue(control As ucSTDNumericInput, value As String)
        control.sValue = value
        _initialValues.Add(control, value)
    End Sub

    ''' <summary>
    ''' The value is recorded as "True" or "False", the same form OnParentChanged gets from
    ''' Checked.ToString().
    ''' </summary>
    Private Sub SetInitialValue(control As ucSwitch, value As Boolean)
        control.Checked = value

        _initialValues.Add(control, value.ToString())
    End Sub

    ''' <summary>
    ''' Fills every caption from the localized string table. Called once from OnLoad, so captions do
    ''' not update if the language changes later.
    ''' </summary>
    Private Sub I18N()
        lblInjectionCycleTitle.Text = LanguageI18N.I18N_InjectionCycleSettings
        ' The stage number is passed into each format string, which gives the stage 1 and stage 2
        ' captions from one template.
        lblStage1Distance.Text = String.Format(LanguageI18N.I18N_StageInjectionDistance, 1)
        lblStage1Duration.Text = String.Format(LanguageI18N.I18N_StageInjectionDuration, 1)
        lblStage2Distance.Text = String.Format(LanguageI18N.I18N_StageInjectionDistance, 2)
        lblStage2Duration.Text = String.Format(LanguageI18N.I18N_StageInjectionDuration, 2)
        lblScrewRecoveryTime.Text = LanguageI18N.I18N_ScrewRecoveryTime
        lblPackDuration.Text = LanguageI18N.I18N_PackDuration
        lblCoolingDuration.Text = LanguageI18N.I18N_CoolingDuration
        lblSecondScrewTrigger.Text = LanguageI18N.I18N_SecondScrewTriggerType
        lblSecondScrewDelay.Text = LanguageI18N.I18N_SecondScrewTriggerDelay

        lblControlTitle.Text = LanguageI18N.I18N_ToggleSafetyGate
        switchSafetyGate.CustomLeftText = LanguageI18N.I18N_SafetyGateOpened
        switchSafetyGate.CustomRightText = LanguageI18N.I18N_SafetyGateClosed
        switchEstop.CustomLeftText = LanguageI18N.I18N_EStopPressed
        switchEstop.CustomRightText = LanguageI18N.I18N_EStopReleased
        switchAutoManual.CustomLeftText = LanguageI18N.I18N_ManualMode
        switchAutoManual.CustomRightText = LanguageI18N.I18N_AutomaticMode

        lblRecipeTitle.Text = LanguageI18N.I18N_ResetTheControllerType
        obRecipeDefaults.Text = LanguageI18N.I18N_ShowSimulationRecipes
        obRecipesDisk.Text = LanguageI18N.I18N_ShowRecipesOnDisk
        obScrewTriggerEOI.Text = LanguageI18N.I18N_Abbreviation_EOI
        obScrewTriggerMC.Text = LanguageI18N.I18N_Abbreviation_MC
        obScrewTriggerSOI.Text = LanguageI18N.I18N_Abbreviation_SOI
        obScrewTriggerSOP.Text = LanguageI18N.I18N_Abbreviation_SOP

        dtReloadRecipe.Text = LanguageI18N.I18N_RestartwithRecipe
    End Sub

#End Region

#Region "Toggles"
    ''' <summary>
    ''' Runs on Click rather than CheckedChanged, so setting the switch from code in OnLoad does not
    ''' write back. Checked means NotPressed, as in OnLoad.
    ''' </summary>
    Private Sub switchEstop_Clicked(sender As Object, e As EventArgs) Handles switchEstop.Click
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            If (switchEstop.Checked) Then
                .EStop = Networking.Models.Imm.EStopCondition.NotPressed
            Else
                .EStop = Networking.Models.Imm.EStopCondition.Pressed
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checked means the gate is Closed, unchecked means Opened.
    ''' </summary>
    Private Sub switchSafetyGate_Clicked(sender As Object, e As EventArgs) Handles switchSafetyGate.Click
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            If (switchSafetyGate.Checked) Then
                .SafetyGate = Networking.Models.Imm.SafetyGateCondition.Closed
            Else
                .SafetyGate = Networking.Models.Imm.SafetyGateCondition.Opened
            End If
        End With
    End Sub

    ''' <summary>
    ''' Unchecked maps to SemiAutomatic, so a model that starts in any mode other than Automatic
    ''' loads as unchecked.
    ''' </summary>
    Private Sub switchAutoManual_Clicked(sender As Object, e As EventArgs) Handles switchAutoManual.Click
        If (Not _allowUpdates) Then
            Return
        End If
        With theIMM
            .Mode = If(switchAutoManual.Checked, Networking.Models.Imm.OperatingMode.Automatic, Networking.Models.Imm.OperatingMode.SemiAutomatic)
        End With
    End Sub

#End Region

#Region "Inputs"
    ''' <summary>
    ''' Rejects a combined stage 1 and stage 2 distance of 60 or more. For example, 30 + 30 = 60 is
    ''' refused, and 29.5 + 30 = 59.5 is accepted. CDbl parses with the current culture and throws
    ''' if either input is not a number.
    ''' </summary>
    Private Function CheckStageDistance() As Boolean
        If (CDbl(tboxStage1Distance.sValue) + CDbl(tboxStage2Distance.sValue) >= 60) Then
            RALBETO.Framework.Core.UI.MessageBox.Show(LanguageI18N.I18N_msgStagesMustbeLessThan60, MessageBoxButtons.OK, Me, False, Me.ParentForm)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' On success, both screws get the same stage 1 distance. On failure, the input is set back to
    ''' screw 0's stored value.
    ''' </summary>
    Private Sub tboxStage1Distance_ValueChanged(sender As Object, e As EventArgs) Handles tboxStage1Distance.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If
        If (CheckStageDistance()) Then
            With theIMM
                .Screws(0).Stages(0).Distance = Double.Parse(tboxStage1Distance.sValue)
                .Screws(1).Stages(0).Distance = Double.Parse(tboxStage1Distance.sValue)
            End With
        Else
            ' Clears the flag while setting the text from code, so this handler does not run again
            ' on its own change.
            _allowUpdates = False
            tboxStage1Distance.sValue = theIMM.Screws(0).Stages(0).Distance.ToString()
            _allowUpdates = True
        End If
    End Sub
    ''' <summary>
    ''' The input is in seconds and the model is in milliseconds. For example, "1.25" becomes 1250.
    ''' Both screws are kept the same.
    ''' </summary>
    Private Sub tboxStage1Duration_ValueChanged(sender As Object, e As EventArgs) Handles tboxStage1Duration.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            .Screws(0).Stages(0).Duration = Double.Parse(tboxStage1Duration.sValue) * 1000
            .Screws(1).Stages(0).Duration = Double.Parse(tboxStage1Duration.sValue) * 1000
        End With
    End Sub

    ''' <summary>
    ''' Same check and rollback as stage 1, for stage index 1.
    ''' </summary>
    Private Sub tboxStage2Distance_ValueChanged(sender As Object, e As EventArgs) Handles tboxStage2Distance.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If
        If (CheckStageDistance()) Then
            With theIMM
                .Screws(0).Stages(1).Distance = Double.Parse(tboxStage2Distance.sValue)
                .Screws(1).Stages(1).Distance = Double.Parse(tboxStage2Distance.sValue)
            End With
        Else
            _allowUpdates = False
            tboxStage2Distance.sValue = theIMM.Screws(0).Stages(1).Distance.ToString()
            _allowUpdates = True
        End If
    End Sub

    ''' <summary>
    ''' Seconds times 1000 gives milliseconds, written to stage index 1 of both screws.
    ''' </summary>
    Private Sub tboxStage2Duration_ValueChanged(sender As Object, e As EventArgs) Handles tboxStage2Duration.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            .Screws(0).Stages(1).Duration = Double.Parse(tboxStage2Duration.sValue) * 1000
            .Screws(1).Stages(1).Duration = Double.Parse(tboxStage2Duration.sValue) * 1000
        End With
    End Sub

    ''' <summary>
    ''' Screw recovery time, converted from seconds to milliseconds on both screws.
    ''' </summary>
    Private Sub tboxScrewRecovery_ValueChanged(sender As Object, e As EventArgs) Handles tboxScrewRecovery.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            .Screws(0).RecoveryDuration = Double.Parse(tboxScrewRecovery.sValue) * 1000
            .Screws(1).RecoveryDuration = Double.Parse(tboxScrewRecovery.sValue) * 1000
        End With
    End Sub

    ''' <summary>
    ''' Pack and cooling durations belong to the machine as a whole, so each is written once rather
    ''' than per screw.
    ''' </summary>
    Private Sub tboxPackDuration_ValueChanged(sender As Object, e As EventArgs) Handles tboxPackDuration.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            .PackDuration = Double.Parse(tboxPackDuration.sValue) * 1000
        End With
    End Sub
    Private Sub tboxCoolingDuration_ValueChanged(sender As Object, e As EventArgs) Handles tboxCoolingDuration.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            .CoolingDuration = Double.Parse(tboxCoolingDuration.sValue) * 1000
        End With
    End Sub

    ''' <summary>
    ''' The delay between the chosen trigger event and the start of the second screw, in
    ''' milliseconds.
    ''' </summary>
    Private Sub tboxSecondScrewDelay_ValueChanged(sender As Object, e As EventArgs) Handles tboxSecondScrewDelay.ValueChanged
        If (Not _allowUpdates) Then
            Return
        End If

        With theIMM
            .SecondScrewTriggerDelay = Double.Parse(tboxSecondScrewDelay.sValue) * 1000
        End With
    End Sub

#End Region

#Region "Recipe options"
    ''' <summary>
    ''' Each radio button selects its own file system only when it becomes checked. The
    ''' CheckedChanged that fires on the button being cleared does nothing.
    ''' </summary>
    Private Sub obRecipeDefaults_CheckedChanged(sender As Object, e As EventArgs) Handles obRecipeDefaults.CheckedChanged
        If (Not _allowUpdates) Then
            Return
        End If
        If obRecipeDefaults.Checked Then
            Me.RecipeList.FileSystem = _fsDefault
        End If
    End Sub

    ''' <summary>
    ''' Switches the list back to the recipes on disk.
    ''' </summary>
    Private Sub obRecipesDisk_CheckedChanged(sender As Object, e As EventArgs) Handles obRecipesDisk.CheckedChanged
        If (Not _allowUpdates) Then
            Return
        End If
        If obRecipesDisk.Checked Then
            Me.RecipeList.FileSystem = _fsApp
        End If
    End Sub

#End Region

#Region "Controller Type"
    ''' <summary>
    ''' A single handler for all four trigger buttons. Each button's Tag gives the enum value to
    ''' store.
    ''' </summary>
    Private Sub obScrewTrigger_CheckedChanged(sender As Object, e As EventArgs) Handles obScrewTriggerMC.CheckedChanged, obScrewTriggerEOI.CheckedChanged, obScrewTriggerSOI.CheckedChanged, obScrewTriggerSOP.CheckedChanged
        ' Runs before the early return, so the delay input is enabled or disabled correctly even
        ' while OnLoad sets the starting trigger. The delay is turned off when MC is chosen.
        tboxSecondScrewDelay.Enabled = Not obScrewTriggerMC.Checked

        Dim option_button As OptionButton = sender

        ' A change of choice raises CheckedChanged on both buttons. Only the newly checked one
        ' writes, so the model is set once.
        If Not _allowUpdates OrElse Not option_button.Checked Then
            Return
        End If
        theIMM.SecondScrewTrigger = CType(option_button.Tag, Networking.Models.Imm.ScrewTrigger)
    End Sub

#End Region

#Region "Debug timer"
    ''' <summary>
    ''' Shows the simulator's state and the machine's cycle value. Returns early while no connection
    ''' or simulator is present, for example during a reconnect.
    ''' </summary>
    Private Sub tickTimer_Tick(sender As Object, e As EventArgs) Handles _tickTimer.Tick
        If (ConnectionMgr.Current.DeviceServer Is Nothing) Then
            Return
        End If
        If (theSimulator Is Nothing) Then
            Return
        End If
        _simulatorCycle.Text = theIMM.Cycle.ToString()
        _simulatorState.Text = theSimulator.State.ToString()
    End Sub

#End Region

#Region "Drag and drop"
    ''' <summary>
    ''' Makes the recipe the simulator's start recipe and restarts the connection with it.
    ''' </summary>
    Private Sub _LoadRecipe(recipe As IRecipeFileListItem)
        ' A built-in recipe is written to the setup folder as name.xml first, so the connection
        ' can find it by name like a recipe on disk. GetDocument throws ArgumentException for an
        ' unknown name.
        If RecipeList.FileSystem IsNot _fsApp Then
            Dim content = _fsDefault.GetDocument(recipe.Name)
            content.Document.Save(Path.Combine(Globals.sSoftwareSetupPath, recipe.Name & ".xml"))
        End If

        ' The name is saved to the settings before reconnecting, and StartConnection reads it back
        ' from there.
        My.Settings.SimulatorRecipe = recipe.Name
        My.Settings.Save()

        ConnectionMgr.Current.Disconnect()
        ConnectionMgr.Current.StartConnection(My.Settings.SimulatorRecipe, False)
    End Sub


    ''' <summary>
    ''' DragEnter and DragOver use the same check as DragDrop, so the cursor feedback matches what a
    ''' drop would do.
    ''' </summary>
    Private Sub dtReloadRecipe_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dtReloadRecipe.DragEnter, dtReloadRecipe.DragOver
        e.SetEffect(_CanDropOnReload(e), DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Checks the payload again before loading, because a drop can arrive without DragEnter having
    ''' accepted it.
    ''' </summary>
    Private Sub dtReloadRecipe_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dtReloadRecipe.DragDrop
        If (Not _CanDropOnReload(e)) Then
            Return
        End If

        Call _LoadRecipe(e.GetData(Of RecipeManagementFileList.DragData)().Item)
    End Sub

    ''' <summary>
    ''' Accepts only a recipe list drag payload that carries an item. Data of any other type, or a
    ''' payload without an item, is refused.
    ''' </summary>
    Private Function _CanDropOnReload(e As System.Windows.Forms.DragEventArgs) As Boolean
        Dim data = e.GetData(Of RecipeManagementFileList.DragData)()

        If (data Is Nothing) Then
            Return False
        ElseIf (data.Item Is Nothing) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Items marked invalid are ignored, so double-clicking one does not restart the simulator.
    ''' </summary>
    Private Sub RecipeList_ItemDoubleClick(sender As Object, e As RALBETO.Framework.Core.UI.ScrollableTableV2.ItemEventArgs) Handles RecipeList.ItemDoubleClick
        With CType(sender, RecipeManagementFileList)
            With CType(e.Item, IRecipeFileListItem)
                If (Not .IsValid) Then
                    Return
                End If
                _LoadRecipe(e.Item)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Shows the item's encoded fields, joined by spaces, as the drag cursor text, then starts the
    ''' drag with the source list and item.
    ''' </summary>
    Private Sub RecipeList_ItemStartDrag(sender As Object, e As RALBETO.Framework.Core.UI.ScrollableTableV2.ItemEventArgs) Handles RecipeList.ItemStartDrag
        With CType(sender, RecipeManagementFileList)
            _CreateDragDropCursor(String.Join(" ", e.Item.Encode()))
            ' DoDragDrop blocks until the drag ends, so the cursor is cleared only after the drop
            ' or cancel.
            Call .DoDragDrop(New RecipeManagementFileList.DragData(CType(sender, RecipeManagementFileList), CType(e.Item, IRecipeFileListItem)), DragDropEffects.All)
            _dragAndDropCursor = Nothing
        End With
    End Sub

#Region "Drag And Drop"
    ''' <summary>
    ''' State for one drag: the custom cursor, and a cancel flag that is cleared whenever a new drag
    ''' starts.
    ''' </summary>
    Private _cancelDrag As Boolean
    Private _dragAndDropCursor As CustomDragCursor

    Private Sub _CreateDragDropCursor(text As String)
        _dragAndDropCursor = New CustomDragCursor(text)
        _cancelDrag = False
    End Sub

    ''' <summary>
    ''' A fixed recipe list with no folders, shown when the defaults option is selected. It supports
    ''' only listing, sorting and reading recipes. Every member that changes or navigates the list
    ''' throws NotImplementedException, so nothing may call those members while this list is active.
    ''' </summary>
    Private Class _DefaultFileSystem
        Implements IRecipeFileSystem

#Region "Not implemented"
        ''' <summary>
        ''' Each member in this region throws, so a caller must not reach it through the flags
        ''' below, which turn off folder creation, navigation and dragging from the current folder.
        ''' </summary>
        Public Sub ChangeDirectory(name As String) Implements IRecipeFileSystem.ChangeDirectory
            Throw New NotImplementedException()
        End Sub

        Public Sub CreateDirectory(name As String) Implements IRecipeFileSystem.CreateDirectory
            Throw New NotImplementedException()
        End Sub

        Public Sub Delete(item As IRecipeFileListItem) Implements IRecipeFileSystem.Delete
            Throw New NotImplementedException()
        End Sub

        Public Sub NavigateUp() Implements IRecipeFileSystem.NavigateUp
            Throw New NotImplementedException()
        End Sub

        Public Sub Rename(item As IRecipeFileListItem, name As String) Implements IRecipeFileSystem.Rename
            Throw New NotImplementedException()
        End Sub

        Public Sub RenameActiveRecipe(name As String) Implements IRecipeFileSystem.RenameActiveRecipe
            Throw New NotImplementedException()
        End Sub

        Public Sub Save(name As String, content As IRecipeContent) Implements IRecipeFileSystem.Save
            Throw New NotImplementedException()
        End Sub

        Public Function CanDelete(item As IRecipeFileListItem) As Boolean Implements IRecipeFileSystem.CanDelete
            Throw New NotImplementedException()
        End Function

        Public Function CanDeleteRecipe(name As String) As Boolean Implements IRecipeFileSystem.CanDeleteRecipe
            Throw New NotImplementedException()
        End Function

        Public Function Clone() As IRecipeFileSystem Implements IRecipeFileSystem.Clone
            Throw New NotImplementedException()
        End Function

        Public Function DoesDirectoryExists(directoryName As String) As Boolean Implements IRecipeFileSystem.DoesDirectoryExists
            Throw New NotImplementedException()
        End Function

        Public Function DoesFileExists(fileName As String) As Boolean Implements IRecipeFileSystem.DoesFileExists
            Throw New NotImplementedException()
        End Function

        Public Function DoesRecipeExists(recipeName As String) As Boolean Implements IRecipeFileSystem.DoesRecipeExists
            Throw New NotImplementedException()
        End Function

        Public Function DoesSiblingDirectoryExists(siblingName As String) As Boolean Implements IRecipeFileSystem.DoesSiblingDirectoryExists
            Throw New NotImplementedException()
        End Function

        Public Function GetFullPath(item As IRecipeFileListItem) As String Implements IRecipeFileSystem.GetFullPath
            Throw New NotImplementedException()
        End Function

        Public Function GetItems(item As IRecipeFileListItem) As IEnumerable(Of IRecipeFileListItem) Implements IRecipeFileSystem.GetItems
            Throw New NotImplementedException()
        End Function

#End Region
        Public ReadOnly Property AllowCurrentDirectoryDrag As Boolean Implements IRecipeFileSystem.AllowCurrentDirectoryDrag
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property AllowCurrentDirectoryDrop As Boolean Implements IRecipeFileSystem.AllowCurrentDirectoryDrop
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property CanCreateDirectory As Boolean Implements IRecipeFileSystem.CanCreateDirectory
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property CanNavigateUp As Boolean Implements IRecipeFileSystem.CanNavigateUp
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' A single left-aligned column, 500 wide, with the key "DefaultRecipe".
        ''' </summary>
        Private _columnDefinitions As RALBETO.Framework.Core.UI.ScrollableTableV2.IColumnDefinition() = {New RecipeFileListColumnDefinition(500, "DefaultRecipe", ContentAlignment.MiddleLeft)}
        Public ReadOnly Property ColumnDefinitions As RALBETO.Framework.Core.UI.ScrollableTableV2.IColumnDefinition() Implements IRecipeFileSystem.ColumnDefinitions
            Get
                Return _columnDefinitions
            End Get
        End Property

        Public ReadOnly Property CurrentDirectory As String Implements IRecipeFileSystem.CurrentDirectory
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property CurrentDirectoryName As String Implements IRecipeFileSystem.CurrentDirectoryName
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property DeleteDirectoryPrompt As String Implements IRecipeFileSystem.DeleteDirectoryPrompt
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Reports the list as never active, always available and permanent, with no mount step, so
        ''' no mount prompt or availability handling applies to it.
        ''' </summary>
        Public ReadOnly Property IsActiveSystem As Boolean Implements IRecipeFileSystem.IsActiveSystem
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property IsAvailable As Boolean Implements IRecipeFileSystem.IsAvailable
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IsPermanent As Boolean Implements IRecipeFileSystem.IsPermanent
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property MountInstructions As String Implements IRecipeFileSystem.MountInstructions
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property NeedsMountInstructions As Boolean Implements IRecipeFileSystem.NeedsMountInstructions
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property ShowButtonText As String Implements IRecipeFileSystem.ShowButtonText
            Get
                Return String.Empty
            End Get
        End Property

        Public Event AvailabilityChanged As EventHandler Implements IRecipeFileSystem.AvailabilityChanged
        Public Event ContentsChanged As EventHandler Implements IRecipeFileSystem.ContentsChanged

        ' The program ships no recipe files for this list, so it is empty.
        Private _items As IEnumerable(Of _DefaultRecipeItem) = New _DefaultRecipeItem() {}
        ''' <summary>
        ''' Linear search by exact, case-sensitive name. It returns new content, loaded from that
        ''' recipe's file, on each call.
        ''' </summary>
        Public Function GetDocument(name As String) As IRecipeContent Implements IRecipeFileSystem.GetDocument
            For Each item In _items
                If (item.Name = name) Then
                    Return New _DefaultFileContent(item.Setup)
                End If
            Next

            ' Reached when no item has the name, which is always the case while _items is empty.
            Throw New ArgumentException($"{name} is not a valid resource setup name")
        End Function

        ''' <summary>
        ''' Returns a fresh array, so callers cannot change _items through the result.
        ''' </summary>
        Public Function GetItems() As IEnumerable(Of IRecipeFileListItem) Implements IRecipeFileSystem.GetItems
            Return _items.ToArray()
        End Function

        ''' <summary>
        ''' Sorts by name only and ignores the column sort criteria, so clicking a header does not
        ''' reorder the list.
        ''' </summary>
        Public Function ItemComparer(a As IRecipeFileListItem, b As IRecipeFileListItem, criteria() As UI.ScrollableTableV2.ColumnSort) As Integer Implements IRecipeFileSystem.ItemComparer
            Return a.Name.CompareTo(b.Name)
        End Function

    End Class

    ''' <summary>
    ''' Wraps one SetupNew so that it shows in the list as a valid file with no directory, color or
    ''' font style of its own.
    ''' </summary>
    Private Class _DefaultRecipeItem
        Implements IRecipeFileListItem

        Public ReadOnly Property Color As System.Drawing.Color? Implements IRecipeFileListItem.Color
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InvalidMessage As String Implements IRecipeFileListItem.InvalidMessage
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property IsDirectory As Boolean Implements IRecipeFileListItem.IsDirectory
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property IsFile As Boolean Implements IRecipeFileListItem.IsFile
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean Implements IRecipeFileListItem.IsValid
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Name and Encode both come from Setup.Name. That name is what GetDocument looks up and
        ''' what _LoadRecipe saves to the settings.
        ''' </summary>
        Public ReadOnly Property Name As String Implements IRecipeFileListItem.Name
            Get
                Return Setup.Name
            End Get
        End Property

        Public ReadOnly Property Style As FontStyle? Implements IRecipeFileListItem.Style
            Get
                Return Nothing
            End Get
        End Property

        Public Function Encode() As String() Implements IRecipeFileListItem.Encode
            Return New String() {Setup.Name}
        End Function

        ''' <summary>
        ''' Public and set once in the constructor. _DefaultFileSystem reads it to build the recipe
        ''' content.
        ''' </summary>
        Public ReadOnly Setup As SetupNew

        Public Sub New(recipeSetup As SetupNew)
            Me.Setup = recipeSetup
        End Sub
    End Class

    ''' <summary>
    ''' Recipe content read from the setup's XML file when constructed. Any load error comes out of
    ''' the constructor.
    ''' </summary>
    Private Class _DefaultFileContent
        Implements IRecipeContent

        ''' <summary>
        ''' Loads from setup.FullName into the document created by the field initializer, which runs
        ''' before this constructor body.
        ''' </summary>
        Public Sub New(setup As SetupNew)
            _doc.Load(setup.FullName)
        End Sub

        Public ReadOnly Property Document As XmlDocument Implements IRecipeContent.Document
            Get
                Return _doc
            End Get
        End Property

        ''' <summary>
        ''' Returns the time of the read, not the file's modification time, so each call gives a new
        ''' value.
        ''' </summary>
        Public ReadOnly Property UtcModifyTime As DateTime Implements IRecipeContent.UtcModifyTime
            Get
                Return DateTime.UtcNow
            End Get
        End Property

        Private ReadOnly _doc As New XmlDocument()
    End Class
#End Region
#End Region

End Class
