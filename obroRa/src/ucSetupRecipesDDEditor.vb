' A user control that edits the step sequence of one zone (motor index) by drag and drop. Menu
' items are dragged into the step list to add a step or change one, steps are dragged to reorder
' them, and dropping a step on the trash picture removes it. Each edit goes straight to the
' pending values on Globals.Controller, and then ShowZone rebuilds every step control from those
' values, re-enables the menu, validates the zone and sets Apply and Revert. The shared
' CurrentZone outlives instances, and OnLoad must fill the zone bar before its selection changes
' rebuild anything.
Imports gCursorLib.Structures
Imports RALBETO.Framework.Core.HMI.Menus
Imports RALBETO.Framework.SequenceEngine.SerializableSequence
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.HMI
Imports RALBETO.Framework.Core.HMI.Graph
Imports RALBETO.Framework.Core.UI.Dialogs
Imports RALBETO.Framework.Plotting
Imports RALBETO.Framework.SequenceEngine
Imports RALBETO.Framework.SequenceEngine.SerializableSequence.SequenceStrings
Imports RALBETO.Framework.SequenceEngine.SystemConfig
Imports RALBETO.Framework.SequenceEngine.SystemConfig.Devices
Imports RALBETO.Framework.SequenceEngine.Validation
Imports System.Drawing.Drawing2D
Imports RALBETO.Framework.Core.Events
Imports System.Drawing.Imaging
Imports RALBETO.Framework.Core.Imaging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Public Class ucSetupRecipesDDEditor
    Inherits System.Windows.Forms.UserControl
    Implements Splat.IEnableLogger
    Implements RALBETO.Framework.Core.UI.BaseWorkspaceForm.IAmSpecial

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose sits in Finally so it still runs if disposing the component list
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents navbarZones As RALBETO.Framework.Core.NavigationBar
    Friend WithEvents tlpDefaultSensitivity As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picSequencePID As System.Windows.Forms.PictureBox
    Friend WithEvents lblDefaultSensitivity As System.Windows.Forms.Label
    Friend WithEvents lblDragInstructions As System.Windows.Forms.Label
    Friend WithEvents lblPinSequenceSteps As System.Windows.Forms.Label
    Friend WithEvents lblTrash As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picTrash As System.Windows.Forms.PictureBox
    Friend WithEvents btDeleteAll As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents RevertButton As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents cwPlot As RALBETO.Framework.Plotting.WaveformGraph
    Friend WithEvents btApply As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents btCopy As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents btnSP As System.Windows.Forms.Button
    ''' <summary>
    ''' The menu groups and items are plain private fields rather than WithEvents, so the
    ''' constructor attaches their MouseDown handlers through _MenuItems.
    ''' </summary>
    Private MenuPanel As MenuGroupPanel
    Private flpPresets As MenuGroup
    Private picPreset1 As MenuItem
    Private picPreset2 As MenuItem
    Private picPreset3 As MenuItem
    Private picPreset4 As MenuItem
    Private picPreset5 As MenuItem
    Private flpSensitivity As MenuGroup
    Private picSensitivityLow As MenuItem
    Private picSensitivityMedium As MenuItem
    Private picSensitivityHigh As MenuItem
    Private picSensitivityCustom As MenuItem
    Private flpVelocities As MenuGroup
    Private picVelocity_Slow1 As MenuItem
    Private picVelocity_Slow2 As MenuItem
    Private flpMoveTo As MenuGroup
    Private picMoveTo_FullyOpened As MenuItem
    Private picMoveTo As MenuItem
    Private picMoveTo_FullyClosed As MenuItem
    Private picPressureProfile As MenuItem
    Private picFullFlow As MenuItem
    Private flpTimers As MenuGroup
    Private picEvent_Timer As MenuItem
    Private flpTriggers As MenuGroup
    Private picEvent_MC As MenuItem
    Private picEvent_SOI As MenuItem
    Private picEvent_SP As MenuItem
    Private picEvent_SOP As MenuItem
    Private picEvent_Pressure As MenuItem
    Private picEvent_Temperature As MenuItem
    Private picEvent_EOI As MenuItem
    Private picEvent_MO As MenuItem
    Friend WithEvents lblTriggers As System.Windows.Forms.Label
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents lblMoveTo As System.Windows.Forms.Label
    Friend WithEvents lblVelocities As System.Windows.Forms.Label
    Friend WithEvents lblSensitivity As System.Windows.Forms.Label
    Friend WithEvents lblPresets As System.Windows.Forms.Label
    Friend WithEvents lblBoost As System.Windows.Forms.Label
    Private flpBoost As MenuGroup
    Private picBoost As MenuItem

    Friend WithEvents Zone_1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents wfpPosBeforeProfile As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents wfpPosProfile As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents wfpPosAfterProfile As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents wfpScrew As RALBETO.Framework.Plotting.WaveformPlot
    Friend WithEvents TimeAxis As RALBETO.Framework.Plotting.XAxis
    Friend WithEvents PositionAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents SpAxis As RALBETO.Framework.Plotting.YAxis
    Friend WithEvents tmrDelete As System.Windows.Forms.Timer
    Friend WithEvents GCursor1 As gCursorLib.gCursor
    Friend WithEvents Zone_1ViewPort As System.Windows.Forms.Panel
    Private picEvent_DigitalIn As MenuItem

#Region "Declarations"


    ''' <summary>
    ''' Stays False until OnLoad has filled the zone bar, so the SelectionChanged raised while
    ''' setting Options and SelectionIndex does not rebuild a zone early.
    ''' </summary>
    Private _processNavbarChange As Boolean
    Private _plotContext As PlotContext
    Private _zone1scroller As RALBETO.Framework.Core.UI.VerticalScroller
    Private _suppressTemplateUpdate As Boolean
    Private _allowEditing As Boolean
    ''' <summary>
    ''' Validates the current zone on every ShowZone; KillMe clears the messages it has posted.
    ''' </summary>
    Private _errorManager As SequenceErrorManager
    Private _defaultPID As SensitivityData
    ''' <summary>
    ''' Passed to every step control that ShowZone builds.
    ''' </summary>
    Private _pidEditable As Boolean

    ''' <summary>
    ''' The drop position last computed while dragging; Zone_DragDrop recomputes it at the drop
    ''' point.
    ''' </summary>
    Private _currentDropZone As _DropZone
    Private _insertingFirst As Boolean
    Private _insertingLast As Boolean
    ''' <summary>
    ''' Shared, so a newly created editor opens on the zone that was last shown.
    ''' </summary>
    Private Shared _currentZone As Integer = 0

    Public Shared Property CurrentZone As Integer
        Get
            Return _currentZone
        End Get
        Set(value As Integer)
            _currentZone = value
        End Set
    End Property

    ''' <summary>
    ''' Points to the most recently constructed editor.
    ''' </summary>
    Private Shared Editor As ucSetupRecipesDDEditor = Nothing
    Private Shared ReadOnly _hatchedImage As System.Drawing.Image = My.Resources.HatchPattern

#End Region

#Region "Editing"

    ''' <summary>
    ''' The current zone's steps are built from the controller's pending values, and every edit
    ''' writes them there: Apply commits them (controller and recipe), Revert drops them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _errorManager = New SequenceErrorManager()
        Editor = Me
        Zone_1.Dock = DockStyle.Fill
        Zone_1.AutoScroll = True
        ' Zone_1 itself takes drops, so a drop on the empty space after the last step still
        ' appends a step.
        AcceptDrops(Zone_1)
        ' The menu is not rebuilt by ShowZone, so its handlers are attached only once, here.
        For Each mi In _MenuItems()
            AddHandler mi.MouseDown, AddressOf MenuItem_MouseDown
        Next
    End Sub

    Public Function WantFill() As Boolean Implements RALBETO.Framework.Core.UI.BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function

    Public Sub KillMe()
        _errorManager.RemoveAllErrorMessages()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' In the designer, skip the runtime setup that reads Globals.
        If DesignMode Then Return
        btApply.Text = LanguageI18N.I18N_ApplyChanges
        btCopy.Text = LanguageI18N.I18N_Copy
        RevertButton.Text = LanguageI18N.I18N_Revert
        ' The zone bar offers the enabled zones and starts on the current one.
        Dim zone = CurrentZone
        ' Zone indices from 0 to giNumMotorsMinusOne whose enabled value is set.
        Dim zones As New List(Of Object)
        For i = 0 To Globals.giNumMotorsMinusOne
            If Globals.Controller._enabled(i).UserValue Then zones.Add(i)
        Next
        navbarZones.MyTextLabeler = Function(o) gZoneLabel(CInt(o))
        navbarZones.Options = zones.ToArray()
        ' IndexOf gives -1 when the stored zone is not enabled, and Math.Max then picks the first
        ' entry; e.g. zones {0,2,3} with CurrentZone 1 give index 0, so zone 0.
        navbarZones.SelectionIndex = Math.Max(0, zones.IndexOf(zone))
        ' With no enabled zone there is no selection, and CurrentZone keeps its old value.
        If navbarZones.Selection IsNot Nothing Then CurrentZone = CInt(navbarZones.Selection)
        _processNavbarChange = True
        ShowZone()
    End Sub

    ''' <summary>
    ''' Flattens two levels only: groups that are direct children of MenuPanel, and items that are
    ''' direct children of those groups.
    ''' </summary>
    Private Function _MenuItems() As IEnumerable(Of MenuItem)
        Return MenuPanel.Controls.OfType(Of MenuGroup)().SelectMany(Function(g) g.Controls.OfType(Of MenuItem)())
    End Function

    Private Sub navbarZones_SelectionChanged(sender As Object, e As EventArgs) Handles navbarZones.SelectionChanged
        If Not _processNavbarChange Then Return
        CurrentZone = CInt(navbarZones.Selection)
        ShowZone()
    End Sub

    ''' <summary>
    ''' Shows the current zone's steps; a step is dragged by its number. Apply is offered while
    ''' there are changes and the zone's sequence is valid (its errors go to the status bar).
    ''' </summary>
    Private Sub ShowZone()
        Zone_1.SuspendLayout()
        ' ToList copies the collection because each disposed control leaves Zone_1.Controls during
        ' the loop.
        For Each c In Zone_1.Controls.Cast(Of Control)().ToList()
            c.Dispose()
        Next
        For Each s In ucSetupRecipesDDSequenceStep.CreateSequenceSteps(Of ucSetupRecipesDDSequenceStep)(CurrentZone, _defaultPID)
            ' The first child of a step is its drag handle; the drag data is the step control
            ' itself, and the drop handlers read its StepNumber.
            AddHandler s.Controls(0).MouseDown, Sub(o, ev) s.DoDragDrop(s, DragDropEffects.Move)
            For Each item In s.Items
                AddHandler item.ValueChanged, AddressOf Item_ValueChanged
            Next
            ' The steps are new on every rebuild, so each one gets the drop handlers exactly once.
            AcceptDrops(s)
            Zone_1.Controls.Add(s)
        Next
        Zone_1.ResumeLayout()
        ' Presets name no sequence of their own, so they are not offered.
        For Each mi In _MenuItems()
            ' A disabled item raises no MouseDown, so an item that the zone's configuration does
            ' not support cannot be dragged at all.
            mi.Enabled = SSE.ToClass(mi.Item) <> SSE.ItemClass.Preset AndAlso SSE.IsConfigurationValid(mi.Item, CurrentZone)
        Next
        _errorManager.ValidateSequence(CurrentZone)
        Dim changed = CommittableVarBase.HasUserChanges()
        ' Revert only needs pending changes; Apply also needs the validation above to have found
        ' no errors.
        btApply.Enabled = changed AndAlso Not _errorManager.HasErrors()
        RevertButton.Enabled = changed
    End Sub

    ''' <summary>The step list and each step in it, down to the fields, take drops.</summary>
    Private Sub AcceptDrops(c As Control)
        c.AllowDrop = True
        AddHandler c.DragEnter, AddressOf Zone_DragOver
        AddHandler c.DragOver, AddressOf Zone_DragOver
        AddHandler c.DragDrop, AddressOf Zone_DragDrop
        ' Recursing through the whole tree lets a drop on any nested field reach Zone_DragDrop.
        For Each child As Control In c.Controls
            AcceptDrops(child)
        Next
    End Sub

    Private Sub MenuItem_MouseDown(sender As Object, e As MouseEventArgs)
        Dim mi = DirectCast(sender, MenuItem)
        ' The drag data is the SSE.Item value; its Copy effect matches what Zone_DragOver grants.
        mi.DoDragDrop(mi.Item, DragDropEffects.Copy)
    End Sub

    Private Sub Zone_DragOver(sender As Object, e As DragEventArgs)
        ' A menu item and a step are told apart by the type of the drag data.
        If e.Data.GetDataPresent(GetType(SSE.Item)) Then
            e.Effect = DragDropEffects.Copy
        ElseIf e.Data.GetDataPresent(GetType(ucSetupRecipesDDSequenceStep)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
        ' e.X and e.Y are screen coordinates; converting them to Zone_1 coordinates gives the same
        ' drop position whichever nested control raised the event.
        _currentDropZone = GetDropZone(Zone_1.PointToClient(New Point(e.X, e.Y)))
    End Sub

    ''' <summary>
    ''' A point on a step is that step; a point above a step, or left of it on its row, comes
    ''' before it; any other point comes after the last step.
    ''' </summary>
    Private Function GetDropZone(p As Point) As _DropZone
        ' Step bounds are in Zone_1 coordinates and the controls are in step order, so the first
        ' match in flow order wins. E.g. a point right of the last step on a row fails every test
        ' for that row, then lies above the first step of the next row, so it means "before" that
        ' step.
        Dim steps = Zone_1.Controls.OfType(Of ucSetupRecipesDDSequenceStep)().ToList()
        For i = 0 To steps.Count - 1
            If steps(i).Bounds.Contains(p) Then Return New _DropZone(i, True)
            If p.Y < steps(i).Top OrElse (p.Y < steps(i).Bottom AndAlso p.X < steps(i).Left) Then Return New _DropZone(i, False)
        Next
        Return New _DropZone(steps.Count, False)
    End Function

    ''' <summary>
    ''' An item dropped on a step goes into that step (in place of the item of its class); dropped
    ''' between steps, it goes into a new step there. A step dropped elsewhere in the list moves.
    ''' </summary>
    Private Sub Zone_DragDrop(sender As Object, e As DragEventArgs)
        _currentDropZone = GetDropZone(Zone_1.PointToClient(New Point(e.X, e.Y)))
        If e.Data.GetDataPresent(GetType(SSE.Item)) Then
            DropItem(CType(e.Data.GetData(GetType(SSE.Item)), SSE.Item), _currentDropZone)
        ElseIf e.Data.GetDataPresent(GetType(ucSetupRecipesDDSequenceStep)) Then
            ' The number of the step being dragged.
            Dim stepFrom = DirectCast(e.Data.GetData(GetType(ucSetupRecipesDDSequenceStep)), ucSetupRecipesDDSequenceStep).StepNumber
            ' A gap index counts the dragged step, which is removed before it is reinserted. E.g.
            ' step 1 dropped between steps 3 and 4 gives gap 4, and 4 > 1 gives stepTo 3. A drop
            ' onto step 3 gives 3, and a drop before step 0 from step 2 gives 0.
            Dim stepTo = If(_currentDropZone.OnStep OrElse _currentDropZone.StepIndex <= stepFrom, _currentDropZone.StepIndex, _currentDropZone.StepIndex - 1)
            Globals.Controller.MoveStep(stepFrom, stepTo, CurrentZone)
            ShowZone()
        End If
    End Sub

    Private Sub DropItem(item As SSE.Item, zone As _DropZone)
        Dim c = Globals.Controller
        Dim iMotor = CurrentZone
        Dim iStep = zone.StepIndex
        ' Between steps, a default step is first inserted at the gap index (StepIndex equal to the
        ' step count appends), and the item then fills that new step.
        If Not zone.OnStep Then
            ' A full sequence takes no further step.
            Try
                c.InsertDefaultStep(iStep, iMotor)
            Catch ex As InvalidOperationException
                ' The drop is ignored without a redraw.
                Return
            End Try
        End If
        ' Trigger items set the step's start event and move items set its move type; items named
        ' in neither Select only get their step and their value prompt.
        Select Case item
            Case SSE.Item.MC : c._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.MC_ON
            Case SSE.Item.MO : c._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.MC_OFF
            Case SSE.Item.SOI : c._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SOI1_ON
            Case SSE.Item.EOI : c._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SOI1_OFF
            Case SSE.Item.SP : c._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SP1
            Case SSE.Item.DigitalIn : c._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.DigitalIn
            Case SSE.Item.SOP
                ' The switch-over point follows the zone's injection unit assignment: 1 gives Inj1
                ' and any other value gives Inj2.
                c._ss_start_event(iStep, iMotor).PendingUserValue = If(c._ZoneAssignment(iMotor).PendingUserValue = 1, StepSequencer.MoveTriggerType.SwitchOverPointForInj1, StepSequencer.MoveTriggerType.SwitchOverPointForInj2)
            Case SSE.Item.Pressure, SSE.Item.Temperature
                ' The trigger watches the first active analog input of the item's kind.
                Dim ai = Globals.GlobalAiObj
                Dim kind = If(item = SSE.Item.Pressure, AiObject.AiType.Pressure, AiObject.AiType.Temperature)
                ' Stores the ID of the first active input (by pending values) whose pending type
                ' matches the item; if none matches, First throws.
                c._ss_cavityPressureID(iStep, iMotor).PendingUserValue = ai.GetActiveIDs(ValueSelector.PendingValue).First(Function(id) ai._type(ai.GetAnalogIndexFromID(id)).PendingUserValue = kind)
                c._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.ExtraAi
            Case SSE.Item.FullyOpened : c._ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.MOVE_OPENED
            Case SSE.Item.FullyClosed : c._ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.MOVE_CLOSED
            Case SSE.Item.MoveTo : c._ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.MOVE_TO
            Case SSE.Item.PreProfile : c._ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.PRE_PROFILE
            Case SSE.Item.FullFlow
                c._ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.MOVE_Full_Flow
                ' Full flow also copies the global full-flow position into the step's target.
                c._ss_move_to(iStep, iMotor).PendingUserValue = c._Full_Flow_Position.PendingUserValue
            Case SSE.Item.SlowVelocity1 : c._ss_stage1_sop(iStep, iMotor).PendingUserValue = 0
        End Select
        ShowZone()

        ' The redraw above makes Zone_1's children the step controls in step order, so index iStep
        ' is the step just edited or inserted.
        Dim theStep = DirectCast(Zone_1.Controls(iStep), ucSetupRecipesDDSequenceStep)
        Select Case item
            Case SSE.Item.LowSensitivity : theStep.PidData = SensitivityData.Low
            Case SSE.Item.MediumSensitivity : theStep.PidData = SensitivityData.Medium
            Case SSE.Item.HighSensitivity : theStep.PidData = SensitivityData.High
        End Select
        ' An item that takes values (or a custom PID or profile) asks for them as a click on it does.
        If SequenceStepItemData.Lookup(item).ValuePrompts IsNot Nothing OrElse item = SSE.Item.CustomSensitivity OrElse item = SSE.Item.PreProfile Then
            ' If the step does not yet show a control for this item, one is added and hooked up
            ' like the ones ShowZone builds.
            Dim itemControl = theStep.Items.FirstOrDefault(Function(i) i.Icon.Item = item)
            If itemControl Is Nothing Then
                itemControl = theStep.AddItemFor(item, iStep, iMotor)
                AddHandler itemControl.ValueChanged, AddressOf Item_ValueChanged
            End If
            ' There is no redraw here, because rebuilding would dispose itemControl while its
            ' click is being handled; Item_ValueChanged redraws once values change.
            InvokeOnClick(itemControl, EventArgs.Empty)
        Else
            ' Redraws so the step shows the new sensitivity, and the validation and buttons are
            ' refreshed.
            ShowZone()
        End If
    End Sub

    ''' <summary>Values entered on an item go to its controller values.</summary>
    Private Sub Item_ValueChanged(sender As Object, e As EventArgs)
        Dim item = DirectCast(sender, SequenceStepItem)
        If item.Parameters IsNot Nothing Then
            ' Values and Parameters are paired by index, so Parameters needs at least as many
            ' entries as Values.
            For n As Integer = 0 To item.Values.Count() - 1
                item.Parameters(n).SetUserValue(item.Values(n))
            Next
        End If
        ' The rebuild disposes every step control, including the sender.
        ShowZone()
    End Sub

    Private Sub picTrash_DragOver(sender As Object, e As DragEventArgs) Handles picTrash.DragEnter, picTrash.DragOver
        ' The trash takes only steps; a dragged menu item shows the no-drop effect.
        e.Effect = If(e.Data.GetDataPresent(GetType(ucSetupRecipesDDSequenceStep)), DragDropEffects.Move, DragDropEffects.None)
    End Sub

    Private Sub picTrash_DragDrop(sender As Object, e As DragEventArgs) Handles picTrash.DragDrop
        Globals.Controller.RemoveStep(DirectCast(e.Data.GetData(GetType(ucSetupRecipesDDSequenceStep)), ucSetupRecipesDDSequenceStep).StepNumber, CurrentZone)
        ShowZone()
    End Sub

    Private Sub btDeleteAll_Click(sender As Object, e As EventArgs) Handles btDeleteAll.Click
        ' Removal runs from the last step to the first, so removing one step never shifts the
        ' index of a step still to be removed. The count is the pending one.
        For iStep = Globals.Controller._ss_num_steps(CurrentZone).PendingUserValue - 1 To 0 Step -1
            Globals.Controller.RemoveStep(iStep, CurrentZone)
        Next
        ShowZone()
    End Sub

    Private Sub RevertButton_Click(sender As Object, e As EventArgs) Handles RevertButton.Click
        ' All pending values are dropped, and the steps are rebuilt from the values that are left.
        CommittableVarBase.ResetPendingUserValues()
        ShowZone()
    End Sub

    ''' <summary>The zone's sequence and its PIDs go to the zones picked on the mold map.</summary>
    Private Sub btCopy_Click(sender As Object, e As EventArgs) Handles btCopy.Click
        Dim picker As New ucPinSelector With {.AllowMultipleSelection = True, .SourcePin = CurrentZone, .Title = LanguageI18N.I18N_Copy}
        RALBETO.Framework.Core.UI.BaseWorkspaceForm.ShowPopup(picker, Sub(popup, result, context)
                                                ' The callback runs when the popup closes, and it
                                                ' copies only on OK; it reads CurrentZone at that
                                                ' time.
                                                If result <> DialogResult.OK Then Return
                                                For Each pin In DirectCast(popup, ucPinSelector).SelectedPins
                                                    Globals.Controller.CopyMotor(CurrentZone, pin, True, True)
                                                Next
                                                ShowZone()
                                            End Sub)
    End Sub

    Private Sub btApply_Click(sender As Object, e As EventArgs) Handles btApply.Click
        ' After the commit, the redraw recomputes Apply and Revert from the pending changes.
        CommittableVarBase.Commit()
        ShowZone()
    End Sub

#End Region

End Class
