''' <summary>
''' A WinForms panel that shows one step of a motor's sequence. Its children are a large step-number
''' label at index 0 followed by item controls, with at most one item for each item class: trigger,
''' delay, move, velocity, boost and sensitivity. Adding an item replaces the current item of its
''' class and removes the items of the classes it is hostile to. Any add, remove, resize, move or
''' parent resize runs LayoutPanel, which sizes the panel and flows the items into rows.
''' CreateSequenceSteps builds one panel per step from pending controller values, and setting
''' PidData writes the step's PID gains back to the controller.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Public Class ucSetupRecipesDDSequenceStep
	Inherits Panel

	''' <summary>
	''' Each of these fields holds the current item of its class, or Nothing. The add and remove
	''' helpers take them ByRef so they can replace or clear the field itself.
	''' </summary>
	Protected TriggerItem As SequenceStepItem = Nothing
	Protected DelayItem As SequenceStepItem = Nothing
	Protected MoveItem As SequenceStepItem = Nothing
	Friend VelocityItem As SequenceStepItem = Nothing
	Protected BoostItem As SequenceStepItem = Nothing
	Protected SensitivityItem As SequenceStepItem = Nothing

	''' <summary>
	''' CreateSequenceSteps assigns this field directly, so building a panel never writes PID values
	''' back. Only the PidData setter calls SavePid.
	''' </summary>
	Private _pidData As SensitivityData
	Private _userStepNumber As Integer
	''' <summary>
	''' Used together with StepNumber as the index pair into the controller's per-step, per-motor
	''' arrays in SavePid.
	''' </summary>
	Private _motorNumber As Integer
	''' <summary>
	''' The parent whose SizeChanged is hooked is kept here so that the handler can be unhooked when
	''' the panel moves to another parent.
	''' </summary>
	Private _layoutParent As Control

	''' <summary>
	''' Declared WithEvents so that the Handles clauses below can relay its SizeChanged and Click
	''' events.
	''' </summary>
	Protected WithEvents lblUserStepNumber As Label

	''' <summary>
	''' One shared font for the number labels of all panels.
	''' </summary>
	Private Shared ReadOnly _font As New Font("Source Sans Pro", 36.0F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
	''' <summary>
	''' True only when a move item exists and its icon stands for PreProfile.
	''' </summary>
	Public ReadOnly Property HasProfile() As Boolean
		Get
			Dim bReturn As Boolean = False

			If MoveItem IsNot Nothing Then
				If MoveItem.Icon.Item = SSE.Item.[PreProfile] Then
					bReturn = True
				End If
			End If

			Return bReturn
		End Get
	End Property
	Public Property PidData() As SensitivityData
		Get
			Return _pidData
		End Get
		Set(ByVal value As SensitivityData)
			' Only a change calls SavePid, so assigning an equal value leaves the controller
			' untouched.
			If _pidData <> value Then
				_pidData = value
				SavePid()
			End If
		End Set
	End Property
	Public Property UserStepNumber As Integer
		Get
			Return _userStepNumber
		End Get
		Set
			' The field starts at 0, so the label stays blank until a non-zero number is set.
			If _userStepNumber <> Value Then
				_userStepNumber = Value
				lblUserStepNumber.Text = Value.ToString()
			End If
		End Set
	End Property
	''' <summary>
	''' Zero-based view of the one-based number shown in the label. For example, setting StepNumber
	''' to 2 stores 3 and the label shows "3".
	''' </summary>
	Public Property StepNumber As Integer
		Get
			Return UserStepNumber - 1
		End Get
		Set(value As Integer)
			UserStepNumber = value + 1
		End Set
	End Property

	Public ReadOnly Property Items() As SequenceStepItem()
		Get
			' Skips child 0, the label. With 4 children, i is 2 and Controls(1) to Controls(3) are
			' copied. With only the label, i is -1 and the array is empty. Every child after index
			' 0 is cast to SequenceStepItem.
			Dim i As Integer = Me.Controls.Count - 2
			Dim iTemp() As SequenceStepItem = New SequenceStepItem(i) {}
			For j As Integer = 0 To i
				iTemp(j) = CType(Me.Controls(j + 1), SequenceStepItem)
			Next

			Return iTemp
		End Get
	End Property


	Public Sub New()

		' The label starts at 1x1. OnLayout later squares it to the first item's height, and
		' LayoutPanel stretches it to the panel height.
		lblUserStepNumber = New Label
		With lblUserStepNumber
			.AutoSize = False
			.BackColor = System.Drawing.Color.LightGray
			.FlatStyle = System.Windows.Forms.FlatStyle.Flat
			.Font = _font
			.ForeColor = System.Drawing.Color.Black
			.Margin = New System.Windows.Forms.Padding(0)
			.Size = New System.Drawing.Size(1, 1)
			.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		End With


		Me.BackColor = System.Drawing.Color.White
		Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		' Added first so that it sits at child index 0, which Items, LayoutPanel and OnLayout all
		' rely on.
		Me.Controls.Add(lblUserStepNumber)

	End Sub

	''' <summary>
	''' Lets subclasses create a panel bound to a motor.
	''' </summary>
	Protected Sub New(ByVal iMotor As Integer)
		Me.New()

		_motorNumber = iMotor

	End Sub

	''' <summary>
	''' One panel per sequence step of the motor, holding the items its pending controller values
	''' name: trigger, delay, move, slow velocity, boost and, without a default PID, sensitivity.
	''' A delay, a slow velocity or a boost shows only when it differs from its default.
	''' </summary>
	Public Shared Function CreateSequenceSteps(Of T As {ucSetupRecipesDDSequenceStep, New})(ByVal iMotor As Integer, ByVal defaultPid As SensitivityData) As T()
		' Builds one panel for each step up to the controller's pending step count for the motor.
		' The panel is set up through its base type so the private fields can be reached.
		Dim c = Globals.Controller
		Dim steps As New List(Of T)
		For iStep As Integer = 0 To c._ss_num_steps(iMotor).PendingUserValue - 1
			Dim panel As New T()
			Dim s As ucSetupRecipesDDSequenceStep = panel
			s._motorNumber = iMotor
			s.StepNumber = iStep
			s._pidData = New SensitivityData(iStep, iMotor)

			Dim trigger = SSE.FromStartEvent(CType(c._ss_start_event(iStep, iMotor).PendingUserValue, StepSequencer.MoveTriggerType), Globals.GlobalAiObj, c._ss_cavityPressureID(iStep, iMotor).PendingUserValue)
			' A start event that maps to no item adds no trigger.
			If trigger <> SSE.Item.None Then s.AddItemFor(trigger, iStep, iMotor)

			' A delay item appears only for a non-zero pending delay.
			If c._ss_start_delay(iStep, iMotor).PendingUserValue <> 0 Then
				s.AddItemFor(SSE.Item.Timer, iStep, iMotor)
			End If

			Dim move = SSE.FromMovement(CType(c._ss_move_type(iStep, iMotor).PendingUserValue, StepSequencer.MoveToType))
			If move <> SSE.Item.None Then s.AddItemFor(move, iStep, iMotor)

			' Full speed with no switch-over is the default velocity (SetVelocityToDefault).
			If c._ss_stage1_sop(iStep, iMotor).PendingUserValue <> 0 Then
				' A non-zero switch-over position wins. Otherwise a slow velocity shows only when
				' it is below the maximum programmable velocity. Both items fill the velocity
				' slot, so a step gets one of them at most.
				s.AddItemFor(SSE.Item.SlowVelocity2, iStep, iMotor)
			ElseIf c._ss_stage1_vel(iStep, iMotor).PendingUserValue < c._max_pgm_vel_Ix16.PendingUserValue Then
				s.AddItemFor(SSE.Item.SlowVelocity1, iStep, iMotor)
			End If

			If c._ss_boost(iStep, iMotor).PendingUserValue <> 0 Then
				s.AddItemFor(SSE.Item.Boost, iStep, iMotor)
			End If

			' A sensitivity item is added only when no default PID is given. The step's PID is
			' compared with the three presets, and any other value counts as custom.
			If defaultPid Is Nothing Then
				If s._pidData = SensitivityData.Low Then
					s.AddItem(SSE.Item.LowSensitivity)
				ElseIf s._pidData = SensitivityData.Medium Then
					s.AddItem(SSE.Item.MediumSensitivity)
				ElseIf s._pidData = SensitivityData.High Then
					s.AddItem(SSE.Item.HighSensitivity)
				Else
					s.AddItem(SSE.Item.CustomSensitivity)
				End If
			End If
			steps.Add(panel)
		Next
		Return steps.ToArray()
	End Function

	''' <summary>
	''' Overridable hooks that run for every child added or removed, the label included. Both
	''' relayout the panel.
	''' </summary>
	Protected Overridable Sub OnItemAdded(ByVal e As ControlEventArgs)

		LayoutPanel()

	End Sub
	Protected Overridable Sub OnItemRemoved(ByVal e As ControlEventArgs)

		LayoutPanel()

	End Sub

	Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
		MyBase.OnControlAdded(e)
		OnItemAdded(e)
	End Sub
	Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
		MyBase.OnControlRemoved(e)
		OnItemRemoved(e)
	End Sub
	''' <summary>
	''' Also attached to each item's SizeChanged and to the parent's SizeChanged, so any of these
	''' resizes relays the panel out.
	''' </summary>
	Private Sub child_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUserStepNumber.SizeChanged

		LayoutPanel()

	End Sub

	Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
		MyBase.OnSizeChanged(e)

		LayoutPanel()
	End Sub
	Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
		MyBase.OnLocationChanged(e)

		LayoutPanel()
	End Sub
	Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
		MyBase.OnParentChanged(e)

		' Unhooks the old parent before hooking the new one, so that a replaced parent no longer
		' triggers layouts.
		If _layoutParent IsNot Nothing Then RemoveHandler _layoutParent.SizeChanged, AddressOf child_SizeChanged
		_layoutParent = Me.Parent
		If _layoutParent IsNot Nothing Then AddHandler _layoutParent.SizeChanged, AddressOf child_SizeChanged
	End Sub

	''' <summary>
	''' Sizes the panel to fit the label and all items in one row, adding a second row when the
	''' parent is too narrow, then places the items. For example, with items 50x40 and 60x30 and a
	''' label 40 wide, there are 3 children, so mw = 8 + 110 + 42 = 160, h = 40 and mh = 46.
	''' </summary>
	Private Sub LayoutPanel()

		Dim h As Integer = 0
		Dim mw As Integer = (Me.Controls.Count + 1) * 2 '2px between items and 2 for padding at ends
		Dim mh = 0

		'check item heights
		For i As Integer = 1 To Me.Controls.Count - 1
			Dim ctl As Control = Me.Controls(i)
			If ctl.Height > h Then h = ctl.Height
			'Accumulate the width for each item
			mw += ctl.Width
		Next
		mw += (lblUserStepNumber.Width + 2)
		mh = h + 6 'Pad 3px top and 3px bottom

		' Continuing the example, a parent 150 wide with a margin of 6 makes 166 >= 150. So mh
		' becomes 88 and mw becomes 144. Only one extra row is added, however many rows the items
		' then need.
		If Me.Parent IsNot Nothing AndAlso mw + Me.Margin.Horizontal >= Me.Parent.Width Then
			mh += h + 2
			mw = Me.Parent.Width - Me.Margin.Horizontal
		End If

		Me.Size = New System.Drawing.Size(mw, mh)

		' The label keeps its width and fills the height inside the padding.
		lblUserStepNumber.Size = New System.Drawing.Size(lblUserStepNumber.Width, mh - 6)
		lblUserStepNumber.Location = New System.Drawing.Point(2, 2)

		Dim iLeft As Integer = lblUserStepNumber.Width + 4
		Dim iX As Integer = iLeft
		Dim iY As Integer = 2
		For i As Integer = 1 To Me.Controls.Count - 1
			Dim ctl As Control = Me.Controls(i)
			' In the example, the first item goes at x = 44. The second would reach 96 + 2 + 60 =
			' 158 >= 144, so it wraps to x = 44, y = 44.
			If (iX + 2 + ctl.Width) >= mw Then
				iX = iLeft
				iY += (h + 2)
			End If
			' Centres each item vertically in a row of height h. A 30-high item in a 40-high row
			' gets y offset 5.
			ctl.Location = New System.Drawing.Point(iX, iY + (h - ctl.Height) \ 2)
			iX += (ctl.Width + 2)
		Next

	End Sub

	''' <summary>
	''' Copies the six start and end gains into the pending values for this step and motor. It does
	''' nothing while no PID data is set.
	''' </summary>
	Public Sub SavePid()

		If _pidData IsNot Nothing Then
			Globals.Controller._ss_P_Start(StepNumber, _motorNumber).PendingUserValue = _pidData.StartP
			Globals.Controller._ss_I_Start(StepNumber, _motorNumber).PendingUserValue = _pidData.StartI
			Globals.Controller._ss_D_Start(StepNumber, _motorNumber).PendingUserValue = _pidData.StartD
			Globals.Controller._ss_P_End(StepNumber, _motorNumber).PendingUserValue = _pidData.EndP
			Globals.Controller._ss_I_End(StepNumber, _motorNumber).PendingUserValue = _pidData.EndI
			Globals.Controller._ss_D_End(StepNumber, _motorNumber).PendingUserValue = _pidData.EndD
		End If

	End Sub

	''' <summary>
	''' Public removal by class. Preset, or any other unlisted class, throws.
	''' </summary>
	Public Sub RemoveItemOfClass(ByVal itemClass As SSE.ItemClass)

		Select Case itemClass
			Case SSE.ItemClass.Delay
				RemoveItemOfClass(DelayItem)
			Case SSE.ItemClass.Move
				RemoveItemOfClass(MoveItem)
			Case SSE.ItemClass.Sensitivity
				RemoveItemOfClass(SensitivityItem)
			Case SSE.ItemClass.Trigger
				RemoveItemOfClass(TriggerItem)
			Case SSE.ItemClass.Velocity
				RemoveItemOfClass(VelocityItem)
			Case SSE.ItemClass.Boost
				RemoveItemOfClass(BoostItem)
			Case Else
				Throw New ArgumentException(itemClass.ToString())
		End Select

	End Sub

	''' <summary>
	''' ByRef, so the slot field passed in is cleared as well as removed from Controls.
	''' </summary>
	Private Sub RemoveItemOfClass(ByRef control As SequenceStepItem)

		If control IsNot Nothing Then
			Me.Controls.Remove(control)
			control = Nothing
		End If

	End Sub

	''' <summary>Adds the item with the controller values its fields stand for (none for an item without fields).</summary>
	Friend Function AddItemFor(ByVal item As SSE.Item, ByVal iStep As Integer, ByVal iMotor As Integer) As SequenceStepItem
		' The same array is passed as both the values and the parameters of the item.
		Dim parameters = ItemParameters(item, iStep, iMotor)
		Return AddItem(item, parameters, parameters)
	End Function

	''' <summary>
	''' Maps an item to the controller variables behind its fields. Order matters: pressure and
	''' temperature list the value before the ID, while digital input lists the ID first. Unlisted
	''' items get Nothing.
	''' </summary>
	Private Shared Function ItemParameters(ByVal item As SSE.Item, ByVal iStep As Integer, ByVal iMotor As Integer) As CommittableVarBase()
		Dim c = Globals.Controller
		Select Case item
			Case SSE.Item.SP : Return New CommittableVarBase() {c._ss_start_sp(iStep, iMotor)}
			Case SSE.Item.Pressure, SSE.Item.Temperature : Return New CommittableVarBase() {c._ss_cavityPressureValue(iStep, iMotor), c._ss_cavityPressureID(iStep, iMotor)}
			Case SSE.Item.DigitalIn : Return New CommittableVarBase() {c._ss_cavityPressureID(iStep, iMotor), c._ss_cavityPressureValue(iStep, iMotor)}
			Case SSE.Item.Timer : Return New CommittableVarBase() {c._ss_start_delay(iStep, iMotor)}
			Case SSE.Item.MoveTo : Return New CommittableVarBase() {c._ss_move_to(iStep, iMotor)}
			Case SSE.Item.SlowVelocity1 : Return New CommittableVarBase() {c._ss_stage1_vel(iStep, iMotor)}
			Case SSE.Item.SlowVelocity2 : Return New CommittableVarBase() {c._ss_stage1_vel(iStep, iMotor), c._ss_stage1_sop(iStep, iMotor)}
			Case SSE.Item.Boost : Return New CommittableVarBase() {c._ss_boost(iStep, iMotor), c._ss_boost_delay(iStep, iMotor)}
			Case Else : Return Nothing
		End Select
	End Function

	Protected Overridable Function AddItem(ByVal item As SSE.Item, Optional ByVal values() As Object = Nothing, Optional ByVal parameters() As CommittableVarBase = Nothing) As SequenceStepItem
		Return AddItem(New SequenceStepItem(item, values, parameters))
	End Function

	''' <summary>
	''' Fills the class slot first, then clears the hostile classes. The Controls.Add call raises
	''' the layout hooks. Preset and unlisted classes throw before anything is added.
	''' </summary>
	Protected Overridable Function AddItem(ByVal itemControl As SequenceStepItem) As SequenceStepItem

		Select Case itemControl.ItemClass
			Case SSE.ItemClass.Delay
				AddElementOfClass(itemControl, DelayItem)
			Case SSE.ItemClass.Move
				AddElementOfClass(itemControl, MoveItem)
			Case SSE.ItemClass.Preset
				Throw New ArgumentException()
			Case SSE.ItemClass.Sensitivity
				AddElementOfClass(itemControl, SensitivityItem)
			Case SSE.ItemClass.Trigger
				AddElementOfClass(itemControl, TriggerItem)
			Case SSE.ItemClass.Velocity
				AddElementOfClass(itemControl, VelocityItem)
			Case SSE.ItemClass.Boost
				AddElementOfClass(itemControl, BoostItem)
			Case Else
				Throw New ArgumentException()
		End Select

		' Only delay, move, sensitivity, trigger and velocity are handled here as hostile classes.
		' Any other class throws after the slot has been filled, and then the new item is never
		' added to Controls.
		For Each hostileclass As SSE.ItemClass In itemControl.HostileTo
			Select Case hostileclass
				Case SSE.ItemClass.Delay
					RemoveElementOfClass(DelayItem)
				Case SSE.ItemClass.Move
					RemoveElementOfClass(MoveItem)
				Case SSE.ItemClass.Preset
					Throw New ArgumentException()
				Case SSE.ItemClass.Sensitivity
					RemoveElementOfClass(SensitivityItem)
				Case SSE.ItemClass.Trigger
					RemoveElementOfClass(TriggerItem)
				Case SSE.ItemClass.Velocity
					RemoveElementOfClass(VelocityItem)
				Case Else
					Throw New ArgumentException()
			End Select
		Next

		Me.Controls.Add(itemControl)

		' Removing before adding keeps a re-added control from getting a handler twice.
		RemoveHandler itemControl.Click, AddressOf child_Click
		RemoveHandler itemControl.SizeChanged, AddressOf child_SizeChanged
		AddHandler itemControl.Click, AddressOf child_Click
		AddHandler itemControl.SizeChanged, AddressOf child_SizeChanged

		Return itemControl

	End Function

	''' <summary>
	''' If the item is already in the slot, nothing happens. Otherwise the old item leaves Controls
	''' and the new one takes its slot. Adding the new item to Controls is left to the caller.
	''' </summary>
	Private Sub AddElementOfClass(ByVal newItemControl As SequenceStepItem, ByRef currentItemControl As SequenceStepItem)

		If newItemControl IsNot currentItemControl Then
			If currentItemControl IsNot Nothing Then Me.Controls.Remove(currentItemControl)
			currentItemControl = newItemControl
		End If

	End Sub
	Private Sub RemoveElementOfClass(ByRef currentItemControl As SequenceStepItem)

		If currentItemControl IsNot Nothing Then
			Me.Controls.Remove(currentItemControl)
			currentItemControl = Nothing
		End If

	End Sub

    ''' <summary>
    ''' Puts the items in a fixed order right after the label, from trigger through sensitivity.
    ''' Items whose SequenceStep is not this panel are skipped, and then the panel is laid out
    ''' again.
    ''' </summary>
    Protected Sub ReorderItems()
        Dim iIndex As Integer = 1
        For Each item As SequenceStepItem In {
            TriggerItem, DelayItem, MoveItem, VelocityItem, BoostItem, SensitivityItem
        }
            If (item IsNot Nothing) AndAlso (item.SequenceStep Is Me) Then
                Me.Controls.SetChildIndex(item, iIndex)
                iIndex += 1
            End If
        Next

        LayoutPanel()
    End Sub

    ''' <summary>
    ''' The start, end and travel of one step's move, plus whether it moves toward larger positions.
    ''' </summary>
    Private Structure MoveInformation
        Public sStartLoc As Single
        Public sEndLoc As Single
        Public sAmtTravel As Single
        Public isOpenMove As Boolean
    End Structure

	''' <summary>
	''' Replays every move from step 0 up to iStep, carrying each end position into the next step,
	''' and returns what it finds for iStep. For example, MOVE_TO -10 gives an end of 10, a travel
	''' of 10 and an open move. A following MOVE_BY 4 then ends at 6 with a travel of 4.
	''' </summary>
	Private Shared Function GetMoveInfo(ByVal iStep As Integer, ByVal iMotor As Integer) As MoveInformation

		Dim moveInfo As New MoveInformation()
		Dim sLastEndLoc As Single = 0.0F

		For iPreviousStep As Integer = 0 To iStep

			moveInfo.isOpenMove = False
			moveInfo.sStartLoc = sLastEndLoc

			Dim moveType = CType(Globals.Controller._ss_move_type(iPreviousStep, iMotor).PendingUserValue, StepSequencer.MoveToType)
			Select Case moveType
				Case StepSequencer.MoveToType.MOVE_TO
					moveInfo.sEndLoc = Math.Abs(Globals.Controller._ss_move_to(iPreviousStep, iMotor).PendingUserValue)
				Case StepSequencer.MoveToType.MOVE_BY
					moveInfo.sEndLoc = sLastEndLoc - Globals.Controller._ss_move_to(iPreviousStep, iMotor).PendingUserValue
				Case StepSequencer.MoveToType.MOVE_OPENED
					moveInfo.sEndLoc = Globals.Controller._stroke(iMotor).PendingUserValue
				Case StepSequencer.MoveToType.MOVE_CLOSED
					moveInfo.sEndLoc = 0.0F
				Case StepSequencer.MoveToType.OSCILLATE_MOVE
					moveInfo.sEndLoc = sLastEndLoc 'Just an example. Don't know what a presentation for oscillate should look like.
				Case StepSequencer.MoveToType.POS_PROFILE
					moveInfo.sEndLoc = sLastEndLoc 'Just an example. Don't know what a presentation for this should look like.
				Case StepSequencer.MoveToType.PRE_PROFILE
					moveInfo.sEndLoc = sLastEndLoc
			End Select

			moveInfo.sAmtTravel = Math.Abs(moveInfo.sStartLoc - moveInfo.sEndLoc)

			'Assume negative test is an open move.
			If (Math.Sign(moveInfo.sStartLoc - moveInfo.sEndLoc) = -1) Then moveInfo.isOpenMove = True

			sLastEndLoc = moveInfo.sEndLoc
			' Oscillate and profile moves are reported as spanning 0 to the full stroke, while the
			' next step still starts from the end position carried over before this. PRE_PROFILE
			' instead ends at half the stroke, and that end carries forward.
			If moveType = StepSequencer.MoveToType.OSCILLATE_MOVE Or moveType = StepSequencer.MoveToType.POS_PROFILE Or moveType = StepSequencer.MoveToType.PRE_PROFILE Then

				moveInfo.sStartLoc = 0
				moveInfo.sEndLoc = Globals.Controller._stroke(iMotor).PendingUserValue
				moveInfo.sAmtTravel = Math.Abs(moveInfo.sStartLoc - moveInfo.sEndLoc)

				If moveType = StepSequencer.MoveToType.PRE_PROFILE Then
					moveInfo.sEndLoc = Globals.Controller._stroke(iMotor).PendingUserValue / 2
					moveInfo.sAmtTravel = Math.Abs(moveInfo.sStartLoc - moveInfo.sEndLoc)
					sLastEndLoc = moveInfo.sEndLoc
				End If


			End If
		Next

		Return moveInfo

	End Function

	''' <summary>
	''' Once an item exists, the label copies the margin of the first item and becomes a square of
	''' that item's height.
	''' </summary>
	Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
		MyBase.OnLayout(levent)

		If Me.Controls.Count <= 1 Then Return

		If Me.Controls(0).Height <> Me.Controls(1).Height Then
			Me.Controls(0).Margin = Me.Controls(1).Margin
			Me.Controls(0).Size = New Size(Me.Controls(1).Height, Me.Controls(1).Height)
		End If

	End Sub


	''' <summary>
	''' Label clicks, and item clicks through AddItem, are raised as clicks of the panel itself.
	''' </summary>
	Private Sub child_Click(sender As Object, e As EventArgs) Handles lblUserStepNumber.Click
		Me.OnClick(e)
	End Sub

End Class
