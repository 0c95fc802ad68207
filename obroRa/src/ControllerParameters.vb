' Holds the controller-wide parameters, status bitmasks and counters that the HMI exchanges with
' the motion controller, each tied to a controller variable by the ProcessName set in the
' constructor. ReadControllerParameters pulls current values in batches grouped by data type; HMI
' edits are then staged as pending values and sent by CommittableVarBase.Commit. Nested IoVar
' subclasses post a change code into the shared HmiChanged variable when a pending value departs
' from the live one, and HmiChangedVar queues those codes so the controller handles one at a time.
' Bit classes raise or clear hardware alarms as bitmask bits change, the ICounterManager members
' expose the controller's counters, and a nested generator renders the setup options as an HTML
' report.
Imports Splat

#Disable Warning BC42105, BC42106, BC42107, BC42016

#If CONFIG = "Debug" Or CONFIG = "SIMULATOR" Then
Imports System.Diagnostics.Debug
Imports System.Diagnostics
#End If

Partial Public Class ControllerParameters : Inherits MotorParameters : Implements RALBETO.Framework.Core.ICounterManager

    ''' <summary>
    ''' Option bits written from the HMI to the controller. Bit position, not declaration order,
    ''' sets the layout: Imm_Simulation sits at bit 23 although it is declared after bit 27.
    ''' </summary>
    Private _bf_from_obroRa As New Bitmask.WriteOnlyBitmask()
    ''' <summary>
    ''' As an HmiChangedBit, a change here is registered with the k_New_HPU code.
    ''' ReadControllerParameters also sets it from the IMM status through SetHpuControl.
    ''' </summary>
    Public HPU_control As New HmiChangedBit(_bf_from_obroRa, 0, PMAC_Commands.k_HMI_New_Parameters.k_New_HPU, True)
    Public HPU_oil_level_enabled As New Bitmask.BitmaskBit(_bf_from_obroRa, 1, False)
    Public HPU_oil_temp_enabled As New Bitmask.BitmaskBit(_bf_from_obroRa, 2, False)
    Public HPU_oil_filter_enabled As New Bitmask.BitmaskBit(_bf_from_obroRa, 3, False)
    Public HPU_acc_charged_enabled As New Bitmask.BitmaskBit(_bf_from_obroRa, 4, False)
    ''' <summary>
    ''' mold_clamp_enabled, start_gather_on_mc and end_gather_on_mc all register the same
    ''' k_New_Gather_Parameters code, so editing any of them signals one gather-parameter change.
    ''' </summary>
    Public mold_clamp_enabled As New HmiChangedBit(_bf_from_obroRa, 5, PMAC_Commands.k_HMI_New_Parameters.k_New_Gather_Parameters, False)
    Public temp_sp_enabled As New Bitmask.BitmaskBit(_bf_from_obroRa, 6, False)
    Public inj_2_enabled As New Bitmask.BitmaskBit(_bf_from_obroRa, 7, False)
    Public user_logged_in As New Bitmask.BitmaskBit(_bf_from_obroRa, 8, True)
    Public ss_notdone_on_MO As New Bitmask.BitmaskBit(_bf_from_obroRa, 9, False)
    Public ss_notdone_on_EOI As New Bitmask.BitmaskBit(_bf_from_obroRa, 10, False)
    Public set_notready_ss_notdone As New Bitmask.BitmaskBit(_bf_from_obroRa, 11, False)
    Public set_error_ss_notdone As New Bitmask.BitmaskBit(_bf_from_obroRa, 12, False)
    Public close_pins_on_SS_notdone As New Bitmask.BitmaskBit(_bf_from_obroRa, 13, False)
    Public start_gather_on_mc As New HmiChangedBit(_bf_from_obroRa, 14, PMAC_Commands.k_HMI_New_Parameters.k_New_Gather_Parameters, False)
    Public end_gather_on_mc As New HmiChangedBit(_bf_from_obroRa, 15, PMAC_Commands.k_HMI_New_Parameters.k_New_Gather_Parameters, False)
    Public FE_Auto_Recovery_Enabled As New Bitmask.BitmaskBit(_bf_from_obroRa, 16, False)
    Public SetNotReadyOnFE As New Bitmask.BitmaskBit(_bf_from_obroRa, 17, False)
    Public SetErrorOnFE As New Bitmask.BitmaskBit(_bf_from_obroRa, 18, False)
    Public close_pins_on_FE As New Bitmask.BitmaskBit(_bf_from_obroRa, 19, False)
    ''' <summary>
    ''' Besides holding bit 20, HpuAvaiableBit clears the HPU alarms when this bit drops to zero.
    ''' ReadControllerParameters reads its pending value to decide whether to query the IMM status.
    ''' </summary>
    Public HPU_available As New HpuAvaiableBit(_bf_from_obroRa, 20)
    Public UseAi As New Bitmask.BitmaskBit(_bf_from_obroRa, 21, False)
    Public UseXdi As New Bitmask.BitmaskBit(_bf_from_obroRa, 22, False)
    Public UseProcessMonitoring As New Bitmask.BitmaskBit(_bf_from_obroRa, 24, False)
    Public closePinsWhenGateOpen As New Bitmask.BitmaskBit(_bf_from_obroRa, 25, False)
    Public set_NotReady_On_PmError As New Bitmask.BitmaskBit(_bf_from_obroRa, 26, False)
    Public set_Error_On_PmError As New Bitmask.BitmaskBit(_bf_from_obroRa, 27, False)
    Public Imm_Simulation As New Bitmask.BitmaskBit(_bf_from_obroRa, 23, True)
    Public AutoPreloadOnClose As New Bitmask.BitmaskBit(_bf_from_obroRa, 28, True)
    Public Enable_Cycle_time_Monitoring As New Bitmask.BitmaskBit(_bf_from_obroRa, 29, True)

    ''' <summary>
    ''' Command bits. ReadControllerParameters zeroes the pending value right after reading, and
    ''' TriggerSave is off, so command bits read back from the controller are not written again.
    ''' </summary>
    Private _bf_from_obroRa_command As New Bitmask.WriteOnlyBitmask()
    Public HMI_Pendant_Activated As New Bitmask.BitmaskBit(_bf_from_obroRa_command, 1, False)

    ''' <summary>
    ''' Status bits reported by the firmware. Firmware bits 2 and 6 map to the same PinsDidNotOpen
    ''' alarm type.
    ''' </summary>
    Public bf_from_firmware As New Bitmask.ReadOnlyBitmask()
    Public mold_closed_PT As New Bitmask.BitmaskBit(bf_from_firmware, 0, False)
    ''' <summary>
    ''' Each AlarmBit reports through its own IoValueChanged handler on bf_from_firmware, so these
    ''' private fields need no other use in this class.
    ''' </summary>
    Private _all_pins_disabled As New AlarmBit(bf_from_firmware, 1, HardwareAlarm.AlarmType.ImmNozzlesDisabled, True, Nothing)
    Private _inj1_pins_didnot_open As New AlarmBit(bf_from_firmware, 2, HardwareAlarm.AlarmType.PinsDidNotOpen, True, Nothing)
    Private _inj2_pins_didnot_open As New AlarmBit(bf_from_firmware, 6, HardwareAlarm.AlarmType.PinsDidNotOpen, True, Nothing)
    Private _mold_signal_not_detected As New AlarmBit(bf_from_firmware, 3, HardwareAlarm.AlarmType.MoldSignalNotDetected, True, Nothing)
    Private _close_pin_prog_malfunction As New AlarmBit(bf_from_firmware, 4, HardwareAlarm.AlarmType.ClosePinProgMalfunction, True, Nothing)
    Private _close_pin_prog_not_start As New AlarmBit(bf_from_firmware, 5, HardwareAlarm.AlarmType.ClosePinProgNotStart, True, Nothing)
    Private _mold_open_exceed_Max_cycle_Time As New AlarmBit(bf_from_firmware, 7, HardwareAlarm.AlarmType.mold_open_exceed_Max_cycle_Time, True, Nothing)
    Private _inj1_exceed_Max_cycle_Time As New AlarmBit(bf_from_firmware, 8, HardwareAlarm.AlarmType.inj1_exceed_Max_cycle_Time, True, Nothing)
    Private _inj2_exceed_Max_cycle_Time As New AlarmBit(bf_from_firmware, 9, HardwareAlarm.AlarmType.inj2_exceed_Max_cycle_Time, True, Nothing)

    ''' <summary>
    ''' Bits that both sides read and write. SafetyGatesOK and eStopOK pass alarmIfSet False, so
    ''' their alarms are raised when the bit is clear; temperature alarms when its bit is set.
    ''' </summary>
    Public bf_imm_shared As New Bitmask.ReadWriteBitmask()
    Public mold_closed As New Bitmask.BitmaskBit(bf_imm_shared, 0, False)
    Public start_inj1 As New Bitmask.BitmaskBit(bf_imm_shared, 1, False)
    Public SafetyGatesOK As New AlarmBit(bf_imm_shared, 2, HardwareAlarm.AlarmType.ImmSafetyGateOpen, False, Nothing)
    Public temperature As New AlarmBit(bf_imm_shared, 3, HardwareAlarm.AlarmType.ImmWaitingForTemperatureSP, True, Nothing)
    Public eStopOK As New AlarmBit(bf_imm_shared, 4, HardwareAlarm.AlarmType.ImmEStop, False, Nothing)
    Public start_inj2 As New Bitmask.BitmaskBit(bf_imm_shared, 5, False)
    Public sop As New Bitmask.BitmaskBit(bf_imm_shared, 6, False)
    Public hasPMError As New Bitmask.BitmaskBit(bf_imm_shared, 8, True)

    ''' <summary>
    ''' One bit per motor, read and written through the default property pin_select and set in bulk
    ''' by SelectAllNozzles. TriggerSave is off in the constructor.
    ''' </summary>
    Public bf_pin_selected As New Bitmask.WriteOnlyBitmask()

    ''' <summary>
    ''' Mailbox for HMI change codes sent to the controller. See HmiChangedVar for how codes are
    ''' queued and acknowledged.
    ''' </summary>
    Public HmiChanged As New HmiChangedVar()
    Public Capabilities As New ControllerCapabilities()
    ''' <summary>
    ''' Edits to the controller type post k_New_ControllerType rather than the generic setup code.
    ''' </summary>
    Public _Type As New ControllerTypeParm(Of PMAC_Commands.ControllerType)()
    Public _Typevar As New IoVar(Of Single)()
    Public _num_motors As New NumberOfMotorsVar()
    Public _ExtendDataCollection As New IoVar(Of Single)()
    Public _Max_Cycle_Time As New IoVar(Of Single)()
    Public _Sim_Inj_Time As New IoVar(Of Single)()
    Public _Sim_Cooling_Time As New IoVar(Of Single)()
    Public _Home_Current As New IoVar(Of Single)()
    ''' <summary>
    ''' Fields of type ControllerSetupParm post k_New_Setup_Parameters when edited away from their
    ''' live value. Plain IoVar fields only stage their value and post no code.
    ''' </summary>
    Public _max_home_accel As New ControllerSetupParm(Of Single)(False)
    Public _home_accel_time As New ControllerSetupParm(Of Single)(False)
    Public _home_search_vel As New IoVar(Of Integer)()
    Public _home_closing_vel As New IoVar(Of Integer)()
    Public _max_pgm_vel_Ix16 As New ControllerSetupParm(Of Single)(False)
    Public _pgm_accel_time As New IoVar(Of Single)()
    Public _open_close_speed As New IoVar(Of Single)()
    Public _in_position_band As New ControllerSetupParm(Of Single)(False)
    Public _wfe As New ControllerSetupParm(Of Single)(False)
    Public _ffe As New ControllerSetupParm(Of Single)(False)
    Public _slow_jog_inc As New IoVar(Of Single)()
    Public _fast_jog_inc As New IoVar(Of Single)()
    Public _Ix69 As New Ix69Var()
    Public _Debounce_time As New IoVar(Of Single)()
    Public _sp_filter_time As New IoVar(Of Single)()
    Public _current_filter_time As New IoVar(Of Single)()
    Public _ai_filter_time As New IoVar(Of Single)()
    Public _move_started_delay As New ControllerSetupParm(Of Single)(False)
    Public _move_started_band As New ControllerSetupParm(Of Single)(False)
    Public _Full_Flow_Position As New IoVar(Of Single)()
    Public _PID_time As New IoVar(Of Single)()
    Public _LED_Tol As New IoVar(Of Single)()
    Public _nuGate_Manual_P As New IoVar(Of Single)()
    Public _nuGate_Manual_I As New IoVar(Of Single)()
    Public _nuGate_Manual_D As New IoVar(Of Single)()
    Public _set_SS_delay As New IoVar(Of Single)()
    Public _SetFESignalTrigger As New IoVar(Of Integer)()
    Public _SetFEdelay As New IoVar(Of Single)()
    Public _GatherRate As New GatherRateIoVar()
    ''' <summary>
    ''' Counters are read in ReadControllerParameters and returned through the ICounterManager
    ''' properties below.
    ''' </summary>
    Public TurnedOnCounter As New IoVar(Of Integer)()
    Public MoldClampCounter As New IoVar(Of Integer)()
    Public SOI1Coutner As New IoVar(Of Integer)()
    Public SOI2Coutner As New IoVar(Of Integer)()
    Public SOI3Coutner As New IoVar(Of Integer)()
    Public RecipeLoadCondition As New RecipeLoadConditionVar()
    ''' <summary>
    ''' Neither DoFsave nor FirmwareLocked triggers a save; ReadControllerParameters initializes
    ''' DoFsave to False and reads FirmwareLocked.
    ''' </summary>
    Public DoFsave As New IoVar(Of Boolean)()
    Public FirmwareLocked As New IoVar(Of Boolean)()

    ''' <summary>
    ''' Major, minor and patch components, filled by GetFirmwareVersion or DefaultVersionNumber.
    ''' They stay zero until one of those runs.
    ''' </summary>
    Private _firmwareVersion(2) As Integer

    ''' <summary>
    ''' Default indexed property, so Controller(i) reads or writes the selection bit of motor i.
    ''' </summary>
    Default Public Property pin_select(iMotor As Integer) As Boolean
        Get
            ' The shift uses a Long, so the mask has 64 positions. For iMotor = 3 the mask is 8,
            ' and the result is True only when bit 3 is set.
            Return (bf_pin_selected.IoValue And (1L << iMotor)) <> 0L
        End Get
        Set(value As Boolean)
            ' SetIoBits and ClearIoBits change only the masked bit, leaving the other motors'
            ' selections as they were.
            If value Then
                bf_pin_selected.SetIoBits(1L << iMotor)
            Else
                bf_pin_selected.ClearIoBits(1L << iMotor)
            End If
        End Set
    End Property

    Public Sub SelectAllNozzles(state As Boolean)
        If state Then
            ' Builds a mask with one bit per motor. With 4 motors: (1 << 4) - 1 = 15, selecting
            ' bits 0 to 3 and no others.
            Controller.bf_pin_selected.PendingIoValue = (1L << giNumMotors.IoValue) - 1L
        Else
            Controller.bf_pin_selected.PendingIoValue = 0L
        End If
    End Sub

    Public Sub OpenGate()
        ' The gate code is staged in HmiChanged. If another code is already pending, it waits in
        ' HmiChangedVar's queue.
        Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_gate_open
    End Sub

    Public Sub CloseGate()
        Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_gate_close
    End Sub

    Public ReadOnly Property FirmwareVersionPacked As Integer
        Get
            ' Packs one byte per component. For version 2.5.1: ((2 << 8) + 5) = 517, shifted by 8
            ' = 132352, plus 1 = 132353. A component above 255 would spill into the next field.
            Return (((_firmwareVersion(0) << 8) + _firmwareVersion(1)) << 8) + _firmwareVersion(2)
        End Get
    End Property

    Public ReadOnly Property FirmwareVersionText As String
        Get
            Return String.Format("{0}.{1}.{2}", _firmwareVersion(0), _firmwareVersion(1), _firmwareVersion(2))
        End Get
    End Property

    ''' <summary>
    ''' Reads the packed version from controller variable p454 and decodes it into _firmwareVersion
    ''' through GetFirmareVersion. If the read returns False or any exception is thrown, it falls
    ''' back to 1.0.0, so the method always returns a version string and leaves the array filled.
    ''' </summary>
    Public Function GetFirmwareVersion() As String
        Dim packedVersion As Integer
        Try
            Dim deviceServer As PMacDeviceServer = ConnectionMgr.Current.DeviceServer
            If deviceServer.GetValue(Of Integer)("p454", packedVersion) Then
                _firmwareVersion = GetFirmareVersion(packedVersion)
                Return FirmwareVersionText
            End If
            Return DefaultVersionNumber()
        Catch ex As Exception
            Return DefaultVersionNumber()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the stored components with 1.0.0 so FirmwareVersionPacked and FirmwareVersionText
    ''' agree with the returned text.
    ''' </summary>
    Private Function DefaultVersionNumber() As String
        _firmwareVersion(0) = 1
        _firmwareVersion(1) = 0
        _firmwareVersion(2) = 0
        Return FirmwareVersionText
    End Function

    ''' <summary>
    ''' Loads the controller's current values in a fixed order: controller type, firmware version,
    ''' the locally stored gather rate (committed), then batched reads per data type, motor count,
    ''' Ix69, and finally the HPU control bit. The HPU step depends on the bitmasks read earlier in
    ''' the same call.
    ''' </summary>
    Public Function ReadControllerParameters() As Boolean
        Dim deviceServer As PMacDeviceServer = ConnectionMgr.Current.DeviceServer
        ' Read first so the type is current before anything else in this method queries it.
        deviceServer.GetValue(Of PMAC_Commands.ControllerType)(_Type)
        GetFirmwareVersion()
        ' The gather rate comes from user settings, not from the controller. A stored 0, as in
        ' settings never written, is replaced by 0.05 before it is committed.
        _GatherRate.PendingUserValue = My.Settings.GatherRate
        If _GatherRate.PendingUserValue = 0.0F Then
            _GatherRate.PendingUserValue = 0.05F
        End If
        ' Commits every pending variable, including the gather rate just staged, before the reads
        ' below refresh the other values.
        CommittableVarBase.Commit()
        DoFsave.Initialize(False)
        deviceServer.GetValue(Of Boolean)(New IoVar(Of Boolean)() {FirmwareLocked})
        ' Values are fetched in one call per data type. A variable added to the class must also be
        ' listed in the batch of its type, or it is not loaded here.
        deviceServer.GetValue(Of Integer)(New IoVar(Of Integer)() {_SetFESignalTrigger, _home_search_vel, _home_closing_vel, TurnedOnCounter, MoldClampCounter, SOI1Coutner, SOI2Coutner, SOI3Coutner, RecipeLoadCondition})
        Dim bitmasks As Bitmask.BitmaskIoVar() = {_bf_from_obroRa, _bf_from_obroRa_command, bf_from_firmware, bf_imm_shared, bf_pin_selected}
        ' All five bitmasks are read as Long values in one request.
        deviceServer.GetValue(Of Long)(bitmasks)
        ' Clearing the pending command bits after the read keeps old commands from being resent on
        ' the next commit.
        _bf_from_obroRa_command.PendingIoValue = 0L
        deviceServer.GetValue(Of Single)(New IoVar(Of Single)() {_SetFEdelay, _open_close_speed, _ExtendDataCollection, _slow_jog_inc, _fast_jog_inc, _nuGate_Manual_P, _nuGate_Manual_I, _nuGate_Manual_D, _max_pgm_vel_Ix16, _pgm_accel_time, _in_position_band, _wfe, _ffe, _max_home_accel, _home_accel_time, _set_SS_delay, _Full_Flow_Position, _PID_time, _LED_Tol, _move_started_delay, _move_started_band, _Sim_Cooling_Time, _Home_Current, _Sim_Inj_Time, _Debounce_time, _sp_filter_time, _current_filter_time, _ai_filter_time, _Max_Cycle_Time})
        ' Seeds the motor-count variable from giNumMotors. NumberOfMotorsVar.Initialize
        ' re-initializes giNumMotors only when the two differ, which cannot happen with this
        ' argument.
        _num_motors.Initialize(giNumMotors.IoValue)
        ' Ix69 is read after the motor count, on its own.
        deviceServer.GetValue(Of Integer)(_Ix69)
        Dim immStatus As Integer
        ' The IMM status is queried only if the controller supports an HPU and the HPU-available
        ' bit, already read above, is set. The address form depends on whether the new simulator
        ' is running.
        If Controller.Capabilities.SupportsHPU(ValueSelector.LiveValue) AndAlso HPU_available.PendingIoValue Then
            If TheRunMode = RunMode.NewSimulator Then
                deviceServer.GetValue(Of Integer)(String.Format("ecat[0].IO[{0}].data", _a_imm_status), immStatus)
            Else
                deviceServer.GetValue(Of Integer)(String.Format("sys.Ddata[{0}]", _a_imm_status), immStatus)
            End If
            ' Bit value 2 of the IMM status drives HPU control. For example, immStatus = 6 gives 6
            ' And 2 = 2, so HPU control is set; immStatus = 5 gives 0, so it is cleared.
            SetHpuControl((immStatus And 2) = 2)
        End If
        ' Returns True on every path shown; the GetValue results above are not checked here.
        Return True
    End Function

    ''' <summary>
    ''' Sets or clears only HPU_control's bit in the owning bitmask's pending value, keeping the
    ''' other option bits as they are.
    ''' </summary>
    Public Sub SetHpuControl(value As Boolean)
        If value Then
            HPU_control.Owner.PendingIoValue = HPU_control.Owner.PendingIoValue Or HPU_control.Bitmask
        Else
            HPU_control.Owner.PendingIoValue = HPU_control.Owner.PendingIoValue And Not HPU_control.Bitmask
        End If
    End Sub

    ''' <summary>
    ''' Both shared members create a fresh SetupOptionReportGenerator, one to build the report for
    ''' the named setup and one to supply its file name.
    ''' </summary>
    Public Shared Function GenerateSetupOptionsReport(setupName As String) As ReportWriter
        Return New SetupOptionReportGenerator().Generate(setupName)
    End Function

    Public Shared ReadOnly Property SetupOptionsReportFileName As String
        Get
            Return New SetupOptionReportGenerator().FileName
        End Get
    End Property

    ''' <summary>
    ''' Publishes this instance as the global Controller first, because nested variable classes
    ''' reach back through Controller. Field initializers have already run by now, which is why
    ''' Ix69Var.PendingUserValue allows Controller to be Nothing.
    ''' </summary>
    Public Sub New()
        Controller = Me
        ' Registers this instance with Splat's service locator as the ICounterManager, so code
        ' that resolves that interface receives this controller.
        Locator.CurrentMutable.RegisterConstant(Me, GetType(RALBETO.Framework.Core.ICounterManager), Nothing)
        _bf_from_obroRa.ProcessName = "p15"
        _bf_from_obroRa_command.ProcessName = "p341"
        _Max_Cycle_Time.ProcessName = "p342"
        bf_from_firmware.ProcessName = "p16"
        bf_imm_shared.ProcessName = "p17"
        bf_pin_selected.ProcessName = "p24"
        ' The pin selection does not trigger a save.
        bf_pin_selected.TriggerSave = False
        _Sim_Inj_Time.ProcessName = "p418"
        _Sim_Cooling_Time.ProcessName = "p419"
        _Home_Current.ProcessName = "p420"
        HmiChanged.ProcessName = "p609"
        _Type.ProcessName = "p422"
        _num_motors.ProcessName = "p424"
        _SetFESignalTrigger.ProcessName = "p953"
        _SetFEdelay.ProcessName = "p955"
        _ExtendDataCollection.ProcessName = "p663"
        _open_close_speed.ProcessName = "p1127"
        _slow_jog_inc.ProcessName = "p1131"
        _fast_jog_inc.ProcessName = "p1132"
        _nuGate_Manual_P.ProcessName = "p677"
        _nuGate_Manual_I.ProcessName = "p678"
        _nuGate_Manual_D.ProcessName = "p679"
        _max_pgm_vel_Ix16.ProcessName = "p1124"
        _pgm_accel_time.ProcessName = "p1126"
        _in_position_band.ProcessName = "p1128"
        _wfe.ProcessName = "p1129"
        _ffe.ProcessName = "p1130"
        _home_search_vel.ProcessName = "p1122"
        _home_closing_vel.ProcessName = "p1123"
        _max_home_accel.ProcessName = "p1120"
        _home_accel_time.ProcessName = "p1121"
        _Ix69.ProcessName = "p675"
        _Debounce_time.ProcessName = "p6960"
        _sp_filter_time.ProcessName = "p6985"
        _current_filter_time.ProcessName = "p6986"
        _ai_filter_time.ProcessName = "p6987"
        _move_started_delay.ProcessName = "p98"
        _move_started_band.ProcessName = "p292"
        _Full_Flow_Position.ProcessName = "p97"
        _PID_time.ProcessName = "p99"
        _LED_Tol.ProcessName = "p954"
        _set_SS_delay.ProcessName = "p645"
        ' The gather rate maps to the I-variable I5049, whose name comes from the device server
        ' rather than a fixed "p" name.
        _GatherRate.ProcessName = PMacDeviceServer.GetIVariableName(PMacDeviceServer.IVariable.I5049)
        TurnedOnCounter.ProcessName = "p8131"
        MoldClampCounter.ProcessName = "p8132"
        SOI1Coutner.ProcessName = "p8133"
        SOI2Coutner.ProcessName = "p8134"
        SOI3Coutner.ProcessName = "p8135"
        RecipeLoadCondition.ProcessName = "p119"
        DoFsave.ProcessName = "p22"
        FirmwareLocked.ProcessName = "p23"
        ' Command, shared status, HMI mailbox and firmware flag variables are excluded from
        ' triggering saves.
        _bf_from_obroRa_command.TriggerSave = False
        bf_imm_shared.TriggerSave = False
        HmiChanged.TriggerSave = False
        DoFsave.TriggerSave = False
        FirmwareLocked.TriggerSave = False
        ' Runs after all names are assigned. InitMotorArrays is not defined in this class.
        InitMotorArrays()
    End Sub

    ''' <summary>
    ''' Resets the mailbox through HmiChangedVar.Initialize, which takes the controller path. If
    ''' HmiChanged already reads 0, nothing changes.
    ''' </summary>
    Public Sub InitializeDeviceValues()
        HmiChanged.Initialize(0)
    End Sub

    ''' <summary>
    ''' Returns True and shows a message when either injection-start bit is set, so callers can
    ''' refuse actions during a cycle simply by testing the result.
    ''' </summary>
    Public Function InActiveCycle() As Boolean
        If Controller.start_inj1.IoValue Or Controller.start_inj2.IoValue Then
            RALBETO.Framework.Core.UI.MessageBox.Show(I18N_SystemInActiveCycle)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The temperature bit only matters when setpoint checking is enabled. A set bit means the IMM
    ''' is still waiting for its setpoint, so the check fails.
    ''' </summary>
    Public Function AreSetTemperatureOK() As Boolean
        If Controller.temp_sp_enabled.IoValue Then
            Return Not Controller.temperature.IoValue
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Both bits are active-high "OK" flags in the shared bitmask.
    ''' </summary>
    Public Function AreEstopAndSafetyGateOK() As Boolean
        Return Controller.eStopOK.IoValue AndAlso Controller.SafetyGatesOK.IoValue
    End Function

    ''' <summary>
    ''' Inverted sense: True means the operation is blocked, in which case the combined message is
    ''' shown to the user.
    ''' </summary>
    Public Function IseStopOrSafetyGateOrTemperature() As Boolean
        If AreEstopAndSafetyGateOK() AndAlso AreSetTemperatureOK() Then
            Return False
        Else
            RALBETO.Framework.Core.UI.MessageBox.Show(GetEstopSafetyGateMessage(I18N_Cannotcontinue))
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when everything is OK. Otherwise it lists one bullet per failed condition,
    ''' then a blank line and msg. For example, with only the e-stop off the result is "* &lt;e-stop
    ''' text&gt;" followed by an empty line and msg.
    ''' </summary>
    Public Function GetEstopSafetyGateMessage(msg As String) As String
        If AreEstopAndSafetyGateOK() AndAlso AreSetTemperatureOK() Then
            Return Nothing
        Else
            Dim messages As New List(Of String)
            If Not Controller.eStopOK.IoValue Then
                messages.Add("* " & I18N_IMMStatusEStop)
            End If
            If Not Controller.SafetyGatesOK.IoValue Then
                messages.Add("* " & I18N_IMMStatusSafetyGateOpen)
            End If
            If Not AreSetTemperatureOK() Then
                messages.Add("* " & I18N_IMMStatusWaitingForTemperatureSP)
            End If
            ' The leading vbCrLf combined with the join separator leaves an empty line between the
            ' bullets and msg.
            messages.Add(vbCrLf & msg)
            Return String.Join(vbCrLf, messages)
        End If
    End Function

    ''' <summary>
    ''' Refuses while a cycle is active, after InActiveCycle has shown its message. Otherwise it
    ''' posts the clear-counters code and commits at once, so the request is sent without waiting
    ''' for another commit.
    ''' </summary>
    Public Function ClearCounters() As Boolean Implements RALBETO.Framework.Core.ICounterManager.ClearCounters
        If InActiveCycle() Then
            Return False
        Else
            Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_clear_counters
            CommittableVarBase.Commit()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same pattern as ClearCounters, but with the cycle-counter code.
    ''' </summary>
    Public Function ClearCycleCounter() As Boolean Implements RALBETO.Framework.Core.ICounterManager.ClearCycleCounter
        If InActiveCycle() Then
            Return False
        Else
            Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_clear_Cycle_Counter
            CommittableVarBase.Commit()
            Return True
        End If
    End Function

    ''' <summary>
    ''' These six members return the live IoValue of the entry at index in the matching counter
    ''' collection. Nothing is read from the controller at call time.
    ''' </summary>
    Public Function SequenceNotCompleted(index As Integer) As Integer Implements RALBETO.Framework.Core.ICounterManager.SequenceNotCompleted
        Return p_ss_notdone_counter(index).IoValue
    End Function

    Public Function PinLeftOpened(index As Integer) As Integer Implements RALBETO.Framework.Core.ICounterManager.PinLeftOpened
        Return p_pin_opened_counter(index).IoValue
    End Function

    Public Function PinForcedClosed(index As Integer) As Integer Implements RALBETO.Framework.Core.ICounterManager.PinForcedClosed
        Return p_forced_closed_counter(index).IoValue
    End Function

    Public Function FatalFollowingError(index As Integer) As Integer Implements RALBETO.Framework.Core.ICounterManager.FatalFollowingError
        Return p_fe_total_counter(index).IoValue
    End Function

    Public Function FatalFollowingErrorsRecovered(index As Integer) As Integer Implements RALBETO.Framework.Core.ICounterManager.FatalFollowingErrorsRecovered
        Return p_fe_recovery_ok_counter(index).IoValue
    End Function

    Public Function FatalFollowingErrorsFailedRecoveries(Index As Integer) As Integer Implements RALBETO.Framework.Core.ICounterManager.FatalFollowingErrorsFailedRecoveries
        Return p_fe_recovery_notok_counter(Index).IoValue
    End Function

    ''' <summary>
    ''' These count properties return the values loaded by ReadControllerParameters, not a fresh
    ''' read.
    ''' </summary>
    Public ReadOnly Property ControllerTurnedOnCount As Integer Implements RALBETO.Framework.Core.ICounterManager.ControllerTurnedOnCount
        Get
            Return TurnedOnCounter.IoValue
        End Get
    End Property

    Public ReadOnly Property MoldClampedCount As Integer Implements RALBETO.Framework.Core.ICounterManager.MoldClampedCount
        Get
            Return MoldClampCounter.IoValue
        End Get
    End Property

    Public ReadOnly Property InjectionCycleOnBarrel1Ccount As Integer Implements RALBETO.Framework.Core.ICounterManager.InjectionCycleOnBarrel1Ccount
        Get
            Return SOI1Coutner.IoValue
        End Get
    End Property

    Public ReadOnly Property InjectionCycleOnBarrel2Ccount As Integer Implements RALBETO.Framework.Core.ICounterManager.InjectionCycleOnBarrel2Ccount
        Get
            Return SOI2Coutner.IoValue
        End Get
    End Property

    Public ReadOnly Property InjectionCycleOnBarrel3Ccount As Integer Implements RALBETO.Framework.Core.ICounterManager.InjectionCycleOnBarrel3Ccount
        Get
            Return SOI3Coutner.IoValue
        End Get
    End Property

    ''' <summary>
    ''' Converts the global giNumMotorsMinusOne to Integer for the interface.
    ''' </summary>
    Public ReadOnly Property NumberOfMotorsMinusOne As Integer Implements RALBETO.Framework.Core.ICounterManager.NumberOfMotorsMinusOne
        Get
            Return CInt(giNumMotorsMinusOne)
        End Get
    End Property

    ''' <summary>
    ''' Setup parameter whose edits post k_New_ControllerType instead of k_New_Setup_Parameters.
    ''' </summary>
    Public Class ControllerTypeParm(Of T As IComparable)
        Inherits ControllerSetupParm(Of T)

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Overrides Property PendingIoValue As T
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(value As T)
                ' The first test skips repeated writes of the same pending value. The second posts
                ' the code only when the new value differs from the live one. For example, with
                ' live 2, setting 3 posts the code; setting 2 again afterwards restores the
                ' pending value but posts nothing new.
                If IsDifferent(MyBase.PendingIoValue, value) Then
                    MyBase.PendingIoValue = value
                    If IsDifferent(MyBase.IoValue, value) Then
                        Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_New_ControllerType
                    End If
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Base for setup parameters that signal the controller through HmiChanged when their pending
    ''' value moves away from the live value.
    ''' </summary>
    Public Class ControllerSetupParm(Of T As IComparable)
        Inherits IoVar(Of T)

        Public Sub New(Optional isReadOnly As Boolean = False)
            MyBase.New(isReadOnly)
        End Sub

        Public Overrides Property PendingIoValue As T
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(value As T)
                ' A code that is already posted or queued is not withdrawn when the value returns
                ' to the live one.
                If IsDifferent(MyBase.PendingIoValue, value) Then
                    MyBase.PendingIoValue = value
                    If IsDifferent(MyBase.IoValue, value) Then
                        Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_New_Setup_Parameters
                    End If
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Setup parameter kept between 1 and a capability-dependent maximum. Its edits post
    ''' k_set_Ix69.
    ''' </summary>
    Public Class Ix69Var : Inherits ControllerSetupParm(Of Integer)

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Overrides Property PendingIoValue As Integer
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(value As Integer)
                ' Device-side values are clamped against the live capability. With a maximum of 8,
                ' a value of 12 becomes 8 and 0 becomes 1.
                value = Clamp(value, 1, Controller.Capabilities.Ix69_MaximumValue(ValueSelector.LiveValue))
                If IsDifferent(MyBase.PendingIoValue, value) Then
                    MyBase.PendingIoValue = value
                    If IsDifferent(MyBase.IoValue, value) Then
                        Controller.HmiChanged.PendingIoValue = k_HMI_New_Parameters.k_set_Ix69
                    End If
                End If
            End Set
        End Property

        Public Overrides Property PendingUserValue As Integer
            Get
                Return MyBase.PendingUserValue
            End Get
            Set(value As Integer)
                ' User edits are clamped against the pending capability. Controller can still be
                ' Nothing while field initializers run, before the constructor assigns it, so only
                ' the lower bound of 1 is applied then.
                If Controller IsNot Nothing Then
                    value = Clamp(value, 1, Controller.Capabilities.Ix69_MaximumValue(ValueSelector.PendingValue))
                Else
                    value = Math.Max(1, value)
                End If

                MyBase.PendingUserValue = value
            End Set
        End Property

        ''' <summary>
        ''' Initialization passes the value through unclamped.
        ''' </summary>
        Public Overrides Sub Initialize(value As Integer)
            MyBase.Initialize(value)
        End Sub
    End Class

    ''' <summary>
    ''' A bitmask bit whose mask is registered on its owner with a change code, so edits to the bit
    ''' are tied to that code.
    ''' </summary>
    Public Class HmiChangedBit : Inherits Bitmask.BitmaskBit

        Public Sub New(owner As Bitmask.WriteOnlyBitmask, position As Integer, hmiChange As PMAC_Commands.k_HMI_New_Parameters, Optional notInSetup As Boolean = False)
            MyBase.New(owner, position, notInSetup)
            owner.RegisterHmiBit(Bitmask, hmiChange)
        End Sub

    End Class

    ''' <summary>
    ''' Watches the HPU-available bit and clears stale HPU alarms when the HPU disappears.
    ''' </summary>
    Public Class HpuAvaiableBit : Inherits Bitmask.BitmaskBit

        Public Sub New(owner As Bitmask.BitmaskIoVar, position As Integer)
            MyBase.New(owner, position, False)
            _redudantOwner = owner
        End Sub

        Private WithEvents _redudantOwner As Bitmask.BitmaskIoVar
        Private Sub redundantOwner_IoValueChanged(sender As Object, e As Bitmask.BitmaskIoVar.IoValueChangedEventArgs) Handles _redudantOwner.IoValueChanged
            Dim newHpuValue As Long = e.NewValue And Bitmask
            ' Acts only on a real transition from set to clear. The first update is ignored, so
            ' starting up with no HPU clears nothing.
            If Not e.FirstUpdate AndAlso (e.OldValue And Bitmask) <> newHpuValue AndAlso newHpuValue = 0 Then
                ' hpu is no longer detected, clear all existing hpu alarms
                Dim hpuAlarms = {
                        HardwareAlarm.AlarmType.HPUMotorNotRuning,
                        HardwareAlarm.AlarmType.HPUAccumulatorNotCharged,
                        HardwareAlarm.AlarmType.HPUFilterClogged,
                        HardwareAlarm.AlarmType.HPUOilTempratureHigh,
                        HardwareAlarm.AlarmType.HPUOilLevelLow
                    }
                ' Only alarms currently active are cleared; the -1 first argument matches the one
                ' AlarmBit uses.
                For Each alarmType In hpuAlarms
                    If HardwareAlarmManager.Current.IsInAlarm(alarmType) Then
                        HardwareAlarmManager.Current.UpdateAlarm(New HardwareAlarm(-1, alarmType, HardwareAlarm.AlarmChange.Clear), True)
                    End If
                Next
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Bitmask bit that mirrors its state into a hardware alarm each time the owning bitmask
    ''' changes.
    ''' </summary>
    Public Class AlarmBit : Inherits Bitmask.BitmaskBit

        Private ReadOnly _alarm As HardwareAlarm.AlarmType
        ''' <summary>
        ''' alarmIfSet selects the polarity: True raises the alarm when the bit is set, False when
        ''' it is clear. With no isEnabled delegate, the bit is always treated as enabled.
        ''' </summary>
        Public Sub New(owner As Bitmask.BitmaskIoVar, position As Integer, alarm As HardwareAlarm.AlarmType, alarmIfSet As Boolean, Optional isEnabled As IsEnabled = Nothing)
            MyBase.New(owner, position, False)
            _alarm = alarm
            _redudantOwner = owner
            _alarmIfSet = alarmIfSet
            If isEnabled Is Nothing Then
                _isEnabled = AddressOf DefaultIsEnabled
            Else
                _isEnabled = isEnabled
            End If
        End Sub

        Delegate Function IsEnabled() As Boolean

        ''' <summary>
        ''' The bit counts only when the enable delegate allows it; a disabled alarm bit reads False
        ''' even when set.
        ''' </summary>
        Public ReadOnly Property EnabledIoValue As Boolean
            Get
                Return _isEnabled() AndAlso IoValue
            End Get
        End Property

        Private WithEvents _redudantOwner As Bitmask.BitmaskIoVar
        Private ReadOnly _alarmIfSet As Boolean
        Private ReadOnly _isEnabled As IsEnabled

        Private Function DefaultIsEnabled() As Boolean
            Return True
        End Function

        Private Sub redundantOwner_IoValueChanged(sender As Object, e As Bitmask.BitmaskIoVar.IoValueChangedEventArgs) Handles _redudantOwner.IoValueChanged

            ' Reports on the first update, so the initial state is always pushed, and afterwards
            ' only when this bit actually changed.
            If e.FirstUpdate OrElse (e.OldValue And Bitmask) <> (e.NewValue And Bitmask) Then
                If _isEnabled() Then
                    ' The third argument evaluates as ((bit <> 0) = _alarmIfSet). For
                    ' SafetyGatesOK (alarmIfSet False) with the bit clear, this is False = False,
                    ' giving True.
                    HardwareAlarmManager.Current.UpdateAlarm(New HardwareAlarm(-1, _alarm, (e.NewValue And Bitmask) <> 0 = _alarmIfSet), True)
                End If
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Motor count whose reduction disables the motors that fall outside the new count.
    ''' </summary>
    Public Class NumberOfMotorsVar : Inherits ControllerSetupParm(Of Integer)

        Public Sub New()
            MyBase.New(False)
            ' MustBeLast gives this variable a later place in the update order than ordinary
            ' variables.
            UpdateType = UpdateClass.MustBeLast
        End Sub

        ''' <summary>
        ''' Keeps the global giNumMotors in step with the value the controller reports.
        ''' </summary>
        Public Overrides Sub Initialize(value As Integer)
            MyBase.Initialize(value)
            If value <> Globals.giNumMotors Then
                giNumMotors.Initialize(value)
            End If
        End Sub

        Public Overrides Property PendingIoValue As Integer
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(value As Integer)
                ' Returning early here means an unchanged count disables nothing.
                If value = MyBase.PendingIoValue Then
                    Return
                End If

                ' Disables every motor at or above the new count up to the current live count.
                ' Lowering from 6 to 4 disables indices 4 and 5; raising the count skips the loop.
                For index As Integer = value To MyBase.IoValue - 1
                    Controller._enabled(index).PendingIoValue = False
                Next

                MyBase.PendingIoValue = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the user-selected cycle parameter index.
    ''' </summary>
    Public UserVars As New UserVariables

    ''' <summary>
    ''' Controller user variables: the index of the selected cycle parameter set.
    ''' </summary>
    Public Class UserVariables
        Public ReadOnly UsrCycleParamsIdx As New CycleParamsIndex

        Public Class CycleParamsIndex
            Public Property UserValue As Integer
        End Class
    End Class

    ''' <summary>
    ''' The HMI change codes (PMAC_Commands.k_HMI_New_Parameters) that the motor variables post.
    ''' </summary>
    Public Enum PLCState
        MotorGeneral = k_HMI_New_Parameters.k_New_HMI_Motor_Parms
        SetupExecute = k_HMI_New_Parameters.k_New_Setup_Parameters
        MotorControl = k_HMI_New_Parameters.k_New_Control_Mode
        MotorEnabled = k_HMI_New_Parameters.k_HMI_enabled_changed
    End Enum

    ''' <summary>
    ''' Mailbox through which HMI change codes reach the controller one at a time. Zero means idle:
    ''' the HMI posts a nonzero code, the controller writes 0 back when done, and that 0 releases
    ''' the next queued code.
    ''' </summary>
    Public Class HmiChangedVar : Inherits IoVar(Of Int32)
        ''' <summary>
        ''' Set only inside Initialize, so the setter can tell values reported by the controller
        ''' from requests made by the HMI.
        ''' </summary>
        Private _fromController As Boolean = False

        ''' <summary>
        ''' Codes waiting while another code is still pending.
        ''' </summary>
        Private _valueQueue As New Queue(Of Integer)
        Private _debug As Boolean = False
        ''' <summary>
        ''' Turning debugging on or off logs a state dump, which appears only in Debug or SIMULATOR
        ''' builds.
        ''' </summary>
        Public Property Debug As Boolean
            Get
                Return _debug
            End Get
            Set(value As Boolean)
                If _debug <> value Then
                    _debug = value
                    If _debug Then
                        Dump("Debugging on")
                    Else
                        Dump("Debugging off")
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' MustBeLast gives the mailbox a later place in the update order, after the parameter
        ''' variables. The constructor of ControllerParameters assigns the same p609 name again.
        ''' </summary>
        Public Sub New()
            UpdateType = UpdateClass.MustBeLast
            ProcessName = "p609"
        End Sub

        Public Overrides Property PendingIoValue As Integer
            Get
                Return MyBase.PendingIoValue
            End Get
            Set(value As Integer)
                ' Shares the lock used by the committable variables, so a code cannot be queued
                ' while the controller's acknowledgement is being processed.
                SyncLock _committableVarLock
                    If _fromController Then
                        ' On the controller path, repeating the current value has no effect.
                        If MyBase.PendingIoValue = value Then
                            ' don't bother to set the same value
                        ElseIf value = 0 AndAlso _valueQueue.Count > 0 Then
                            If Debug Then
                                Dump("setPendingIoValue zero received, dequeuing, entering pending state BEFORE")
                            End If
                            ' Done with current value, process the next value in the queue
                            MyBase.PendingIoValue = _valueQueue.Dequeue()
                            ' Marks the mailbox for the next update pass, so the dequeued code is
                            ' written without the HMI posting again.
                            AddToUpdateList()
                            If Debug Then
                                Dump("setPendingIoValue zero received, dequeuing, entering pending state AFTER")
                            End If

                        Else
                            ' Covers a 0 with an empty queue, which returns the mailbox to idle,
                            ' and any nonzero value the controller reports.
                            MyBase.PendingIoValue = value
                            If Debug Then
                                If value = 0 Then
                                    Dump("setPendingIoValue entering initial state")
                                Else
                                    Dump("setPendingIoValue entering posted state")
                                End If

                            End If
                        End If
                    Else
                        ' On the HMI path a 0 is ignored; only the controller can clear the
                        ' mailbox.
                        If value <> 0 Then
                            ' When the mailbox is idle, the code becomes pending directly.
                            If MyBase.PendingIoValue = 0 Then
                                MyBase.PendingIoValue = value
                                If Debug Then
                                    Dump("setPendingIoValue entering pending stated")
                                End If
                            ElseIf Not _valueQueue.Contains(value) Then
                                ' Otherwise the code is queued once, since duplicates already in
                                ' the queue are dropped. The check covers the queue only, so a
                                ' code equal to the one now pending can still be queued.
                                _valueQueue.Enqueue(value)
                                If Debug Then
                                    Dump($"setPendingIoValue queued {value}")
                                End If
                            End If
                        End If
                    End If
                End SyncLock
            End Set
        End Property

        ''' <summary>
        ''' Skips the work when the controller value matches, so an unchanged value cannot release a
        ''' queued code.
        ''' </summary>
        Public Overrides Sub Initialize(value As Integer)
            If IoValue <> value Then
                SyncLock _committableVarLock
                    ' The flag is raised only for the duration of MyBase.Initialize, so a setter
                    ' call made during it takes the controller path.
                    _fromController = True
                    MyBase.Initialize(value)
                    _fromController = False
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' Compiles to an empty method outside the Debug and SIMULATOR configurations.
        ''' </summary>
        Private Sub Dump(msg As String)
#If CONFIG = "Debug" Or CONFIG = "SIMULATOR" Then
            WriteLine("HmiChanged.{0}: IoValue={1}, PendingIoValue={2}", msg, IoValue, PendingIoValue)
#End If
        End Sub
    End Class

    ''' <summary>
    ''' Trace sampling rate, shown to the user in seconds and stored on the controller as I5049,
    ''' scaled by the controller's I10 value.
    ''' </summary>
    Public Class GatherRateIoVar : Inherits IoVar(Of Single)
        Private Const CountsPerMillisecond As Single = 8388608

        ''' <summary>
        ''' NaN marks "not read yet", so I10 is fetched once, on first use.
        ''' </summary>
        Private _i10 As Single = Single.NaN

        Protected Overrides Function IoToUserValue(value As Single) As Single
            ' Device to user: I10 / CountsPerMillisecond * value / 1000. If I10 equals
            ' CountsPerMillisecond, the ratio is 1, so a device value of 50 becomes 0.05.
            Return I10 / CountsPerMillisecond * value / 1000
        End Function

        Protected Overrides Function UserToIoValue(value As Single) As Single
            ' Exact inverse of IoToUserValue. With the same ratio of 1, 0.05 * 1000 / 1 gives back
            ' 50.
            Return value * 1000 / (I10 / CountsPerMillisecond)
        End Function

        Public Overrides Property UserValue As Single
            Get
                Return MyBase.UserValue
            End Get
            Protected Set(value As Single)
                ' Each change of the user value is written to settings and saved at once;
                ' ReadControllerParameters restores it from there on the next start.
                If MyBase.UserValue <> value Then
                    My.Settings.GatherRate = value
                    My.Settings.Save()
                End If
                MyBase.UserValue = value
            End Set
        End Property

        Public Overrides Function ToIoString() As String
            ' The output text comes from the device server's formatting of I5049, given the
            ' pending device value cut to an Integer.
            Return ConnectionMgr.Current.DeviceServer.GetIVariableOutputValue(PMacDeviceServer.IVariable.I5049, CInt(PendingIoValue))
        End Function

        Private ReadOnly Property I10 As Single
            Get
                If Single.IsNaN(_i10) Then
                    _i10 = ConnectionMgr.Current.DeviceServer.GetIVariable(PMacDeviceServer.IVariable.I10)
                    ' A 0 read from the controller is replaced by 1 so the scaling above never
                    ' divides by zero.
                    If _i10 = 0 Then
                        _i10 = 1
                    End If
                End If
                Return _i10
            End Get
        End Property

        Public Overrides Function ToString() As String
            ' Shows up to three decimals: 0.05 prints as "0.05" and 0.0504 as "0.05".
            Return PendingUserValue.ToString("0.###")
        End Function

        Public Overrides ReadOnly Property HasUserChange As Boolean
            Get
                ' Compares at three decimals, so float noise such as 0.0501 against 0.0504 does
                ' not count as a change.
                Return Math.Round(UserValue, 3) <> Math.Round(PendingUserValue, 3)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Turns the recipe-load condition code into an alarm type.
    ''' </summary>
    Public Class RecipeLoadConditionVar : Inherits AlarmValueIoVar
        Protected Overrides Function GetAlarmType(value As Integer) As HardwareAlarm.AlarmType
            Select Case value
                ' The OK and running states map to Unknown.
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_ok, PMAC_Commands.RecipeLoadCondition.k_rlc_running
                    Return HardwareAlarm.AlarmType.Unknown
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_bad_recipe
                    Return HardwareAlarm.AlarmType.MoldManagerBadRecipe
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_comm_fail
                    Return HardwareAlarm.AlarmType.MoldManagerCommFail
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_imm_active
                    Return HardwareAlarm.AlarmType.MoldManagerImmActive
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_invalid_id
                    Return HardwareAlarm.AlarmType.MoldManagerInvalidId
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_missing_recipe
                    Return HardwareAlarm.AlarmType.MoldManagerMissingRecipe
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_terminated
                    Return HardwareAlarm.AlarmType.MoldManagerTerminated
                Case PMAC_Commands.RecipeLoadCondition.k_rlc_missing_map
                    Return HardwareAlarm.AlarmType.MoldManagerMissingMap
                ' Any code not listed throws NotImplementedException, so a new condition code
                ' needs its own case here.
                Case Else
                    Throw New NotImplementedException()
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Builds the system options report for a setup, written to the active reports directory under
    ''' a fixed name.
    ''' </summary>
    Private Class SetupOptionReportGenerator : Inherits ReportGenerator
        Protected Overrides ReadOnly Property DirectoryPath As String
            Get
                Return sSystemActiveReports
            End Get
        End Property

        Public Overrides ReadOnly Property FileName As String
            Get
                Return "LastSetupOptionReport"
            End Get
        End Property

        Protected Overrides Sub GenerateReport(setup As Setup)
            ' Applies only to the maximum velocity and acceleration time values; the other numbers
            ' are written unformatted.
            Dim numberOfDecimals As Integer = 2
            Dim sct As String = String.Format("{0} {1}", I18N_SystemOptions, I18N_Report)
            WriteHtmlHeader(sct, False)
            WriteHtmlBodyStart()
            WriteStdReportHeader(setup, sct)

            ' Each row below holds three label/value entries, with WriteBlankCell padding rows
            ' that have fewer.
            WriteTableStart({I18N_Parameter, I18N_Value}, 3)

            WriteContentHeader(6, I18N_zSaveData, False)
            WriteRowStart()
            WriteLabeledValue({I18N_ExtendedDataCollection, I18N_SecondsAbreviation}, setup._Extend_Data_Collection.PendingUserValue)
            WriteLabeledValue(I18N_dlgIMMStartMoldClosed, TrueOrFalseToUser(setup._Start_Mold_Closed.PendingUserValue))
            WriteLabeledValue(I18N_dlgIMMEndMoldClosed, TrueOrFalseToUser(setup._End_Mold_Closed.PendingUserValue))
            WriteRowEnd()
            WriteRowStart()
            WriteLabeledValue(I18N_QSaveData, TrueOrFalseToUser(My.Settings.bSaveTraces))
            WriteLabeledValue(I18N_TraceSamplingRate, Format(Controller._GatherRate.PendingUserValue, "0.000"))
            WriteLabeledValue(I18N_MaxActiveFiles, My.Settings.iMaxActiveFiles)
            WriteRowEnd()
            WriteRowStart()
            WriteLabeledValue(I18N_MaxBackupFiles, My.Settings.iMaxArchiveFiles)
            WriteLabeledValue(I18N_useAi, Controller.UseAi.ToString())
            WriteBlankCell()
            WriteRowEnd()


            WriteContentHeader(6, I18N_obroRaInterface, False)
            WriteRowStart()
            ' Reports whether the connection reuses the last setup or goes through the connection
            ' wizard.
            Dim lblText As String = If(ConnectionMgr.Current.UseLastSetup, I18N_dlgSOLastUsed, I18N_dlgSOConnWiz)
            WriteLabeledValue(I18N_dlgSOControllerConn, lblText)
            WriteLabeledValue(I18N_PressureUnit, CType(My.Settings.PressureUnits, PressureUnitsType).ToString())
            WriteRowEnd()

            WriteContentHeader(6, String.Format("{0} - {1}", I18N_ErrorDetection, I18N_ValveGateED), False)
            WriteRowStart()
            ' Valve-gate error detection counts as enabled if either the mold-closed or the
            ' start-of-injection check is on.
            WriteLabeledValue(I18N_EnableVGED, TrueOrFalseToUser(setup._ss_notdone_on_MC.PendingUserValue OrElse setup._ss_notdone_on_SOI.PendingUserValue))
            lblText = "&nbsp;"
            ' If both checks are on, the later mold-opened assignment wins, so the report shows
            ' only that one.
            If (setup._ss_notdone_on_SOI.PendingUserValue) Then
                lblText = I18N_EOI
            End If
            If (setup._ss_notdone_on_MC.PendingUserValue) Then
                lblText = I18N_gssMoldOpened
            End If
            WriteLabeledValue(I18N_CheckForError, lblText)
            WriteLabeledValue(I18N_SetInjectionInhibit, TrueOrFalseToUser(setup._set_notready_ss_notdone.PendingUserValue))
            WriteRowEnd()
            WriteRowStart()
            WriteLabeledValue(I18N_SetErrorSignal, TrueOrFalseToUser(setup._set_error_ss_notdone.PendingUserValue))
            WriteLabeledValue(I18N_DelayToCheckSeqFinish, setup._delay_MC_check.PendingUserValue)
            WriteLabeledValue(I18N_EnableClosingAllPins, TrueOrFalseToUser(setup._Close_Pins_On_ss.PendingUserValue))
            WriteRowEnd()


            WriteContentHeader(6, I18N_MotionErrorDetection, False)
            WriteRowStart()
            WriteLabeledValue(AppendUnitsText(I18N_TimeToTravel, EnumUnitsType.UnitsTypeSeconds, False), setup._move_stated_delay.PendingUserValue)
            WriteLabeledValue(AppendUnitsText(I18N_DistanceToTravel, EnumUnitsType.UnitsTypePosition, False), setup._move_started_band.PendingUserValue)
            WriteBlankCell()
            WriteRowEnd()

            ' The following-error section is written only when the pending capabilities support
            ' following-error recovery.
            If (Controller.Capabilities.SupportsFollowingErrorRecovery(ValueSelector.PendingValue)) Then


                WriteContentHeader(6, String.Format("{0} - {1}", I18N_ErrorDetection, I18N_FeDetection), False)
                WriteRowStart()
                WriteLabeledValue(I18N_EnableFeDetection, TrueOrFalseToUser(setup._FE_Auto_Recovery_Enabled.PendingUserValue))
                ' A trigger value outside the three known cases leaves the cell as a non-breaking
                ' space.
                Select Case setup._SetFESignalTrigger.PendingUserValue
                    Case eFESignalTrigger.EOI
                        lblText = I18N_EOI
                    Case eFESignalTrigger.MOLD_OPEN
                        lblText = I18N_gssMoldOpened
                    Case eFESignalTrigger.IMMEDIATE
                        lblText = I18N_zImmediately
                    Case Else
                        lblText = "&nbsp;"
                End Select
                WriteLabeledValue(I18N_ReportErrorOnSignal, lblText)
                WriteLabeledValue(I18N_SetInjectionInhibit, TrueOrFalseToUser(setup._SetNotreadyFFe.PendingUserValue))
                WriteRowEnd()
                WriteRowStart()
                WriteLabeledValue(I18N_SetErrorSignal, TrueOrFalseToUser(setup._SetErrorOnFE.PendingUserValue))
                WriteLabeledValue(I18N_gsseGateDelay, setup._SetFEdelay.PendingUserValue)
                WriteLabeledValue(I18N_EnableClosingAllPins, TrueOrFalseToUser(setup._ClosePinsOnFE.PendingUserValue))
                WriteRowEnd()


            End If

            WriteContentHeader(6, String.Format("{0} - {1}", I18N_Controller, I18N_PendantRelatedValues), False)
            WriteRowStart()
            WriteLabeledValue({I18N_zOpen & "/" & I18N_btClose, I18N_Velocity, "(mm/sec)"}, setup._open_close_speed.PendingUserValue)

            WriteLabeledValue(AppendUnitsText(I18N_lblSlowJogInc, EnumUnitsType.UnitsTypePosition, False), setup._slow_jog_inc.PendingUserValue)
            WriteLabeledValue(AppendUnitsText(I18N_lblFastJogInc, EnumUnitsType.UnitsTypePosition, False), setup._fast_jog_inc.PendingUserValue)

            WriteRowEnd()

            ' The PID gains row appears only when the pending capabilities say PID is used.
            If Controller.Capabilities.UsesPID(ValueSelector.PendingValue) Then
                WriteRowStart()
                WriteLabeledValue(I18N_ProportionalGain, setup._nuGate_Manual_P.PendingUserValue)
                WriteLabeledValue(I18N_IntegralGain, setup._nuGate_Manual_I.PendingUserValue)
                WriteLabeledValue(I18N_DerivationGain, setup._nuGate_Manual_D.PendingUserValue)
                WriteRowEnd()
            End If

            WriteContentHeader(6, String.Format("{0} - {1}", I18N_Controller, I18N_lblMaxVelAccel), False)
            WriteRowStart()
            ' The Ix16 and TA() labels name the controller settings these values correspond to.
            WriteLabeledValue({I18N_lblMaxVel, "(mm/sec) Ix16"}, FormatNumber(setup._max_pgm_vel_Ix16.PendingUserValue, numberOfDecimals))
            WriteLabeledValue({I18N_lblMaxAccelTime, "(msec) TA()"}, FormatNumber(setup._pgm_accel_time.PendingUserValue, numberOfDecimals))
            WriteBlankCell()
            WriteRowEnd()


            WriteContentHeader(6, String.Format("{0} - {1}", I18N_Controller, I18N_gbAdvancedSettings), False)
            WriteRowStart()
            WriteLabeledValue({I18N_InPosTol, "(mm)"}, setup._in_position_band.PendingUserValue)
            WriteLabeledValue({I18N_WarFolErr, "(mm)"}, setup._wfe.PendingUserValue)
            WriteLabeledValue({I18N_FatalFolErr, "(mm)"}, setup._ffe.PendingUserValue)
            WriteRowEnd()
            WriteRowStart()
            WriteLabeledValue({I18N_lblIx69, "(Ix69)"}, setup._Ix69.PendingUserValue)
            WriteBlankCell()
            WriteBlankCell()
            WriteRowEnd()

            WriteContentHeader(6, String.Format("{0} - {1}", I18N_Controller, I18N_HomeMoves), False)
            WriteRowStart()
            WriteLabeledValue({I18N_HomeSearchVel, "(mm/sec)"}, setup._home_search_vel.PendingUserValue)
            WriteLabeledValue({I18N_HomeClosingVel, "(mm/sec)"}, setup._home_closing_vel.PendingUserValue)
            ' Home acceleration is reported in counts per ms², against Ix19.
            WriteLabeledValue({I18N_lblHomeMaxAccel, I18N_CountsPerMsecSquared, "Ix19"}, setup._max_home_accel.PendingUserValue)
            WriteRowEnd()
            WriteRowStart()
            WriteLabeledValue({I18N_lblHomeAccelTime, "(msec) Ix21"}, setup._home_accel_time.PendingUserValue)
            WriteBlankCell()
            WriteBlankCell()
            WriteRowEnd()

            WriteTableEnd()
            WriteHtmlBodyEnd()

        End Sub
    End Class
End Class
