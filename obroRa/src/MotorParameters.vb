' Keeps each motor's configuration, status counters and step-sequencer settings as arrays of
' IoVar-derived objects, gives each element a "p" address in InitMotorArrays, and fills them from
' the device server in ReadMotorParameters. Per-motor arrays are indexed by motor, and sequencer
' arrays by (step, motor). The nested var classes choose which HmiChanged state to raise when a
' pending value moves away from the device value. InsertDefaultStep, MoveStep, CopyMotor and the
' other editing helpers change only pending values. ValidateSequenceSteps checks one motor's
' pending sequence and collects the errors in an SSErrorTable, which EncodeError turns into
' localized text.
Imports RALBETO.Framework
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Plotting
Imports Splat

Partial Public Class MotorParameters
    Implements Splat.IEnableLogger


    ''' <summary>
    ''' Upper bound on motor slots, and the size of every per-motor array. The number of motors
    ''' actually in use comes from Globals.giNumMotorsMinusOne and can be smaller.
    ''' </summary>
    Public Const MaxMotors As Integer = 24
    ''' <summary>
    ''' Number of step slots per motor, used as the first dimension of each sequencer array.
    ''' ValidateCompleteness uses the literal 8 and the 2-D InitializeLive loops 0 To 7, so both
    ''' have to follow any change to this value.
    ''' </summary>
    Public Const MaxNumSteps As Integer = 8

    ''' <summary>
    ''' Builds the process name of an element from its motor and step index. One-dimensional arrays
    ''' are initialized with step 0, so their lambdas ignore the step argument.
    ''' </summary>
    Private Delegate Function GetAddress(ByVal iMotor As Integer, ByVal iStep As Integer) As String


    ''' <summary>
    ''' Each per-motor array below has one var per slot, created by InitMotorArrays. Until that call
    ''' every element is Nothing, so nothing may read these arrays before it runs.
    ''' </summary>
    Public _enabled(MaxMotors - 1) As MotorEnabledVar
    Public _stroke(MaxMotors - 1) As MotorStrokeVar
    Public _closed_pos(MaxMotors - 1) As MotorClosedPosVar
    Public _pre_load(MaxMotors - 1) As MotorParamVar(Of Single)
    Public _PinType(MaxMotors - 1) As MotorSetupControlParamVar(Of Integer)
    Public _SynPID_Jog_speed(MaxMotors - 1) As MotorSetupControlParamVar(Of Single)

    ''' <summary>
    ''' Injection number a motor belongs to, which RepairRecipeValues forces to 1 or 2.
    ''' ZoneAssignmentToSP also compares it with SPIndex + 1.
    ''' </summary>
    Public _ZoneAssignment(MaxMotors - 1) As IoVar(Of Integer)
    Public _cnts_per_mm(MaxMotors - 1) As MotorSetupControlParamVar(Of Single)
    Public _max_travel(MaxMotors - 1) As MotorParamVar(Of Single)

    Public _motor_index(MaxMotors - 1) As IoVar(Of Integer)
    Public _control_mode(MaxMotors - 1) As MotorControlModeVar
    Public _valve_type(MaxMotors - 1) As MotorControlParamVar(Of Integer)
    Public _Pressure_Following_P(MaxMotors - 1) As IoVar(Of Single)
    Public _Pressure_Following_I(MaxMotors - 1) As IoVar(Of Single)
    Public _Pressure_Following_D(MaxMotors - 1) As IoVar(Of Single)


    ' Motor Maintenance and status
    Public _nuGate_Opened_Counts(MaxMotors - 1) As IoVar(Of Single)
    Public _nuGate_Closed_Counts(MaxMotors - 1) As IoVar(Of Single)
    Public _calibration_status(MaxMotors - 1) As CalibrationStatusVar
    Public _preload_status(MaxMotors - 1) As PreloadStatusVar

    'process monitoring faults
    Public p_ss_notdone_counter(MaxMotors - 1) As IoVar(Of Integer)
    Public p_pin_opened_counter(MaxMotors - 1) As IoVar(Of Integer)
    Public p_forced_closed_counter(MaxMotors - 1) As IoVar(Of Integer)
    Public p_fe_total_counter(MaxMotors - 1) As IoVar(Of Integer)
    Public p_fe_recovery_ok_counter(MaxMotors - 1) As IoVar(Of Integer)
    Public p_fe_recovery_notok_counter(MaxMotors - 1) As IoVar(Of Integer)
    ' Step Sequencer
    Public _ss_num_steps(MaxMotors - 1) As IoVar(Of Integer)
    ''' <summary>
    ''' Sequencer arrays are indexed (step, motor). The GetAddress delegate and most method
    ''' parameters use the opposite order, (motor, step).
    ''' </summary>
    Public _ss_start_event(MaxNumSteps - 1, MaxMotors - 1) As MotorMoveTriggerVar
    Public _ss_start_sp(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_start_delay(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_move_type(MaxNumSteps - 1, MaxMotors - 1) As MotorMoveToVar
    Public _ss_move_to(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_stage1_vel(MaxNumSteps - 1, MaxMotors - 1) As MotorVelocityVar
    Public _ss_stage1_sop(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_stage2_vel(MaxNumSteps - 1, MaxMotors - 1) As MotorVelocityVar
    Public _ss_P_Start(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_I_Start(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_D_Start(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)

    Public _ss_P_End(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_I_End(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_D_End(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Single)
    Public _ss_cavityPressureID(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Integer)
    ''' <summary>
    ''' Trigger threshold paired with _ss_cavityPressureID at the same (step, motor). Its AiID
    ''' property returns the ID held in that slot.
    ''' </summary>
    Public _ss_cavityPressureValue(MaxNumSteps - 1, MaxMotors - 1) As CavityPressureTriggerVar

    ''' <summary>
    ''' Point lists for each motor's pressure profile. They are exposed through the default property
    ''' ActiveProfile and cleared by SetProfileToDefault.
    ''' </summary>
    Public PressureProfiles As New PressureProfileCollection
    ''' <summary>
    ''' Boost values are Double, unlike the Single step fields. They use their own address block
    ''' rather than an offset inside GetStepAddress's 16-address step block.
    ''' </summary>
    Public _ss_boost(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Double)
    Public _ss_boost_delay(MaxNumSteps - 1, MaxMotors - 1) As IoVar(Of Double)

    ''' <summary>
    ''' Base address for _cnts_per_mm, so motor i is read from p(6600 + i).
    ''' </summary>
    Public Const p_MotorSeed = 6600
    Public Const p_NumMotorParamsPerMotor = 50

    ''' <summary>
    ''' Id of the persistent status-bar message posted by ValidatePinOpenedAtSOI, or -1 when no
    ''' message is showing. checkOpenAtSOI removes the message and resets this field once an
    ''' injection is found valid again.
    ''' </summary>
    Private errorID As Integer = -1

    ''' <summary>
    ''' Trigger items are computed once, when the type is initialized. ValidateTriggerAvailability
    ''' filters them for each motor with SSE.IsConfigurationValid.
    ''' </summary>
    Private Shared _triggerItems() As SSE.Item = SSE.ItemsOfClass(SSE.ItemClass.Trigger)
    ''' <summary>
    ''' The array order matters. ValidateTriggerAvailability requires opening triggers in this order
    ''' (MC before SOI), and closing triggers strictly in the order EOI then MO.
    ''' </summary>
    Private Shared _openingTriggers As SSE.Item() = {SSE.Item.MC, SSE.Item.SOI}
    Private Shared _closingTriggers As SSE.Item() = {SSE.Item.EOI, SSE.Item.MO}

    ''' <summary>
    ''' Single-valued var whose text forms and change test use the controller's standard format and
    ''' decimal places. A difference smaller than the displayed precision therefore does not count
    ''' as a user change.
    ''' </summary>
    Public Class MotorSingleVar
        Inherits IoVar(Of Single)

        Public Overrides Function ToIoString() As String
            ' The IO text uses the format for the live-value selector, while ToString below uses
            ' the format for the pending-value selector.
            Return Me.PendingIoValue.ToString(Globals.Controller.Capabilities.StdSingleFormat(ValueSelector.LiveValue))
        End Function

        Public Overrides Function ToString() As String
            Return Me.PendingUserValue.ToString(Globals.Controller.Capabilities.StdSingleFormat(ValueSelector.PendingValue))
        End Function

        Public Overrides ReadOnly Property HasUserChange As Boolean
            Get
                ' Example: with 2 places, UserValue 1.234 and PendingUserValue 1.2349 both round
                ' to 1.23, so no change is reported. A pending 1.236 rounds to 1.24 and is
                ' reported.
                Dim places = Globals.Controller.Capabilities.StdDecimalPlaces(ValueSelector.PendingValue)
                Return Math.Round(UserValue, places) <> Math.Round(PendingUserValue, places)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Stroke length kept to two decimal places, both when the user sets it and when a device value
    ''' initializes it.
    ''' </summary>
    Public Class MotorStrokeVar
        Inherits MotorSingleVar
        ''' <summary>
        ''' Shared by all instances. ReadMotorParameters sets it to False only for the stroke read
        ''' and then sets it back to True.
        ''' </summary>
        Public Shared AllowStrokeToAffectOpen As Boolean = False

        Public Sub New()
        End Sub

        Public Overrides Property PendingIoValue() As Single
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(ByVal Value As Single)
                ' Rounding happens before the comparison. Writing 3.141 and then 3.144 stores 3.14
                ' both times, so the second write changes nothing.
                Value = Math.Round(Value, 2)
                If IsDifferent(PendingIoValue, Value) Then
                    MyBase.PendingIoValue = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' A value read from the device is rounded the same way, so it is held at the same
        ''' precision as a value the user entered.
        ''' </summary>
        Public Overrides Sub Initialize(value As Single)
            value = Math.Round(value, 2)
            MyBase.Initialize(value)
        End Sub
    End Class
    ''' <summary>
    ''' Closed position, rounded to two decimals. When the same motor's pending stroke would be
    ''' larger than it, the stroke is pulled down to match.
    ''' </summary>
    Public Class MotorClosedPosVar
        Inherits MotorSingleVar
        Sub New()

        End Sub
        Public Overrides Property PendingIoValue() As Single
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(ByVal Value As Single)
                Value = Math.Round(Value, 2)
                If IsDifferent(PendingIoValue, Value) Then
                    MyBase.PendingIoValue = Value
                    ' The stroke is clamped only when the new value also differs from the device
                    ' value. Setting the pending value back to what the device holds leaves the
                    ' stroke alone.
                    If IsDifferent(Me.IoValue, Value) Then
                        UpdateStrokeOpen(Value)
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Unlike the setter, initialization always clamps. After ReadMotorParameters reads the
        ''' closed positions, each motor's stroke is therefore no larger than its closed position.
        ''' </summary>
        Public Overrides Sub Initialize(ByVal value As Single)
            value = Math.Round(value, 2)
            MyBase.Initialize(value)
            UpdateStrokeOpen(value)
        End Sub

        ''' <summary>
        ''' Reaches the stroke through Globals.Controller at this var's MajorIndex, so the var must
        ''' belong to that controller's arrays. Example: closed position 5.0 with a pending stroke
        ''' of 8.0 sets the stroke to 5.0, while a stroke of 4.0 is kept. The process report prints
        ''' closed minus stroke as the opened position, and this clamp keeps that value from going
        ''' below zero.
        ''' </summary>
        Private Sub UpdateStrokeOpen(value As Single)
            If Globals.Controller._stroke(Me.MajorIndex).PendingIoValue > value Then
                Globals.Controller._stroke(Me.MajorIndex).PendingIoValue = value
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Generic parameter that raises HmiChanged with MotorGeneral. This happens when a pending
    ''' value is set that differs both from the current pending value and from the device value.
    ''' </summary>
    Public Class MotorParamVar(Of T As IComparable)
        Inherits IoVar(Of T)

        Public Overrides Property PendingIoValue() As T
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(ByVal Value As T)
                ' The first comparison skips writes that change nothing. The second flags the HMI
                ' only when the pending value now disagrees with the device, so restoring the
                ' device value raises no state.
                If IsDifferent(PendingIoValue, Value) Then
                    MyBase.PendingIoValue = Value
                    If IsDifferent(Me.IoValue, Value) Then
                        Globals.Controller.HmiChanged.PendingIoValue = ControllerParameters.PLCState.MotorGeneral
                    End If
                End If
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Setup-level parameter. When a device value changes after the first read, the active recipe
    ''' is marked for saving and the var is pushed through SetupUpdater. A user edit raises two HMI
    ''' states.
    ''' </summary>
    Public Class MotorSetupControlParamVar(Of T As IComparable)
        Inherits IoVar(Of T)
        Private _firstTime As Boolean = True

        Public Sub New()
        End Sub
        Public Overrides Sub Initialize(ByVal value As T)
            ' The comparison is made before MyBase.Initialize runs, so the incoming value is
            ' tested against the value the var held before this call.
            Dim showdialog = False
            If _firstTime Then
                _firstTime = False   ' memory value, if not like this, will trash the active recipe 
            Else
                showdialog = IsDifferent(value, IoValue)
            End If

            MyBase.Initialize(value)
            ' This only happens on reads after the first one, and only when the value moved.
            ' Example: a second read returning 2.5 where 2.0 was held saves the recipe and updates
            ' the setup, while a first read never does.
            If showdialog Then
                Globals.MustSaveActiveRecipe()
                SetupUpdater.TheUpdater.Update(Me)
            End If
        End Sub
        Public Overrides Property PendingIoValue() As T
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(ByVal Value As T)
                If IsDifferent(PendingIoValue, Value) Then
                    MyBase.PendingIoValue = Value
                    If IsDifferent(Me.IoValue, Value) Then
                        ' Two states are written in turn to the same HmiChanged var: SetupExecute,
                        ' then MotorControl.
                        Globals.Controller.HmiChanged.PendingIoValue = ControllerParameters.PLCState.SetupExecute
                        Globals.Controller.HmiChanged.PendingIoValue = ControllerParameters.PLCState.MotorControl
                    End If
                End If
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Enable flag. It inherits from MotorControlParamVar but raises MotorEnabled instead of
    ''' MotorControl, and on user edits it keeps the matching analog input's type in line with the
    ''' flag.
    ''' </summary>
    Public Class MotorEnabledVar
        Inherits MotorControlParamVar(Of Boolean)
        Sub New()
        End Sub

        Public Overrides Property PendingIoValue() As Boolean
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(ByVal Value As Boolean)
                If IsDifferent(PendingIoValue, Value) Then
                    MyBase.PendingIoValue = Value
                    If IsDifferent(Me.IoValue, Value) Then
                        Globals.Controller.HmiChanged.PendingIoValue = ControllerParameters.PLCState.MotorEnabled
                    End If
                End If
            End Set
        End Property


        Public Overrides Property PendingUserValue() As Boolean
            Get
                Return MyBase.PendingUserValue
            End Get
            Set(ByVal Value As Boolean)
                ' Uses a plain <> comparison, so setting the same Boolean again does nothing,
                ' including the analog-type update.
                If PendingUserValue <> Value Then
                    MyBase.PendingUserValue = Value    ' User Value - might not Be pending as might be the value stored on the PLC
                    If Globals.Controller.Capabilities.HasMotorAnalogInput(ValueSelector.LiveValue) Then
                        ' The motor index is found by a reference search in
                        ' Globals.Controller._enabled, so this var must be an element of that
                        ' array. On a controller with motor analog inputs, enabling sets that AI's
                        ' type to Pressure and disabling sets it to NotUsed.
                        Dim indx = Array.IndexOf(Globals.Controller._enabled, Me)
                        Globals.GlobalAiObj._type(indx).PendingUserValue = If(Value, CInt(AiObject.AiType.Pressure), CInt(AiObject.AiType.NotUsed))
                    End If
                End If
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Control parameter that raises MotorControl when a pending change differs from the device
    ''' value. MotorEnabledVar derives from it and raises a different state instead.
    ''' </summary>
    Public Class MotorControlParamVar(Of T As IComparable)
        Inherits IoVar(Of T)

        Public Overrides Property PendingIoValue() As T
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(ByVal Value As T)
                If IsDifferent(PendingIoValue, Value) Then
                    MyBase.PendingIoValue = Value
                    If IsDifferent(Me.IoValue, Value) Then
                        Globals.Controller.HmiChanged.PendingIoValue = ControllerParameters.PLCState.MotorControl
                    End If
                End If
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Control mode stored as an Integer and read back as a ControlMode through Mode.
    ''' ProfileNeeded, ValidateSequenceSteps and checkOpenAtSOI compare it with KeepPinClosedControl
    ''' to skip a motor.
    ''' </summary>
    Public Class MotorControlModeVar
        Inherits IoVar(Of Integer)

        Public ReadOnly Property Mode As ControlMode
            Get
                Return CType(PendingUserValue, ControlMode)
            End Get
        End Property

        <XML.MemberPersists(IsAttribute:=True, IsWriteOnly:=True)>
        Public ReadOnly Property ControlModeText As String
            Get
                ' Persisted as a write-only attribute. KeepPinClosedControl gives an empty string.
                ' Any other mode gives its number, a period and a space, then its localized
                ' description, for example "2. " followed by the text for mode 2.
                If Me.Mode = ControlMode.KeepPinClosedControl Then
                    Return String.Empty
                End If
                Return PendingUserValue.ToString & ". " & Language.EnumDescription_I18N(GetType(LanguageI18N), CType(PendingUserValue, ControlMode))
            End Get

        End Property


        Public Overrides Property PendingIoValue() As Integer
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(ByVal Value As Integer)
                If IsDifferent(PendingIoValue, Value) Then
                    MyBase.PendingIoValue = Value
                    If IsDifferent(Me.IoValue, Value) Then
                        Globals.Controller.HmiChanged.PendingIoValue = ControllerParameters.PLCState.MotorControl
                    End If
                End If
            End Set
        End Property

        Public Overrides Property PendingUserValue() As Integer
            Get
                Return MyBase.PendingUserValue
            End Get
            Set(ByVal Value As Integer)
                ' The user-value setter only passes the value to the base and raises no HMI state.
                ' Only a pending IO change raises one.
                If PendingUserValue <> Value Then
                    MyBase.PendingUserValue = Value   ' User Value - might not Be pending as might be the value stored on the PLC
                End If
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Start-event code for a step. StartEventText gives the MoveTriggerType name of the pending
    ''' value; it is written to XML as a write-only attribute and printed in the process report.
    ''' </summary>
    Public Class MotorMoveTriggerVar
        Inherits IoVar(Of Integer)

        <XML.MemberPersists(IsAttribute:=True, IsWriteOnly:=True)>
        Public ReadOnly Property StartEventText As String
            Get
                Return CType(PendingUserValue, StepSequencer.MoveTriggerType).ToString()
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Move-type code for a step. MoveTypeText gives its MoveToType name for XML and for the
    ''' process report.
    ''' </summary>
    Public Class MotorMoveToVar
        Inherits IoVar(Of Integer)


        <XML.MemberPersists(IsAttribute:=True, IsWriteOnly:=True)>
        Public ReadOnly Property MoveTypeText As String
            Get
                Return CType(PendingUserValue, StepSequencer.MoveToType).ToString()
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Velocity whose IO range runs from 0.05 up to the live maximum program velocity. The bounds
    ''' are Shadows members exposed through IMotorMassagedRangedVar, so code that holds the var as
    ''' its base type sees the base members instead.
    ''' </summary>
    Public Class MotorVelocityVar
        Inherits MotorSingleVar
        Implements IMotorMassagedRangedVar


        Public Shadows ReadOnly Property MinIoValue As Single Implements IMotorMassagedRangedVar.MinIoValue
            Get
                Return 0.05
            End Get
        End Property

        Public Shadows ReadOnly Property MaxIoValue As Single Implements IMotorMassagedRangedVar.MaxIoValue
            Get
                Return Globals.Controller._max_pgm_vel_Ix16.IoValue
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Pressure threshold for a step trigger. Its analog input comes from the matching
    ''' _ss_cavityPressureID. It clamps device values below zero to zero before conversion, and it
    ''' saves and recalls its user value through XML with pressure-unit conversion.
    ''' </summary>
    Public Class CavityPressureTriggerVar
        Inherits PressureVar
        Implements IMotorMassagedRangedVar
        Implements XML.IRecallSave


        Shadows ReadOnly Property MinIoValue As Single Implements IMotorMassagedRangedVar.MinIoValue
            Get
                Return 0.0F
            End Get
        End Property

        Shadows ReadOnly Property MaxIoValue As Single Implements IMotorMassagedRangedVar.MaxIoValue
            Get
                Return Single.MaxValue
            End Get
        End Property

        Protected Overrides ReadOnly Property AiID As Integer
            Get
                ' MinorIndex is the step and MajorIndex the motor, as set by the 2-D
                ' InitMotorArray, so this reads the ID in the same (step, motor) slot.
                Return Globals.Controller._ss_cavityPressureID(MinorIndex, MajorIndex).PendingUserValue
            End Get
        End Property

        Protected Overrides Function IoToUserValue(value As Single) As Single
            ' With bounds of 0 and Single.MaxValue, only negative values change. For example, -3.0
            ' becomes 0.0, while 1500.0 passes through unchanged.
            If value < MinIoValue Then
                value = MinIoValue
            ElseIf value > MaxIoValue Then
                value = MaxIoValue
            End If
            Return MyBase.IoToUserValue(value)
        End Function

        Public Overloads Sub Recall(ByVal elem As System.Xml.XmlElement, ByVal suppressPrompt As Boolean, ByVal owner As Object, ByVal pressureUnits As Globals.PressureUnitsType) Implements XML.IRecallSave.Recall
            ' Only the first text child of the element is used; if there is none, the pending
            ' value stays as it was. The stored number is taken to be in the pressureUnits passed
            ' in and is converted to the units currently set in My.Settings.
            For Each node As System.Xml.XmlNode In elem.ChildNodes
                If node.NodeType = System.Xml.XmlNodeType.Text Then
                    Dim value = Serializer.FromFile(Of Single)(DirectCast(node, System.Xml.XmlText).Value)
                    PendingUserValue = Globals.ConvertPressureUnits(value, pressureUnits, CType(My.Settings.PressureUnits, Globals.PressureUnitsType), Nothing)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Writes the var's address as the PAddress attribute and the pending user value as text,
        ''' in the pressure units currently selected.
        ''' </summary>
        Public Sub Save(ByVal writer As System.Xml.XmlWriter, ByVal owner As Object) Implements XML.IRecallSave.Save
            writer.WriteAttributeString("PAddress", MyBase.PAddress)
            writer.WriteString(PendingUserValue.ToString())
        End Sub

    End Class
    ''' <summary>
    ''' Reference wrapper around a PointF. Because Point is a field, Point.X = Value changes the
    ''' stored struct itself. The same assignment through a property would not be allowed, because
    ''' the property returns a copy.
    ''' </summary>
    Private Class FauxProfilePoint
        Public Point As PointF

        Public Property X() As Single
            Get
                Return Point.X
            End Get
            Set(ByVal Value As Single)
                Point.X = Value
            End Set
        End Property
        Public Property Y() As Single
            Get
                Return Point.Y
            End Get
            Set(ByVal Value As Single)
                Point.Y = Value
            End Set
        End Property

        Public Sub New()
        End Sub
        Public Sub New(ByVal point As PointF)
            Me.Point = point
        End Sub


    End Class

    ''' <summary>
    ''' Maps the device's calibration status code to a hardware alarm type. The motor's device
    ''' enable flag is checked first, so a disabled motor always maps to Unknown, whatever code it
    ''' reports.
    ''' </summary>
    Public Class CalibrationStatusVar
        Inherits AlarmValueIoVar

        Protected Overrides Function GetAlarmType(value As Integer) As HardwareAlarm.AlarmType
            If Not Globals.Controller._enabled(Me.MajorIndex).IoValue Then 'motor disabled, no status
                Return HardwareAlarm.AlarmType.Unknown
            End If
            ' NOT_DEFINED and PROGRESS mean no alarm (Unknown). Each listed error code has its own
            ' alarm type, and any code outside these cases throws NotImplementedException.
            Select Case CType(value, Globals.CalibrationStatus)
                Case Globals.CalibrationStatus.NOT_DEFINED, Globals.CalibrationStatus.PROGRESS
                    Return HardwareAlarm.AlarmType.Unknown
                Case Globals.CalibrationStatus.ERR_NOT_ENOUGH_MOVEMENT
                    Return HardwareAlarm.AlarmType.NozzleCalibrationNotEnoughMovement
                Case Globals.CalibrationStatus.ERR_DID_NOT_MOVE
                    Return HardwareAlarm.AlarmType.NozzleCalibrationDidNotMove
                Case Globals.CalibrationStatus.ERR_REVERSE
                    Return HardwareAlarm.AlarmType.NozzleCalibrationReverse
                Case Globals.CalibrationStatus.ERR_CANT_FIND_LIMIT
                    Return HardwareAlarm.AlarmType.NozzleCalibrationCantFindLimit
                Case Globals.CalibrationStatus.ERR_STUCK_AT_LIMIT
                    Return HardwareAlarm.AlarmType.NozzleCalibrationStuckAtLimit
                Case Globals.CalibrationStatus.ERR_DIDNT_CLOSE
                    Return HardwareAlarm.AlarmType.NozzleCalibrationFailedToClose
                Case Globals.CalibrationStatus.ERR_MOTOR_DIDNT_ENABLE
                    Return HardwareAlarm.AlarmType.NozzleCalibrationMotorDidNotEnable
                Case Globals.CalibrationStatus.ERR_HOME_CURRENT_TIMEOUT
                    Return HardwareAlarm.AlarmType.NozzleCalibrationMotorDidNotReachHomeCurrent
                Case Globals.CalibrationStatus.ERR_MOTOR_DIDNT_MOVE_FROM_STOP
                    Return HardwareAlarm.AlarmType.NozzleCalibrationMotorDidNotMoveFromHardStop
                Case Else
                    Throw New NotImplementedException

            End Select
        End Function
    End Class

    ''' <summary>
    ''' Same scheme as CalibrationStatusVar, applied to preload status. A disabled motor, or a
    ''' not-defined or in-progress code, gives Unknown. Three error codes map to alarms, and
    ''' anything else throws NotImplementedException.
    ''' </summary>
    Public Class PreloadStatusVar
        Inherits AlarmValueIoVar

        Protected Overrides Function GetAlarmType(value As Integer) As HardwareAlarm.AlarmType
            If Not Globals.Controller._enabled(Me.MajorIndex).IoValue Then 'motor disabled, no status
                Return HardwareAlarm.AlarmType.Unknown
            End If
            Select Case CType(value, Globals.PreloadStatus)
                Case Globals.PreloadStatus.NOT_DEFINED, Globals.PreloadStatus.PROGRESS
                    Return HardwareAlarm.AlarmType.Unknown
                Case Globals.PreloadStatus.ERR_FAILED_TO_FIND_GATE
                    Return HardwareAlarm.AlarmType.preload_failed_to_find_gate
                Case Globals.PreloadStatus.ERR_FAILED_TO_GET_BACK
                    Return HardwareAlarm.AlarmType.preload_failed_to_move_back
                Case Globals.PreloadStatus.ERR_REACHED_MAX_CALIB_TRAVEL
                    Return HardwareAlarm.AlarmType.preload_reached_max_travel
                Case Else
                    Throw New NotImplementedException

            End Select
        End Function


    End Class

    ''' <summary>
    ''' True when the motor is enabled in the pending values and its zone value equals InjID. The
    ''' zone value is 1 or 2 once RepairRecipeValues has run.
    ''' </summary>
    Public Function ZoneAssignmentToInj(InjID As Integer, iMotor As Integer) As Boolean
        If _enabled(iMotor).PendingUserValue = True Then
            If _ZoneAssignment(iMotor).PendingUserValue = InjID Then 'zone assignment
                Return True
            End If

        End If
        Return False
    End Function
    ''' <summary>
    ''' Lists the 1-based numbers of the motors assigned to injection InjID. Example: motors 0 and 2
    ''' build "1,3,", the last comma is removed, and splitting "1,3" into at most 2 parts gives
    ''' {"1", "3"}. With no match an empty array is returned, so callers can test Count &gt; 0.
    ''' </summary>
    Public Function ZoneAssignmentToInj(InjID As Integer) As String()

        Dim AssignedInj As Integer = 0
        Dim strNozzles As String = ""
        For iMotor As Integer = 0 To giNumMotorsMinusOne
            If ZoneAssignmentToInj(InjID, iMotor) Then
                AssignedInj += 1
                strNozzles += (iMotor + 1).ToString() + ","
            End If
        Next
        If strNozzles <> "" Then
            strNozzles = strNozzles.Remove(strNozzles.LastIndexOf(","), 1)
            strNozzles = strNozzles.Trim
            Return strNozzles.Split({","c}, AssignedInj)
        Else
            Return New String() {}
        End If
    End Function

    ''' <summary>
    ''' Matches a step whose start event is SP1, on an enabled motor whose zone value equals SPIndex
    ''' + 1. SPIndex 0 therefore selects zone 1 and SPIndex 1 selects zone 2; the trigger must be
    ''' SP1 in both cases.
    ''' </summary>
    Public Function ZoneAssignmentToSP(SPIndex As Integer, iMotor As Integer, iStep As Integer) As Boolean
        If _enabled(iMotor).PendingUserValue = True Then
            If _ZoneAssignment(iMotor).PendingUserValue = SPIndex + 1 Then 'zone assignment
                If _ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SP1 Then
                    Return True
                End If
            End If

        End If
        Return False
    End Function
    ''' <summary>
    ''' Exit For lists each motor only once, at its first matching step. Only steps below the
    ''' motor's pending step count are examined, and the result has the same format as
    ''' ZoneAssignmentToInj.
    ''' </summary>
    Public Function ZoneAssignmentToSP(SPIndex As Integer) As String()

        Dim AssignedSP As Integer = 0
        Dim strNozzles As String = ""
        For iMotor As Integer = 0 To giNumMotorsMinusOne
            For iStep As Integer = 0 To _ss_num_steps(iMotor).PendingUserValue - 1
                If ZoneAssignmentToSP(SPIndex, iMotor, iStep) Then
                    AssignedSP += 1
                    strNozzles += (iMotor + 1).ToString() + ","
                    Exit For
                End If
            Next
        Next
        If strNozzles <> "" Then
            strNozzles = strNozzles.Remove(strNozzles.LastIndexOf(","), 1)
            strNozzles = strNozzles.Trim
            Return strNozzles.Split({","c}, AssignedSP)
        Else
            Return New String() {}
        End If

    End Function
    ''' <summary>
    ''' Matches a step of an enabled motor whose start event is MC_OFF. The zone assignment plays no
    ''' part.
    ''' </summary>
    Public Function ZoneAssignmentToMold(iMotor As Integer, iStep As Integer) As Boolean
        If _enabled(iMotor).PendingUserValue = True Then ' start of cycle force close or end of mold open (or aux cycle)
            If _ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.MC_OFF Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Lists the 1-based numbers of enabled motors that have at least one MC_OFF-triggered step,
    ''' each motor once.
    ''' </summary>
    Public Function ZoneAssignmentToMold() As String()

        Dim AssignedMold As Integer = 0
        Dim strNozzles As String = ""
        For iMotor As Integer = 0 To giNumMotorsMinusOne
            For iStep As Integer = 0 To _ss_num_steps(iMotor).PendingUserValue - 1
                If ZoneAssignmentToMold(iMotor, iStep) Then
                    AssignedMold += 1
                    strNozzles += (iMotor + 1).ToString() + ","
                    Exit For
                End If
            Next
        Next
        If strNozzles <> "" Then
            strNozzles = strNozzles.Remove(strNozzles.LastIndexOf(","), 1)
            strNozzles = strNozzles.Trim
            Return strNozzles.Split({","c}, AssignedMold)
        Else
            Return New String() {}
        End If

    End Function
    ''' <summary>
    ''' injectionNumber 1 selects SwitchOverPointForInj1, and any other value selects
    ''' SwitchOverPointForInj2. IIf evaluates both branches and returns Object, which is why CInt is
    ''' applied before the comparison.
    ''' </summary>
    Public Function ZoneUsedSOP(injectionNumber As Integer, iMotor As Integer, iStep As Integer) As Boolean
        If _enabled(iMotor).PendingUserValue = True Then
            If _ss_start_event(iStep, iMotor).PendingUserValue = CInt(IIf(injectionNumber = 1, StepSequencer.MoveTriggerType.SwitchOverPointForInj1, StepSequencer.MoveTriggerType.SwitchOverPointForInj2)) Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Lists the 1-based numbers of enabled motors that have a step triggered by that injection's
    ''' switch-over point, each motor once.
    ''' </summary>
    Public Function ZoneUsedSOP(injectionNumber As Integer) As String()

        Dim AssignedInj As Integer = 0
        Dim strNozzles As String = ""
        For iMotor As Integer = 0 To giNumMotorsMinusOne
            For iStep As Integer = 0 To _ss_num_steps(iMotor).PendingUserValue - 1
                If ZoneUsedSOP(injectionNumber, iMotor, iStep) Then
                    AssignedInj += 1
                    strNozzles += (iMotor + 1).ToString() + ","
                    Exit For
                End If
            Next
        Next
        If strNozzles <> "" Then
            strNozzles = strNozzles.Remove(strNozzles.LastIndexOf(","), 1)
            strNozzles = strNozzles.Trim
            Return strNozzles.Split({","c}, AssignedInj)
        Else
            Return New String() {}
        End If

    End Function

    ''' <summary>
    ''' Default property of MotorParameters: Me(iMotor) reads and writes a motor's pressure profile
    ''' as a point array (ControllerParameters' own default is pin_select).
    ''' </summary>
    Default Public Property ActiveProfile(ByVal iMotor As Integer) As PointF()
        Get
            ' PressureProfiles converts to and from point arrays. CopyMotor copies a whole profile
            ' with Me(motorTo) = Me(motorFrom), and ValidateProfile treats a zero-length array as
            ' a missing profile.
            Return PressureProfiles.ToPointArray(iMotor)
        End Get
        Set(ByVal Value As PointF())
            PressureProfiles.FromPointArray(iMotor, Value)
        End Set
    End Property
    ''' <summary>
    ''' Creates every var and gives it its address. This must run before any read, edit or
    ''' validation, because the arrays start out holding Nothing. A per-motor address is "p" plus a
    ''' base plus the motor index: for example, _enabled for motor 3 is p6819 and _stroke for motor
    ''' 0 is p6840.
    ''' </summary>
    Protected Sub InitMotorArrays()
        InitMotorArray(_enabled, Function(iMotor, iStep) String.Format("p{0}", 6816 + iMotor).ToString())
        InitMotorArray(_stroke, Function(iMotor, iStep) String.Format("p{0}", 6840 + iMotor).ToString())
        InitMotorArray(_closed_pos, Function(iMotor, iStep) String.Format("p{0}", 6864 + iMotor).ToString())
        InitMotorArray(_pre_load, Function(iMotor, iStep) String.Format("p{0}", 6961 + iMotor).ToString())
        InitMotorArray(_PinType, Function(iMotor, iStep) String.Format("p{0}", 1157 + iMotor).ToString())
        InitMotorArray(_SynPID_Jog_speed, Function(iMotor, iStep) String.Format("p{0}", 1181 + iMotor).ToString())
        ' p_MotorSeed supplies this block's base, so motor 5 is read from p6605.
        InitMotorArray(_cnts_per_mm, Function(iMotor, iStep) String.Format("p{0}", p_MotorSeed + iMotor).ToString())
        InitMotorArray(_max_travel, Function(iMotor, iStep) String.Format("p{0}", 6624 + iMotor).ToString())
        InitMotorArray(_motor_index, Function(iMotor, iStep) String.Format("p{0}", 6672 + iMotor).ToString())
        InitMotorArray(_control_mode, Function(iMotor, iStep) String.Format("p{0}", 6696 + iMotor).ToString())
        InitMotorArray(_nuGate_Opened_Counts, Function(iMotor, iStep) String.Format("p{0}", 6720 + iMotor).ToString())
        InitMotorArray(_nuGate_Closed_Counts, Function(iMotor, iStep) String.Format("p{0}", 6744 + iMotor).ToString())
        InitMotorArray(_ZoneAssignment, Function(iMotor, iStep) String.Format("p{0}", 6768 + iMotor).ToString())
        InitMotorArray(_valve_type, Function(iMotor, iStep) String.Format("p{0}", 6792 + iMotor).ToString())
        InitMotorArray(Me._Pressure_Following_P, Function(iMotor, iStep) String.Format("p{0}", 6888 + iMotor).ToString())
        InitMotorArray(Me._Pressure_Following_I, Function(iMotor, iStep) String.Format("p{0}", 6912 + iMotor).ToString())
        InitMotorArray(Me._Pressure_Following_D, Function(iMotor, iStep) String.Format("p{0}", 6936 + iMotor).ToString())
        InitMotorArray(_calibration_status, Function(iMotor, iStep) String.Format("p{0}", 581 + iMotor).ToString())
        InitMotorArray(_preload_status, Function(iMotor, iStep) String.Format("p{0}", 557 + iMotor).ToString())
        InitMotorArray(p_ss_notdone_counter, Function(iMotor, iStep) String.Format("p{0}", 8136 + iMotor).ToString())
        InitMotorArray(p_pin_opened_counter, Function(iMotor, iStep) String.Format("p{0}", 73 + iMotor).ToString())
        InitMotorArray(p_forced_closed_counter, Function(iMotor, iStep) String.Format("p{0}", 7768 + iMotor).ToString())
        InitMotorArray(p_fe_total_counter, Function(iMotor, iStep) String.Format("p{0}", 7792 + iMotor).ToString())
        InitMotorArray(p_fe_recovery_ok_counter, Function(iMotor, iStep) String.Format("p{0}", 7720 + iMotor).ToString())
        InitMotorArray(p_fe_recovery_notok_counter, Function(iMotor, iStep) String.Format("p{0}", 7744 + iMotor).ToString())
        InitMotorArray(_ss_num_steps, Function(iMotor, iStep) String.Format("p{0}", 1506 + iMotor).ToString())
        ' Sequencer vars share one block of addresses per (motor, step), with offsets 0 to 15
        ' assigned to fields in the order below. Example: motor 1, step 2 starts at 1530 + 128 +
        ' 32 = 1690, so its start event is p1690 and its move-to value (offset 4) is p1694.
        InitMotorArray(_ss_start_event, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 0).ToString())
        InitMotorArray(_ss_start_sp, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 1).ToString())
        InitMotorArray(_ss_start_delay, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 2).ToString())
        InitMotorArray(_ss_move_type, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 3).ToString())
        InitMotorArray(_ss_move_to, Function(iMotor, iStep) String.Format("p{0}", GetStepAddress(iMotor, iStep) + 4))
        InitMotorArray(_ss_stage1_vel, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 5).ToString())
        InitMotorArray(_ss_stage1_sop, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 6).ToString())
        InitMotorArray(_ss_stage2_vel, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 7).ToString())
        InitMotorArray(_ss_P_Start, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 8).ToString())
        InitMotorArray(_ss_I_Start, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 9).ToString())
        InitMotorArray(_ss_D_Start, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 10).ToString())
        InitMotorArray(_ss_P_End, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 11).ToString())
        InitMotorArray(_ss_I_End, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 12).ToString())
        InitMotorArray(_ss_D_End, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 13).ToString())
        InitMotorArray(_ss_cavityPressureID, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 14).ToString())
        InitMotorArray(_ss_cavityPressureValue, Function(iMotor, iStep) "p" & (GetStepAddress(iMotor, iStep) + 15).ToString())
        ' Boost values have one address per (motor, step), eight per motor: motor 1, step 2 is
        ' p(4602 + 2 + 8) = p4612. The 16-wide step blocks end at p4601 (motor 23, step 7, offset
        ' 15), just below this block. Boost ends at p4793, and boost delay starts at p4794.
        InitMotorArray(_ss_boost, Function(iMotor, iStep) "p" & (4602 + iStep + 8 * iMotor).ToString())
        InitMotorArray(_ss_boost_delay, Function(iMotor, iStep) "p" & (4794 + iStep + 8 * iMotor).ToString())
        ' Profiles are set up for all MaxMotors slots, using the length of _enabled as the count.
        PressureProfiles.Initialize(0, _enabled.GetLength(0) - 1)


    End Sub

    ''' <summary>
    ''' Each motor owns 16 fields × 8 steps = 128 addresses starting at 1530, and each step owns 16
    ''' of them. Motor 0, step 0 starts at 1530; motor 2, step 1 starts at 1530 + 256 + 16 = 1802.
    ''' The caller adds the field offset.
    ''' </summary>
    Private Shared Function GetStepAddress(iMotor As Integer, iStep As Integer) As Integer
        Dim baseNozzleAddress = 1530 + iMotor * 16 * 8
        Dim stepOffset = iStep * 16
        Return baseNozzleAddress + stepOffset
    End Function
    ''' <summary>
    ''' Creates a fresh T for every slot of a per-motor array, records the slot as MajorIndex, and
    ''' asks the delegate for the address with step 0.
    ''' </summary>
    Private Shared Sub InitMotorArray(Of T As {CommittableVarBase, New})(array As T(), getAddress As GetAddress)
        Dim last = array.GetLength(0) - 1
        For i = 0 To last
            Dim var = New T()
            var.MajorIndex = i
            var.ProcessName = getAddress(i, 0)
            array(i) = var
        Next
    End Sub
    ''' <summary>
    ''' Fills a (step, motor) array. MajorIndex is the motor and MinorIndex the step, which
    ''' CavityPressureTriggerVar relies on to find its paired ID.
    ''' </summary>
    Private Shared Sub InitMotorArray(Of T As {CommittableVarBase, New})(array As T(,), getAddress As GetAddress)
        Dim lastStep = array.GetLength(0) - 1
        Dim lastMotor = array.GetLength(1) - 1
        For iMotor = 0 To lastMotor
            For iStep = 0 To lastStep
                Dim var = New T()
                var.MajorIndex = iMotor
                var.MinorIndex = iStep
                var.ProcessName = getAddress(iMotor, iStep)
                array(iStep, iMotor) = var
            Next
        Next
    End Sub


    ''' <summary>
    ''' Re-reads the closed position of enabled motors whose pending pin type is tapered, one motor
    ''' per read call (first and last both set to that motor).
    ''' </summary>
    Public Sub ReadClosePosForEnabledTaperedPin()

        For iMotor As Integer = 0 To Globals.giNumMotorsMinusOne
            If _enabled(iMotor).PendingUserValue Then
                If _PinType(iMotor).PendingUserValue = PMAC_Commands.PinType.k_Tapered Then

                    'Updates closed Position if using tapered pin
                    Me.InitializeLive(Of Single)(_closed_pos, iMotor, iMotor)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the closed position of every configured motor. Returns False if the device server is
    ''' missing or a read throws. Each read goes through MotorClosedPosVar.Initialize, so the
    ''' strokes are clamped as well.
    ''' </summary>
    Public Function ReadPositionUpdate() As Boolean


        Return Me.InitializeLive(Of Single)(_closed_pos, 0, Globals.giNumMotorsMinusOne)


    End Function

    ''' <summary>
    ''' Reads the calibration groups in a fixed order and stops at the first group that fails. A
    ''' False result can therefore leave later groups, such as the status codes, at their previous
    ''' values.
    ''' </summary>
    Public Function ReadnuGateCalibration() As Boolean


        If Not Me.InitializeLive(Of Single)(_nuGate_Opened_Counts, 0, Globals.giNumMotorsMinusOne) Then Return False
        If Not Me.InitializeLive(Of Single)(_nuGate_Closed_Counts, 0, Globals.giNumMotorsMinusOne) Then Return False
        If Not Me.InitializeLive(Of Single)(_cnts_per_mm, 0, Globals.giNumMotorsMinusOne) Then Return False

        If Not Me.InitializeLive(Of Integer)(_preload_status, 0, Globals.giNumMotorsMinusOne) Then Return False
        Return Me.InitializeLive(Of Integer)(_calibration_status, 0, Globals.giNumMotorsMinusOne)

    End Function


    ''' <summary>
    ''' Reads motor settings for motors first through last, then the sequencer steps and profiles,
    ''' and finally repairs recipe values. last = -1 means up to the last configured motor, and
    ''' first greater than last returns True without reading anything. Example: first 3 and last -1,
    ''' with 11 as the last configured index, reads motors 3 to 11.
    ''' </summary>
    Public Function ReadMotorParameters(Optional ByVal first As Integer = 0, Optional ByVal last As Integer = -1) As Boolean
        If last = -1 Then
            last = Globals.giNumMotorsMinusOne
        End If

        If first > last Then
            Return True
        End If

        Try

            Me.InitializeLive(Of Boolean)(_enabled, first, last)

            ' The stroke is read while AllowStrokeToAffectOpen is False, and before the closed
            ' positions. The clamp in MotorClosedPosVar.Initialize therefore compares against the
            ' strokes just read.
            MotorStrokeVar.AllowStrokeToAffectOpen = False

            Me.InitializeLive(Of Single)(_stroke, first, last)

            MotorStrokeVar.AllowStrokeToAffectOpen = True

            Me.InitializeLive(Of Single)(_closed_pos, first, last)


            Me.InitializeLive(Of Single)(_pre_load, first, last)

            Me.InitializeLive(Of Integer)(_PinType, first, last)
            Me.InitializeLive(Of Single)(_SynPID_Jog_speed, first, last)
            Me.InitializeLive(Of Single)(_cnts_per_mm, first, last)
            Me.InitializeLive(Of Single)(_max_travel, first, last)

            Me.InitializeLive(_motor_index, first, last)  ' auto generated by the plc, no need to write.

            Me.InitializeLive(Of Integer)(_control_mode, first, last)

            Me.InitializeLive(_nuGate_Closed_Counts, first, last)
            Me.InitializeLive(_nuGate_Opened_Counts, first, last)
            Me.InitializeLive(Of Integer)(_calibration_status, first, last)
            Me.InitializeLive(Of Integer)(_preload_status, first, last)

            'process monitoring faults

            Me.InitializeLive(p_ss_notdone_counter, first, last)
            Me.InitializeLive(p_pin_opened_counter, first, last)
            Me.InitializeLive(p_forced_closed_counter, first, last)
            Me.InitializeLive(p_fe_total_counter, first, last)
            Me.InitializeLive(p_fe_recovery_ok_counter, first, last)
            Me.InitializeLive(p_fe_recovery_notok_counter, first, last)


            Me.InitializeLive(Of Integer)(_valve_type, first, last)


            Me.InitializeLive(_ZoneAssignment, first, last)
            InitializePressureProfilePID(Me._Pressure_Following_P, first, last)
            InitializePressureProfilePID(Me._Pressure_Following_I, first, last)
            InitializePressureProfilePID(Me._Pressure_Following_D, first, last)

            ' Walks the 1-based slots from MaxMotors down to last + 2, which are the slots beyond
            ' the range just read. For each slot it sends that slot's _enabled address (6816 +
            ' slot - 1) and a command string. Example: last = 21 sends p6839 and cmd'#24k', then
            ' p6838 and cmd'#23k'. Nothing is sent when last + 2 exceeds MaxMotors.
            For indx = MaxMotors To last + 2 Step -1
                ' A missing device server here, or an exception, makes this function return
                ' False; the results of the reads above are not checked.
                If ConnectionMgr.Current.DeviceServer Is Nothing Then
                    Return False
                End If
                ConnectionMgr.Current.DeviceServer.SendCommand(String.Format("p{0}", 6816 + indx - 1))
                ConnectionMgr.Current.DeviceServer.SendCommand(String.Format("cmd'#{0}k'", indx))
            Next

            ' Step vars are read only after the per-motor settings, followed by the profiles and
            ' then RepairRecipeValues, which commits the repaired values and saves My.Settings.
            InitializeStepSequencerVars(first, last)
            PressureProfiles.Initialize(first, last)
            RepairRecipeValues()

        Catch ex As Exception
            ' Any exception from the reads above ends up here, including one from the 2-D
            ' InitializeLive, which has no handler of its own. It is logged, shown to the user and
            ' turned into False.
            DebugItNow(ex)
            RALBETO.Framework.Core.UI.MessageBox.Show(I18N_msgErrReadingMotorParms & Environment.NewLine & ex.Message)
            Return False
        End Try
        ' Reached only when no exception was thrown.
        Return True
    End Function


    ''' <summary>
    ''' Resets the active setup's cycle-history display count to the limit's minimum when the count
    ''' lies outside the named limit. Does nothing when there is no active setup or no defined
    ''' limit.
    ''' </summary>
    Private Sub RepairActiveRecipe()
        If IsNothing(gActiveSetup) Then Exit Sub
        Dim myLim = NumericLimitsExtensions._GetLimitsByName(PMCycleHistoryLim)
        If Not myLim Is Nothing Then
            If gActiveSetup.ProcessMonitoring.NumCyclesToDisplay.PendingUserValue > myLim.MaxValue Or gActiveSetup.ProcessMonitoring.NumCyclesToDisplay.PendingUserValue < myLim.MinValue Then
                gActiveSetup.ProcessMonitoring.NumCyclesToDisplay.PendingUserValue = myLim.MinValue
            End If
        End If

    End Sub
    ''' <summary>
    ''' Brings each configured motor's pending values, and several global settings, back inside
    ''' their named limits, then commits and saves. ExtendPreloadLimit is cleared first and set
    ''' again by any motor whose preload exceeds the normal maximum, so it ends True if at least one
    ''' motor does.
    ''' </summary>
    Public Sub RepairRecipeValues()

        My.Settings.ExtendPreloadLimit = False
        For i As Integer = 0 To Globals.giNumMotorsMinusOne
            'Preload
            If Globals.Controller._pre_load(i).PendingUserValue > NumericLimitsExtensions._GetLimitsByName(Extend_Max_Preload_Value).MaxValue Then
                ' A preload above the extended maximum is replaced by the extended limit's
                ' default. Example: with a normal maximum of 10 and an extended maximum of 20, a
                ' preload of 25 becomes the default. A preload of 15 is kept and sets
                ' ExtendPreloadLimit.
                Globals.Controller._pre_load(i).PendingUserValue = Single.Parse(NumericLimitsExtensions._GetLimitsByName(Extend_Max_Preload_Value).DefaultValue.ToString())
            End If

            If Globals.Controller._pre_load(i).PendingUserValue > NumericLimitsExtensions._GetLimitsByName(Max_Preload_Value).MaxValue Then
                My.Settings.ExtendPreloadLimit = True
            End If

            'Injection Assignment
            If Not (Globals.Controller._ZoneAssignment(i).PendingUserValue = 1 Or Globals.Controller._ZoneAssignment(i).PendingUserValue = 2) Then
                ' Any zone value other than 1 or 2 is reset to 1. ZoneAssignmentToInj and
                ' ZoneAssignmentToSP rely on these two values.
                Globals.Controller._ZoneAssignment(i).PendingUserValue = 1
            End If

            'Stroke - Minimum not zero
            If Globals.Controller._stroke(i).PendingUserValue = 0 Then
                ' A stroke of exactly 0 becomes 8.
                Globals.Controller._stroke(i).PendingUserValue = 8
            End If

            Dim myLim = NumericLimitsExtensions._GetLimitsByName("_max_travel")
            If Not myLim Is Nothing Then
                If Globals.Controller._max_travel(i).PendingUserValue > myLim.MaxValue Or Globals.Controller._max_travel(i).PendingUserValue < myLim.MinValue Then
                    ' The default goes through CInt, so a default of 12.6 would be stored as 13.
                    Globals.Controller._max_travel(i).PendingUserValue = CInt(myLim.DefaultValue)
                End If
            End If

            'PID's
            myLim = NumericLimitsExtensions._GetLimitsByName("_Pressure_Following_P")
            If Not myLim Is Nothing Then
                If Globals.Controller._Pressure_Following_P(i).PendingUserValue > myLim.MaxValue Or Globals.Controller._Pressure_Following_P(i).PendingUserValue < myLim.MinValue Then
                    Globals.Controller._Pressure_Following_P(i).PendingUserValue = myLim.DefaultValue
                End If
            End If


            'speed
            myLim = NumericLimitsExtensions._GetLimitsByName("_max_pgm_vel_Ix16")
            If Not myLim Is Nothing Then
                ' Jog speed is checked against the limits registered under the maximum program
                ' velocity's name.
                If Globals.Controller._SynPID_Jog_speed(i).PendingUserValue > myLim.MaxValue Or Globals.Controller._SynPID_Jog_speed(i).PendingUserValue < myLim.MinValue Then
                    Globals.Controller._SynPID_Jog_speed(i).PendingUserValue = myLim.DefaultValue
                End If
            End If


        Next

        ' Global settings go through fixValueIOvar, whose overload is chosen by the var's type
        ' (Single or Integer). NameOf supplies the member name used as the limit key, for example
        ' "_GatherRate".
        fixValueIOvar(NameOf(Globals.Controller._GatherRate), Globals.Controller._GatherRate)
        fixValueIOvar(NameOf(Globals.Controller._PID_time), Globals.Controller._PID_time)

        fixValueIOvar(NameOf(Globals.Controller._open_close_speed), Globals.Controller._open_close_speed)
        fixValueIOvar(NameOf(Globals.Controller._max_pgm_vel_Ix16), Globals.Controller._max_pgm_vel_Ix16)
        fixValueIOvar(NameOf(Globals.Controller._pgm_accel_time), Globals.Controller._pgm_accel_time)

        fixValueIOvar(NameOf(Globals.Controller._home_search_vel), Globals.Controller._home_search_vel)
        fixValueIOvar(NameOf(Globals.Controller._home_closing_vel), Globals.Controller._home_closing_vel)
        fixValueIOvar(NameOf(Globals.Controller._max_home_accel), Globals.Controller._max_home_accel)
        fixValueIOvar(NameOf(Globals.Controller._home_accel_time), Globals.Controller._home_accel_time)

        fixValueIOvar(NameOf(Globals.Controller._Full_Flow_Position), Globals.Controller._Full_Flow_Position)
        RepairActiveRecipe()
        ' Commit is called once, after every repair including the active recipe, and only then are
        ' the settings saved.
        CommittableVarBase.Commit()
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Replaces an out-of-range pending value with the limit's default; if no limit is registered,
    ''' nothing changes. Example: limits 0 to 100 with default 10 turn 150 into 10 and leave 50
    ''' alone.
    ''' </summary>
    Private Sub fixValueIOvar(name As String, v As IoVar(Of Single))
        Dim myLim = NumericLimitsExtensions._GetLimitsByName(name)
        If Not myLim Is Nothing Then
            If v.PendingUserValue > myLim.MaxValue Or v.PendingUserValue < myLim.MinValue Then
                v.PendingUserValue = myLim.DefaultValue
            End If
        End If
    End Sub
    Private Sub fixValueIOvar(name As String, v As IoVar(Of Integer))
        Dim myLim = NumericLimitsExtensions._GetLimitsByName(name)
        If Not myLim Is Nothing Then
            If v.PendingUserValue > myLim.MaxValue Or v.PendingUserValue < myLim.MinValue Then
                v.PendingUserValue = myLim.DefaultValue
            End If
        End If
    End Sub
    ''' <summary>
    ''' True when any motor in range has a PRE_PROFILE step and is not in KeepPinClosedControl.
    ''' motorIndex -1 means all configured motors. LiveValue reads UserValue and PendingValue reads
    ''' PendingUserValue; any other selector throws ArgumentException.
    ''' </summary>
    Public Function ProfileNeeded(motorIndex As Integer, valueSelector As ValueSelector) As Boolean
        Dim firstMotor As Integer, lastMotor As Integer
        GetMotorRange(valueSelector, motorIndex, firstMotor, lastMotor)
        Dim iMotor As Integer
        For iMotor = firstMotor To lastMotor
            Select Case valueSelector
                Case ValueSelector.LiveValue
                    ' Exit Select leaves only this motor's case, so the loop continues with the
                    ' next motor.
                    If _control_mode(iMotor).UserValue = ControlMode.KeepPinClosedControl Then
                        Exit Select
                    End If
                    ' Only steps below the motor's step count are scanned. A count of 0 gives
                    ' lastStep -1, so the loop does not run.
                    Dim lastStep As Integer = _ss_num_steps(iMotor).UserValue - 1
                    For iStep As Integer = 0 To lastStep
                        If _ss_move_type(iStep, iMotor).UserValue = StepSequencer.MoveToType.PRE_PROFILE Then
                            Return True
                        End If
                    Next
                Case ValueSelector.PendingValue
                    If _control_mode(iMotor).PendingUserValue = ControlMode.KeepPinClosedControl Then
                        Exit Select
                    End If
                    Dim lastStep As Integer = _ss_num_steps(iMotor).PendingUserValue - 1
                    For iStep As Integer = 0 To lastStep
                        If _ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.PRE_PROFILE Then
                            Return True
                        End If
                    Next
                Case Else
                    Throw New ArgumentException
            End Select
        Next
        Return False
    End Function

    ''' <summary>
    ''' Collects the analog-input indices that one motor's sequence depends on. These are its own AI
    ''' when a step is PRE_PROFILE, and the AI named by _ss_cavityPressureID for each
    ''' ExtraAi-triggered step. LiveValue reads device values (IoValue), and any other selector
    ''' reads pending values. Example: if the motor's AI index is 4 and two ExtraAi steps both map
    ''' to index 1, the result is {1, 4}.
    ''' </summary>
    Public Function GetDependentAiIndices(iMotor As Integer, selector As ValueSelector) As IEnumerable(Of Integer)
        Dim Ais As New List(Of Integer)
        Dim iStepVar As IoVar(Of Integer) = Me._ss_num_steps(iMotor)
        Dim cSteps As Integer = If(selector = ValueSelector.LiveValue, iStepVar.IoValue, iStepVar.PendingUserValue) - 1
        For iStep As Integer = 0 To cSteps
            Dim moveTypeVar As MotorParameters.MotorMoveToVar = Me._ss_move_type(iStep, iMotor)
            Dim moveType = CType(If(selector = ValueSelector.LiveValue, moveTypeVar.IoValue, moveTypeVar.PendingUserValue), StepSequencer.MoveToType)
            If moveType = StepSequencer.MoveToType.PRE_PROFILE Then
                _AddUniqueValue(Ais, GlobalAiObj.GetMotorAiIndex(iMotor)) 'each Motor has one associated AI
            End If

            Dim triggerVar As MotorMoveTriggerVar = Me._ss_start_event(iStep, iMotor)
            Dim triggerType = CType(If(selector = ValueSelector.LiveValue, triggerVar.IoValue, triggerVar.PendingUserValue), StepSequencer.MoveTriggerType)
            If triggerType = StepSequencer.MoveTriggerType.ExtraAi Then
                Dim aiVar = Me._ss_cavityPressureID(iStep, iMotor)
                Dim aiIndex = GlobalAiObj.GetAnalogIndexFromID(
                               If(selector = ValueSelector.LiveValue, aiVar.IoValue, aiVar.PendingUserValue))
                _AddUniqueValue(Ais, aiIndex)
            End If
        Next
        Ais.Sort()
        Return Ais
    End Function

    ''' <summary>
    ''' Maps each index to its ID and sorts again, because ID order need not follow index order.
    ''' </summary>
    Public Function GetDependentAiIDs(iMotor As Integer, selector As ValueSelector) As IEnumerable(Of Integer)
        Dim AiIndices = GetDependentAiIndices(iMotor, selector)
        Dim Ais As New List(Of Integer)
        For Each AiIndex In AiIndices
            Ais.Add(GlobalAiObj.AiID(AiIndex))
        Next
        Ais.Sort()
        Return Ais
    End Function
    ''' <summary>
    ''' A linear Contains check keeps the entries unique.
    ''' </summary>
    Private Sub _AddUniqueValue(Of T As IComparable)(list As List(Of T), value As T)
        If Not list.Contains(value) Then
            list.Add(value)
        End If

    End Sub
    ''' <summary>
    ''' True when any motor in range has an ExtraAi-triggered step. Unlike ProfileNeeded, motors in
    ''' KeepPinClosedControl are not skipped; selector handling is the same as in ProfileNeeded.
    ''' </summary>
    Public Function AiNeeded(motorIndex As Integer, valueSelector As ValueSelector) As Boolean
        Dim firstMotor As Integer, lastMotor As Integer
        GetMotorRange(valueSelector, motorIndex, firstMotor, lastMotor)
        Dim iMotor As Integer
        For iMotor = firstMotor To lastMotor
            Select Case valueSelector
                Case ValueSelector.LiveValue
                    Dim lastStep As Integer = _ss_num_steps(iMotor).UserValue - 1
                    For iStep As Integer = 0 To lastStep
                        If _ss_start_event(iStep, iMotor).UserValue = StepSequencer.MoveTriggerType.ExtraAi Then
                            Return True
                        End If
                    Next
                Case ValueSelector.PendingValue
                    Dim lastStep As Integer = _ss_num_steps(iMotor).PendingUserValue - 1
                    For iStep As Integer = 0 To lastStep
                        If _ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.ExtraAi Then
                            Return True
                        End If
                    Next
                Case Else
                    Throw New ArgumentException
            End Select
        Next
        Return False
    End Function

    ''' <summary>
    ''' Turns the configured motor count into a last index for the selector. Other selectors throw
    ''' ArgumentException.
    ''' </summary>
    Private Function GetLastMotor(selector As ValueSelector) As Integer
        Select Case selector
            Case ValueSelector.LiveValue
                Return Globals.giNumMotorsMinusOne.UserValue
            Case ValueSelector.PendingValue
                Return Globals.giNumMotorsMinusOne.PendingUserValue
            Case Else
                Throw New ArgumentException
        End Select
    End Function
    ''' <summary>
    ''' motorIndex -1 selects 0 through the selector's last motor. Any other value selects that
    ''' motor alone, so 5 gives the range 5..5.
    ''' </summary>
    Private Sub GetMotorRange(selector As ValueSelector, motorIndex As Integer, ByRef firstMotor As Integer, ByRef lastMotor As Integer)
        If motorIndex = -1 Then
            firstMotor = 0
            lastMotor = GetLastMotor(selector)
        Else
            firstMotor = motorIndex
            lastMotor = motorIndex
        End If

    End Sub

    ''' <summary>
    ''' Reads the device values of entries first..last of a Single array. Returns False when the
    ''' device server goes missing midway or a read throws, leaving the remaining entries unread.
    ''' </summary>
    Private Function InitializePressureProfilePID(ByVal values As IoVar(Of Single)(), ByVal first As Integer, ByVal last As Integer) As Boolean
        Try


            For i = first To last
                If ConnectionMgr.Current.DeviceServer Is Nothing Then
                    Return False
                End If
                ConnectionMgr.Current.DeviceServer.GetValue(Of Single)(values(i))
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads each element from first to last from the device server; the Structure constraint
    ''' limits T to value types. The server check runs before every element, so losing the
    ''' connection midway returns False with the earlier elements already updated.
    ''' </summary>
    Private Function InitializeLive(Of T As {Structure, IComparable})(ByVal values As IoVar(Of T)(), ByVal first As Integer, ByVal last As Integer) As Boolean
        Try


            For i = first To last
                If ConnectionMgr.Current.DeviceServer Is Nothing Then
                    Return False
                End If
                ConnectionMgr.Current.DeviceServer.GetValue(Of T)(values(i))
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 2-D variant: reads all eight step slots of every motor in range, whatever the motor's step
    ''' count. It has no Try, so an exception propagates to the caller, where ReadMotorParameters
    ''' catches it.
    ''' </summary>
    Private Function InitializeLive(Of T As IComparable)(ByVal values As IoVar(Of T)(,), ByVal first As Integer, ByVal last As Integer) As Boolean
        For iMotor = first To last
            For iStep = 0 To 7
                If ConnectionMgr.Current.DeviceServer Is Nothing Then
                    Return False
                End If
                ConnectionMgr.Current.DeviceServer.GetValue(Of T)(values(iStep, iMotor))
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reads the step count first, then the sixteen fields of the step address block, then the two
    ''' boost arrays.
    ''' </summary>
    Private Sub InitializeStepSequencerVars(ByVal first As Integer, ByVal last As Integer)
        InitializeLive(Of Integer)(_ss_num_steps, first, last)
        InitializeLive(Of Integer)(_ss_start_event, first, last)
        InitializeLive(Of Single)(_ss_start_sp, first, last)
        InitializeLive(Of Single)(_ss_start_delay, first, last)
        InitializeLive(Of Integer)(_ss_move_type, first, last)
        InitializeLive(Of Single)(_ss_move_to, first, last)
        InitializeLive(Of Single)(_ss_stage1_vel, first, last)
        InitializeLive(Of Single)(_ss_stage1_sop, first, last)
        InitializeLive(Of Single)(_ss_stage2_vel, first, last)
        InitializeLive(Of Single)(_ss_P_Start, first, last)
        InitializeLive(Of Single)(_ss_I_Start, first, last)
        InitializeLive(Of Single)(_ss_D_Start, first, last)
        InitializeLive(Of Single)(_ss_P_End, first, last)
        InitializeLive(Of Single)(_ss_I_End, first, last)
        InitializeLive(Of Single)(_ss_D_End, first, last)
        InitializeLive(Of Integer)(_ss_cavityPressureID, first, last)
        InitializeLive(Of Single)(_ss_cavityPressureValue, first, last)
        InitializeLive(Of Double)(_ss_boost, first, last)
        InitializeLive(Of Double)(_ss_boost_delay, first, last)


    End Sub

    ''' <summary>
    ''' Inserts a default step at stepAt by shifting steps stepAt..count-1 up one slot, starting
    ''' from the top so nothing is overwritten before it is copied. Example: with 3 steps, inserting
    ''' at 1 copies step 2 to 3 and step 1 to 2, resets step 1 and sets the count to 4. When stepAt
    ''' equals the count, the step is simply appended. Throws InvalidOperationException when all 8
    ''' slots are used.
    ''' </summary>
    Public Sub InsertDefaultStep(ByVal stepAt As Integer, ByVal iMotor As Integer)
        If Globals.Controller._ss_num_steps(iMotor).PendingUserValue = MaxNumSteps Then
            Throw New InvalidOperationException
        End If

        If stepAt < Globals.Controller._ss_num_steps(iMotor).PendingUserValue Then
            For iStep As Integer = Globals.Controller._ss_num_steps(iMotor).PendingUserValue - 1 To stepAt Step -1
                _CopyStep(iStep, iStep + 1, iMotor, iMotor, copyPIDs:=True)
            Next
        End If

        SetDefault(stepAt, iMotor)
        Globals.Controller._ss_num_steps(iMotor).PendingUserValue += 1
    End Sub

    ''' <summary>
    ''' Moves step stepFrom to stepTo and shifts the steps in between one place toward stepFrom. The
    ''' source is saved in StepValues first, because the shift overwrites it. Example: moving 0 to 2
    ''' copies 1→0 and 2→1, then writes the saved step to 2. Moving 3 to 1 copies 2→3 and 1→2, then
    ''' writes it to 1. Equal indices leave the step as it was.
    ''' </summary>
    Public Sub MoveStep(ByVal stepFrom As Integer, ByVal stepTo As Integer, ByVal iMotor As Integer)
        ' stepFrom must be below the step count and stepTo must be at most the count; anything
        ' else throws InvalidOperationException.
        If (Globals.Controller._ss_num_steps(iMotor).PendingUserValue <= stepFrom OrElse Globals.Controller._ss_num_steps(iMotor).PendingUserValue < stepTo) Then
            Throw New InvalidOperationException
        End If

        Dim steps As StepValues
        steps = New StepValues(stepFrom, iMotor)

        Dim Inc As Integer = If(stepFrom < stepTo, 1, -1)
        For i As Integer = stepFrom + Inc To stepTo Step Inc
            _CopyStep(i, i - Inc, iMotor, iMotor, copyPIDs:=True)
        Next
        steps.CopyTo(stepTo, iMotor)
    End Sub

    ''' <summary>
    ''' Shifts the steps above stepAt down one slot and decrements the count. Example: with 4 steps,
    ''' removing step 1 copies 2→1 and 3→2 and sets the count to 3. Slot 3 still holds its old
    ''' values but now lies beyond the count.
    ''' </summary>
    Public Sub RemoveStep(ByVal stepAt As Integer, ByVal iMotor As Integer)
        If Globals.Controller._ss_num_steps(iMotor).PendingUserValue <= stepAt Then
            Throw New InvalidOperationException
        End If

        If stepAt <= Globals.Controller._ss_num_steps(iMotor).PendingUserValue - 2 Then
            For iStep As Integer = stepAt To Globals.Controller._ss_num_steps(iMotor).PendingUserValue - 2
                _CopyStep(iStep + 1, iStep, iMotor, iMotor, copyPIDs:=True)
            Next
        End If

        Globals.Controller._ss_num_steps(iMotor).PendingUserValue -= 1
    End Sub

    ''' <summary>
    ''' Copies one motor's pending setup to another. With copySequence, it copies the step count,
    ''' every step's non-PID fields and the pressure profile, and steps the target did not have
    ''' before get default PIDs. With copyPids as well, PIDs are then copied step by step over those
    ''' defaults. With copyPids alone, the source's step 0 PIDs go to every target step. Profile
    ''' PIDs are copied in every case, even when both flags are False.
    ''' </summary>
    Public Sub CopyMotor(ByVal motorFrom As Integer, ByVal motorTo As Integer, ByVal copySequence As Boolean, ByVal copyPids As Boolean)
        If motorFrom = motorTo Then
            Return
        End If
        ' Both counts are read before anything changes, so valueInitialy still holds the target's
        ' original step count inside the copy loop. Example: if the target had 2 steps and the
        ' source has 4, steps 2 and 3 get default PIDs.
        Dim valueToCopy As Integer = _ss_num_steps(motorFrom).PendingUserValue
        Dim valueInitialy As Integer = _ss_num_steps(motorTo).PendingUserValue

        If copySequence Then
            LogHost.Log(Me).Debug($"Copying motor sequence {motorFrom} to {motorTo}")

            _ss_num_steps(motorTo).PendingUserValue = valueToCopy
            For iStep As Integer = 0 To valueToCopy - 1
                _CopyStep(iStep, iStep, motorFrom, motorTo, copyPIDs:=False)
                If iStep >= valueInitialy Then
                    SetSensitivityToDefault(iStep, motorTo)
                End If
            Next
            ' Uses the default property ActiveProfile to copy the whole profile as a point array.
            Me(motorTo) = Me(motorFrom)
        End If

        If copyPids AndAlso copySequence Then
            ' copy PIDs to all enabled steps
            LogHost.Log(Me).Debug($"Copying motor PIDs {motorFrom} to {motorTo}")
            For iStep As Integer = 0 To valueToCopy - 1
                _CopyPids(iStep, iStep, motorFrom, motorTo)
            Next iStep

        End If

        If copyPids AndAlso Not copySequence Then
            ' copy PIDs to all enabled steps
            LogHost.Log(Me).Debug($"Copying motor PIDs {motorFrom} to {motorTo}")
            _CopyPids(motorFrom, motorTo)

        End If

        'copy profile pids
        _CopyProfilePids(motorFrom, motorTo)

    End Sub
    ''' <summary>
    ''' Passes each pending field of every active step to DumpStepItem, with the field name from
    ''' NameOf and the 0-based step number as text.
    ''' </summary>
    Public Sub DumpSteps(iMotor As Integer, annotation As String)


        For i As Integer = 0 To Me._ss_num_steps(iMotor).PendingUserValue - 1
            Dim step_name As String = CStr(i)
            DumpStepItem(NameOf(Me._ss_cavityPressureID), step_name, Me._ss_cavityPressureID(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_cavityPressureValue), step_name, Me._ss_cavityPressureValue(i, iMotor).PendingUserValue.ToString())

            DumpStepItem(NameOf(Me._ss_D_End), step_name, Me._ss_D_End(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_D_Start), step_name, Me._ss_D_Start(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_I_End), step_name, Me._ss_I_End(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_I_Start), step_name, Me._ss_I_Start(i, iMotor).PendingUserValue.ToString())

            DumpStepItem(NameOf(Me._ss_move_to), step_name, Me._ss_move_to(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_move_type), step_name, Me._ss_move_type(i, iMotor).PendingUserValue.ToString())


            DumpStepItem(NameOf(Me._ss_P_End), step_name, Me._ss_P_End(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_P_Start), step_name, Me._ss_P_Start(i, iMotor).PendingUserValue.ToString())

            DumpStepItem(NameOf(Me._ss_stage1_sop), step_name, Me._ss_stage1_sop(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_stage1_vel), step_name, Me._ss_stage1_vel(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_stage2_vel), step_name, Me._ss_stage2_vel(i, iMotor).PendingUserValue.ToString())

            DumpStepItem(NameOf(Me._ss_start_delay), step_name, Me._ss_start_delay(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_start_event), step_name, Me._ss_start_event(i, iMotor).PendingUserValue.ToString())
            DumpStepItem(NameOf(Me._ss_start_sp), step_name, Me._ss_start_sp(i, iMotor).PendingUserValue.ToString())

        Next i


    End Sub

    Private Sub DumpStepItem(varName As String, stepName As String, value As String)

    End Sub
    ''' <summary>
    ''' Copies the three pressure-following gains of one motor to another and logs the copy.
    ''' </summary>
    Private Sub _CopyProfilePids(motorFrom As Integer, motorTo As Integer)
        Me._Pressure_Following_P(motorTo).PendingUserValue = Me._Pressure_Following_P(motorFrom).PendingUserValue
        Me._Pressure_Following_I(motorTo).PendingUserValue = Me._Pressure_Following_I(motorFrom).PendingUserValue
        Me._Pressure_Following_D(motorTo).PendingUserValue = Me._Pressure_Following_D(motorFrom).PendingUserValue
        LogHost.Log(Me).Debug($"    Copied Profile PIDs from (motor {motorFrom}) to (motor {motorTo}), ")
    End Sub
    ''' <summary>
    ''' Copies the source's step 0 gains into every step of the target, up to the target's own step
    ''' count, so all target steps end up with the same start and end PIDs. The log shows the
    ''' target's step 0 values.
    ''' </summary>
    Private Sub _CopyPids(motorFrom As Integer, motorTo As Integer)
        For iStep As Integer = 0 To _ss_num_steps(motorTo).PendingUserValue - 1
            ' copy PIDs to all enabled steps
            _ss_P_Start(iStep, motorTo).PendingUserValue = _ss_P_Start(0, motorFrom).PendingUserValue
            _ss_I_Start(iStep, motorTo).PendingUserValue = _ss_I_Start(0, motorFrom).PendingUserValue
            _ss_D_Start(iStep, motorTo).PendingUserValue = _ss_D_Start(0, motorFrom).PendingUserValue
            _ss_P_End(iStep, motorTo).PendingUserValue = _ss_P_End(0, motorFrom).PendingUserValue
            _ss_I_End(iStep, motorTo).PendingUserValue = _ss_I_End(0, motorFrom).PendingUserValue
            _ss_D_End(iStep, motorTo).PendingUserValue = _ss_D_End(0, motorFrom).PendingUserValue
        Next
        LogHost.Log(Me).Debug($"    Copied PIDs from (motor {motorFrom}) to (motor {motorTo}, all steps), " +
                              $"Start ({_ss_P_Start(0, motorTo).PendingUserValue},{_ss_I_Start(0, motorTo).PendingUserValue},{_ss_D_Start(0, motorTo).PendingUserValue}), " +
                              $"End ({_ss_P_End(0, motorTo).PendingUserValue},{_ss_I_End(0, motorTo).PendingUserValue},{_ss_D_End(0, motorTo).PendingUserValue})")
    End Sub

    ''' <summary>
    ''' Copies the six start and end PID gains of one (step, motor) slot to another, then logs the
    ''' values the target now holds.
    ''' </summary>
    Private Sub _CopyPids(stepFrom As Integer, stepTo As Integer, motorFrom As Integer, motorTo As Integer)
        ' copy PIDs to all enabled steps
        _ss_P_Start(stepTo, motorTo).PendingUserValue = _ss_P_Start(stepFrom, motorFrom).PendingUserValue
        _ss_I_Start(stepTo, motorTo).PendingUserValue = _ss_I_Start(stepFrom, motorFrom).PendingUserValue
        _ss_D_Start(stepTo, motorTo).PendingUserValue = _ss_D_Start(stepFrom, motorFrom).PendingUserValue
        _ss_P_End(stepTo, motorTo).PendingUserValue = _ss_P_End(stepFrom, motorFrom).PendingUserValue
        _ss_I_End(stepTo, motorTo).PendingUserValue = _ss_I_End(stepFrom, motorFrom).PendingUserValue
        _ss_D_End(stepTo, motorTo).PendingUserValue = _ss_D_End(stepFrom, motorFrom).PendingUserValue

        LogHost.Log(Me).Debug($"    Copied PIDs from (motor {motorFrom}, step {stepFrom}) to (motor {motorTo}, step {stepTo}), " +
                              $"Start ({_ss_P_Start(stepTo, motorTo).PendingUserValue},{_ss_I_Start(stepTo, motorTo).PendingUserValue},{_ss_D_Start(stepTo, motorTo).PendingUserValue}), " +
                              $"End ({_ss_P_End(stepTo, motorTo).PendingUserValue},{_ss_I_End(stepTo, motorTo).PendingUserValue},{_ss_D_End(stepTo, motorTo).PendingUserValue})")
    End Sub

    ''' <summary>
    ''' Copies the twelve non-PID fields of one step slot to another, plus the six PIDs when
    ''' copyPIDs is set. Source and target may be different motors (CopyMotor) or the same motor
    ''' (step shifting). Each assignment goes through PendingUserValue, so each var's own change
    ''' handling applies.
    ''' </summary>
    Private Sub _CopyStep(ByVal stepFrom As Integer, ByVal stepTo As Integer, ByVal motorFrom As Integer, ByVal motorTo As Integer, ByVal copyPIDs As Boolean)
        _ss_cavityPressureID(stepTo, motorTo).PendingUserValue = _ss_cavityPressureID(stepFrom, motorFrom).PendingUserValue
        _ss_cavityPressureValue(stepTo, motorTo).PendingUserValue = _ss_cavityPressureValue(stepFrom, motorFrom).PendingUserValue


        _ss_move_to(stepTo, motorTo).PendingUserValue = _ss_move_to(stepFrom, motorFrom).PendingUserValue
        _ss_move_type(stepTo, motorTo).PendingUserValue = _ss_move_type(stepFrom, motorFrom).PendingUserValue

        _ss_stage1_sop(stepTo, motorTo).PendingUserValue = _ss_stage1_sop(stepFrom, motorFrom).PendingUserValue
        _ss_stage1_vel(stepTo, motorTo).PendingUserValue = _ss_stage1_vel(stepFrom, motorFrom).PendingUserValue
        _ss_stage2_vel(stepTo, motorTo).PendingUserValue = _ss_stage2_vel(stepFrom, motorFrom).PendingUserValue

        _ss_start_delay(stepTo, motorTo).PendingUserValue = _ss_start_delay(stepFrom, motorFrom).PendingUserValue
        _ss_start_event(stepTo, motorTo).PendingUserValue = _ss_start_event(stepFrom, motorFrom).PendingUserValue
        _ss_start_sp(stepTo, motorTo).PendingUserValue = _ss_start_sp(stepFrom, motorFrom).PendingUserValue

        _ss_boost(stepTo, motorTo).PendingUserValue = _ss_boost(stepFrom, motorFrom).PendingUserValue
        _ss_boost_delay(stepTo, motorTo).PendingUserValue = _ss_boost_delay(stepFrom, motorFrom).PendingUserValue

        If copyPIDs Then
            _CopyPids(stepFrom, stepTo, motorFrom, motorTo)
        End If
        LogHost.Log(Me).Debug($"    Copied step from (motor {motorFrom}, step {stepFrom}) to (motor {motorTo}, step {stepTo})")

    End Sub
    ''' <summary>
    ''' Sets pending values on Globals.Controller. Enabling goes through MotorEnabledVar, which may
    ''' also set the motor's analog input type.
    ''' </summary>
    Public Sub SetToDefaultControlModeAndEnable(iMotor As Integer)
        Globals.Controller._control_mode(iMotor).PendingUserValue = Globals.ControlMode.OpenedLoopControl
        Globals.Controller._enabled(iMotor).PendingUserValue = True

    End Sub

    ''' <summary>
    ''' Builds a two-step sequence. Step 0, triggered by SOI1_ON from SetTriggerToDefault, opens to
    ''' the full-flow position when the controller has one, and fully otherwise. Step 1 closes on
    ''' SOI1_OFF, and the profile is cleared. The result passes ValidateCompleteness and ends
    ''' closed, as ValidatePinMovement requires.
    ''' </summary>
    Public Sub SetToDefaultSequence(iMotor As Integer)


        _ss_num_steps(iMotor).PendingUserValue = 2

        SetDefault(0, iMotor)
        SetDefault(1, iMotor)
        SetProfileToDefault(iMotor)

        'step 0
        If Globals.Controller.Capabilities.HasFullFlowPosition(ValueSelector.PendingValue) Then
            _ss_move_type(0, iMotor).PendingUserValue = StepSequencer.MoveToType.MOVE_Full_Flow
            _ss_move_to(0, iMotor).PendingUserValue = Globals.Controller._Full_Flow_Position.PendingUserValue
        Else
            _ss_move_type(0, iMotor).PendingUserValue = StepSequencer.MoveToType.MOVE_OPENED
        End If

        'step 1
        _ss_move_type(1, iMotor).PendingUserValue = StepSequencer.MoveToType.MOVE_CLOSED
        _ss_start_event(1, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SOI1_OFF
    End Sub

    ''' <summary>
    ''' Resets every part of one step to its defaults, in this order. The PIDs come from
    ''' SensitivityData.Default and the velocities from the pending maximum program velocity.
    ''' </summary>
    Public Sub SetDefault(ByVal iStep As Integer, ByVal iMotor As Integer)
        SetTriggerToDefault(iStep, iMotor)
        SetDelayToDefault(iStep, iMotor)
        SetMoveToDefault(iStep, iMotor)
        SetSensitivityToDefault(iStep, iMotor)
        SetVelocityToDefault(iStep, iMotor)
        SetBoostToDefault(iStep, iMotor)

    End Sub

    ''' <summary>
    ''' Step 0 defaults to SOI1_ON and later steps to IMMEDIATELY. This matches RepairSequenceSteps,
    ''' which turns an IMMEDIATELY first step into SOI1_ON. The start position, analog ID and
    ''' threshold are set to zero.
    ''' </summary>
    Public Sub SetTriggerToDefault(ByVal iStep As Integer, ByVal iMotor As Integer)
        If iStep = 0 Then
            Globals.Controller._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SOI1_ON
        Else
            _ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.IMMEDIATELY
        End If
        _ss_start_sp(iStep, iMotor).PendingUserValue = 0.0
        _ss_cavityPressureID(iStep, iMotor).PendingUserValue = 0
        _ss_cavityPressureValue(iStep, iMotor).PendingUserValue = 0
    End Sub

    Public Sub SetDelayToDefault(ByVal iStep As Integer, ByVal iMotor As Integer)
        _ss_start_delay(iStep, iMotor).PendingUserValue = 0.0
    End Sub

    Public Sub SetMoveToDefault(ByVal iStep As Integer, ByVal iMotor As Integer)
        _ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.None
        _ss_move_to(iStep, iMotor).PendingUserValue = 0.0
    End Sub

    Public Sub SetSensitivityToDefault(ByVal iStep As Integer, ByVal iMotor As Integer)
        _ss_P_Start(iStep, iMotor).PendingUserValue = SensitivityData.Default.StartP
        _ss_I_Start(iStep, iMotor).PendingUserValue = SensitivityData.Default.StartI
        _ss_D_Start(iStep, iMotor).PendingUserValue = SensitivityData.Default.StartD
        _ss_P_End(iStep, iMotor).PendingUserValue = SensitivityData.Default.EndP
        _ss_I_End(iStep, iMotor).PendingUserValue = SensitivityData.Default.EndI
        _ss_D_End(iStep, iMotor).PendingUserValue = SensitivityData.Default.EndD
    End Sub

    ''' <summary>
    ''' Both stage velocities start at the pending maximum program velocity, and the stage-1 switch
    ''' point starts at 0. ValidatePinMovement skips its distance check for a 0 switch point.
    ''' </summary>
    Public Sub SetVelocityToDefault(ByVal iStep As Integer, ByVal iMotor As Integer)
        _ss_stage1_vel(iStep, iMotor).PendingUserValue = Globals.Controller._max_pgm_vel_Ix16.PendingUserValue
        _ss_stage1_sop(iStep, iMotor).PendingUserValue = 0.0
        _ss_stage2_vel(iStep, iMotor).PendingUserValue = Globals.Controller._max_pgm_vel_Ix16.PendingUserValue
    End Sub

    Public Sub SetProfileToDefault(ByVal iMotor As Integer)
        Me.PressureProfiles.Clear(iMotor)
    End Sub

    Public Sub SetBoostToDefault(ByVal iStep As Integer, ByVal iMotor As Integer)
        _ss_boost(iStep, iMotor).PendingUserValue = 0.0
        _ss_boost_delay(iStep, iMotor).PendingUserValue = 0.0
    End Sub

    ''' <summary>
    ''' Picks the localized message for the error and formats it with the 1-based step as {0},
    ''' followed by the error's own parameters. Example: iStep 2 with MoveToOutOfRange and {"8"}
    ''' formats with {"3", "8"}. When iMotor is not -1, the I18N_rptNozz text and the 1-based motor
    ''' number in parentheses come first. An SSError with no case here throws ArgumentException.
    ''' </summary>
    Public Function EncodeError(ByVal iStep As Integer, ByVal itemClass As SSE.ItemClass, ByVal errorCode As SSErrorWithParameters, Optional ByVal iMotor As Integer = -1) As String
        Dim message As String
        Select Case errorCode.SSError
            Case SSError.IncompatibleAnalogType
                message = I18N_SSIncompatibleAnalogType
            Case SSError.IncompleteSequence
                message = I18N_SSIncompleteSequence
            Case SSError.InvalidAnalogID
                message = I18N_SSInvalidAnalogID2
            Case SSError.InvalidPressureValue
                message = I18N_SSInvalidPressureValue
            Case SSError.MissingMovement
                message = I18N_SSMissingMovement
            Case SSError.MissingOpenedPinAtSOI
                message = I18N_SSMissingOpenedPinAtSOI
            Case SSError.MissingOpenedPinAtSOI2
                ' The second-injection variant reuses the first message with " 2" appended.
                message = I18N_SSMissingOpenedPinAtSOI & " 2"
            Case SSError.MoldClosedMustOpenPin
                message = I18N_SSMoldCloseMustOpenPin
            Case SSError.MoveCloseNotLast
                message = I18N_SSMoveCloseNotLast
            Case SSError.MoveToOutOfRange
                message = I18N_SSMoveToOutOfRange
            Case SSError.OutOfOrderTrigger
                message = I18N_SSOutOfOrderTrigger
            Case SSError.PinMustMove
                message = I18N_SSPinMustMove
            Case SSError.ProfileMissing
                message = I18N_SSProfileMissing
            Case SSError.RepeatedTrigger
                message = I18N_SSRepeatedTrigger
            Case SSError.ScrewPositionCannotFollowEOI
                message = I18N_SSScrewPositionCannotFollowEOI
            Case SSError.ScrewPositionNotDescending
                message = I18N_SSScrewPositionNotDescending
            Case SSError.SOICannotFollowScrewPosition
                message = I18N_SSSOICannotFollowScrewPosition
            Case SSError.TooManyProfiles
                message = I18N_SSTooManyProfiles
            Case SSError.UnavailableTrigger
                message = I18N_SSUnavailableTrigger
            Case SSError.VelocityDistanceTooLarge
                message = I18N_SSVelocityDistanceTooLarge
            Case SSError.PressureProfileMustExistWhileInjection
                message = I18N_PressureProfileinInj
            Case Else
                Throw New ArgumentException
        End Select

        Dim parameters As New List(Of String)
        parameters.Add((iStep + 1).ToString())
        If errorCode.Parameters IsNot Nothing Then
            parameters.AddRange(errorCode.Parameters)
        End If
        If iMotor = -1 Then
            Return String.Format(message, parameters.ToArray())
        Else
            Return String.Format(I18N_rptNozz & ": (" & CStr(iMotor + 1) & ") " & message, parameters.ToArray())
        End If
    End Function

    ''' <summary>
    ''' Snapshot of one step's pending values, taken from Globals.Controller. MoveStep uses it to
    ''' keep the moving step while other steps are shifted over its slot, then writes it back with
    ''' CopyTo.
    ''' </summary>
    Private Class StepValues
        Public Sub New(ByVal iStep As Integer, ByVal iMotor As Integer)
            ss_cavityPressureID = Globals.Controller._ss_cavityPressureID(iStep, iMotor).PendingUserValue
            ss_cavityPressureValue = Globals.Controller._ss_cavityPressureValue(iStep, iMotor).PendingUserValue

            ss_D_End = Globals.Controller._ss_D_End(iStep, iMotor).PendingUserValue
            ss_D_Start = Globals.Controller._ss_D_Start(iStep, iMotor).PendingUserValue
            ss_I_End = Globals.Controller._ss_I_End(iStep, iMotor).PendingUserValue
            ss_I_Start = Globals.Controller._ss_I_Start(iStep, iMotor).PendingUserValue

            ss_move_to = Globals.Controller._ss_move_to(iStep, iMotor).PendingUserValue
            ss_move_type = Globals.Controller._ss_move_type(iStep, iMotor).PendingUserValue

            ss_P_End = Globals.Controller._ss_P_End(iStep, iMotor).PendingUserValue
            ss_P_Start = Globals.Controller._ss_P_Start(iStep, iMotor).PendingUserValue


            ss_stage1_sop = Globals.Controller._ss_stage1_sop(iStep, iMotor).PendingUserValue
            ss_stage1_vel = Globals.Controller._ss_stage1_vel(iStep, iMotor).PendingUserValue
            ss_stage2_vel = Globals.Controller._ss_stage2_vel(iStep, iMotor).PendingUserValue

            ss_start_delay = Globals.Controller._ss_start_delay(iStep, iMotor).PendingUserValue
            ss_start_event = Globals.Controller._ss_start_event(iStep, iMotor).PendingUserValue
            ss_start_sp = Globals.Controller._ss_start_sp(iStep, iMotor).PendingUserValue

            ss_boost = Globals.Controller._ss_boost(iStep, iMotor).PendingUserValue
            ss_boost_delay = Globals.Controller._ss_boost_delay(iStep, iMotor).PendingUserValue
        End Sub

        ''' <summary>
        ''' Writes the snapshot into another slot of Globals.Controller through each var's
        ''' PendingUserValue setter.
        ''' </summary>
        Public Sub CopyTo(ByVal iStep As Integer, ByVal iMotor As Integer)
            Globals.Controller._ss_cavityPressureID(iStep, iMotor).PendingUserValue = ss_cavityPressureID
            Globals.Controller._ss_cavityPressureValue(iStep, iMotor).PendingUserValue = ss_cavityPressureValue

            Globals.Controller._ss_D_End(iStep, iMotor).PendingUserValue = ss_D_End
            Globals.Controller._ss_D_Start(iStep, iMotor).PendingUserValue = ss_D_Start
            Globals.Controller._ss_I_End(iStep, iMotor).PendingUserValue = ss_I_End
            Globals.Controller._ss_I_Start(iStep, iMotor).PendingUserValue = ss_I_Start

            Globals.Controller._ss_move_to(iStep, iMotor).PendingUserValue = ss_move_to
            Globals.Controller._ss_move_type(iStep, iMotor).PendingUserValue = ss_move_type

            Globals.Controller._ss_P_End(iStep, iMotor).PendingUserValue = ss_P_End
            Globals.Controller._ss_P_Start(iStep, iMotor).PendingUserValue = ss_P_Start

            Globals.Controller._ss_stage1_sop(iStep, iMotor).PendingUserValue = ss_stage1_sop
            Globals.Controller._ss_stage1_vel(iStep, iMotor).PendingUserValue = ss_stage1_vel
            Globals.Controller._ss_stage2_vel(iStep, iMotor).PendingUserValue = ss_stage2_vel

            Globals.Controller._ss_start_delay(iStep, iMotor).PendingUserValue = ss_start_delay
            Globals.Controller._ss_start_event(iStep, iMotor).PendingUserValue = ss_start_event
            Globals.Controller._ss_start_sp(iStep, iMotor).PendingUserValue = ss_start_sp

            Globals.Controller._ss_boost(iStep, iMotor).PendingUserValue = ss_boost
            Globals.Controller._ss_boost_delay(iStep, iMotor).PendingUserValue = ss_boost_delay
        End Sub

        Private ReadOnly ss_cavityPressureID As Integer
        Private ReadOnly ss_cavityPressureValue As Single

        Private ReadOnly ss_D_End As Single
        Private ReadOnly ss_D_Start As Single
        Private ReadOnly ss_I_End As Single
        Private ReadOnly ss_I_Start As Single
        Private ReadOnly ss_Ix68a As Integer
        Private ReadOnly ss_Ix68Boost As Integer
        Private ReadOnly ss_Ix68BoostDistance As Single
        Private ReadOnly ss_move_to As Single
        Private ReadOnly ss_move_type As Integer
        Private ReadOnly ss_num_oscillations As Integer
        Private ReadOnly ss_oscillation_distance As Single
        Private ReadOnly ss_P_End As Single
        Private ReadOnly ss_P_Start As Single
        Private ReadOnly ss_stage1_acc As Single
        Private ReadOnly ss_stage1_sop As Single
        Private ReadOnly ss_stage1_vel As Single
        Private ReadOnly ss_stage2_acc As Single
        Private ReadOnly ss_stage2_sop As Single
        Private ReadOnly ss_stage2_vel As Single
        Private ReadOnly ss_stage3_acc As Single
        Private ReadOnly ss_stage3_vel As Single
        Private ReadOnly ss_start_delay As Single
        Private ReadOnly ss_start_event As Integer
        Private ReadOnly ss_start_sp As Single
        Private ReadOnly ss_boost As Double
        Private ReadOnly ss_boost_delay As Double
    End Class

    ''' <summary>
    ''' Every member needs a case in EncodeError, which throws ArgumentException for any member
    ''' without one.
    ''' </summary>
    Public Enum SSError

        IncompatibleAnalogType

        IncompleteSequence

        InvalidAnalogID
        InvalidPressureValue
        MissingMovement
        MissingOpenedPinAtSOI
        MissingOpenedPinAtSOI2
        MoldClosedMustOpenPin
        MoveCloseNotLast
        MoveToOutOfRange
        OutOfOrderTrigger
        PinMustMove
        ProfileMissing
        RepeatedTrigger
        ScrewPositionCannotFollowEOI
        ScrewPositionNotDescending
        SOICannotFollowScrewPosition
        TooManyProfiles
        UnavailableTrigger
        VelocityDistanceTooLarge
        PressureProfileMustExistWhileInjection
    End Enum

    Public Class SSErrorWithParameters
        Public ReadOnly SSError As SSError
        Public ReadOnly Parameters As String()

        Public Sub New(ByVal sserror As SSError, ByVal parameters As String())
            Me.SSError = sserror
            Me.Parameters = parameters
        End Sub

        ''' <summary>
        ''' Example: MoveToOutOfRange with {"8", "x"} prints MoveToOutOfRange(8, x); with no
        ''' parameters it prints MoveToOutOfRange().
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{0}({1})", SSError, If(Parameters Is Nothing, String.Empty, String.Join(", ", Parameters)))
        End Function
    End Class
    Public Class SSErrorList
        Inherits List(Of SSErrorWithParameters)

        ''' <summary>
        ''' Matches on the error kind alone, whatever the parameters.
        ''' </summary>
        Public Function ContainsError([error] As SSError) As Boolean
            For Each errorWithParams In Me
                If errorWithParams.SSError = [error] Then
                    Return True
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' Matches both kind and parameters: either both parameter arrays are Nothing, or they have
        ''' equal length and equal strings at each position. Nothing and an empty array count as
        ''' different. Example: {"8"} matches {"8"} but not {"8.0"} or {"8", "1"}.
        ''' </summary>
        Public Function ContainsError([error] As SSErrorWithParameters) As Boolean
            For Each errorWithParams In Me
                If errorWithParams.SSError = [error].SSError Then
                    If errorWithParams.Parameters Is Nothing Then
                        If [error].Parameters Is Nothing Then
                            Return True
                        End If
                    Else
                        If [error].Parameters Is Nothing Then
                            Continue For
                        End If
                        If errorWithParams.Parameters.Length <> [error].Parameters.Length Then
                            Continue For
                        End If
                        Dim result As Boolean = True
                        For i = 0 To errorWithParams.Parameters.Length - 1
                            If Not errorWithParams.Parameters(i) = [error].Parameters(i) Then
                                result = False
                                Exit For
                            End If

                        Next
                        If result Then
                            Return result
                        End If
                    End If
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' One line per error, indented with two tabs so it nests under the one-tab item-class
        ''' lines of SSItemErrors.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim list As New List(Of String)
            For Each errorWithParams In Me
                list.Add($"{vbTab}{vbTab}{errorWithParams}")
            Next
            Return String.Join(Environment.NewLine, list)
        End Function
    End Class
    ''' <summary>
    ''' A step's errors grouped by item class. Each list is created the first time an error is added
    ''' for that class.
    ''' </summary>
    Public Class SSItemErrors
        Inherits Dictionary(Of SSE.ItemClass, SSErrorList)

        Public Overloads Sub AddError(element As SSE.ItemClass, sserror As MotorParameters.SSError, parameters As String())
            If Not ContainsKey(element) Then
                Add(element, New SSErrorList())
            End If
            Item(element).Add(New SSErrorWithParameters(sserror, parameters))
        End Sub

        Public Overrides Function ToString() As String
            Dim list As New List(Of String)
            For Each nameList In Me
                list.Add($"{vbTab}{nameList.Key}")
                list.Add(nameList.Value.ToString)

            Next
            Return String.Join(Environment.NewLine, list)
        End Function
    End Class
    ''' <summary>
    ''' Errors keyed by step index, where -1 holds the sequence-wide errors from
    ''' ValidatePinOpenedAtSOI. ToString nests three levels: "Step 2", then the item class after one
    ''' tab, then each error after two tabs.
    ''' </summary>
    Public Class SSErrorTable
        Inherits Dictionary(Of Integer, SSItemErrors)

        Public Overloads Sub AddError(iStep As Integer, element As SSE.ItemClass, sserror As SSError, Optional parameters As String() = Nothing)
            If Not ContainsKey(iStep) Then
                Add(iStep, New SSItemErrors())
            End If
            Item(iStep).AddError(element, sserror, parameters)
        End Sub
        Public Overrides Function ToString() As String
            Dim list As New List(Of String)
            For Each stepItemList In Me
                list.Add($"Step {stepItemList.Key}")
                list.Add(stepItemList.Value.ToString)
            Next
            Return String.Join(Environment.NewLine, list)
        End Function
    End Class

    ''' <summary>
    ''' Repairs and checks one motor's pending sequence. RepairSequenceSteps runs even for disabled
    ''' motors, so validation can change pending values. Disabled and KeepPinClosedControl motors
    ''' get no further checks. An incomplete sequence returns at once with only that error;
    ''' otherwise every check runs and adds to the same table. With no errors the result is Nothing,
    ''' not an empty table.
    ''' </summary>
    Public Function ValidateSequenceSteps(ByVal iMotor As Integer) As SSErrorTable
        Dim errors = New SSErrorTable()
        RepairSequenceSteps(iMotor)
        If Me._enabled(iMotor).PendingUserValue AndAlso Me._control_mode(iMotor).PendingUserValue <> ControlMode.KeepPinClosedControl Then
            If Not ValidateCompleteness(errors, iMotor) Then
                Return errors
            End If

            ValidateScrewPosition(errors, iMotor)
            ValidatePinMovement(errors, iMotor)
            ValidateTriggerAvailability(errors, iMotor)
            ValidateMoldClosed(errors, iMotor)
            ' This check covers every motor assigned to each injection, not only iMotor, and it
            ' can post or clear a status-bar message.
            ValidatePinOpenedAtSOI(errors)
            ValidateProfile(errors, iMotor)
        End If
        If errors.Count = 0 Then
            Return Nothing
        End If
        Return errors
    End Function

    ''' <summary>
    ''' An IMMEDIATELY trigger on step 0 is rewritten to SOI1_ON, the same default
    ''' SetTriggerToDefault uses.
    ''' </summary>
    Private Sub RepairSequenceSteps(ByVal iMotor As Integer)
        If Globals.Controller._ss_start_event(0, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.IMMEDIATELY Then
            Globals.Controller._ss_start_event(0, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SOI1_ON
        End If
    End Sub

    ''' <summary>
    ''' Fails with IncompleteSequence when the count is outside 1..8, or when a single step is
    ''' anything other than PRE_PROFILE. Example: one MOVE_OPENED step fails, one PRE_PROFILE step
    ''' passes, and any two steps pass this check.
    ''' </summary>
    Private Function ValidateCompleteness(ByVal errors As SSErrorTable, ByVal iMotor As Integer) As Boolean
        If Me._ss_num_steps(iMotor).PendingUserValue < 1 OrElse Me._ss_num_steps(iMotor).PendingUserValue > 8 Then
            errors.AddError(0, SSE.ItemClass.None, SSError.IncompleteSequence)
            Return False
        ElseIf Me._ss_num_steps(iMotor).PendingUserValue = 1 AndAlso Me._ss_move_type(0, iMotor).PendingUserValue <> StepSequencer.MoveToType.PRE_PROFILE Then
            errors.AddError(0, SSE.ItemClass.None, SSError.IncompleteSequence)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks trigger order around screw positions. screwPosition holds the last SP value seen,
    ''' with Single.MaxValue meaning none yet. An SOI or MC after any SP is an error, as is an SP
    ''' after an EOI or MO, and SP values must not rise. Example: SP 50 then SP 60 flags the second
    ''' step, while SP 60 then SP 50 passes.
    ''' </summary>
    Private Sub ValidateScrewPosition(ByVal errors As SSErrorTable, ByVal iMotor As Integer)
        Dim screwPosition As Single = Single.MaxValue
        Dim isEOIValid As Boolean = False

        For iStep As Integer = 0 To Me._ss_num_steps(iMotor).PendingUserValue - 1
            Dim item = SSE.FromStartEvent(CType(Me._ss_start_event(iStep, iMotor).PendingUserValue, StepSequencer.MoveTriggerType))
            ' A step 0 whose event maps to no item is treated as SOI, which matches the default
            ' trigger.
            If iStep = 0 And item = SSE.Item.None Then 'assume that the default value will be SOI
                item = SSE.Item.SOI
            End If
            Select Case item
                Case SSE.Item.SOI, SSE.Item.MC
                    If screwPosition <> Single.MaxValue Then
                        errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.SOICannotFollowScrewPosition)
                    End If
                Case SSE.Item.EOI, SSE.Item.MO
                    isEOIValid = True
                Case SSE.Item.SP
                    If isEOIValid Then
                        errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.ScrewPositionCannotFollowEOI)
                    End If

                    Dim value As Single = Me._ss_start_sp(iStep, iMotor).PendingUserValue
                    If screwPosition < value Then
                        errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.ScrewPositionNotDescending)
                    End If
                    screwPosition = value
                Case Else
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Walks the steps while tracking the pin position, starting closed at 0. Each move gets a
    ''' target: 0 for closed and the stroke for opened. A set or full-flow position is clamped into
    ''' 0..stroke after an out-of-range error, and a profile gets -1. A missing movement keeps the
    ''' current position. Example: with stroke 8, opened then move-to 10 flags
    ''' MoveToOutOfRange("8"), and because 10 is clamped to 8, PinMustMove as well.
    ''' </summary>
    Private Sub ValidatePinMovement(ByVal errors As SSErrorTable, ByVal iMotor As Integer)
        Dim firstStep As Integer = 0
        Dim lastStep As Integer = Me._ss_num_steps(iMotor).PendingUserValue - 1
        Dim position As Single = 0
        Dim strokeLength As Single = Me._stroke(iMotor).PendingUserValue
        Dim moveType As SSE.Item = SSE.Item.MC

        For iStep As Integer = firstStep To lastStep
            moveType = SSE.FromMovement(CType(Me._ss_move_type(iStep, iMotor).PendingUserValue, StepSequencer.MoveToType))
            Dim moveTo As Single
            Select Case moveType
                Case SSE.Item.FullyClosed
                    moveTo = 0.0
                Case SSE.Item.FullyOpened
                    moveTo = strokeLength
                Case SSE.Item.MoveTo
                    moveTo = Me._ss_move_to(iStep, iMotor).PendingUserValue
                    If moveTo < 0.0 OrElse moveTo > strokeLength Then
                        errors.AddError(iStep, SSE.ItemClass.Move, SSError.MoveToOutOfRange, New String() {strokeLength.ToString()})

                        moveTo = If(moveTo < 0.0, 0.0, strokeLength)
                    End If
                Case SSE.Item.FullFlow
                    moveTo = Globals.Controller._Full_Flow_Position.PendingUserValue
                    If moveTo < 0.0 OrElse moveTo > strokeLength Then
                        errors.AddError(iStep, SSE.ItemClass.Move, SSError.MoveToOutOfRange, New String() {strokeLength.ToString()})

                        moveTo = If(moveTo < 0.0, 0.0, strokeLength)
                    End If
                Case SSE.Item.PreProfile
                    moveTo = -1
                Case Else
                    errors.AddError(iStep, SSE.ItemClass.Move, SSError.MissingMovement)
                    moveTo = position
            End Select
            ' A non-zero stage-1 switch point must be shorter than the move's distance. Example:
            ' for a move from 0 to a stroke of 8, a switch point of 8 fails with "8", while 7.5
            ' passes.
            If Me._ss_stage1_sop(iStep, iMotor).PendingUserValue <> 0.0 Then
                Dim distance = Math.Abs(moveTo - position)
                Dim sop = Math.Abs(Me._ss_stage1_sop(iStep, iMotor).PendingUserValue)
                If sop >= distance Then
                    errors.AddError(iStep, SSE.ItemClass.Velocity, SSError.VelocityDistanceTooLarge, New String() {distance.ToString()})
                End If
            End If

            ' A profile step is never flagged for not moving. Its -1 target also differs from any
            ' real position, so a real move after a profile is not flagged for staying put.
            If position = moveTo AndAlso moveType <> SSE.Item.PreProfile Then
                errors.AddError(iStep, SSE.ItemClass.Move, SSError.PinMustMove)
            End If
            position = moveTo
        Next
        ' With more than one step, the sequence must end closed or on a profile; otherwise the
        ' last step gets MoveCloseNotLast. A single-step sequence is exempt.
        If lastStep > 0 AndAlso position <> 0 AndAlso (moveType <> SSE.Item.PreProfile) Then
            errors.AddError(lastStep, SSE.ItemClass.Move, SSError.MoveCloseNotLast)
        End If
    End Sub
    ''' <summary>
    ''' Phases of the trigger-order check: opening triggers first, then any others, then closing
    ''' triggers.
    ''' </summary>
    Private Enum TriggerStage
        Opening
        Middle
        Closing
    End Enum
    ''' <summary>
    ''' For each active step, checks that the trigger is available for this motor and configuration,
    ''' and not repeated if it is single-use. It also checks phase order. For pressure or
    ''' temperature triggers, it checks that the analog input exists and has the right type, and for
    ''' pressure that the threshold is within the span.
    ''' </summary>
    Private Sub ValidateTriggerAvailability(ByVal errors As SSErrorTable, ByVal iMotor As Integer)
        Dim validTriggers = New List(Of SSE.Item)()
        Dim usedTriggers = New List(Of SSE.Item)()

        For Each trigger As SSE.Item In _triggerItems
            If SSE.IsConfigurationValid(trigger, iMotor) Then
                validTriggers.Add(trigger)
            End If
        Next

        Dim stage As TriggerStage = TriggerStage.Opening
        Dim triggerIndex As Integer = -1
        For iStep As Integer = 0 To Me._ss_num_steps(iMotor).PendingUserValue - 1
            Dim trigger As SSE.Item = SSE.FromStartEvent(CType(Me._ss_start_event(iStep, iMotor).PendingUserValue, StepSequencer.MoveTriggerType))
            ' An empty trigger is skipped on later steps but read as SOI on step 0.
            If trigger = SSE.Item.None Then
                If iStep > 0 Then
                    Continue For
                End If
                trigger = SSE.Item.SOI
            End If

            Dim index = validTriggers.IndexOf(trigger)
            ' A trigger that is not valid for this motor's configuration ends this step's checks.
            If index = -1 Then
                errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.UnavailableTrigger, New String() {SSE.ToString(trigger)})
                Continue For
            End If

            'specific trigger is init to be unavailable based on Zone Assignments
            If Not Globals.Controller.mold_clamp_enabled.PendingUserValue Then
                If ZoneAssignmentToMold(iMotor, iStep) Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.UnavailableTrigger, New String() {SSE.ToString(trigger)})
                End If
            End If

            ' This check does not depend on the step. While injection 2 is disabled, every active
            ' step of a motor assigned to injection 2 is flagged.
            If Not Globals.Controller.inj_2_enabled.PendingUserValue Then
                If ZoneAssignmentToInj(2, iMotor) Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.UnavailableTrigger, New String() {SSE.ToString(trigger)})
                End If
            End If

            'specific trigger is init to be unavailable based on screw0pos input
            If Not Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue AndAlso Globals.Controller.ZoneAssignmentToSP(0, iMotor, iStep) Then
                errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.UnavailableTrigger, New String() {SSE.ToString(trigger)})
            End If

            ' Screw-position steps: an SP1 step in zone 1 needs screw 0's analog input. An SP1
            ' step in zone 2 needs injection 2 enabled and screw 1's analog input.
            If Not Globals.Controller.inj_2_enabled.PendingUserValue Or Not Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue Then
                If Globals.Controller.ZoneAssignmentToSP(1, iMotor, iStep) Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.UnavailableTrigger, New String() {SSE.ToString(trigger)})
                End If

            End If
            ' When the additional IMM signal type is 4, switch-over triggers for injection 1 are
            ' unavailable; when it is 3, those for injection 2 are.
            If Globals.Imm._AdditionalIMMSignalType.PendingUserValue = 4 Then
                If Globals.Controller.ZoneUsedSOP(1, iMotor, iStep) Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.UnavailableTrigger, New String() {SSE.ToString(trigger)})
                End If


            End If

            If Globals.Imm._AdditionalIMMSignalType.PendingUserValue = 3 Then
                If Globals.Controller.ZoneUsedSOP(2, iMotor, iStep) Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.UnavailableTrigger, New String() {SSE.ToString(trigger)})
                End If


            End If

            ' A single-use trigger seen twice gets RepeatedTrigger and skips the ordering checks.
            If SSE.IsUsedOnce(trigger) Then
                If usedTriggers.Contains(trigger) Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.RepeatedTrigger)
                    Continue For
                End If
                usedTriggers.Add(trigger)
            End If

            'test Ordering
            If stage = TriggerStage.Opening Then
                ' Ordering works as a small state machine. In Opening, MC and SOI may appear in
                ' that order; the first other trigger moves to Middle and is checked there in the
                ' same pass. In Middle, an opening trigger is out of order, and a closing trigger
                ' resets triggerIndex and moves to Closing. In Closing, only EOI then MO are
                ' allowed, each strictly after the previous. Example: SOI, SP, EOI, MO passes;
                ' SOI, MC fails at MC; SOI, EOI, SP fails at SP.
                index = Array.IndexOf(_openingTriggers, trigger)
                If index < 0 Then
                    stage = TriggerStage.Middle
                Else
                    If index < triggerIndex Then
                        errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.OutOfOrderTrigger)
                        Continue For
                    End If
                    triggerIndex = index
                End If
            End If
            If stage = TriggerStage.Middle Then
                index = Array.IndexOf(_openingTriggers, trigger)
                If index >= 0 Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.OutOfOrderTrigger)
                    Continue For
                End If
                index = Array.IndexOf(_closingTriggers, trigger)
                If index >= 0 Then
                    triggerIndex = -1
                    stage = TriggerStage.Closing
                End If
            End If

            If stage = TriggerStage.Closing Then
                index = Array.IndexOf(_closingTriggers, trigger)
                If index < 0 OrElse index <= triggerIndex Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.OutOfOrderTrigger)
                    Continue For
                End If
                triggerIndex = index
            End If


            ' Only pressure and temperature triggers go on to the analog checks.
            If trigger = SSE.Item.SP Then
                Continue For
            End If
            If Not (trigger = SSE.Item.Pressure OrElse trigger = SSE.Item.Temperature) Then
                Continue For
            End If
            Dim selectedAi = Me._ss_cavityPressureID(iStep, iMotor).PendingUserValue
            Dim all = GlobalAiObj.GetActiveIDs(ValueSelector.PendingValue)
            ' The ID must be among the pending active analog IDs. It is then mapped to an index
            ' for the type and span lookups.
            If Not all.Contains(selectedAi) Then
                errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.InvalidAnalogID, New String() {selectedAi.ToString()})
                Continue For
            End If

            Dim selectedAiIndex As Integer = GlobalAiObj.GetAnalogIndexFromID(selectedAi)

            ' AndAlso binds tighter than OrElse, so this reads as (pressure trigger and AI not
            ' Pressure) or (temperature trigger and AI not Temperature).
            Dim incompatibleTypes = ((trigger = SSE.Item.Pressure) AndAlso GlobalAiObj._type(selectedAiIndex).PendingUserValue <> AiObject.AiType.Pressure) OrElse (trigger = SSE.Item.Temperature) AndAlso GlobalAiObj._type(selectedAiIndex).PendingUserValue <> AiObject.AiType.Temperature
            If incompatibleTypes Then
                errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.IncompatibleAnalogType, New String() {AiObject.GetTypeText(CType(GlobalAiObj._type(selectedAiIndex).PendingUserValue, AiObject.AiType))})
            ElseIf trigger = SSE.Item.Pressure Then
                Dim value As Single = Me._ss_cavityPressureValue(iStep, iMotor).PendingUserValue
                ' Example: a span of 2000 accepts 0 to 2000, while 2500 gives
                ' InvalidPressureValue("2000"). Temperature thresholds are not range-checked here.
                If value < 0.0 OrElse value > GlobalAiObj._span(selectedAiIndex).PendingUserValue Then
                    errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.InvalidPressureValue, New String() {GlobalAiObj._span(selectedAiIndex).PendingUserValue.ToString()})
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every MC-triggered step must leave the pin open as IsPinOpened judges it. A step that
    ''' closes, or has no movement, gets MoldClosedMustOpenPin.
    ''' </summary>
    Private Sub ValidateMoldClosed(ByVal errors As SSErrorTable, ByVal iMotor As Integer)
        For iStep As Integer = 0 To Me._ss_num_steps(iMotor).PendingUserValue - 1
            Dim trigger As SSE.Item = SSE.FromStartEvent(CType(Me._ss_start_event(iStep, iMotor).PendingUserValue, StepSequencer.MoveTriggerType))
            If trigger <> SSE.Item.MC Then
                Continue For
            End If

            If Not IsPinOpened(iStep, iMotor) Then
                errors.AddError(iStep, SSE.ItemClass.Trigger, SSError.MoldClosedMustOpenPin)
                Continue For
            End If
        Next
    End Sub
    ''' <summary>
    ''' True when at least one motor on this injection qualifies. It must be enabled and not in
    ''' KeepPinClosedControl, and its first step must have an SOI or empty trigger, open the pin and
    ''' have no positive delay. Finding such a motor removes a previously posted status message and
    ''' resets errorID.
    ''' </summary>
    Private Function checkOpenAtSOI(Inj As Globals.InjAssignment) As Boolean
        Dim isValid As Boolean
        Dim firstStep As Integer = 0

        isValid = False
        For iMotor As Integer = 0 To Globals.giNumMotorsMinusOne
            If _ZoneAssignment(iMotor).PendingUserValue = Inj Then
                If Not _enabled(iMotor).PendingUserValue Then
                    Continue For
                End If

                If _control_mode(iMotor).PendingUserValue = ControlMode.KeepPinClosedControl Then
                    Continue For
                End If


                Dim trigger As SSE.Item = SSE.FromStartEvent(CType(Me._ss_start_event(firstStep, iMotor).PendingUserValue, StepSequencer.MoveTriggerType))
                If Not (trigger = SSE.Item.None Or trigger = SSE.Item.SOI Or trigger = 0) Then
                    Continue For
                End If


                If IsPinOpened(firstStep, iMotor) Then
                    ' Example: a first step that opens with delay 0 makes the injection valid; the
                    ' same step with delay 0.2 does not count for this motor.
                    If _ss_start_delay(0, iMotor).PendingUserValue <= 0 Then
                        If errorID <> -1 Then
                            ucStatusBar.RemovePersistentMessage(errorID)
                            errorID = -1
                        End If
                        isValid = True
                    End If

                End If
            End If
        Next
        Return isValid
    End Function
    ''' <summary>
    ''' Checks injection 1 whenever a motor is assigned to it, and injection 2 only when it is
    ''' enabled and has assigned motors; an injection with no assigned motors counts as valid.
    ''' Failures are recorded at step -1. A persistent status-bar message is posted only if none is
    ''' showing. It names injection 1's error when that one failed, and injection 2's otherwise.
    ''' </summary>
    Private Sub ValidatePinOpenedAtSOI(ByVal errors As SSErrorTable)
        Dim Inj1ValidSOI As Boolean = True
        Dim Inj2ValidSOI As Boolean = True

        If Globals.Controller.ZoneAssignmentToInj(1).Count > 0 Then
            Inj1ValidSOI = checkOpenAtSOI(Globals.InjAssignment.Inj1)
        End If
        If Globals.Controller.inj_2_enabled.PendingUserValue Then

            If Globals.Controller.ZoneAssignmentToInj(2).Count > 0 Then
                Inj2ValidSOI = checkOpenAtSOI(Globals.InjAssignment.Inj2)
            End If
        End If

        If Inj1ValidSOI And Inj2ValidSOI Then
            Return
        End If
        If Not Inj1ValidSOI Then
            errors.AddError(-1, SSE.ItemClass.Trigger,
                            SSError.MissingOpenedPinAtSOI)
        End If
        If Not Inj2ValidSOI Then
            errors.AddError(-1, SSE.ItemClass.Trigger,
                            SSError.MissingOpenedPinAtSOI2)
        End If
        If errorID = -1 Then
            ' With step -1, EncodeError formats the step placeholder as "0"; with iMotor -1 it
            ' adds no motor prefix.
            Dim message = EncodeError(-1, SSE.ItemClass.Trigger, New SSErrorWithParameters(CType(IIf(Not Inj1ValidSOI, SSError.MissingOpenedPinAtSOI, SSError.MissingOpenedPinAtSOI2), SSError), New String() {}), -1)

            errorID = ucStatusBar.PostPersistentMessage(message)
        End If
    End Sub

    ''' <summary>
    ''' MoveTo counts as open only above 0, and profile and full-flow moves count as open. Closed,
    ''' and any other move type including none, do not.
    ''' </summary>
    Private Function IsPinOpened(ByVal iStep As Integer, ByVal iMotor As Integer) As Boolean
        Select Case SSE.FromMovement(CType(Me._ss_move_type(iStep, iMotor).PendingUserValue, StepSequencer.MoveToType))
            Case SSE.Item.FullyClosed
                Return False
            Case SSE.Item.FullyOpened
                Return True
            Case SSE.Item.MoveTo
                Return Me._ss_move_to(iStep, iMotor).PendingUserValue > 0.0
            Case SSE.Item.PreProfile
                Return True
            Case SSE.Item.FullFlow
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Allows at most one PRE_PROFILE step; a second one gets TooManyProfiles and ends the scan. A
    ''' profile step needs at least one point. The first MC_ON or SOI1_ON trigger at any step is
    ''' also an error. Otherwise an MC_OFF must appear at or before the profile step.
    ''' </summary>
    Private Sub ValidateProfile(ByVal errors As SSErrorTable, ByVal iMotor As Integer)
        Dim profileStep As Integer = -1
        For iStep As Integer = 0 To Me._ss_num_steps(iMotor).PendingUserValue - 1
            If Me._ss_move_type(iStep, iMotor).PendingUserValue = StepSequencer.MoveToType.PRE_PROFILE Then
                If profileStep <> -1 Then
                    errors.AddError(iStep, SSE.ItemClass.Move, SSError.TooManyProfiles)
                    Exit For
                End If
                profileStep = iStep
            End If
        Next

        If profileStep <> -1 Then
            Dim profile = Me.ActiveProfile(iMotor)
            If profile.Length < 1 Then
                errors.AddError(profileStep, SSE.ItemClass.Move, SSError.ProfileMissing)
            End If
        End If

        If profileStep <> -1 Then
            Dim foundStartTrigger As Boolean = False
            Dim foundError As Boolean = False ' When starting move is before profile step
            For iStep As Integer = 0 To Me._ss_num_steps(iMotor).PendingUserValue - 1
                If iStep <= profileStep Then
                    ' Example: MC_OFF on step 0 with the profile on step 1 passes, and SOI1_ON on
                    ' step 0 fails at step 0. A profile on step 0 triggered by SP1 fails at step
                    ' 0, because no MC_OFF comes at or before it.
                    If Me._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.MC_ON Or Me._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SOI1_ON Then
                        errors.AddError(iStep, SSE.ItemClass.Move, SSError.PressureProfileMustExistWhileInjection)
                        foundError = True
                        Exit For
                    ElseIf Not foundStartTrigger Then
                        If Me._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.MC_OFF Then
                            foundStartTrigger = True
                        End If
                    End If
                Else
                    If Me._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.MC_ON Or Me._ss_start_event(iStep, iMotor).PendingUserValue = StepSequencer.MoveTriggerType.SOI1_ON Then
                        errors.AddError(iStep, SSE.ItemClass.Move, SSError.PressureProfileMustExistWhileInjection)
                        ' Setting foundStartTrigger here stops the check below from adding a
                        ' second error for the same profile.
                        foundStartTrigger = True
                        Exit For
                    End If
                End If
            Next
            If Not foundError Then
                If Not foundStartTrigger Then
                    errors.AddError(profileStep, SSE.ItemClass.Move, SSError.PressureProfileMustExistWhileInjection)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each call creates a new generator, so no report state is shared between calls.
    ''' </summary>
    Public Shared Function GenerateProcessReport(ByVal setupName As String) As ReportWriter
        Return New ProcessReportGenerator().Generate(setupName)
    End Function

    ''' <summary>
    ''' The file name comes from a fresh generator instance, and reading it produces no report.
    ''' </summary>
    Public Shared ReadOnly Property ProcessReportFileName As String
        Get
            Return New ProcessReportGenerator().FileName
        End Get
    End Property
    Public Shared Function GenerateMotorReport(ByVal setupName As String) As ReportWriter
        Return New MotorReportGenerator().Generate(setupName)
    End Function

    Public Shared ReadOnly Property MotorReportFileName As String
        Get
            Return New MotorReportGenerator().FileName
        End Get
    End Property

    ''' <summary>
    ''' Writes the process report as HTML. It holds a table of closed, stroke and opened positions,
    ''' a step-sequencer table, and a pressure-profile table when any enabled motor needs one.
    ''' Values come from the setup's actuators, while the enabled flags come from
    ''' Globals.Controller.
    ''' </summary>
    Private Class ProcessReportGenerator
        Inherits ReportGenerator

        Private Const DecimalNumbers1 As Integer = 2
        Private Const DecimalNumbers2 As Integer = 3
        Private Shared headerFontSize As String = "12"

        Protected Overrides ReadOnly Property DirectoryPath As String
            Get
                Return Globals.sSystemActiveReports
            End Get
        End Property

        Public Overrides ReadOnly Property FileName As String
            Get
                Return "ProcessReport"
            End Get
        End Property

        Protected Overrides Sub GenerateReport(ByVal setup As Setup)
            WriteHtmlHeader(I18N_ProcessReport, True)
            WriteHtmlBodyStart()
            WriteStdReportHeader(setup, I18N_ProcessReport)

            Writer.Write("<table class='ralbetoTable'>")
            Writer.Write($"<caption>{I18N_rptCloseOpenAndStroke}</caption>")

            Writer.Write("<tr>")
            WriteTableHeader(I18N_Pin)
            WriteTableHeader(I18N_rptNozz, padWithSpaces:=True)
            WriteTableHeader(I18N_clClosedPosition, Globals.EnumUnitsType.UnitsTypePosition)
            WriteTableHeader(I18N_rptStrokeLen, Globals.EnumUnitsType.UnitsTypePosition)
            WriteTableHeader(I18N_OpenedPosition, Globals.EnumUnitsType.UnitsTypePosition)
            WriteTableHeader(I18N_injAssignment)
            Writer.Write("</tr>")

            ' Only motors below the setup's motor count that are enabled in the controller's
            ' pending values get a row.
            For iMotor As Integer = 0 To setup.NumMotors.PendingUserValue - 1
                If Not Globals.Controller._enabled(iMotor).PendingUserValue Then
                    Continue For
                End If
                Dim actuator As SetupMotor = setup.Actuators(iMotor)
                Dim nozzleDescription As String = setup.GetNozzleDescription(iMotor)

                Writer.Write("<tr>")
                Writer.Write($"<td>{iMotor + 1}</td>") ' Display Motor# in 1-based format
                Writer.Write($"<td>{nozzleDescription}</td>")
                Writer.Write("<td>" & $"{actuator._closed_position.PendingUserValue:0.000}" & "</td>")
                Writer.Write("<td>" & $"{actuator._stroke.PendingUserValue:0.000}" & "</td>")
                ' The opened position is closed minus stroke: closed 10.000 with stroke 8.000
                ' prints 2.000.
                Writer.Write("<td>" & $"{actuator._closed_position.PendingUserValue - actuator._stroke.PendingUserValue:0.000}" & "</td>")
                Writer.Write($"<td>{actuator._ZoneAssignment.PendingUserValue}</td>")

                Writer.Write("</tr>")

            Next
            Writer.Write("</table><br>")

            Writer.Write("<table class='ralbetoTable'>")
            Writer.Write($"<caption>{I18N_gssStepSequencer}</caption>")

            Writer.Write("<tr>")
            WriteTableHeader(I18N_Pin, rowSpan:=2)
            WriteTableHeader(I18N_rptNozz, rowSpan:=2, padWithSpaces:=True)
            WriteTableHeader(I18N_gssStep, rowSpan:=2)
            WriteTableHeader(I18N_gssStartEvent, rowSpan:=2)
            WriteTableHeader(I18N_Value, rowSpan:=2)
            WriteTableHeader(I18N_gssDelay, Globals.EnumUnitsType.UnitsTypeSeconds, 2)
            WriteTableHeader(I18N_gssMoveType, rowSpan:=2)

            WriteTableHeader(I18N_gssMoveTo, Globals.EnumUnitsType.UnitsTypePosition, 2)
            WriteTableHeader(I18N_gssGhStage1Vel, Globals.EnumUnitsType.UnitsTypeVelocity, 2)
            WriteTableHeader(I18N_gssGhStage1Sop, Globals.EnumUnitsType.UnitsTypePosition, 2)
            WriteTableHeader(I18N_gssGhStage2Vel, Globals.EnumUnitsType.UnitsTypeVelocity, 2)
            If Globals.Controller.Capabilities.UsesPID(ValueSelector.PendingValue) Then
                WriteTableHeader({I18N_gbPIDsGains, I18N_gbStart}, columnSpan:=3)
                WriteTableHeader({I18N_gbPIDsGains, I18N_gbEnd}, columnSpan:=3)
                Writer.Write("<tr>")
                WriteTableHeader("P", padWithSpaces:=True)
                WriteTableHeader("I", padWithSpaces:=True)
                WriteTableHeader("D", padWithSpaces:=True)
                WriteTableHeader("P", padWithSpaces:=True)
                WriteTableHeader("I", padWithSpaces:=True)
                WriteTableHeader("D", padWithSpaces:=True)
                Writer.Write("</tr>")
            Else
                Writer.Write("<tr></tr>")
            End If

            For iMotor As Integer = 0 To setup.NumMotors.PendingUserValue - 1
                If Not Globals.Controller._enabled(iMotor).PendingUserValue Then
                    Continue For
                End If
                Dim actuator As SetupMotor = setup.Actuators(iMotor)
                Dim nozzleDescription As String = setup.GetNozzleDescription(iMotor)
                For iStep As Integer = 0 To actuator.StepSequencer.Steps.PendingUserValue - 1
                    Dim ssStep As SetupStep = actuator.StepSequencer.SequenceSteps(iStep)

                    If iStep = 0 Then
                        Writer.Write($"<tr><td>{iMotor + 1}</td>") ' Display Motor# in 1-based format
                        Writer.Write($"<td>{nozzleDescription}</td>")
                    Else
                        Writer.Write("<tr class='centeredCell'><td>-</td><td>-</td>")
                    End If
                    Writer.Write($"<td>{iStep + 1}</td>") ' Display Step# in 1-based format
                    ' The value column depends on the trigger. SP1 shows the screw position with
                    ' units, ExtraAi the threshold with pressure units and the analog ID next to
                    ' the event name, and DigitalIn the raw number and ID. Other triggers show a
                    ' dash.
                    Select Case CType(ssStep._ss_start_event.PendingUserValue, StepSequencer.MoveTriggerType)
                        Case StepSequencer.MoveTriggerType.SP1
                            Writer.Write($"<td>{ssStep._ss_start_event.StartEventText}</td>")
                            Writer.Write($"<td>{AppendUnitsText(FormatNumber(ssStep._ss_start_sp.PendingUserValue, 2), Globals.EnumUnitsType.UnitsTypePosition, False)}</td>")
                        Case StepSequencer.MoveTriggerType.ExtraAi
                            Writer.Write($"<td>{ssStep._ss_start_event.StartEventText}" & $"({ssStep._ss_cavityPressureID.PendingUserValue})</td>")
                            Writer.Write("<td>" & AppendUnitsText(FormatNumber(ssStep._ss_cavityPressureValue.PendingUserValue, 2), Globals.EnumUnitsType.UnitsTypePressure, False) & "</td>")
                        Case StepSequencer.MoveTriggerType.DigitalIn
                            Writer.Write($"<td>{ssStep._ss_start_event.StartEventText}" & $"({ssStep._ss_cavityPressureID.PendingUserValue})</td>")
                            Writer.Write("<td>" & FormatNumber(ssStep._ss_cavityPressureValue.PendingUserValue, 2) & "</td>")
                        Case Else
                            Writer.Write($"<td>{ssStep._ss_start_event.StartEventText}</td>")
                            Writer.Write("<td>-</td>")
                    End Select

                    Writer.Write($"<td>{FormatNumber(ssStep._ss_start_delay.PendingUserValue, 3)}</td>")
                    Writer.Write($"<td>{ssStep._ss_move_type.MoveTypeText}</td>")
                    ' A move-to of exactly 0 prints a dash.
                    If ssStep._ss_move_to.PendingUserValue = 0.0 Then
                        Writer.Write("<td>-</td>")
                    Else
                        Writer.Write($"<td>{FormatNumber(ssStep._ss_move_to.PendingUserValue, 2)}</td>")
                    End If
                    Writer.Write($"<td>{FormatNumber(ssStep._ss_stage1_vel.PendingUserValue, 3)}</td>")
                    Writer.Write($"<td>{FormatNumber(ssStep._ss_stage1_sop.PendingUserValue, 2)}</td>")
                    Writer.Write($"<td>{FormatNumber(ssStep._ss_stage2_vel.PendingUserValue, 3)}</td>")
                    If Globals.Controller.Capabilities.UsesPID(ValueSelector.PendingValue) Then
                        Writer.Write("<td>" & If(ssStep._ss_P_Start Is Nothing, "-", $"{ssStep._ss_P_Start.PendingUserValue:0.00}") & "</td>")
                        Writer.Write("<td>" & If(ssStep._ss_I_Start Is Nothing, "-", $"{ssStep._ss_I_Start.PendingUserValue:0.00}") & "</td>")
                        Writer.Write("<td>" & If(ssStep._ss_D_Start Is Nothing, "-", $"{ssStep._ss_D_Start.PendingUserValue:0.00}") & "</td>")
                        ' An end gain prints a dash when it equals the start gain, compared on
                        ' pending IO values, so both are shown only for gains that change.
                        Writer.Write("<td>" & If(ssStep._ss_P_End Is Nothing OrElse ssStep._ss_P_Start.PendingIoValue = ssStep._ss_P_End.PendingIoValue, "-", $"{ssStep._ss_P_End.PendingUserValue:0.00}") & "</td>")
                        Writer.Write("<td>" & If(ssStep._ss_I_End Is Nothing OrElse ssStep._ss_I_Start.PendingIoValue = ssStep._ss_I_End.PendingIoValue, "-", $"{ssStep._ss_I_End.PendingUserValue:0.00}") & "</td>")
                        Writer.Write("<td>" & If(ssStep._ss_D_End Is Nothing OrElse ssStep._ss_D_Start.PendingIoValue = ssStep._ss_D_End.PendingIoValue, "-", $"{ssStep._ss_D_End.PendingUserValue:0.00}") & "</td>")
                    End If

                Next
            Next
            Writer.Write("</table><br>")
            ' A first pass decides for each motor whether a profile is needed, so the profile
            ' table is written only when at least one enabled motor needs one.
            Dim isThereAProfile(setup.NumMotors.PendingUserValue - 1) As Boolean
            Dim found As Boolean = False 'IsThereAnyProfile
            For iMotor As Integer = 0 To setup.NumMotors.PendingUserValue - 1
                isThereAProfile(iMotor) = False
                If Not Globals.Controller._enabled(iMotor).PendingUserValue Then
                    Continue For
                End If
                isThereAProfile(iMotor) = Globals.Controller.ProfileNeeded(iMotor, ValueSelector.PendingValue)
                If isThereAProfile(iMotor) Then
                    found = True
                End If
            Next

            If found Then

                Writer.Write("<table  Class='ralbetoTable'>")
                Writer.Write($"<caption>{I18N_PressureProfile}</caption>")
                Writer.Write("<tr>")
                WriteTableHeader(I18N_Pin)
                WriteTableHeader(I18N_rptNozz)
                WriteTableHeader(I18N_PressureProfile)
                WriteTableHeader(I18N_TimeSecParen)

                WriteTableHeader($"{I18N_Pressure} ({CType(My.Settings.PressureUnits, Globals.PressureUnitsType).ToString()})")
                WriteTableHeader("P", padWithSpaces:=True)
                WriteTableHeader("I", padWithSpaces:=True)
                WriteTableHeader("D", padWithSpaces:=True)
                Writer.Write("</tr>")
                For iMotor As Integer = 0 To setup.NumMotors.PendingUserValue - 1
                    If Not Globals.Controller._enabled(iMotor).PendingUserValue Then
                        Continue For
                    End If
                    Dim actuator As SetupMotor = setup.Actuators(iMotor)
                    Dim nozzleDescription As String = setup.GetNozzleDescription(iMotor)
                    Writer.Write($"<tr><td>{iMotor + 1}</td>") ' Display Motor# in 1-based format
                    Writer.Write($"<td>{nozzleDescription}</td>")
                    Dim profileRequired = isThereAProfile(iMotor)

                    ' A motor that needs no profile is passed Nothing and gets the no-profile
                    ' cells plus blank gain cells, which keeps the columns aligned.
                    _WriteProfile(iMotor, nozzleDescription, If(profileRequired, Globals.Controller.ActiveProfile(iMotor), Nothing))
                    If profileRequired Then
                        Writer.Write($"<td style='vertical-align:top'>{Globals.Controller._Pressure_Following_P(iMotor).PendingUserValue}</td>")
                        Writer.Write($"<td style='vertical-align:top'>{Globals.Controller._Pressure_Following_I(iMotor).PendingUserValue}</td>")
                        Writer.Write($"<td style='vertical-align:top'>{Globals.Controller._Pressure_Following_D(iMotor).PendingUserValue}</td>")
                    Else
                        Writer.Write("<td style='vertical-align:top'>&nbsp;</td>")
                        Writer.Write("<td style='vertical-align:top'>&nbsp;</td>")
                        Writer.Write("<td style='vertical-align:top'>&nbsp;</td>")
                    End If
                Next
                Writer.Write("</table>")
            End If

            WriteHtmlBodyEnd()
        End Sub

        ''' <summary>
        ''' Nothing or an empty point list writes a no-profile cell plus two blank cells, matching
        ''' the three columns (plot, time, pressure) a real profile fills. Otherwise a 480 × 270
        ''' plot is embedded through the src string returned by PlotImageGenerator.
        ''' </summary>
        Private Sub _WriteProfile(ByVal iMotor As Integer, ByVal nozzleDescription As String, ByVal points As IEnumerable(Of PointF))
            If points Is Nothing Then
                Writer.Write($"<td>{I18N_NoProfile}</td><td>&nbsp;</td><td>&nbsp;</td>")
                Exit Sub
            End If
            If points.Count = 0 Then
                Writer.Write($"<td>{I18N_NoProfile}</td><td>&nbsp;</td><td>&nbsp;</td>")
                Exit Sub
            End If

            Dim generator As PlotImageGenerator = New PlotImageGenerator(New Size(480, 270))
            generator.Title = $"({iMotor + 1}) {nozzleDescription}"
            generator.XTitle = I18N_TimeSecParen
            generator.YTitle = $"{I18N_Pressure} {[Enum].GetName(GetType(Globals.PressureUnitsType), My.Settings.PressureUnits)}"
            Dim plot As String = generator.GetPlot(points)
            Writer.Write($"<td><img alt='NoImage' src='{plot}' ></td>")

            _WritePressureProfileTable(points)
        End Sub

        ''' <summary>
        ''' Writes the time values and the pressure values as two single-column nested tables.
        ''' Aggregate without a seed throws on an empty sequence, which _WriteProfile prevents by
        ''' returning early.
        ''' </summary>
        Private Sub _WritePressureProfileTable(ByVal points As IEnumerable(Of PointF))
            Writer.Write(String.Format("<td style='vertical-align:top'><table class='ralbetoTable'>{0}</table></td>", points.Select(Function(p) $"<tr><td>{p.X}</td></tr>").Aggregate(Function(c, n) c & n)))
            Writer.Write(String.Format("<td style='vertical-align:top'><table class='ralbetoTable'>{0}</table></td>", points.Select(Function(p) $"<tr><td>{p.Y}</td></tr>").Aggregate(Function(c, n) c & n)))
        End Sub

        Private Function _GetTestPressureProfile() As IEnumerable(Of PointF)
            Return {New PointF(1, 1), New PointF(3, 2), New PointF(5, 3), New PointF(7, 7), New PointF(10, 7)}
        End Function

        Private Sub WriteTableHeader(ByVal header As String, Optional ByVal units As Globals.EnumUnitsType = Globals.EnumUnitsType.None, Optional ByVal rowSpan As Integer = 1, Optional ByVal columnSpan As Integer = 1, Optional ByVal padWithSpaces As Boolean = False)
            WriteTableHeaderInt(header, units, rowSpan, columnSpan, padWithSpaces)
        End Sub

        Private Sub WriteTableHeader(ByVal headers As String(), Optional ByVal units As Globals.EnumUnitsType = Globals.EnumUnitsType.None, Optional ByVal rowSpan As Integer = 1, Optional ByVal columnSpan As Integer = 1, Optional ByVal padWithSpaces As Boolean = False)
            WriteTableHeaderInt(Join(headers, " "), units, rowSpan, columnSpan, padWithSpaces)
        End Sub

        ''' <summary>
        ''' Units are appended first, then the padding, and rowspan and colspan are added only when
        ''' above 1. Example: a header with seconds units and rowSpan 2 writes a th with rowspan='2'
        ''' around the header and its units text.
        ''' </summary>
        Private Sub WriteTableHeaderInt(ByVal header As String, ByVal units As Globals.EnumUnitsType, ByVal rowSpan As Integer, ByVal columnSpan As Integer, ByVal padWithSpaces As Boolean)
            Dim headerText As String = header
            If units <> Globals.EnumUnitsType.None Then
                headerText = AppendUnitsText(headerText, units, False)
            End If

            If padWithSpaces Then
                ' Padding turns the header "P" into "&nbsp;P&nbsp;".
                headerText = $"&nbsp;{headerText}&nbsp;"
            End If

            Dim attributes As String = String.Empty
            If rowSpan > 1 Then
                attributes += $" rowspan='{rowSpan}'"
            End If

            If columnSpan > 1 Then
                attributes += $" colspan='{columnSpan}'"
            End If

            Writer.Write($"<th{attributes}>{headerText}</th>")
        End Sub
    End Class

    ''' <summary>
    ''' Writes the motor report: one row for each motor in the setup's count, enabled or not, with
    ''' the motor type's name, linear travel and resolution.
    ''' </summary>
    Private Class MotorReportGenerator
        Inherits ReportGenerator

        Private _standardActuatorDefinitionsSvc As IStandardActuatorDefinitionsSvc

        Public Sub New()
            ' Resolves the actuator-definitions service from Splat's Locator once per generator.
            ' The report indexes it by each actuator's pending motor type to get the type's name.
            _standardActuatorDefinitionsSvc = Locator.Current.GetService(Of IStandardActuatorDefinitionsSvc)(Nothing)
        End Sub

        Protected Overrides ReadOnly Property DirectoryPath As String
            Get
                Return Globals.sSystemActiveReports
            End Get
        End Property

        Public Overrides ReadOnly Property FileName As String
            Get
                Return "LastMotorReport"
            End Get
        End Property

        Protected Overrides Sub GenerateReport(ByVal setup As Setup)
            WriteHtmlHeader(I18N_MotorReport, False)
            WriteHtmlBodyStart()

            WriteStdReportHeader(setup, I18N_MotorReport)

            Writer.Write("<table class='ralbetoTable'>")
            Writer.Write($"<caption>{I18N_MotorParms}</caption>")
            Writer.Write("<tr>")
            Writer.Write($"<th>{I18N_Motor}</th>")
            Writer.Write($"<th>{I18N_MotorType}</th>")
            Writer.Write($"<th>{AppendUnitsText(I18N_LinearTravel, EnumUnitsType.UnitsTypePosition, False)}</th>")
            Writer.Write("<th>" & I18N_Resolution & " (counts/mm)" & "</th>")
            Writer.Write("</tr>")
            For iMotor = 0 To setup.NumMotors.PendingUserValue - 1
                Writer.Write("<tr>")
                Writer.Write("<td>" & (iMotor + 1).ToString & "</td>")
                Writer.Write("<td>" & _standardActuatorDefinitionsSvc(setup.Actuators(iMotor).MotorType.PendingUserValue).Name & "</td>")
                Writer.Write("<td>" & setup.Actuators(iMotor).LinearTravel.PendingUserValue.ToString & "</td>")
                ' Resolution prints with two decimals, so 1000 appears as 1000.00.
                Writer.Write("<td>" & setup.Actuators(iMotor).Resolution.PendingUserValue.ToString("0.00") & "</td>")

                Writer.Write("</tr>")
            Next iMotor

            Writer.Write("</table>")

            WriteHtmlBodyEnd()
        End Sub
    End Class

End Class
