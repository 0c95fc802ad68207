' Represents one named recipe. It loads the recipe from XML, writes it back, and pushes its values
' to the connected motion controller. Most persisted properties hold no data of their own: they
' return shared Controller, Imm, analog-input and mold-map variables, which the XML reader and
' writer reach through MemberPersists attributes grouped by section name. The expected order is
' Recall, which resets pending user values and reads a file or the selected stream into those
' shared variables, then Commit, which refuses to run unless that Recall succeeded and then makes
' this instance gActiveSetup. RecallAndCommit does both steps. Save writes the sections back to
' the setup directory, and the mold-map members draw the nozzle layout over the mold image for
' IMoldMapSource consumers.
Option Strict On
Option Explicit On
Imports Splat
Imports RALBETO.Framework.Core.UI
Imports System.Threading
Public Class Setup
    Implements IMoldMapSource, IEnableLogger, XML.IGetArraySize
    ''' <summary>
    ''' These section names appear both in the MemberPersists attributes and in Save's WriteSection
    ''' calls. GetSimulationInfo and GetMoldImage also search files for elements with these exact
    ''' names, so changing a string changes where members are written and what older files are
    ''' matched against.
    ''' </summary>
    Public Const AnalogInputSetupSection As String = "AnalogInputSetup"
    Public Const HPUSetupSection As String = "HPUSetup"
    Public Const ImmSetupSection As String = "ImmSetup"
    Public Const MoldSetupSection As String = "MoldSetup"
    Public Const MotorSetupSection As String = "MotorSetup"
    Public Const ProcessSetupSection As String = "ProcessSetup"
    Public Const ProcessMonitoringSection As String = "ProcessMonitoring"
    ''' <summary>
    ''' Save writes this section inside an extra obroRaSetup element, while every other section sits
    ''' directly under the Setup root.
    ''' </summary>
    Public Const SetupOption As String = "SetupOption"

#Region "Setup Page properties"

    ''' <summary>
    ''' Holds 24 entries (indices 0 to 23), all created by the constructor. Only the first NumMotors
    ''' pending entries are persisted, because GetArraySize reports that count for this member.
    ''' </summary>
    <XML.MemberPersists(MoldSetupSection, SuppressElement:=True)> Public ReadOnly MoldSetup(23) As SetupMoldMap

    <XML.MemberPersists(ProcessMonitoringSection, SuppressElement:=True)> _
    Public ReadOnly Property ProcessMonitoring As New SetupProcessMonitoring

    ''' <summary>
    ''' This member is listed under two sections, so the same actuator objects are written once in
    ''' ProcessSetup and again in MotorSetup.
    ''' </summary>
    <XML.MemberPersists(New String() {ProcessSetupSection, MotorSetupSection}, SuppressElement:=True)> Public ReadOnly Actuators(23) As SetupMotor

    ''' <summary>
    ''' Creates every element of both arrays, including those beyond the active motor count, so
    ''' later code can index any slot without a null check. Each object receives its own index.
    ''' </summary>
    Public Sub New()
        For i = 0 To Me.Actuators.Length - 1
            Me.Actuators(i) = New SetupMotor(i)
        Next
        For i = 0 To Me.MoldSetup.Length - 1
            Me.MoldSetup(i) = New SetupMoldMap(i)
        Next
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor so the arrays exist before Name is set. No file is
    ''' read until Recall.
    ''' </summary>
    Public Sub New(setupName As String)
        Me.New()
        Me.Name = setupName
        LogHost.Log(Me).Debug(String.Format("Setup: loading recipe {0}", setupName))
    End Sub

    ''' <summary>
    ''' Like nearly every persisted property below, this returns a shared object from Controller,
    ''' Imm or the mold map rather than a field of this instance. Every Setup instance therefore
    ''' reads and writes the same underlying values, and the last recall overwrites them for all.
    ''' </summary>
    <XML.MemberPersists(IsAttribute:=True)>
    Public ReadOnly Property ControllerType As IoVar(Of PMAC_Commands.ControllerType)
        Get
            Return Controller._Type
        End Get
    End Property

    <XML.MemberPersists(AnalogInputSetupSection, SuppressElement:=True)>
    Public ReadOnly Property AnalogInputSetup As AiObject
        Get
            Return GlobalAiObj
        End Get
    End Property

    <XML.MemberPersists(HPUSetupSection)>
    Public ReadOnly Property OilLevelInstalled As CommittableVar(Of Boolean)
        Get
            Return Controller.HPU_oil_level_enabled
        End Get
    End Property
    <XML.MemberPersists(HPUSetupSection)>
    Public ReadOnly Property OilTemperatureInstalled As CommittableVar(Of Boolean)
        Get
            Return Controller.HPU_oil_temp_enabled
        End Get
    End Property
    <XML.MemberPersists(HPUSetupSection)>
    Public ReadOnly Property FilterInstalled As CommittableVar(Of Boolean)
        Get
            Return Controller.HPU_oil_filter_enabled
        End Get
    End Property
    <XML.MemberPersists(HPUSetupSection)>
    Public ReadOnly Property AccumulatorChargedInstalled As CommittableVar(Of Boolean)
        Get
            Return Controller.HPU_acc_charged_enabled
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property HPUAvailable As CommittableVar(Of Boolean)
        Get
            Return Controller.HPU_available
        End Get
    End Property
    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property MoldClamped As CommittableVar(Of Boolean)
        Get
            Return Controller.mold_clamp_enabled
        End Get
    End Property

    ''' <summary>
    ''' Returns the same variable as _Start_Mold_Closed further down, so this flag is persisted
    ''' under both ImmSetup and SetupOption.
    ''' </summary>
    <XML.MemberPersists(ImmSetupSection, isWriteOnly:=True)> _
    Public ReadOnly Property StartDataCollectionOnMC As CommittableVar(Of Boolean)
        Get
            Return Controller.start_gather_on_mc
        End Get
    End Property

    ''' <summary>
    ''' Returns the same variable as _End_Mold_Closed further down, so this flag is also persisted
    ''' twice.
    ''' </summary>
    <XML.MemberPersists(ImmSetupSection, isWriteOnly:=True)> _
    Public ReadOnly Property EndDataCollectionOnMC As CommittableVar(Of Boolean)
        Get
            Return Controller.end_gather_on_mc
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property MoldTempSp As CommittableVar(Of Boolean)
        Get
            Return Controller.temp_sp_enabled
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property InjSignal2 As CommittableVar(Of Boolean)
        Get
            Return Controller.inj_2_enabled
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AdditionalIMMSignalType As ImmParameters.AdditionalIMMSignalToVar
        Get
            Return Imm._AdditionalIMMSignalType
        End Get
    End Property

    ''' <summary>
    ''' The AnalogInput1 properties map to screw data entry 0, and the AnalogInput2 properties map
    ''' to entry 1.
    ''' </summary>
    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput1 As IoVar(Of Boolean)
        Get
            Return Imm._ScrewData(0).AnalogInputInstalled
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput1SpBackCnts As IoVar(Of Integer)
        Get
            Return Imm._ScrewData(0).AnalogInputSpBackCnts
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput1SpFwdCnts As IoVar(Of Integer)
        Get
            Return Imm._ScrewData(0).AnalogInputSpFwdCnts
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput1SPstroke As IoVar(Of Single)
        Get
            Return Imm._ScrewData(0).AnalogInputSPstroke
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput1SPMin As IoVar(Of Single)
        Get
            Return Imm._ScrewData(0).AnalogInputSPMin
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput2 As IoVar(Of Boolean)
        Get
            Return Imm._ScrewData(1).AnalogInputInstalled
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput2SpBackCnts As IoVar(Of Integer)
        Get
            Return Imm._ScrewData(1).AnalogInputSpBackCnts
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput2SpFwdCnts As IoVar(Of Integer)
        Get
            Return Imm._ScrewData(1).AnalogInputSpFwdCnts
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput2SPstroke As IoVar(Of Single)
        Get
            Return Imm._ScrewData(1).AnalogInputSPstroke
        End Get
    End Property

    <XML.MemberPersists(ImmSetupSection)>
    Public ReadOnly Property AnalogInput2SPMin As IoVar(Of Single)
        Get
            Return Imm._ScrewData(1).AnalogInputSPMin
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Uses the pending motor count as its bound. For example, with 8 pending motors, index 7
    ''' returns MoldSetup(7)'s pending description, while index 8 and above return an empty string
    ''' even though those slots exist.
    ''' </summary>
    Public Function GetNozzleDescription(index As Integer) As String
        If index < giNumMotors.PendingUserValue Then
            Return Me.MoldSetup(index).Description.PendingUserValue
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Written as an attribute of the MoldSetup element. GetSimulationInfo reads this same
    ''' attribute back straight from the file.
    ''' </summary>
    <XML.MemberPersists(MoldSetupSection, IsAttribute:=True)> _
    Public ReadOnly Property NumMotors As ActuatorCount
        Get
            Return giNumMotors
        End Get
    End Property
    ''' <summary>
    ''' Also written as a MoldSetup attribute. GetMoldImage and SetMoldImage read and edit it
    ''' directly in the saved file without a recall.
    ''' </summary>
    <XML.MemberPersists(MoldSetupSection, IsAttribute:=True)> _
    Public ReadOnly Property MoldImage As MoldImageVar
        Get
            Return theMoldMap.Image
        End Get
    End Property

    ''' <summary>
    ''' Members tagged SetupOption end up inside the obroRaSetup wrapper element when saved.
    ''' </summary>
    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _Use_AI As CommittableVar(Of Boolean)
        Get
            Return Controller.UseAi
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _Use_XDI As CommittableVar(Of Boolean)
        Get
            Return Controller.UseXdi
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _Use_ProcessMonitoring As CommittableVar(Of Boolean)
        Get
            Return Controller.UseProcessMonitoring
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _close_Pins_When_GateOpen As CommittableVar(Of Boolean)
        Get
            Return Controller.closePinsWhenGateOpen
        End Get
    End Property


    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _Extend_Data_Collection As IoVar(Of Single)
        Get
            Return Controller._ExtendDataCollection
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _Start_Mold_Closed As CommittableVar(Of Boolean)
        Get
            Return Controller.start_gather_on_mc
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _End_Mold_Closed As CommittableVar(Of Boolean)
        Get
            Return Controller.end_gather_on_mc
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _FE_Auto_Recovery_Enabled As CommittableVar(Of Boolean)
        Get
            Return Controller.FE_Auto_Recovery_Enabled
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _SetNotreadyFFe As CommittableVar(Of Boolean)
        Get
            Return Controller.SetNotReadyOnFE
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _open_close_speed As IoVar(Of Single)
        Get
            Return Controller._open_close_speed
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _slow_jog_inc As IoVar(Of Single)
        Get
            Return Controller._slow_jog_inc
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _fast_jog_inc As IoVar(Of Single)
        Get
            Return Controller._fast_jog_inc
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _nuGate_Manual_P As IoVar(Of Single)
        Get
            Return Controller._nuGate_Manual_P
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _nuGate_Manual_I As IoVar(Of Single)
        Get
            Return Controller._nuGate_Manual_I
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _nuGate_Manual_D As IoVar(Of Single)
        Get
            Return Controller._nuGate_Manual_D
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _GatherRate As CommittableVar(Of Single)
        Get
            Return Controller._GatherRate
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _LED_Tol As IoVar(Of Single)
        Get
            Return Controller._LED_Tol
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _PID_time As IoVar(Of Single)
        Get
            Return Controller._PID_time
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _max_pgm_vel_Ix16 As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._max_pgm_vel_Ix16
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _pgm_accel_time As IoVar(Of Single)
        Get
            Return Controller._pgm_accel_time
        End Get
    End Property


    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _in_position_band As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._in_position_band
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _wfe As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._wfe
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _ffe As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._ffe
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _home_search_vel As IoVar(Of Integer)
        Get
            Return Controller._home_search_vel
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _home_closing_vel As IoVar(Of Integer)
        Get
            Return Controller._home_closing_vel
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _max_home_accel As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._max_home_accel
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _home_accel_time As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._home_accel_time
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _Ix69 As ControllerParameters.Ix69Var
        Get
            Return Controller._Ix69
        End Get
    End Property


    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _Debounce_time As IoVar(Of Single)
        Get
            Return Controller._Debounce_time
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _sp_filter_time As IoVar(Of Single)
        Get
            Return Controller._sp_filter_time
        End Get
    End Property


    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _current_filter_time As IoVar(Of Single)
        Get
            Return Controller._current_filter_time
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _ai_filter_time As IoVar(Of Single)
        Get
            Return Controller._ai_filter_time
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _Max_Cycle_Time As IoVar(Of Single)
        Get
            Return Controller._Max_Cycle_Time
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _move_stated_delay As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._move_started_delay
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _move_started_band As ControllerParameters.ControllerSetupParm(Of Single)
        Get
            Return Controller._move_started_band
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property FullFlowPosition As IoVar(Of Single)
        Get
            Return Controller._Full_Flow_Position
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _ss_notdone_on_SOI As CommittableVar(Of Boolean)
        Get
            Return Controller.ss_notdone_on_EOI
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _ss_notdone_on_MC As CommittableVar(Of Boolean)
        Get
            Return Controller.ss_notdone_on_MO
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _set_notready_ss_notdone As CommittableVar(Of Boolean)
        Get
            Return Controller.set_notready_ss_notdone
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _set_error_ss_notdone As CommittableVar(Of Boolean)
        Get
            Return Controller.set_error_ss_notdone
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _delay_MC_check As IoVar(Of Single)
        Get
            Return Controller._set_SS_delay
        End Get
    End Property

    <XML.MemberPersists(SetupOption)> _
    Public ReadOnly Property _Close_Pins_On_ss As CommittableVar(Of Boolean)
        Get
            Return Controller.close_pins_on_SS_notdone
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _SetErrorOnFE As CommittableVar(Of Boolean)
        Get
            Return Controller.SetErrorOnFE
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _SetFESignalTrigger As IoVar(Of Integer)
        Get
            Return Controller._SetFESignalTrigger
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _SetFEdelay As IoVar(Of Single)
        Get
            Return Controller._SetFEdelay
        End Get
    End Property

    <XML.MemberPersists(SetupOption)>
    Public ReadOnly Property _ClosePinsOnFE As CommittableVar(Of Boolean)
        Get
            Return Controller.close_pins_on_FE
        End Get
    End Property


    ''' <summary>
    ''' Stays PSI until a recall copies the units found by the XML reader.
    ''' </summary>
    Private _pressureUnits As PressureUnitsType = PressureUnitsType.PSI
    Public Property PressureUnits As PressureUnitsType
        Get
            Return Me._pressureUnits
        End Get
        Private Set(value As PressureUnitsType)
            If value = PressureUnitsType.PSI OrElse value = PressureUnitsType.BAR Then
                Me._pressureUnits = value
            Else
                Throw New IO.InvalidDataException(String.Format("Unsupported pressure units {0} in setup file.", value))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Name doubles as the file base name. FilePath always combines it with sSoftwareSetupPath and
    ''' ".xml", whatever external directory or stream was used to recall it.
    ''' </summary>
    Public Property Name As String Implements IMoldMapSource.Name
    Public ReadOnly Property FilePath As String
        Get
            Return GetSetupPath(Me.Name)
        End Get
    End Property

    ''' <summary>
    ''' Acts only on the active setup and only when the name actually changes. It renames in memory,
    ''' sends the name to the device server and raises OnSetupChanged with False. No file is written
    ''' or moved here, so a later Save writes under the new name.
    ''' </summary>
    Public Sub Rename(name As String)
        If gActiveSetup Is Me AndAlso name <> Me.Name Then
            Me.Name = name
            ConnectionMgr.Current.DeviceServer.WriteRecipeName(name)
            OnSetupChanged(Me, False)
        End If
    End Sub

    ''' <summary>
    ''' Set only by Recall. Commit returns False immediately while this is False, so an instance
    ''' must be recalled successfully before it can be committed.
    ''' </summary>
    Private _recalled As Boolean = False
    Public Const StdExtension As String = ".xml"

    ''' <summary>
    ''' The checks run in a fixed order: recalled, connected, motor count within giMaxMotors,
    ''' count-change prompt, re-home prompt, then not in cycle. Any failure or declined prompt
    ''' returns False before CommittableVarBase.Commit runs.
    ''' </summary>
    Public Function Commit(Optional suppressPrompts As Boolean = False, Optional useDownloadMsg As Boolean = False) As Boolean
        If Me._recalled = False Then
            Return False
        End If
        ' When prompts are suppressed, a missing connection simply returns False with no message.
        If ConnectionMgr.Current.IsConnected = False Then
            If Not suppressPrompts Then MessageBox.Show(I18N_msgConnectFirst)
            Return False
        End If
        ' For example, if a recipe asks for 12 motors while giMaxMotors is 8, the commit is
        ' refused and a message is shown unless prompts are suppressed.
        If CInt(giNumMotors.PendingUserValue) > giMaxMotors Then
            If suppressPrompts = False Then
                Dim msg As String = String.Format(I18N_SetupHasTooManyMotors, Me.Name, giNumMotors.PendingUserValue.ToString, CType(giMaxMotors, InternalVar).ToString())
                MessageBox.Show(msg)
            End If
            Return False
        End If

        ' Cleared on every commit and set True only when the user accepts a changed motor count.
        ' With suppressPrompts the difference is never asked about, so the flag stays False.
        RecallDiffNum = False
        If giNumMotors.PendingUserValue <> Controller._num_motors.IoValue AndAlso Not suppressPrompts Then
            Dim msg As String = String.Format(I18N_SetupHasDifferentMotorCount, Me.Name, giNumMotors.PendingUserValue.ToString, gActiveSetup.Name, Controller._num_motors.IoValue.ToString)
            msg = msg + Environment.NewLine + Environment.NewLine + If(useDownloadMsg, I18N_ContinueWithDownload, I18N_msgContRecall)
            If MessageBox.Show(msg, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
                Return False
            Else
                RecallDiffNum = True
            End If
        End If
        ' The re-home warning needs three things: the controller reports motor resolution for
        ' pending values, the system is already homed, and at least one in-use actuator has a
        ' user-changed resolution.
        If Controller.Capabilities.HasMotorResolution(ValueSelector.PendingValue) Then
            If IsSystemHomed() Then
                If Me.IsMotorResolutionDifferent() Then
                    Dim msg As String = I18N_msgReHome & Environment.NewLine + Environment.NewLine
                    If useDownloadMsg Then
                        msg = msg + I18N_ContinueWithDownload
                    Else
                        msg = msg + I18N_msgContRecall
                    End If
                    If MessageBox.Show(msg, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
                        Return False
                    End If
                End If
            End If
        End If

        ' The loop first asks the user to confirm the machine is out of cycle, unless prompts are
        ' suppressed. While _pmac.InCycle is true, it shows a message and asks again on every
        ' later pass, even when prompts were suppressed at the start. It ends only when InCycle is
        ' false or the user answers No.
        Dim promptInCycle As Boolean = Not suppressPrompts
        Do
            If promptInCycle Then
                Dim message As String = I18N_MakeSureImmNotInCycle & Environment.NewLine + Environment.NewLine + I18N_Continuewithrecall
                If MessageBox.Show(message, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
                    Return False
                End If
            End If
            If Not _pmac.InCycle Then
                Exit Do
            End If
            MessageBox.Show(String.Format(I18N_MoldingInProgressCannotCommit, Name))
            promptInCycle = True
        Loop

        ' When the motor count grows, for example from 4 to 6, motors 4 and 5 receive motor 0's
        ' pending pin type. RegularUpdate is switched off during these writes and back on
        ' afterwards, and giNumMotors is re-initialised to the new count.
        If CInt(Controller._num_motors.IoValue) < CInt(giNumMotors.PendingUserValue) Then
            'number of motors has increased
            CommittableVarBase.RegularUpdate = False
            For i As Integer = Controller._num_motors.IoValue To giNumMotors.PendingUserValue - 1
                Controller._PinType(i).PendingUserValue = Controller._PinType(0).PendingUserValue
            Next
            giNumMotors.Initialize(CInt(giNumMotors.PendingUserValue))
            CommittableVarBase.RegularUpdate = True
        Else
            ' When the count shrinks, for example from 6 to 4, motors 4 and 5 have their
            ' calibration and preload alarms cleared, then alarms for motors at index 4 and above
            ' are purged. With an equal count the loop does nothing, but the purge still runs.
            For motor As Integer = giNumMotors.PendingUserValue To CInt(Controller._num_motors.IoValue) - 1
                Controller._calibration_status(motor).ClearAlarm()
                Controller._preload_status(motor).ClearAlarm()
            Next
            HardwareAlarmManager.Current.PurgeExcessMotors(giNumMotors.PendingUserValue)
        End If
        ' The controller's motor count is set after the per-motor adjustments, so the global
        ' commit below sends it together with all other pending values.
        Controller._num_motors.PendingUserValue = giNumMotors.PendingUserValue


        ' Sends every pending value at once, then persists the application settings.
        CommittableVarBase.Commit()
        My.Settings.Save()

        ConnectionMgr.Current.DeviceServer.WriteRecipeName(Name)

        ' This instance becomes the active setup only after a successful commit. Rename, SaveAs,
        ' Save and SetMoldImage all compare against gActiveSetup.
        gActiveSetup = Me

        ' After committing, recipe values are repaired and the auto PLCs are restarted. A
        ' completion message is shown only when prompts are allowed.
        Controller.RepairRecipeValues()
        RestartAutoPLCS()
        If Not suppressPrompts Then
            MessageBox.Show(If(useDownloadMsg, I18N_DownloadCompleted, I18N_msgRecallCompleted))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Clears pending user values before reading, so the new recall starts from a reset pending
    ''' state. The result is stored in _recalled, which gates Commit.
    ''' </summary>
    Public Function Recall(Optional suppressPrompts As Boolean = False) As Boolean
        CommittableVarBase.ResetPendingUserValues()
        Me._recalled = Me.RecallInt(suppressPrompts)
        Return Me._recalled
    End Function

    ''' <summary>
    ''' Always writes to sSoftwareSetupPath with purgeLegacyFiles True, even when the recipe was
    ''' recalled from an external directory or a stream.
    ''' </summary>
    Public Function Save(Optional useDefaultSequenceSteps As Boolean = False) As Boolean

        Return Save(sSoftwareSetupPath, True, useDefaultSequenceSteps)

    End Function

    ''' <summary>
    ''' Returns False without changing anything when Exists already reports the name. Otherwise it
    ''' renames in memory before saving. Only the active setup raises OnSetupChanged, with True.
    ''' </summary>
    Public Function SaveAs(newSetupName As String) As Boolean
        If Setup.Exists(newSetupName) Then
            Return False
        Else
            Name = newSetupName
            Dim retVal = Me.Save(sSoftwareSetupPath, True, False)
            If retVal AndAlso Me Is gActiveSetup Then OnSetupChanged(Me, True)
            Return retVal
        End If
    End Function


#Region "IoArray"

    ''' <summary>
    ''' Runs only when giNumMotors carries a user change. It compares the user value with the
    ''' current value, lays out any added nozzles, then raises NozzleCountChanged.
    ''' </summary>
    Public Sub ChangeMoldMapNozzleCount()
        If giNumMotors.HasUserChange = False Then
            Return
        End If

        Dim prevNumMotors As Integer = CInt(giNumMotors.UserValue)

        ChangeMoldMapPinCount(prevNumMotors, CInt(giNumMotors))
        RaiseEvent NozzleCountChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Called by the XML reader and writer to learn how many entries of an array member to handle.
    ''' Actuators and MoldSetup both use the pending NumMotors; for example, 6 pending motors gives
    ''' 6 entries although 24 are allocated. Any other array member throws
    ''' ArrayNotSupportedException.
    ''' </summary>
    Public Function GetArraySize(memberInfo As System.Reflection.MemberInfo) As Integer Implements XML.IGetArraySize.GetArraySize
        If XML.GetArraySizeSupport.IsArraySupported("|Actuators|MoldSetup|", memberInfo) Then
            Return CInt(Me.NumMotors.PendingUserValue)
        Else
            Throw New XML.ArrayNotSupportedException(Me, memberInfo)
        End If
    End Function

#End Region


#Region "Helper functions"

    ''' <summary>
    ''' Searches direct children only, skipping text and comment nodes. It returns the first element
    ''' with a matching name, or Nothing when there is none.
    ''' </summary>
    Private Function GetChildElement(element As System.Xml.XmlElement, elementName As String) As System.Xml.XmlElement
        For Each child As System.Xml.XmlNode In element.ChildNodes
            If child.NodeType <> System.Xml.XmlNodeType.Element Then
                Continue For
            End If

            Dim childElement As System.Xml.XmlElement = DirectCast(child, System.Xml.XmlElement)
            If childElement.Name = elementName Then
                Return childElement
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' GetSetupType in this class returns only DoesNotExist or IsCombo; Unknown is never produced
    ''' here.
    ''' </summary>
    Private Enum SetupType
        Unknown
        DoesNotExist
        IsCombo
    End Enum

    Private Function GetSetupType() As SetupType
        Return GetSetupType(Me.Name)
    End Function

    ''' <summary>
    ''' Scans only the first pending-count actuators and returns True at the first one whose
    ''' Resolution holds a user change.
    ''' </summary>
    Private Function IsMotorResolutionDifferent() As Boolean
        For i As Integer = 0 To Me.NumMotors.PendingUserValue - 1
            Dim actuator As SetupMotor = Me.Actuators(i)
            If actuator.Resolution.HasUserChange Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Sets these two options to False before the file is read, giving them a defined starting
    ''' value for each recall.
    ''' </summary>
    Private Sub LoadDefault()
        _Use_ProcessMonitoring.PendingUserValue = False
        _close_Pins_When_GateOpen.PendingUserValue = False

    End Sub

    ''' <summary>
    ''' The existence check comes first and shows a message unless prompts are suppressed. A
    ''' selected in-memory recipe stream takes precedence over files. Without one, the file comes
    ''' from the external directory when gSelectedRecipeIsExternal is set, and from
    ''' sSoftwareSetupPath otherwise.
    ''' </summary>
    Private Function RecallInt(suppressPrompts As Boolean) As Boolean

        Dim kind As SetupType = Me.GetSetupType


        If kind = SetupType.DoesNotExist Then
            If Not suppressPrompts Then MessageBox.Show(String.Format(I18N_SetupDoesNotExist, Me.Name))
            Return False
        End If

        Try
            LoadDefault()

            Dim reader As XML.Reader.Helper
            If gSelectedRecipeContent IsNot Nothing Then
                ' Every report of the report screen recalls the recipe again from the stream's start.
                gSelectedRecipeContent.Position = 0
                reader = XML.Reader.Helper.CreateFromStream(gSelectedRecipeContent)
            Else
                Dim dirPath As String = If(gSelectedRecipeIsExternal, gSelectedRecipeExternalDirectory, sSoftwareSetupPath)
                reader = XML.Reader.Helper.CreateFromFile(dirPath, Me.Name, Setup.StdExtension)
                LogHost.Log(Me).Debug(String.Format("Setup: reading setup file {0}", System.IO.Path.Combine(dirPath, Name & Setup.StdExtension)))
            End If
            ' The reader fills the shared variables through the member attributes. Pressure units
            ' are copied afterwards, and their setter can throw for an unsupported unit.
            XML.Reader.Read(Me, reader, suppressPrompts)
            Me.PressureUnits = reader.PressureUnits

            Return True
        Catch ex As Exception
            DebugItNow(ex)
            If Not suppressPrompts Then MessageBox.WillContinue(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Places only the added nozzles, in free cells of a square grid laid over the mold map, and
    ''' leaves existing ones where they are. It returns at once when the count does not grow.
    ''' </summary>
    Public Sub ChangeMoldMapPinCount(oldCount As Integer, newCount As Integer)
        If oldCount >= newCount Then Return

        ' The extra 1 leaves spare cells. For example, newCount 5 gives Ceiling(Sqrt(5)) + 1 = 3 +
        ' 1 = 4, so a 4 by 4 grid of 16 cells.
        Dim size = CInt(Math.Ceiling(Math.Sqrt(newCount))) + 1
        Dim grid(size - 1, size - 1) As Boolean

        Dim X As Integer
        Dim Y As Integer
        ' Marks the cell under each existing nozzle by scaling its 0 to StdDimension coordinate to
        ' a grid index with integer division.
        For i = 0 To oldCount - 1
            X = (size * Me.MoldSetup(i).X.PendingUserValue) \ MoldMap.StdDimension
            Y = (size * Me.MoldSetup(i).Y.PendingUserValue) \ MoldMap.StdDimension
            grid(Y, X) = True
        Next

        Y = 0
        X = 0
        Dim interval As Double = MoldMap.StdDimension / size
        ' Scans row by row for the first free cell. The scan position carries over between new
        ' nozzles, so each search resumes where the previous one stopped.
        For i = oldCount To newCount - 1
            While grid(Y, X)
                X += 1
                If X = size Then
                    X = 0
                    Y += 1
                End If
            End While
            grid(Y, X) = True

            ' Descriptions are one-based, so the nozzle at index 4 becomes "5".
            Me.MoldSetup(i).Description.Initialize(String.Format("{0}", i + 1))
            ' Uses the cell centre. With size 4, cell X = 1 gives X = (1 + 0.5) * StdDimension /
            ' 4, which is 0.375 of StdDimension.
            Me.MoldSetup(i).X.Initialize(CInt((X + 0.5) * interval))
            Me.MoldSetup(i).Y.Initialize(CInt((Y + 0.5) * interval))

        Next

    End Sub

    Private Function Save(ByVal dirPath As String, purgeLegacyFiles As Boolean, useDefaultSequenceSteps As Boolean) As Boolean
        Dim file As String = ""

        Dim writer As XML.Writer = Nothing
        Try
            LogHost.Log(Me).Debug(String.Format("Saving setup {0} to {1}", Me.Name, dirPath))

            If IO.Directory.Exists(dirPath) = False Then
                IO.Directory.CreateDirectory(dirPath)
            End If

            ' Pending values are reset and the in-use actuators refreshed before any section is
            ' written, so the sections reflect that refreshed state.
            CommittableVarBase.ResetPendingUserValues()
            For i As Integer = 0 To CInt(giNumMotorsMinusOne)
                Actuators(i).Refresh()
            Next

            file = System.IO.Path.Combine(dirPath, Me.Name & StdExtension)
            writer = New XML.Writer(file)
            With writer
                .WriteStartElement("Setup")
                .WriteAttribute("ControllerType", CInt(Controller._Type.PendingUserValue))

                ' Records the current culture's decimal and group separators next to the data
                ' written in that format.
                .WriteAttribute("DecimalSeparator", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                .WriteAttribute("GroupSeparator", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
                ' The units come from application settings, not from the PressureUnits property.
                ' Any setting other than BAR is written as PSI.
                Dim settingUnits As PressureUnitsType = CType(My.Settings.PressureUnits, PressureUnitsType)
                If settingUnits <> PressureUnitsType.BAR Then
                    settingUnits = PressureUnitsType.PSI
                End If
                .WriteAttribute("PressureUnits", CInt(settingUnits))
                .WriteAttribute("PressureUnitsText", GetPressureUnits())

                ' Only the SetupOption section is wrapped in an obroRaSetup element. All other
                ' sections sit directly under Setup.
                .WriteStartElement("obroRaSetup")
                .WriteSection(Me, Setup.SetupOption)
                .WriteEndElement()

                .WriteSection(Me, Setup.ImmSetupSection)
                .WriteSection(Me, Setup.HPUSetupSection)
                .WriteSection(Me, Setup.MoldSetupSection)
                .WriteSection(Me, Setup.AnalogInputSetupSection)
                ' Default sequences are applied before the ProcessSetup and MotorSetup sections
                ' are written, so the saved file already contains them.
                If useDefaultSequenceSteps Then
                    For i As Integer = 0 To CInt(NumMotors.PendingUserValue)
                        Controller.SetToDefaultSequence(i)
                    Next
                End If

                .WriteSection(Me, Setup.ProcessSetupSection)
                .WriteSection(Me, Setup.MotorSetupSection)
                .WriteSection(Me, Setup.ProcessMonitoringSection)
                .Close()
            End With
            LogHost.Log(Me).Debug(String.Format("Saved setup {0} to {1}", Me.Name, dirPath))

            ' Only the active setup asks the controller object to refresh its setup after saving.
            If Me Is gActiveSetup Then
                _pmac.RefreshSetup()
            End If

            If purgeLegacyFiles Then
                Delete(Me.Name, False)
            End If

            Return True
        Catch ex As Exception
            DebugItNow(ex)
            MessageBox.WillContinue(ex)
            If writer IsNot Nothing Then
                writer.Close()
            End If
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns True if the named setup exists and can be recalled.
    ''' </summary>
    Public Shared Function Exists(setupName As String) As Boolean
        Return GetSetupType(setupName) <> SetupType.DoesNotExist
    End Function

    ''' <summary>
    ''' Reads the controller type and motor count from a setup file.
    ''' </summary>
    ''' <returns>Returns true if a motor count greater than zero was read from the file.</returns>
    Public Shared Function GetSimulationInfo(setupName As String, ByRef controllerType As PMAC_Commands.ControllerType, ByRef motors As Integer) As Boolean
        Dim setupPath As String = GetSetupPath(setupName)
        If IO.File.Exists(setupPath) Then
            Try
                Dim doc As New System.Xml.XmlDocument
                doc.Load(setupPath)
                If doc.DocumentElement.HasAttribute("ControllerType") = False Then
                    'ControllerType attribute missing from container element
                    Throw New Exception
                End If
                controllerType = CType(Integer.Parse(doc.DocumentElement.GetAttribute("ControllerType")), PMAC_Commands.ControllerType)

                motors = 0
                ' Takes the largest count among the MoldSetup NumMotors attribute and the Motor
                ' children of ProcessSetup and MotorSetup. The scan stops at the first of these
                ' sections with a missing or non-positive count. For example, NumMotors 8 followed
                ' by 6 Motor elements gives 8.
                For Each sectionNode As System.Xml.XmlNode In doc.DocumentElement
                    If sectionNode.NodeType <> System.Xml.XmlNodeType.Element Then
                        Continue For
                    End If

                    Dim sectionElement As System.Xml.XmlElement = CType(sectionNode, System.Xml.XmlElement)

                    Dim motorCount As Integer
                    If sectionElement.Name = Setup.MoldSetupSection Then
                        If sectionElement.HasAttribute("NumMotors") Then
                            motorCount = Integer.Parse(sectionElement.GetAttribute("NumMotors"))
                            If motorCount > 0 Then
                                motors = Math.Max(motors, motorCount)
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    ElseIf sectionNode.Name = Setup.ProcessSetupSection Then
                        motorCount = Setup.CountMotorChildren(sectionNode)
                        If motorCount > 0 Then
                            motors = Math.Max(motors, motorCount)
                        Else
                            Exit For
                        End If
                    ElseIf sectionNode.Name = Setup.MotorSetupSection Then
                        motorCount = Setup.CountMotorChildren(sectionNode)
                        If motorCount > 0 Then
                            motors = Math.Max(motors, motorCount)
                        Else
                            Exit For
                        End If
                    End If
                Next

                ' A result of 0 falls through to the defaults below, which reset controllerType to
                ' NotDefined even if it was parsed.
                If motors > 0 Then
                    Return True
                End If
            Catch
            End Try

        End If

        controllerType = PMAC_Commands.ControllerType.NotDefined
        motors = 0
        Return False
    End Function

    ''' <summary>
    ''' Counts only direct children named Motor; nested elements are not counted.
    ''' </summary>
    Private Shared Function CountMotorChildren(parent As System.Xml.XmlNode) As Integer
        Dim count As Integer = 0
        For Each child As System.Xml.XmlNode In parent
            If child.NodeType = System.Xml.XmlNodeType.Element And child.Name = "Motor" Then
                count += 1
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Always looks in sSoftwareSetupPath, whatever recipe source is currently selected.
    ''' </summary>
    Public Shared Function GetCreationTime(setupName As String) As Date
        Dim Path As String = System.IO.Path.Combine(sSoftwareSetupPath, setupName & Setup.StdExtension)
        Return System.IO.File.GetCreationTime(Path)
    End Function

    ''' <summary>
    ''' Lists the .xml files in sSoftwareSetupPath, keeps those that Exists accepts, and sorts them
    ''' by name.
    ''' </summary>
    Public Shared Function GetSetupNames() As String()
        Return (From f In System.IO.Directory.GetFiles(sSoftwareSetupPath, "*" & StdExtension) _
                Select name = System.IO.Path.GetFileNameWithoutExtension(f) _
                Where Setup.Exists(name) _
                Order By name).ToArray()
    End Function

    Public Shared Function GetResourcesPaths() As IEnumerable(Of String)
        Return System.IO.Directory.GetFiles(sResourcesPath, "*.xml")
    End Function

    ''' <summary>
    ''' Uses a fresh instance. If the commit fails, pending values are reset so the recalled values
    ''' do not linger for the next edit. A failed recall returns straight away, because Recall
    ''' already reset pending values before reading.
    ''' </summary>
    Public Shared Function RecallAndCommit(setupName As String, Optional suppressPrompts As Boolean = False, Optional useDownloadMsg As Boolean = False) As Boolean
        Dim recipe As New Setup(setupName)
        If recipe.Recall(suppressPrompts) = False Then Return False
        Dim success As Boolean = recipe.Commit(suppressPrompts, useDownloadMsg)
        If success = False Then CommittableVarBase.ResetPendingUserValues()
        If success Then Controller.RepairRecipeValues()
        Return success
    End Function

    ''' <summary>
    ''' The new instance is never recalled, so this writes whatever the shared variables currently
    ''' hold under the given name, applying default sequence steps.
    ''' </summary>
    Public Shared Function SaveDefault(setupName As String) As Boolean
        Dim recipe As New Setup(setupName)
        Return recipe.Save(True)
    End Function

    ''' <summary>
    ''' Strips any extension before building the path, so "A" and "A.xml" both target A.xml in
    ''' sSoftwareSetupPath. Nothing happens when deleteCombo is False.
    ''' </summary>
    Public Shared Sub Delete(setupName As String, deleteCombo As Boolean)
        If deleteCombo Then
            Dim defaultName As String = System.IO.Path.GetFileNameWithoutExtension(setupName)

            Dim defaultPath As String = GetSetupPath(defaultName)
            If System.IO.File.Exists(defaultPath) Then
                System.IO.File.Delete(defaultPath)
            End If
        End If
    End Sub

#Region "Private Statics"
    Private Shared Function GetSetupPath(setupName As String) As String
        Return GetSetupPath(setupName, StdExtension)
    End Function
    Private Shared Function GetSetupPath(setupName As String, extension As String) As String
        Return IO.Path.Combine(sSoftwareSetupPath, setupName & extension)
    End Function

    ''' <summary>
    ''' A selected recipe stream counts as existing for any name. Otherwise the file is looked up in
    ''' the same directory RecallInt would read from.
    ''' </summary>
    Private Shared Function GetSetupType(setupName As String) As SetupType

        If gSelectedRecipeContent IsNot Nothing Then
            Return SetupType.IsCombo
        Else
            Dim dirPath As String = If(gSelectedRecipeIsExternal, gSelectedRecipeExternalDirectory, sSoftwareSetupPath)
            If System.IO.File.Exists(IO.Path.Combine(dirPath, setupName & Setup.StdExtension)) Then
                Return SetupType.IsCombo
            End If
            Return SetupType.DoesNotExist

        End If
    End Function

#End Region


#Region "IMoldMapSource"

    Public Function GetNozzle(index As Integer) As IMoldMapNozzle Implements IMoldMapSource.GetNozzle
        Return Me.MoldSetup(index)
    End Function

    ''' <summary>
    ''' Returns the first GetCount entries, so slots beyond the pending motor count are left out.
    ''' </summary>
    Public Function GetAllNozzles() As IEnumerable(Of IMoldMapNozzle) Implements IMoldMapSource.GetAllNozzles
        Return Me.MoldSetup.Take(Me.GetCount)
    End Function

    ''' <summary>
    ''' These cache the last image name, exactly as stored in MoldImage, and a clone of the image
    ''' loaded for it.
    ''' </summary>
    Dim _lastImageFile As String = Nothing
    Dim _lastImage As Image = Nothing

    ''' <summary>
    ''' Loads from disk only when MoldImage's pending value differs from the cached name. A bare
    ''' file name is resolved under sMoldSetupPath. If a full path fails to load, the same file name
    ''' is tried under sMoldSetupPath. Any exception falls back to a blank image.
    ''' </summary>
    Public Function GetImage() As Image Implements IMoldMapSource.GetImage
        Dim result As Image = Nothing
        If Not theMoldMap.Image.PendingUserValue Is Nothing Then
            Try


                If _lastImageFile Is Nothing OrElse _lastImageFile <> theMoldMap.Image.PendingUserValue Then
                    If String.IsNullOrWhiteSpace(theMoldMap.Image.PendingUserValue) Then
                        result = Nothing
                    Else
                        Dim imagePath As String = theMoldMap.Image.PendingUserValue
                        Dim path As String = System.IO.Path.GetDirectoryName(imagePath)
                        Dim fileName As String = System.IO.Path.GetFileName(imagePath)
                        Dim noPath As Boolean = String.IsNullOrWhiteSpace(path)
                        If noPath Then
                            imagePath = System.IO.Path.Combine(sMoldSetupPath, imagePath)
                        End If
                        Dim loaded As Image = RALBETO.Framework.Core.ImageHelpers.GetImageNonLocking(imagePath)
                        If loaded Is Nothing AndAlso Not noPath Then
                            imagePath = System.IO.Path.Combine(sMoldSetupPath, fileName)
                            loaded = RALBETO.Framework.Core.ImageHelpers.GetImageNonLocking(imagePath)
                        End If
                        ' If nothing could be loaded, the file under sMoldSetupPath is replaced by
                        ' the built-in calibration grid and loaded instead, so later lookups of
                        ' that name find a readable image.
                        If loaded Is Nothing Then
                            imagePath = System.IO.Path.Combine(sMoldSetupPath, fileName)
                            If IO.File.Exists(imagePath) Then
                                IO.File.Delete(imagePath)
                            End If
                            My.Resources.SquareCalibrationGrid.Save(imagePath)
                            loaded = RALBETO.Framework.Core.ImageHelpers.GetImageNonLocking(imagePath)
                        End If
                        ' The clone is kept and the loaded image disposed. The cache key is the
                        ' unresolved pending value, not the path actually used.
                        _lastImage = CType(loaded.Clone(), Image)
                        _lastImageFile = theMoldMap.Image.PendingUserValue
                        loaded.Dispose()
                    End If
                End If
                result = _lastImage
            Catch ex As Exception
                'Default to plain bitmap image if present image cannot be acquired.
                result = Nothing
            End Try
        End If

        ' The fallback is a 900 by 900 white bitmap, the same size the nozzle drawing code treats
        ' as its reference space.
        If result Is Nothing Then
            result = New Bitmap(900, 900)
            With Graphics.FromImage(result)
                .FillRectangle(Brushes.White, 0, 0, 900, 900)
                .Dispose()
            End With
        End If
        Return result
    End Function

    Public Function GetMoldImageString() As String Implements IMoldMapSource.GetMoldImageString
        Return RALBETO.Framework.Core.ImageHelpers.GetImage(Me.GetImage())
    End Function

    ''' <summary>
    ''' Returns an image string with all of the nozzles drawn onto the image
    ''' </summary>
    Public Function GetMoldImageWithNozzlesString() As String Implements IMoldMapSource.GetMoldImageWithNozzlesString

        ' Nozzle coordinates are in a 900-unit space scaled to the image's longer side. For an
        ' 1800 by 1200 image, the scale is 2 and yCornerOffset is (1800 - 1200) \ 2 = 300. A
        ' nozzle at (450, 100) maps to (900, 200), its Y is clamped up to 300, and its cell is
        ' drawn at (900, 0).
        Dim moldImage As Image = Me.GetImage()
        Dim bitmapLongSide As Integer = Math.Max(moldImage.Width, moldImage.Height)
        Dim scaleFactor As Single = bitmapLongSide / 900.0F
        Dim nozzleSizeDbl As Single = scaleFactor * MoldMapNozzle.StdDimension 'nozzlesize
        ' The offsets centre the shorter side inside a square of the longer side. Clamping then
        ' keeps each whole nozzle cell inside the real image before the offset is subtracted.
        Dim xCornerOffset As Integer = (bitmapLongSide - moldImage.Width) \ 2
        Dim yCornerOffset As Integer = (bitmapLongSide - moldImage.Height) \ 2
        Dim maxXpoint As Integer = CInt(Math.Floor(CDbl(xCornerOffset + moldImage.Width - nozzleSizeDbl)))
        Dim maxYpoint As Integer = CInt(Math.Floor(CDbl(yCornerOffset + moldImage.Height - nozzleSizeDbl)))

        Dim blueBrush As Brush = Brushes.Blue
        Dim whiteBrush As Brush = Brushes.White
        Dim grayBrush As Brush = Brushes.Gray

        Dim canvas As Graphics = Graphics.FromImage(moldImage)
        Dim numberFont As Font = MoldMapNozzle.CreateNumberFont(canvas, Me.GetCount, New SizeF(nozzleSizeDbl, nozzleSizeDbl))

        For Each nozzle As SetupMoldMap In Me.GetAllNozzles
            If nozzle.NozzleVisible = False Then
                Continue For
            End If
            Dim location As New PointF(nozzle.NozzleLocation.X * scaleFactor, nozzle.NozzleLocation.Y * scaleFactor)
            Clamp(location.X, xCornerOffset, maxXpoint)
            Clamp(location.Y, yCornerOffset, maxYpoint)
            Dim cell As New RectangleF(location.X - xCornerOffset, location.Y - yCornerOffset, nozzleSizeDbl, nozzleSizeDbl)

            Dim fill As Brush
            ' Disabled nozzles are filled gray and enabled ones blue. Sequence control mode draws
            ' a square and any other mode a circle, with the display number centred in white.
            If Controller._enabled(nozzle.ID).PendingUserValue = False Then
                fill = grayBrush
            Else
                fill = blueBrush
            End If

            If Controller._control_mode(nozzle.ID).PendingUserValue = ControlMode2.Sequence Then
                canvas.FillRectangle(fill, cell)
            Else
                canvas.FillEllipse(fill, cell)
            End If

            canvas.DrawString(nozzle.NozzleDisplayID.ToString(), numberFont, whiteBrush, cell, MoldMapNozzle.TextFormat)
        Next
        Return RALBETO.Framework.Core.ImageHelpers.GetImage(moldImage)
    End Function

    ''' <summary>
    ''' VB copies a property passed ByRef back after the call, so clamping location.X updates the
    ''' local PointF.
    ''' </summary>
    Private Sub Clamp(ByRef value As Single, lowLimit As Single, highLimit As Single)
        If value < lowLimit Then
            value = lowLimit
        ElseIf value > highLimit Then
            value = highLimit
        End If
    End Sub

    ''' <summary>
    ''' Based on the pending motor count, so the map follows edits before they are committed.
    ''' </summary>
    Public Function GetCount() As Integer Implements IMoldMapSource.GetCount
        Return CInt(NumMotors.PendingUserValue)
    End Function

    ''' <summary>
    ''' Reads the MoldImage attribute of the first MoldSetup element anywhere in the saved file and
    ''' returns only its file name. It returns an empty string when the attribute is absent.
    ''' </summary>
    Public Shared Function GetMoldImage(setupName As String) As String
        Dim path As String = GetSetupPath(setupName)
        Dim xdoc = System.Xml.Linq.XDocument.Load(path)
        Dim imageAttr = xdoc.Descendants(MoldSetupSection).Attributes("MoldImage").FirstOrDefault()

        If imageAttr Is Nothing Then
            Return String.Empty
        Else
            Return IO.Path.GetFileName(imageAttr.Value)
        End If
    End Function

    ''' <summary>
    ''' Changes the attribute only if it already exists and then saves the file. If the file belongs
    ''' to the active setup, the in-memory MoldImage is initialised too, so GetImage picks up the
    ''' new name.
    ''' </summary>
    Public Shared Sub SetMoldImage(setupName As String, imageName As String)
        If String.IsNullOrEmpty(setupName) Then Return

        Dim path As String = GetSetupPath(setupName)
        Dim xdoc = System.Xml.Linq.XDocument.Load(path)
        Dim imageAttr = xdoc.Descendants(MoldSetupSection).Attributes("MoldImage").FirstOrDefault()

        If imageAttr Is Nothing Then
            Return
        Else
            imageAttr.Value = imageName
        End If

        xdoc.Save(path)

        If gActiveSetup.Name = setupName Then
            gActiveSetup.MoldImage.Initialize(imageName)
        End If
    End Sub

    Public Event NozzleCountChanged(sender As Object, e As System.EventArgs) Implements IMoldMapSource.NozzleCountChanged
    Public Event ImageChanged(sender As Object, e As System.EventArgs) Implements IMoldMapSource.ImageChanged

    ''' <summary>
    ''' Exceptions thrown by ImageChanged handlers are caught and logged together with the thread
    ''' id, so they never reach the caller.
    ''' </summary>
    Public Sub OnImageChanged(e As EventArgs)
        Try
            LogHost.Log(Me).[Error](String.Format("Setup: firing ImageChanged on thread {0}/{1}", Thread.CurrentThread.ManagedThreadId, Thread.CurrentThread.Name))
            RaiseEvent ImageChanged(Me, e)
        Catch ex As Exception
            LogHost.Log(Me).[Error](String.Format("Setup: failed firing ImageChanged on thread {0}! {1}", Thread.CurrentThread.ManagedThreadId, ex.Message))
        End Try
    End Sub

#End Region

End Class
