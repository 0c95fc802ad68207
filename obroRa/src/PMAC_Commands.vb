''' <summary>
''' Gathers the identifiers shared with the controller program: enums that number named flags,
''' string constants holding complete p-prefixed variable names, integer constants giving only the
''' base number of an indexed block, and enums of status, command and type codes. Implicit enum
''' members count from zero, so declaration order is part of the contract, and inserting a member
''' shifts every later value. Most integer bases sit 24 apart, and the sequence-step constants
''' together size the large block that starts at sequence_steps. Nothing here runs; the module only
''' supplies names and numbers.
''' </summary>
Public Module PMAC_Commands

    ''' <summary>
    ''' Members count up from 0 in order, so use_Ai is 21 and p_enable_Cycle_Exceed_time is 29;
    ''' inserting a member or reordering renumbers every later flag.
    ''' </summary>
    Public Enum p_bp_from_obroRa
        HPU_control 'p0
        HPU_oil_level_enabled
        HPU_oil_temp_enabled
        HPU_oil_filter_enabled
        HPU_acc_charged_enabled
        mold_clamped_enabled
        temp_sp_enabled
        inj_2_enabled
        user_logged_in
        ss_notdone_on_MO
        ss_notdone_on_EOI
        set_notready_ss_notdone
        set_error_ss_notdone
        close_pins_on_SS_notdone
        start_gather_on_mc
        end_gather_on_mc
        FE_Auto_Recovery_Enabled
        SetNotReadyOnFE
        SetErrorOnFE
        close_pins_on_FE
        HPU_available
        use_Ai 'p21
        use_Xdi 'p22
        Imm_Simulation 'p23
        useProcessMonitoring 'p24
        closePinsWhenGateOpen 'p25

        set_NotReady_On_PmError
        set_Error_On_PmError
        autoPreloadOnClose
        p_enable_Cycle_Exceed_time
    End Enum

    ''' <summary>
    ''' Numbered by declaration order, from 0 for mold_closed to 8 for hasPMError.
    ''' </summary>
    Public Enum p_bp_imm_shared
        mold_closed
        start_inj1
        safety_gates
        temperature
        estop
        start_inj2
        sop
        purge
        hasPMError

    End Enum
    ''' <summary>
    ''' The only member is set to 1 explicitly, so no member has the value 0.
    ''' </summary>
    Public Enum p_bp_from_obroRa_command
        HMI_Pendant_Activated = 1

    End Enum

    ''' <summary>
    ''' Counts from 0, ending with inj2_exceed_Max_cycle_Time at 9.
    ''' </summary>
    Public Enum p_bp_from_firmware
        mold_closed_PT
        all_pins_disabled
        inj1_move_start_failed
        mold_signal_not_detected
        close_pin_prog_malfunction
        close_pin_prog_Not_Start
        inj2_move_start_failed
        mold_open_exceed_Max_cycle_Time
        inj1_exceed_Max_cycle_Time
        inj2_exceed_Max_cycle_Time
    End Enum

    ''' <summary>
    ''' From here on, quoted constants hold a complete p-prefixed name, while constants written as
    ''' bare numbers hold only a number with no prefix.
    ''' </summary>
    Public Const p_bf_from_obroRa = "p15" '"from_obroRa_s_flags"
    Public Const p_bf_from_firmware = "p16" '"from_firmware_s_flags"
    Public Const p_bf_imm_shared = "p17" 'from_imm_s_flags" 
    Public Const p_bf_ss_notdone_error = "p18"
    Public Const p_bf_pin_opened_error = "p19"
    Public Const p_bf_fe_recover_failed = "p20"
    Public Const p_bf_fe_recover_ok = "p21"


    Public Const p_Do_fsave = "p22"

    Public Const p_Firmware_Lock = "p23"

    Public Const p_bf_pin_select = "p24"

    ''' <summary>
    ''' The bases 25, 49 and 73 lie 24 apart, and 73 + 24 = 97 is the number of p_SynPID_ff_pos_mm,
    ''' so each of these blocks spans at most 24 numbers.
    ''' </summary>
    Public Const p_i_life_time_cycles As Integer = 25

    Public Const p_i_fe_recovery_counter As Integer = 49
    Public Const p_i_pin_opened_counter As Integer = 73


    Public Const p_SynPID_ff_pos_mm = "p97"
    Public Const p_move_stated_delay = "p98"
    Public Const p_SynPID_run_period = "p99"

    Public Const p_a_imm_status = "p100" 'ai_com[0]
    Public Const p_a_imm_ready = "p101" 'ai_com[1];

    Public Const p_a_screw_position = "p102" 'ai_com[2]

    Public Const p_max_screws = "p103"
    Public Const p_a_xai = "p104"
    Public Const p_max_xai = "p105"
    Public Const p_a_xdi = "p106"
    Public Const p_max_xdi = "p107"

    Public Const p_max_drives = "p108"
    Public Const p_a_drive_input = "p109"
    Public Const p_input_drive_pdos = "p110"
    Public Const p_o_input_motor_pdo = "p111"
    Public Const p_o_drive_status = "p112"
    Public Const p_o_motor_status = "p113"
    Public Const p_o_motor_current = "p114"
    Public Const p_a_hpu_control = "p115"
    Public Const p_a_ao = "p116"
    Public Const p_bf_enable_motor_control = "p117"
    Public Const p_recipe_load_count = "p118"           'Stores the number of recipes loaded.
    Public Const p_recipe_load_condition = "p119"

    ''' <summary>
    ''' Values are explicit, from 0 for k_rlc_ok to 9 for k_rlc_missing_map, and the enum sits
    ''' beside p_recipe_load_condition.
    ''' </summary>
    Public Enum RecipeLoadCondition
        k_rlc_ok = 0
        k_rlc_running = 1
        k_rlc_comm_fail = 2
        k_rlc_missing_recipe = 3
        k_rlc_imm_active = 4
        k_rlc_invalid_id = 5
        k_rlc_too_many_recipes = 6
        k_rlc_bad_recipe = 7
        k_rlc_terminated = 8
        k_rlc_missing_map = 9
    End Enum


    Public Const p_i_motor_current = 120

    'Motor Error limits
    Public Const p_bf_motor_soft_limit = "p145"

    ''' <summary>
    ''' The xio bases 148, 196 and 244 step by 48, and 244 + 48 = 292 reaches p_move_started_band.
    ''' </summary>
    Public Const p_i_xio_type = 148

    Public Const p_i_xio_offset = 196

    Public Const p_i_xio_pspan = 244

    Public Const p_move_started_band = "p292"

    '//array of 12 (num_motors*bp_from_obroRa_command_size)
    Public Const p_bf_from_obroRa_command = "p341"
    Public Const p_Max_Cycle_Time = "p342"

    Public Const p_inj_3_enabled = "p403"


    Public Const p_analog_input_1_enabled = "p404"
    Public Const p_analog_input_1_SP1BackCnts = "p406"
    Public Const p_analog_input_1_SP1FwdCnts = "p407"
    Public Const p_analog_input_1_SP1Stroke = "p408"
    Public Const p_analog_input_1_F1Min = "p409"

    Public Const p_analog_input_2_enabled = "p412"
    Public Const p_analog_input_2_SP2BackCnts = "p414"
    Public Const p_analog_input_2_SP2FwdCnts = "p415"
    Public Const p_analog_input_2_SP2Stroke = "p416"
    Public Const p_analog_input_2_F2Min = "p417"

    Public Const p_Sim_Inj_Time = "p418"
    Public Const p_Sim_Cooling_Time = "p419"

    Public Const p_Home_Current = "p420"


    Public Const p_Controller_Type = "p422"
    ''' <summary>
    ''' Numbers are explicit and skip 1, so a new member must keep the existing numbers; NotDefined
    ''' takes -1.
    ''' </summary>
    Public Enum ControllerType
        NotDefined = -1
        SeGate = 0
        hGate = 2
        LeGate1 = 3
        LeGate2 = 4
        hGateDF = 5
        LeGate = 6
    End Enum

    Public Const p_max_motors = "p423"
    Public Const p_num_motors = "p424"
    Public Const p_sw_version_number = "p454"


    Public Const m_in_buf_imm_start_inj3 = "p466"

    'k_fw_active_state
    Public Enum ActiveState
        ''' <summary>
        ''' Only -1, 2, 4, 5 and 6 are named; the numbers between have no member.
        ''' </summary>
        waiting_to_home = -1
        homing = 2
        manual = 4
        automatic = 5
        wait_for_tempSP = 6
    End Enum

    Public Const p_active_state = "p503" 'i_active_state'section= setup_parms
    Public Const p_system_initialized = "p504"

    ''' <summary>
    ''' Reuses the member name waiting_to_home with -1, as in ActiveState; being separate enums
    ''' keeps the two apart.
    ''' </summary>
    Public Enum SystemInitialization
        waiting_to_home = -1
        NotInitialized = 0
        system_initialized = 3
        ethercat_init_error = 4
    End Enum


    ''' <summary>
    ''' 557 + 24 = 581 is the next base, p_i_calibration_status.
    ''' </summary>
    Public Const p_i_preload_status = 557
    ''' <summary>
    ''' k_preload_init is 0 and the rest follow in order, so k_preload_reached_max_travel is 4.
    ''' </summary>
    Public Enum PreLoad_Status
        k_preload_init = 0
        k_preload_status_OK 'init or ok or in progress
        k_preload_failed_to_move_back
        k_preload_failed_to_find_gate
        k_preload_reached_max_travel
    End Enum

    Public Enum PreLoadType
        Following_Error = 0
        Current = 1
    End Enum

    Public Const p_i_calibration_status = 581
    ''' <summary>
    ''' Implicit numbering from 0 puts k_cal_motor_did_not_move_from_hardstop at 10.
    ''' </summary>
    Public Enum Calibration_Status
        k_cal_not_calibrated = 0
        k_cal_status_OK 'init or ok or in progress
        k_cal_status_Not_Responding
        k_cal_status_Invalid_Range
        k_cal_status_Reverse
        k_cal_stuck_at_limit
        k_cal_cant_find_limit
        k_cal_failed_to_close
        k_cal_motor_did_not_enable
        k_cal_motor_did_not_reach_current
        k_cal_motor_did_not_move_from_hardstop
    End Enum
    Public Const p_HMI_New_Parameters = "p609"
    ''' <summary>
    ''' Values are explicit with gaps, since 5, 16, 18 and 19 have no member, so a new code needs a
    ''' number no member uses.
    ''' </summary>
    Public Enum k_HMI_New_Parameters
        k_HMI_Idle = 0
        k_New_HMI_Motor_Parms = 1
        k_New_Setup_Parameters = 2
        k_New_Gather_Parameters = 3
        k_New_Control_Mode = 4
        k_New_HPU = 6
        k_gate_open = 7
        k_gate_close = 8
        k_move_to_full_flow = 9
        k_calibrate_and_zero = 10
        k_motor_home = 11
        k_set_Ix69 = 12
        k_clear_counters = 13
        k_clear_Cycle_Counter = 14
        k_clear_processing_errors = 15
        k_HMI_enabled_changed = 17
        k_Manual_Purge_Start = 20
        k_Manual_Purge_Finish = 21
        k_Apply_Pre_Load = 22
        k_New_ControllerType = 23

    End Enum

    Public Const p_delay_SS_notdone_check = "p645"

    Public Const p_Data_Gathered_Available = "p662"
    Public Const p_Extend_Data_Collection = "p663"

    Public Const p_max_DAC_output_Ix69 = "p675"
    Public Const p_nuGate_Manual_P = "p677"
    Public Const p_nuGate_Manual_I = "p678"
    Public Const p_nuGate_Manual_D = "p679"


    Public Const p_i_profile_start_elapsed_sec As Integer = 761


#Region "DF setup"
    Public Const p_SetFESignalTrigger = "p953"
    Public Const p_LED_Tol = "p954"
    Public Const p_SetFEdelay = "p955"
#End Region

    Public Const p_max_hm_accel_Ix19 = "p1120"
    Public Const p_hm_accel_time_Ix21 = "p1121"
    Public Const p_home_search_vel = "p1122"
    Public Const p_home_closing_vel = "p1123"
    Public Const p_max_pgm_vel_Ix16 = "p1124"

    Public Const p_pgm_accel_time_TA = "p1126"
    Public Const p_open_close_speed = "p1127"
    Public Const p_in_position_band = "p1128"
    Public Const p_wfe = "p1129"
    Public Const p_ffe = "p1130"
    Public Const p_slow_jog_inc = "p1131"
    Public Const p_fast_jog_inc = "p1132"

    ''' <summary>
    ''' 1157 + 24 = 1181 is p_SynPID_Jog_speed.
    ''' </summary>
    Public Const p_pin_type = 1157
    Public Enum PinType
        k_regular = 0
        k_Tapered = 1
        k_DF = 2
        k_Thermal = 3
    End Enum

    Public Const p_SynPID_Jog_speed = 1181

#Region "SS setup "

    ''' <summary>
    ''' 1506 + 24 = 1530, where sequence_steps begins.
    ''' </summary>
    Public Const p_i_ss_number_of_steps = 1506


    ''' <summary>
    ''' The gap to p_i_ss_boost, 4602 - 1530 = 3072, equals 24 × steps_per_motor ×
    ''' variables_per_step = 24 × 8 × 16, room for 24 groups of 8 steps with 16 variables each.
    ''' </summary>
    Public Const sequence_steps = 1530
    Public Const steps_per_motor = 8

#Region "enums"
    ''' <summary>
    ''' Offsets of one step's variables run 0 to 15, exactly variables_per_step values; another
    ''' offset needs variables_per_step raised and the block size above rechecked.
    ''' </summary>
    Public Const k_ss_start_event = 0 'steps_per_motor
    Public Const k_ss_start_sp = 1 'steps_per_motor
    Public Const k_ss_start_delay = 2 'steps_per_motor
    Public Const k_ss_move_type = 3 'steps_per_motor
    Public Const k_ss_move_to_position = 4 'steps_per_motor
    Public Const k_ss_s1_vel = 5 'steps_per_motor
    Public Const k_ss_sop1 = 6 'steps_per_motor
    Public Const k_ss_s2_vel = 7 'steps_per_motor
    Public Const k_ss_P_Start = 8
    Public Const k_ss_I_Start = 9
    Public Const k_ss_D_Start = 10
    Public Const k_ss_P_End = 11
    Public Const k_ss_I_End = 12
    Public Const k_ss_D_End = 13
    Public Const k_ss_xio_trigger_id = 14
    Public Const k_ss_xio_trigger_val = 15

    ''' <summary>
    ''' Equals the count of k_ss offsets, 0 through 15.
    ''' </summary>
    Public Const variables_per_step = 16
#End Region 'enums

#End Region 'SS setup "

    ''' <summary>
    ''' 4794 - 4602 = 192 = 24 × steps_per_motor, the span of this boost block.
    ''' </summary>
    Public Const p_i_ss_boost = 4602
    Public Const p_i_ss_boost_delay = 4794


    ''' <summary>
    ''' Every base from 6600 through 6936 except p_i_pre_load is 6600 plus a multiple of 24.
    ''' </summary>
    Public Const p_i_cnts_per_mm = 6600
    Public Const p_i_max_travel = 6624

    Public Const p_i_motor_type_index = 6672


    Public Const p_i_control_mode = 6696


    Public Const p_i_nuGate_Opened_Cnts = 6720
    Public Const p_i_nuGate_Closed_Cnts = 6744

    Public Const p_i_injection_number = 6768

    Public Const p_i_valve_type = 6792

    Public Const p_i_enabled = 6816

    Public Const p_i_stroke = 6840
    Public Const p_i_closed_pos = 6864

    ''' <summary>
    ''' Unlike its neighbours, 6961 is off the 24 grid; p6960 just below is p_Debounce_time and 6961
    ''' + 24 = 6985 reaches p_sp_filter_time.
    ''' </summary>
    Public Const p_i_pre_load = 6961

    Public Const p_i_pressure_following_P = 6888
    Public Const p_i_pressure_following_I = 6912
    Public Const p_i_pressure_following_D = 6936


    Public Const p_Debounce_time = "p6960"
    Public Const p_sp_filter_time = "p6985"
    Public Const p_current_filter_time = "p6986"
    Public Const p_ai_filter_time = "p6987"


    ''' <summary>
    ''' Four bases 24 apart, 7720 through 7792.
    ''' </summary>
    Public Const p_i_fe_recovery_ok_counter = 7720
    Public Const p_i_fe_recovery_notok_counter = 7744
    Public Const p_i_forced_closed_counter = 7768
    Public Const p_i_fe_total_counter = 7792


    Public Const p_turned_on_counter = "p8131"
    Public Const p_mold_closed_counter = "p8132"
    Public Const p_soi_1_counter = "p8133"
    Public Const p_soi_2_counter = "p8134"
    Public Const p_soi_3_counter = "p8135"
    ''' <summary>
    ''' A bare-number base among quoted names; 8136 + 24 = 8160 is p_cycle_counter.
    ''' </summary>
    Public Const p_i_ss_notdone_counter = 8136
    Public Const p_cycle_counter = "p8160"
    Public Const p_ready_for_background_pgms = "p8161"


End Module
