/*
 * Simulates a motion controller: one object holds the parameter tables I, P and Q, plus the
 * motors, coordinate systems, EtherCAT I/O, PLCs and background programs that act on them. Nearly
 * every property is a typed view over a fixed slot of P, so code that reads or writes the same
 * index shares state through that array. Parameters come in through LoadFromSetup. The first
 * EnablePLC starts ControllerThread, and on each tick, while holding _plcLock, it runs coordinate
 * motion, bumps ServoCount, steps every PLC in ascending number order and ticks Gather. Machine
 * status words are built from the IMM and HPU models by GetEGateImmStatus or GetHGateImmStatus.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Threading;
using RALBETO.Framework.Threading;
using obroRa.Networking.C_Language.Background_Programs;
using obroRa.Networking.Firmware;

namespace obroRa.Networking.Models
{
    public class Controller
    {
        #region Variables

        /// <summary>
        /// Flat parameter tables of doubles. Integer, long, enum and flag accessors below cast on
        /// the way out and store the numeric value on the way in, so an enum or bitfield in P is
        /// only as exact as a double can hold it.
        /// </summary>
        public double[] I = new double[8196];
        public double[] P = new double[8196];
        public double[] Q = new double[8196];

        /// <summary>
        /// Sizes the per-motor arrays at the end of the class and bounds motor PLC numbers in
        /// EnablePLC to 8..31. The Motor and Coord arrays have 25 entries, one more than this.
        /// </summary>
        public const int MaxMotor = 24;
        /// <summary>
        /// Used as both the due time and the period of the timer in ControllerThread, so the first
        /// timer signal comes 10 ms after the thread starts.
        /// </summary>
        internal const int TickInterval = 10;  // milliseconds
        internal const int p_SynPID_Zone_Select = 0;
        internal const int p_SynPID_WhereAmI = 1;
        internal const int p_SynPID_Cycles = 2;
        internal const int p_SynPID_Execution_Frequency = 3;
        internal const int p_SynPID_Execution_Dt = 4;
        internal const int p_SynPID_Profile_Mode = 5;
        internal const int p_SynPID_Profile_SI = 6;
        internal const int p_SynPID_Profile_PCmd = 7;
        internal const int p_SynPID_PID_Output = 8;
        internal const int p_SynPID_PID_SP = 9;
        internal const int p_SynPID_PID_PV = 10;
        internal const int p_SynPID_PID_Error = 11;
        internal const int p_SynPID_I_Contribution = 12;
        internal const int p_SynPID_D_Contribution = 13;
        /// <summary>
        /// Constants with the p_i_ prefix are base indices into P, and the property beside each one
        /// reads that slot. The cast to long drops any fractional part of the stored double.
        /// </summary>
        internal const int p_i_bf_start_synpid_from_fw = 14;
        internal long p_bf_start_synpid_from_fw
            { get { return (long)P[p_i_bf_start_synpid_from_fw]; } set { P[p_i_bf_start_synpid_from_fw] = value; } }
        /// <summary>
        /// Flags kept in P are written as 1 or 0, but any nonzero value in the slot reads as true.
        /// </summary>
        internal bool p_Do_fsave { get { return P[22] != 0; } set { P[22] = value ? 1 : 0; } }
        /// <summary>
        /// Base indices of per-motor blocks, each 24 slots wide: 25 + 24 = 49 and 49 + 24 = 73, so
        /// these counter tables sit back to back. Motor n's counter is at base + n.
        /// </summary>
        internal const int p_i_life_time_cycles = 25;
        internal const int p_i_fe_recovery_counter = 49;
        internal const int p_i_pin_opened_counter = 73;
        public const int p_i_motor_current = 120;
        internal const int p_i_bf_exec_synpid_from_synpid = 144;
        /// <summary>
        /// Read-only bitfield in P[15]. Each property down to p_set_Error_On_PmError tests one bit
        /// index of it with BitField.Test and has no setter here.
        /// </summary>
        internal long p_bf_from_obroRa => (long) P[15];

        internal bool p_HPU_control => BitField.Test(p_bf_from_obroRa, 0);
        internal bool p_HPU_oil_level_enabled => BitField.Test(p_bf_from_obroRa, 1);
        internal bool p_HPU_oil_temp_enabled => BitField.Test(p_bf_from_obroRa, 2);
        internal bool p_HPU_oil_filter_enabled => BitField.Test(p_bf_from_obroRa, 3);
        internal bool p_HPU_acc_charged_enabled => BitField.Test(p_bf_from_obroRa, 4);
        internal bool p_mold_clamped_enabled => BitField.Test(p_bf_from_obroRa, 5);
        internal bool p_temp_sp_enabled => BitField.Test(p_bf_from_obroRa, 6);
        internal bool p_inj_2_enabled => BitField.Test(p_bf_from_obroRa, 7);
        internal bool p_user_logged_in => BitField.Test(p_bf_from_obroRa, 8);
        internal bool p_ss_notdone_on_MO => BitField.Test(p_bf_from_obroRa, 9);
        internal bool p_ss_notdone_on_EOI => BitField.Test(p_bf_from_obroRa, 10);
        internal bool p_set_notready_ss_notdone => BitField.Test(p_bf_from_obroRa, 11);
        internal bool p_set_error_ss_notdone => BitField.Test(p_bf_from_obroRa, 12);
        internal bool p_close_pins_on_SS_notdone => BitField.Test(p_bf_from_obroRa, 13);
        internal bool p_start_gather_on_mc => BitField.Test(p_bf_from_obroRa, 14);
        internal bool p_end_gather_on_mc => BitField.Test(p_bf_from_obroRa, 15);

        internal bool p_FE_Auto_Recovery_Enabled => BitField.Test(p_bf_from_obroRa, 16);
        internal bool p_SetNotReadyOnFE => BitField.Test(p_bf_from_obroRa, 17);
        internal bool p_SetErrorOnFE => BitField.Test(p_bf_from_obroRa, 18);
        internal bool p_close_pins_on_FE => BitField.Test(p_bf_from_obroRa, 19);
        public bool p_HPU_available => BitField.Test(p_bf_from_obroRa, 20);

        internal bool p_from_obroRa_useAI => BitField.Test(p_bf_from_obroRa, 21);

        internal bool p_Imm_Simulation => BitField.Test(p_bf_from_obroRa, 23);
        internal bool p_close_pins_on_gates_opened => BitField.Test(p_bf_from_obroRa, 25);
        internal bool p_set_NotReady_On_PmError => BitField.Test(p_bf_from_obroRa, 26);
        internal bool p_set_Error_On_PmError => BitField.Test(p_bf_from_obroRa, 27);

        #region Fw variables
        /// <summary>
        /// Bitfield in P[16]. Each setter below recomputes the whole word with BitField.SetTo for
        /// its own bit index and writes the result back to P[16], so the other bits keep their
        /// values.
        /// </summary>
        internal long p_bf_from_firmware
        {
            get { return (long) P[16]; }
            set { P[16] = value; }
        }
        /// <summary>
        /// The setter is internal, so outside this assembly the flag can only be read.
        /// </summary>
        public bool p_mold_closed_PT
        {
            get { return BitField.Test(p_bf_from_firmware, 0); }
            internal set { p_bf_from_firmware = BitField.SetTo(p_bf_from_firmware, 0, value); }
        }

        internal bool p_all_pins_disabled
        {
            get { return BitField.Test(p_bf_from_firmware, 1); }
            set { p_bf_from_firmware = BitField.SetTo(p_bf_from_firmware, 1, value); }
        }

        internal bool p_move_start_failed
        {
            get { return BitField.Test(p_bf_from_firmware, 2); }
            set { p_bf_from_firmware = BitField.SetTo(p_bf_from_firmware, 2, value); }
        }
        internal bool p_mold_signal_not_detected
        {
            get { return BitField.Test(p_bf_from_firmware, 3); }
            set { p_bf_from_firmware = BitField.SetTo(p_bf_from_firmware, 3, value); }
        }
        internal bool p_close_pin_prog_malfunction
        {
            get { return BitField.Test(p_bf_from_firmware, 4); }
            set { p_bf_from_firmware = BitField.SetTo(p_bf_from_firmware, 4, value); }
        }
        internal bool p_close_pin_prog_not_start
        {
            get { return BitField.Test(p_bf_from_firmware, 5); }
            set { p_bf_from_firmware = BitField.SetTo(p_bf_from_firmware, 5, value); }
        }



        /// <summary>
        /// Bitfield in P[17]. The m_in_buf_imm_* properties below each own one bit index, from 0 to
        /// 8, and update it through the same read-modify-write pattern.
        /// </summary>
        internal long p_bf_imm_shared
        {
            get { return (long) P[17]; }
            set { P[17] = value; }
        }

        internal bool m_in_buf_imm_mold_closed
        {
            get { return BitField.Test(p_bf_imm_shared, 0); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 0, value); }
        }

        public bool m_in_buf_imm_start_inj1
        {
            get { return BitField.Test(p_bf_imm_shared, 1); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 1, value); }
        }

        internal bool m_in_buf_imm_safety_gates
        {
            get { return BitField.Test(p_bf_imm_shared, 2); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 2, value); }
        }

        internal bool m_in_buf_imm_temp_alarm
        {
            get { return BitField.Test(p_bf_imm_shared, 3); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 3, value); }
        }

        internal bool m_in_buf_imm_estop
        {
            get { return BitField.Test(p_bf_imm_shared, 4); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 4, value); }
        }

        public bool m_in_buf_imm_start_inj2
        {
            get { return BitField.Test(p_bf_imm_shared, 5); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 5, value); }
        }

        internal bool m_in_buf_imm_sop
        {
            get { return BitField.Test(p_bf_imm_shared, 6); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 6, value); }
        }

        internal bool m_in_buf_imm_purge
        {
            get { return BitField.Test(p_bf_imm_shared, 7); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 7, value); }
        }

        internal bool m_in_buf_imm_hasPMError
        {
            get { return BitField.Test(p_bf_imm_shared, 8); }
            set { p_bf_imm_shared = BitField.SetTo(p_bf_imm_shared, 8, value); }
        }

        /// <summary>
        /// Per-pin bitfields in P[18] through P[21], public to read and internal to write. Unlike
        /// the flags above, they are exposed as whole words.
        /// </summary>
        public long p_bf_ss_notdone_error
        {
            get { return (long) P[18]; }
            internal set { P[18] = value; }
        }


        public long p_bf_pin_opened_error
        {
            get { return (long) P[19]; }
            internal set { P[19] = value; }
        }

        public long p_bf_pin_fe_recover_failed
        {
            get { return (long) P[20]; }
            internal set { P[20] = value; }
        }

        public long p_bf_pin_fe_recover_ok
        {
            get { return (long) P[21]; }
            internal set { P[21] = value; }
        }
        #endregion Fw variables

        /// <summary>
        /// Reads the selection bit for motor iMotor from the bitfield in P[24]. The paired setter
        /// uses the ref overload of BitField.SetTo, which updates the array element in place
        /// instead of assigning a returned value.
        /// </summary>
        internal bool p_selected(int iMotor) { return BitField.Test(P[24], iMotor); }
        internal void p_selected_Value(int iMotor, bool value)
                                            { BitField.SetTo(ref P[24], iMotor, value); }

        internal double p_SynPID_ff_pos_mm { get { return P[97]; } set { P[97] = value; } }
        internal double p_move_started_delay { get { return P[98]; } set { P[98] = value; } }
        internal double p_SynPID_run_period { get { return P[99]; } set { P[99] = value; } }

        /// <summary>
        /// The p_a_* values are used as indices into ECAT[0].IO. Ecat_IMM_Status reads at
        /// p_a_imm_status, and GetHGateImmStatus reads at p_a_hpu_control only when that index is
        /// zero or greater.
        /// </summary>
        internal int p_a_imm_status { get { return (int)P[100]; } set { P[100] = value; } }
        public int p_a_imm_ready { get { return (int)P[101]; } internal set { P[101] = value; } }
        public int p_a_screw_position { get { return (int)P[102]; } private set { P[102] = value; } }

        internal int p_max_screws { get { return (int)P[103]; } set { P[103] = value; } }
        internal int p_a_xai { get { return (int)P[104]; } set { P[104] = value; } }
        internal int p_max_xai { get { return (int)P[105]; } set { P[105] = value; } }
        internal int p_a_xdi { get { return (int)P[106]; } set { P[106] = value; } }
        internal int p_max_xdi { get { return (int)P[107]; } set { P[107] = value; } }
        internal int p_max_drives { get { return (int)P[108]; } set { P[108] = value; } }
        internal int p_a_drive_input { get { return (int)P[109]; } set { P[109] = value; } }
        internal int p_input_drive_pdos { get { return (int)P[110]; } set { P[110] = value; } }
        internal int p_o_input_motor_pdo { get { return (int)P[111]; } set { P[111] = value; } }
        internal int p_o_drive_status { get { return (int)P[112]; } set { P[112] = value; } }
        internal int p_o_motor_status { get { return (int)P[113]; } set { P[113] = value; } }
        public int p_o_motor_current { get { return (int)P[114]; } set { P[114] = value; } }
        internal int p_a_hpu_control { get { return (int)P[115]; } set { P[115] = value; } }
        internal int p_a_ao { get { return (int)P[116]; } set { P[116] = value; } }
        internal long p_bf_enable_motor_control { get { return (long)P[117]; } set { P[117] = value; } }

        internal double p_recipe_load_count { get { return P[118]; } set { P[118] = value; } }
        /// <summary>
        /// The enum is stored as its int value and cast back on read. A number with no named member
        /// still casts without error and matches no case.
        /// </summary>
        internal RecipeLoadCondition p_recipe_load_condition
            { get { return (RecipeLoadCondition)P[119]; } set { P[119] = (int)value; } }

        internal long p_bf_exec_synpid_from_synpid
            { get { return (long)P[p_i_bf_exec_synpid_from_synpid]; } set { P[p_i_bf_exec_synpid_from_synpid] = value; } }

        /// <summary>
        /// Three per-input tables of 48 slots each: 148 + 48 = 196 and 196 + 48 = 244, and 244 + 48
        /// = 292 is where p_move_started_band sits. Forty-eight is also the length of the AI array.
        /// </summary>
        internal XioType p_xio_type(int iAI) { return (XioType)P[148 + iAI]; }
        internal double p_xio_offset(int iAI) { return P[196 + iAI]; }
        internal double p_xio_pspan(int iAI) { return P[244 + iAI]; }

        internal double p_move_started_band { get { return P[292]; } set { P[292] = value; } }
        /// <summary>
        /// Command bitfield in P[341]. Only bit 1, pendant activation, has an accessor here.
        /// </summary>
        internal long p_bf_from_obroRa_command => (long) P[341];
        internal bool p_HMI_Pendant_Activated => BitField.Test(p_bf_from_obroRa_command, 1);

        /// <summary>
        /// Decides what the extra injection bit means when GetCommonImmStatus builds the status
        /// word. Only k_extra_analog_imm_SOP puts anything in that bit.
        /// </summary>
        internal ExtraAIEnabled p_inj_3_enabled => (ExtraAIEnabled) P[403];

        /// <summary>
        /// These fixed slots are the same storage as the screw blocks read by _GetSp*: screw 0's
        /// block starts at 404, which puts back counts at 406, and screw 1's starts at 412, which
        /// puts back counts at 414. Writing through _SetSpBackCnts(1, …) changes
        /// p_analog_input_2_SP2BackCnts.
        /// </summary>
        internal double p_analog_input_1_SP1BackCnts => P[406];
        internal double p_analog_input_1_SP1FwdCnts => P[407];
        internal double p_analog_input_1_SP1Stroke => P[408];
        internal double p_analog_input_1_F1Min => P[409];
        internal double p_analog_input_2_SP2BackCnts => P[414];
        internal double p_analog_input_2_SP2FwdCnts => P[415];
        internal double p_analog_input_2_SP2Stroke => P[416];
        internal double p_analog_input_2_F2Min => P[417];

        /// <summary>
        /// Back counts minus forward counts. For example back 3000 and forward 1000 give 2000, and
        /// the result goes negative if the two are swapped.
        /// </summary>
        internal double p_SP1_range_cnts => p_analog_input_1_SP1BackCnts - p_analog_input_1_SP1FwdCnts;
        internal double p_SP2_range_cnts => p_analog_input_2_SP2BackCnts - p_analog_input_2_SP2FwdCnts;

        /// <summary>
        /// Each screw owns a block of _spDelta = 8 doubles starting at 404 + 8 × screw. The enabled
        /// flag is at offset 0 and back counts, forward counts, stroke and minimum are at offsets 2
        /// to 5. Offsets 1, 6 and 7 have no accessor here.
        /// </summary>
        const int _spBase = 404;
        const int _spEnabled = 0;
        const int _spBackCnts = 2;
        const int _spFwdCnts = 3;
        const int _spStroke = 4;
        const int _spMin = 5;

        const int _spDelta = 8;
        internal bool _SpEnabled(int screw) { return P[_spBase + _spDelta * screw + _spEnabled] != 0; }
        /// <summary>
        /// The cast from double to short drops the fractional part. The setter stores the short
        /// back as a double, so whole counts round-trip exactly.
        /// </summary>
        internal short _GetSpBackCnts(int screw) { return (short)_GetSpValue(screw, _spBackCnts)
            ; }
        internal short _GetSpFwdCnts(int screw) { return (short)_GetSpValue(screw, _spFwdCnts); }
        internal double _GetSpStroke(int screw) { return _GetSpValue(screw, _spStroke); }
        internal double _GetSpMin(int screw) { return _GetSpValue(screw, _spMin); }
        internal void _SetSpBackCnts(int screw, short value) { _SetSpValue(screw, _spBackCnts, value); }
        internal void _SetSpFwdCnts(int screw, short value) { _SetSpValue(screw, _spFwdCnts, value); }
        internal void _SetSpStroke(int screw, double value) { _SetSpValue(screw, _spStroke, value); }
        internal void _SetSpMin(int screw, double value) { _SetSpValue(screw, _spMin, value); }

        /// <summary>
        /// The screw index is not range-checked. Any screw whose block runs past the end of P
        /// throws IndexOutOfRangeException.
        /// </summary>
        private double _GetSpValue(int screw, int offset) { return P[_spBase + _spDelta * screw + offset]; }
        private void _SetSpValue(int screw, int offset, double value) { P[_spBase + _spDelta * screw + offset] = value; }

        /// <summary>
        /// The controller type is stored as its int value. Is_eGate and the choice between the
        /// eGate and hGate status builders depend on it.
        /// </summary>
        public ControllerType p_Controller_Type
            { get { return (ControllerType) P[422]; } internal set { P[422] = (int)value; } }
        public int p_max_motors { get { return (int)P[423]; } set { P[423] = value; } }
        public int p_num_motors { get { return (int)P[424]; } set { P[424] = value; } }
        internal double p_sw_version_number { get { return P[454]; } set { P[454] = value; } }
        /// <summary>
        /// Treats the truncated version number as three packed bytes and prints the most
        /// significant first. For example 66051 = 0x010203 yields digits [3, 2, 1] and the text
        /// "1.2.3". Bits above the low 24 are ignored.
        /// </summary>
        public string FwVersion {
            get {
                var decimalEquivalent = (int)p_sw_version_number;
                var digits = new int[3];
                for (int i = 0; i < 3; i++) {
                    digits[i] = decimalEquivalent & 0xFF;
                    decimalEquivalent >>= 8;
                }
                return string.Format("{0}.{1}.{2}", digits[2], digits[1], digits[0]);
            }
        }

        /// <summary>
        /// Unlike the other m_in_buf_imm_* flags, this one is a whole P slot holding 1 or 0, not a
        /// bit of p_bf_imm_shared.
        /// </summary>
        internal bool m_in_buf_imm_start_inj3
        {
            get { return P[466] != 0; }
            set { P[466] = value ? 1 : 0; }
        }

        /// <summary>
        /// More base indices of 24-slot per-motor tables. 1133 + 24 = 1157 and 1157 + 24 = 1181, so
        /// the step counter, pin type and jog speed tables are adjacent. 1506 + 24 = 1530 ends just
        /// where sequence_steps begins.
        /// </summary>
        internal const int p_i_preload_status = 557;
        internal const int p_i_calibration_status = 581;
        public const int p_i_HMI_New_Parameters = 609;
        internal const int p_i_profile_start_elapsed_sec = 761;
        internal const int p_i_ss_ith_step = 1133;
        internal const int p_i_p_pin_type = 1157;
        internal const int p_i_p_SynPID_Jog_Speed = 1181;
        internal const int p_i_ss_number_of_steps = 1506;

        public ActiveState p_active_state
            { get { return (ActiveState) P[503]; } internal set { P[503] = (int)value; } }
        public SystemInitializedState p_system_initialized
            { get { return (SystemInitializedState) P[504]; } internal set { P[504] = (int)value; } }
        /// <summary>
        /// Indexed by motor, so a motor index of 24 or more reads into whatever follows the 24-slot
        /// calibration table.
        /// </summary>
        public CalibrationStatus p_calibration_status(int iMotor)
            { return (CalibrationStatus) P[p_i_calibration_status + iMotor]; }
        public HmiNewParameters p_HMI_New_Parameters
        {
            get { return (HmiNewParameters) P[p_i_HMI_New_Parameters];  }
            internal set { P[p_i_HMI_New_Parameters] = (int)value; }
        }
        internal double p_delay_SS_notdone_check { get { return P[645]; } }
        internal bool p_Data_Gathered_Available { get { return P[662] != 0; } set { P[662] = value ? 1 : 0; } }
        internal double p_Extend_Data_Collection { get { return P[663]; } }
        internal double p_max_DAC_output_Ix69 { get { return P[675]; } }
        internal double p_nuGate_Manual_P { get { return P[677]; } }
        internal double p_nuGate_Manual_I { get { return P[678]; } }
        internal double p_nuGate_Manual_D { get { return P[679]; } }
        internal FESignalTrigger p_SetFESignalTrigger { get { return (FESignalTrigger) P[953]; } }
        internal double p_led_tol { get { return P[954]; } set { P[954] = value; } }
        internal double p_SetFEDelay { get { return P[955]; } }

        internal double p_max_pgm_vel_Ix16 { get { return P[1124]; } }
        internal double p_pgm_accel_time_TA { get { return P[1126]; } }
        internal double p_open_close_speed { get { return P[1127]; } }
        internal double p_in_position_band { get { return P[1128]; } }
        internal double p_wfe { get { return P[1129]; } }
        internal double p_ffe { get { return P[1130]; } }
        internal double p_slow_jog_inc { get { return P[1131]; } }

        internal PinType p_pin_type(int motor) { return (PinType) P[p_i_p_pin_type + motor]; }
        internal double p_SynPID_Jog_Speed(int motor) { return P[p_i_p_SynPID_Jog_Speed + motor]; }


        /// <summary>
        /// The sequence table starts at P[1530]. Each motor has steps_per_motor steps of
        /// variables_per_step values, which is 128 slots per motor, and the k_ss_* constants are
        /// offsets within one step.
        /// </summary>
        internal const int sequence_steps = 1530;
        internal const int steps_per_motor = 8;
        internal const int k_ss_start_event = 0;
        internal const int k_ss_start_sp = 1;
        internal const int k_ss_start_delay = 2;
        internal const int k_ss_move_type = 3;
        internal const int k_ss_move_to_position = 4;
        internal const int k_ss_s1_vel = 5;
        internal const int k_ss_sop1 = 6;
        internal const int k_ss_s2_vel = 7;
        internal const int k_ss_P_Start = 8;
        internal const int k_ss_I_Start = 9;
        internal const int k_ss_D_Start = 10;
        internal const int k_ss_P_End = 11;
        internal const int k_ss_I_End = 12;
        internal const int k_ss_D_End = 13;
        internal const int k_ss_xio_trigger_id = 14;
        internal const int k_ss_xio_trigger_val = 15;
        internal const int variables_per_step = 16;

        /// <summary>
        /// 4794 − 4602 = 192, which equals 24 × steps_per_motor. Motor 23, step 7, variable 15
        /// lands at 1530 + 3056 + 15 = 4601, just below p_i_ss_boost.
        /// </summary>
        internal const int p_i_ss_boost = 4602;
        internal const int p_i_ss_boost_delay = 4794;

        /// <summary>
        /// Example: motor 2, step 3 gives 2 × 8 × 16 + 3 × 16 = 304, and step_index adds 1530 to
        /// reach 1834. Add a k_ss_* constant to that to address one variable, such as 1834 +
        /// k_ss_s1_vel = 1839.
        /// </summary>
        internal int step_offset(int m, int s) { return m * steps_per_motor * variables_per_step + s * variables_per_step; }
        internal int step_index(int m, int s) { return step_offset(m, s) + sequence_steps; }

        /// <summary>
        /// Consecutive 24-slot per-motor tables from 6600 upward. 6648 (open_travel in
        /// ControllerVariable) and 6768 (injection number) fill gaps between the named bases, and
        /// 6960 holds the single debounce value just before p_i_pre_load.
        /// </summary>
        internal const int p_i_cnts_per_mm = 6600;
        internal const int p_i_max_travel = 6624;
        internal const int p_i_control_mode = 6696;
        internal const int p_i_nuGate_Opened_Cnts = 6720;
        internal const int p_i_nuGate_Closed_Cnts = 6744;
        internal const int p_i_valve_type = 6792;
        public const int p_i_enabled = 6816;
        internal const int p_i_stroke = 6840;
        internal const int p_i_closed_pos = 6864;
        internal const int p_i_pressure_following_P = 6888;
        internal const int p_i_pressure_following_I = 6912;
        internal const int p_i_pressure_following_D = 6936;
        internal const int p_i_pre_load = 6961;

        public double p_cnts_per_mm(int iMotor) { return P[p_i_cnts_per_mm + iMotor]; }
        internal double p_max_travel(int iMotor) { return P[p_i_max_travel + iMotor]; }
        internal ControlMode p_control_mode(int iMotor)
            { return (ControlMode) P[p_i_control_mode + iMotor]; }
        public int p_nuGate_Opened_Cnts(int iMotor) { return (int)P[p_i_nuGate_Opened_Cnts + iMotor]; }
        public int p_nuGate_Closed_Cnts(int iMotor) { return (int)P[p_i_nuGate_Closed_Cnts + iMotor]; }
        internal const int k_cal_min_range = 200;
        internal const int k_cal_min_response = 100;
        internal InjectionAssignment p_injection_number(int iMotor)
            { return (InjectionAssignment) P[6768 + iMotor]; }
        internal ValveType p_valve_type(int iMotor) { return (ValveType) P[p_i_valve_type + iMotor]; }
        public bool p_enabled(int iMotor) { return P[p_i_enabled + iMotor] != 0; }
        internal double p_stroke(int iMotor) { return P[p_i_stroke + iMotor]; }
        internal const double k_negative_travel_limit = -0.5;
        internal double p_closed_pos(int iMotor) { return P[p_i_closed_pos + iMotor]; }
        /// <summary>
        /// The open position is the closed position minus the stroke. For example closed 5000 and
        /// stroke 1200 give 3800.
        /// </summary>
        internal double p_opened_pos(int iMotor) { return p_closed_pos(iMotor) - p_stroke(iMotor); }
        internal double p_debounce_soi { get { return P[6960]; } }
        internal double p_pre_load(int motor) { return P[p_i_pre_load + motor]; }
        internal HmiNewParameters preload_use_selection;
        internal bool areMotorsAffected;

        internal const int p_1_step_1_time = 7000;
        internal const int p_1_step_1_value = 7001;
        internal const int p_1_step_2_time = 7002;
        internal const int p_2_step_1_time = 7030;
        internal bool p_ok_to_move_pins;

        const int p_analog_input_1_enabled = 404;
        const int p_analog_input_2_enabled = 412;

        /// <summary>
        /// Counter tables spaced 24 apart (7720, 7744, 7768, 7792), one slot per motor.
        /// </summary>
        internal const int p_i_fe_recovery_ok_counter = 7720;
        internal const int p_i_fe_recovery_notok_counter = 7744;
        internal const int p_i_forced_closed_counter = 7768;
        internal const int p_i_fe_total_counter = 7792;
        internal const int p_i_ss_notdone_counter = 8136;

        /// <summary>
        /// Single counters in P[8131] to P[8135], read as int, so any fractional part is dropped.
        /// </summary>
        internal int p_turned_on_counter { get { return (int)P[8131]; } set { P[8131] = value; } }
        internal int p_mold_closed_counter { get { return (int)P[8132]; } set { P[8132] = value; } }
        internal int p_soi_1_counter { get { return (int)P[8133]; } set { P[8133] = value; } }
        internal int p_soi_2_counter { get { return (int)P[8134]; } set { P[8134] = value; } }
        internal int p_soi_3_counter { get { return (int)P[8135]; } set { P[8135] = value; } }
        /// <summary>
        /// Adds to P[8133 + iScrew], so screws 0, 1 and 2 map to p_soi_1_counter, p_soi_2_counter
        /// and p_soi_3_counter. Only those three indices address those counters.
        /// </summary>
        internal void IncrementSoiCounter(int iScrew) { P[8133 + iScrew]++; }
        internal int p_cycle_counter { get { return (int)P[8160]; } set { P[8160] = value; } }
        internal bool p_ready_for_background_pgms { get { return P[8161] != 0; } set { P[8161] = value ? 1 : 0; } }

        /// <summary>
        /// True for the four eGate controller types. k_None, k_Freedom, k_hGate and k_hGateDF all
        /// give false.
        /// </summary>
        public bool Is_eGate
        {
            get
            {
                return p_Controller_Type == ControllerType.k_LeGate1 ||
                       p_Controller_Type == ControllerType.k_LeGate2 ||
                       p_Controller_Type == ControllerType.k_LeGate ||
                       p_Controller_Type == ControllerType.k_SeGate;
            }
        }

        /// <summary>
        /// Plain fields from here on live in this object, not in P, so parameter loading does not
        /// touch them.
        /// </summary>
        internal bool is_hGate;
        internal bool Is_Closed;
        internal bool UseParkerMotor;
        internal bool temp_Purge_inhibit;
        internal bool p_Controller_Needs_PID;
        internal bool p_mold_closed_latch;
        internal bool p_mold_closed_NT;
        internal bool p_pendant_ON;
        internal bool p_pendant_ON_latch;
        internal bool p_SetFEdelay_latch;
        internal bool p_selected_Allinj;
        internal bool p_selected_inj1;
        internal bool p_selected_inj2;
        internal double p_synclosepins_status;
        internal bool p_sop_PT;
        internal bool p_sop_NT;
        internal bool p_gates_opened_latch;
        public double fast_save_RunningTime;
        public double fast_save_State;
        internal int plc_2_status;
        internal double plc_5_status;
        internal int MaxRtPlc;
        private bool _useSynpid;

        /// <summary>
        /// Named views over the three-element arrays declared at the end of the class. p_sop_latch
        /// shares p_soi_latch with the two start-of-injection latches and uses its index 2.
        /// </summary>
        internal bool p_soi_1_latch
            { get { return p_soi_latch[0]; } set {p_soi_latch[0] = value; } }
        internal bool p_soi_2_latch
            { get { return p_soi_latch[1];} set { p_soi_latch[1] = value;} }
        internal bool p_sop_latch
            { get { return p_soi_latch[2]; } set { p_soi_latch[2] = value; } }

        internal bool p_soi_1_PT
            { get { return p_soi_PT[0]; } set { p_soi_PT[0] = value; } }
        internal bool p_soi_2_PT
            { get {return p_soi_PT[1]; } set {p_soi_PT[1] = value; } }
        internal bool p_soi_3_PT
            { get { return p_soi_PT[2]; } set { p_soi_PT[2] = value; } }

        internal bool p_soi_1_NT
            { get {return p_soi_NT[0]; } set {p_soi_NT[0] = value; } }
        internal bool p_soi_2_NT
            { get { return p_soi_NT[1]; } set { p_soi_NT[1] = value; } }
        internal bool p_soi_3_NT
            { get { return p_soi_NT[2]; } set { p_soi_NT[2] = value; } }

        internal bool p_HPU_is_on;

        /// <summary>
        /// Bit index used for the emergency stop in both Ecat_eStop and GetCommonImmStatus. It is 0
        /// unless something assigns it.
        /// </summary>
        internal int eStop_bit;
        internal const int ImmStatusBit_HpuMotorRunning = 1;
        internal const int ImmStatusBit_MoldTemperature = 2;
        internal const int ImmStatusBit_MoldClosed = 3;
        internal const int ImmStatusBit_StartOfInjection1 = 4;
        internal const int ImmStatusBit_SafetyGate = 5;
        internal const int ImmStatusBit_StartOfInjection2 = 6;
        internal const int extra_inj_bit = 8;
        internal const int ImmStatusBit_HpuOilFilter = 8;
        internal const int ImmStatusBit_HpuAccumulatorCharged = 10;
        internal const int ImmStatusBit_HpuOilTemperature = 12;
        internal const int ImmStatusBit_HpuOilLevel = 14;

        /// <summary>
        /// Reads the machine status word from the EtherCAT input whose index is in p_a_imm_status.
        /// The Ecat_* helpers below each test one ImmStatusBit_* index of such a word.
        /// </summary>
        internal double Ecat_IMM_Status { get { return ECAT[0].IO[p_a_imm_status].Data; } }
        internal double m_in_buf_analog_input_1(int index) {
            return ECAT[0].IO[index].Data;
        }
        internal double m_in_buf_analog_input_2(int index) {
            return ECAT[0].IO[index].Data;
        }
        internal double ecatValue(int index) { return ECAT[0].IO[index].Data; }

        internal bool Ecat_MC(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_MoldClosed); }
        internal bool Ecat_SOI1(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_StartOfInjection1); }
        internal bool Ecat_SOI2(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_StartOfInjection2); }
        internal bool Ecat_Safety_Gates(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_SafetyGate); }
        internal bool Ecat_Mold_Temp(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_MoldTemperature); }
        internal bool Ecat_eStop(double imm_status) { return BitField.Test(imm_status, eStop_bit); }
        internal bool Ecat_Extra_Inj(double imm_status) { return BitField.Test(imm_status, extra_inj_bit); }
        internal bool Ecat_HPU_oil_level(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_HpuOilLevel); }
        internal bool Ecat_HPU_oil_temp(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_HpuOilTemperature); }
        internal bool Ecat_HPU_oil_filter(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_HpuOilFilter); }
        internal bool Ecat_HPU_acc_charged(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_HpuAccumulatorCharged); }
        internal bool Ecat_HPU_motor_running(double imm_status) { return BitField.Test(imm_status, ImmStatusBit_HpuMotorRunning); }

        /// <summary>
        /// Created once with the controller and replaceable only from inside this class.
        /// GetHGateImmStatus reads its fault flags.
        /// </summary>
        public HPU HPU { get; private set; } = new HPU();

        /// <summary>
        /// Not set by the constructor. It must be assigned before GetEGateImmStatus or
        /// GetHGateImmStatus runs, because both dereference it.
        /// </summary>
        public Imm IMM;
        internal Gather Gather;

        #region Qvariables

        private const int _maxSetupNameLength = 128;

        /// <summary>
        /// Copies _maxSetupNameLength doubles out of Q from QVariables.SetupNameIndex and converts
        /// them with QVariables.ToSetupName. WriteSetupName stores the name the other way round.
        /// </summary>
        public string SetupName
        {
            get
            {
                var setupName = new double[_maxSetupNameLength];
                Array.Copy(Q, QVariables.SetupNameIndex, setupName, 0, _maxSetupNameLength);
                return QVariables.ToSetupName(setupName, 0);
            }
        }

        #endregion

        /// <summary>
        /// Seconds since this controller was built, measured with DateTime.Now. A change to the
        /// system clock shifts it.
        /// </summary>
        internal double Time { get { return (DateTime.Now - _birth).TotalSeconds; } }
        internal Controller Sys { get { return this; } }

        private readonly DateTime _birth = DateTime.Now;

        #endregion Variables

        /// <summary>
        /// Builds every Coord, ECat, Motor and AI slot, so no array entry is null afterwards.
        /// Motors receive this controller and both noise arrays. The EtherCAT I/O PLC is registered
        /// under key -1 and enabled, but the tick thread is not started until the first EnablePLC
        /// call. Because PLCs run in sorted key order, -1 runs ahead of the numbered PLCs on every
        /// tick.
        /// </summary>
        public Controller(Noise[] pinNoise, Noise[] profileNoise)
        {
            GpAscii = new GpAscii(this);
            for (int i = 0; i < Coord.Length; i++)
                Coord[i] = new Coord(this);
            for (int i = 0; i < ECAT.Length; i++)
                ECAT[i] = new ECat();
            for (int i = 0; i < Motor.Length; i++)
                Motor[i] = new Motor(this, i, pinNoise, profileNoise);
            for (var i = 0; i < AI.Length; i++)
                AI[i] = new AI(i);
            _plcs.Add(-1, new EcatIO());
            _plcs[-1].Enable();
            Gather = new Gather(this);
        }

        public bool LoadFromImage(string path)
        {
            return false;
        }

        /// <summary>
        /// Runs SetupLoader, remembers its UseSynpid for _StartCBackground, marks Q's version slot
        /// with 1, stores the setup name and then initializes each motor, so motors see the loaded
        /// parameters. Any exception is logged and gives false. Whatever was written before the
        /// failure stays in place.
        /// </summary>
        public bool LoadFromSetup(string name)
        {
            try
            {
                var setupLoader = new SetupLoader();
                setupLoader.Load(this, name);
                _useSynpid = setupLoader.UseSynpid;
                Q[QVariables.VersionNumberIndex] = 1;
                WriteSetupName(name);
                foreach (var motor in Motor)
                    motor.Initialize();
                return true;
            }
            catch (Exception exc)
            {
                Logger.WriteLine(exc);
                return false;
            }
        }

        private void WriteSetupName(string setupName)
        {
            // Only the bare file name is stored: "setups/line1.stp" becomes "line1" before it is
            // converted with QVariables.FromSetupName and copied into Q.
            var setupNameDigits = QVariables.FromSetupName(Path.GetFileNameWithoutExtension(setupName));
            Array.Copy(setupNameDigits, 0, Q, QVariables.SetupNameIndex, setupNameDigits.Length);
        }

        public void Save(string path)
        {
        }

        #region GpAscii

        internal readonly GpAscii GpAscii;
        
        /// <summary>
        /// Returns GpAscii's reply. Cmd runs the same call and throws the reply away.
        /// </summary>
        public string ProcessGpAsciiCommand(string cmd)
        {
            return GpAscii.Process(cmd);
        }

        #endregion GpAscii

        #region Kinematics actions

        /// <summary>
        /// eGate status carries only the bits shared with hGate.
        /// </summary>
        internal long GetEGateImmStatus()
        {
            return GetCommonImmStatus();
        }

        /// <summary>
        /// Adds HPU bits to the common word, each set when the HPU condition is healthy. The
        /// motor-running bit needs the model motor running, a configured output index and a nonzero
        /// output. The short-circuit stops ECAT[0].IO from being indexed with a negative
        /// p_a_hpu_control. The filter bit is written only when filter monitoring is enabled, and
        /// otherwise stays as GetCommonImmStatus left it.
        /// </summary>
        internal long GetHGateImmStatus()
        {
            var status = GetCommonImmStatus();
            // The pump motor runs while its run command output is on.
            BitField.SetTo(ref status, ImmStatusBit_HpuMotorRunning, !HPU.MotorNotRunning && p_a_hpu_control >= 0 && ECAT[0].IO[p_a_hpu_control].Data != 0);
            if (p_HPU_oil_filter_enabled)
                BitField.SetTo(ref status, ImmStatusBit_HpuOilFilter, !HPU.FilterClogged);
            BitField.SetTo(ref status, ImmStatusBit_HpuAccumulatorCharged, !HPU.AccumulatorNotCharged);
            BitField.SetTo(ref status, ImmStatusBit_HpuOilTemperature, !HPU.OilTemperatureHigh);
            BitField.SetTo(ref status, ImmStatusBit_HpuOilLevel, !HPU.OilLevelLow);
            return status;
        }

        /// <summary>
        /// Several bits are active-high for the healthy state: temperature is set while the set
        /// point is not reached, the safety gate bit while the gate is closed and the e-stop bit
        /// while it is not pressed. The second injection bit is written only when injector 2 is
        /// enabled. The extra bit reflects screw 0 packing only in SOP mode. The other modes,
        /// including SOP2, which has no case, leave it 0.
        /// </summary>
        private long GetCommonImmStatus()
        {
            var status = (long)0;
            BitField.SetTo(ref status, ImmStatusBit_MoldTemperature, !IMM.TemperatureSpReached);
            BitField.SetTo(ref status, ImmStatusBit_MoldClosed, IMM.MoldClosed);
            BitField.SetTo(ref status, ImmStatusBit_StartOfInjection1, IMM.Screws[0].IsInjecting);
            BitField.SetTo(ref status, ImmStatusBit_SafetyGate, IMM.SafetyGate == Imm.SafetyGateCondition.Closed);
            if (p_inj_2_enabled)
                BitField.SetTo(ref status, ImmStatusBit_StartOfInjection2, IMM.Screws[1].IsInjecting);
            BitField.SetTo(ref status, eStop_bit, IMM.EStop == Imm.EStopCondition.NotPressed);
            switch (p_inj_3_enabled)
            {
                case ExtraAIEnabled.k_extra_analog_imm_SOP:
                    BitField.SetTo(ref status, extra_inj_bit, IMM.Screws[0].IsPacking);
                    break;
                case ExtraAIEnabled.k_extra_analog_imm_NONE:
                case ExtraAIEnabled.k_extra_analog_imm_SOI3:
                case ExtraAIEnabled.k_extra_analog_imm_PURGE:
                    break;
            }
            return status;
        }

        /// <summary>
        /// Puts motor nMotor into coordinate system nCoord. The scale goes into CoordSf[6], and the
        /// coordinate system is told about the motor.
        /// </summary>
        internal void DefineAxis(int nCoord, int nMotor, double scale)
        {
            Motor[nMotor].Coord = nCoord;
            Motor[nMotor].CoordSf[6] = scale;
            Coord[nCoord].AddMotor(nMotor);
        }

        /// <summary>
        /// Iterates over a copy of the motor list because RemoveMotor changes Coord[nCoord].Motors.
        /// Each removed motor returns to coordinate 0 with a zero scale.
        /// </summary>
        internal void UndefineAxes(int nCoord)
        {
            foreach (var nMotor in new List<int>(Coord[nCoord].Motors))
            {
                Motor[nMotor].Coord = 0;
                Motor[nMotor].CoordSf[6] = 0;
                Coord[nCoord].RemoveMotor(nMotor);
            }
        }

        /// <summary>
        /// Command forms: "/" stops, "=*" jogs to the stored position, "-" jogs to the negative
        /// limit, "^a^b…" halts and then makes each relative move in order, and "=x" jogs to
        /// absolute x. For example "^(1.5)^-2" halts, moves +1.5 and then −2. Numbers are parsed
        /// with GpAscii.English. "=*" is tested before the "=" prefix because "*" would not parse.
        /// </summary>
        internal void Jog(int nMotor, string cmd)
        {
            if (cmd == "/")
            {
                Motor[nMotor].JogStop();
            }
            else if (cmd == "=*")
            {
                Motor[nMotor].JogToPosition();
            }
            else if (cmd == "-")
            {
                Motor[nMotor].JogToNegativeLimit();
            }
            else if (cmd[0] == '^')
            {
                try
                {
                    Motor[nMotor].HaltMove();
                    foreach (var amount in cmd.Substring(1).Split('^'))
                    {
                        var nAmount = amount.Trim();
                        // Strips one pair of surrounding parentheses when there is something
                        // between them: "(5)" becomes "5", while "()" is left as it is and then
                        // fails to parse.
                        if (nAmount.Length > 2 && nAmount[0] == '(' && nAmount[nAmount.Length - 1] == ')')
                            nAmount = nAmount.Substring(1, nAmount.Length - 2);
                        Motor[nMotor].JogToRelativePosition(double.Parse(nAmount, GpAscii.English));
                    }
                }
                catch
                {
                    LogBadJog(nMotor, cmd);
                }
            }
            else if (cmd[0] == '=')
            {
                try
                {
                    var nAmount = cmd.Substring(1).Trim();
                    Motor[nMotor].JogToPosition(double.Parse(nAmount, GpAscii.English));
                }
                catch
                {
                    LogBadJog(nMotor, cmd);
                }
            }
            else
            {
                LogBadJog(nMotor, cmd);
            }
            // Runs after every branch, including the bad-command ones, so any jog attempt clears
            // the motor's e-stop kill mark.
            Motor[nMotor].KilledByEStop = false;
        }

        /// <summary>
        /// Only the first bad jog on this controller is logged, with a full stack trace, and later
        /// ones are dropped.
        /// </summary>
        private bool _logBadJog = true;

        private void LogBadJog(int nMotor, string cmd)
        {
            if (_logBadJog)
            {
                _logBadJog = false;
                Logger.WriteLine(string.Format("Jogging motor {0} by {1}", nMotor, cmd), true);
                Logger.WriteLine(new StackTrace(true).ToString(), true);
            }
        }

        #endregion actions

        #region PLC

        /// <summary>
        /// PLC numbers 0 to 7 are fixed programs, StartPlcNumber + n is motor n's PLC, and -1 is
        /// the EtherCAT I/O PLC added by the constructor.
        /// </summary>
        internal const int StartPlcNumber = 8;

        /// <summary>
        /// Guards _plcs. ControllerThread holds it for a whole tick, so enabling, disabling or
        /// listing PLCs waits until the current tick finishes.
        /// </summary>
        private object _plcLock = new object();
        private Dictionary<int, PLC> _plcs = new Dictionary<int, PLC>();

        internal void EnableMotorPLC(int iMotor)
        {
            EnablePLC(StartPlcNumber + iMotor);
        }

        internal void EnablePLC(int[] indices)
        {
            foreach (var index in indices)
                EnablePLC(index);
        }

        /// <summary>
        /// Creates the PLC the first time its number is seen and enables it on every call. For
        /// example 10 creates MotorPLC for motor 2. A number with no matching PLC returns with
        /// nothing added and no thread started. The first successful call starts ControllerThread.
        /// </summary>
        internal void EnablePLC(int index)
        {
            lock (_plcLock)
            {
                if (!_plcs.ContainsKey(index))
                {
                    PLC plc = null;
                    switch (index)
                    {
                        case 0:
                            plc = new InputPLC();
                            break;
                        case 1:
                            plc = new ErrorSignalPLC();
                            break;
                        case 2:
                            plc = new MonitorSoiMcPlc();
                            break;
                        case 3:
                            plc = new DataGatheringPLC();
                            break;
                        case 4:
                            plc = new InitializationPLC();
                            break;
                        case 5:
                            plc = new HomeMotorsPLC();
                            break;
                        case 6:
                            plc = new LoadHmiParamsPLC();
                            break;
                        case 7:
                            plc = new ManualOpenClosePLC();
                            break;
                        default:
                            if (index >= StartPlcNumber && index < StartPlcNumber + MaxMotor)
                                plc = new MotorPLC(this, index - StartPlcNumber);
                            break;
                    }
                    if (plc == null)
                        return;
                    _plcs.Add(index, plc);
                }
                _plcs[index].Enable();
                if (_thread == null)
                {
                    _thread = new ControllerThread(this);
                    _thread.Start();
                }
            }
        }
        
        internal void DisableMotorPLC(int iMotor)
        {
            DisablePLC(StartPlcNumber + iMotor);
        }

        /// <summary>
        /// The PLC stays in _plcs after it is disabled, so a later EnablePLC reuses the same
        /// object.
        /// </summary>
        internal void DisablePLC(int index)
        {
            lock (_plcLock)
            {
                if (_plcs.ContainsKey(index))
                    _plcs[index].Disable();
            }
        }

        /// <summary>
        /// Snapshots the name and state of every registered PLC in ascending number order,
        /// including disabled ones and -1.
        /// </summary>
        public PlcStatus[] GetPlcStatus()
        {
            lock (_plcLock)
            {
                var numbers = GetPlcNumbers();
                var results = new PlcStatus[numbers.Length];
                for (int i = 0; i < results.Length; i++)
                    results[i] = new PlcStatus(numbers[i], _plcs[numbers[i]]);
                return results;
            }
        }

        /// <summary>
        /// The lock is re-entrant, so GetPlcStatus can call this while it already holds _plcLock.
        /// </summary>
        private int[] GetPlcNumbers()
        {
            lock (_plcLock)
            {
                var numbers = new int[_plcs.Keys.Count];
                _plcs.Keys.CopyTo(numbers, 0);
                Array.Sort(numbers);
                return numbers;
            }
        }

        /// <summary>
        /// For each PLC in ascending number order, starts from its saved Step and calls Tick
        /// repeatedly, chaining through steps within one tick. It stops when Tick returns 0 or the
        /// same step, saving that value, or when the PLC stops running, resetting Step to 0.
        /// Example: saved 3, Tick returns 5, then Tick(5) returns 5, so Step becomes 5.
        /// ControllerThread calls this while holding _plcLock.
        /// </summary>
        internal void _ExecutePlcs()
        {
            foreach (var number in GetPlcNumbers())
            {
                var plc = _plcs[number];
                var step = plc.Step;
                while (plc.IsRunning)
                {
                    var nextStep = plc.Tick(this, step);
                    if (!plc.IsRunning)
                    {
                        plc.Step = 0;
                        break;
                    }
                    if (nextStep == 0 || nextStep == step)
                    {
                        plc.Step = nextStep;
                        break;
                    }
                    step = nextStep;
                }
            }
        }

        /// <summary>
        /// Copies Name and State when it is built, so later PLC changes do not show in an existing
        /// status object.
        /// </summary>
        public class PlcStatus
        {
            public readonly int Number;
            public readonly string Name;
            public readonly string State;

            internal PlcStatus(int number, PLC plc)
            {
                Number = number;
                Name = plc.Name;
                State = plc.State;
            }
        }

        #endregion Plcs

        /// <summary>
        /// Sends the GpAscii kill command for one motor, for example "#3k" for motor 3.
        /// </summary>
        public void Kill(int nMotor)
        {
            Cmd(string.Format("#{0}k", nMotor));
        }

        /// <summary>
        /// Stops and forgets every background program, then stops and disposes the tick thread.
        /// PLCs stay registered, and the next EnablePLC starts a new thread.
        /// </summary>
        public void Kill() {
            foreach (var pgm in _backgrounds)
                pgm.Stop();
            _backgrounds.Clear();
            if (_thread != null)
            {
                _thread.Stop(-1);
                _thread.Dispose();
                _thread = null;
            }
        }

        internal void Cmd(string cmd)
        {
            GpAscii.Process(cmd);
        }

        #region Background Programs

        private List<CBackground> _backgrounds = new List<CBackground>();

        /// <summary>
        /// Each call appends a new set, so calling it twice lists every program twice. synck3jb and
        /// synsvg are added without being started, and synpid starts only if the loaded setup asked
        /// for it. The list is sorted by name so GetCBackgroundStatus reports in a fixed order.
        /// </summary>
        internal void _StartCBackground()
        {
            _backgrounds.Add(new synck3jb(this));
            _backgrounds.Add(_Start(new synclosepins(this), true));
            _backgrounds.Add(_Start(new synfsave(this), true));
            _backgrounds.Add(_Start(new synpid(this), _useSynpid));
            _backgrounds.Add(new synsvg(this));
            _backgrounds.Sort((a, b) => a.Name.CompareTo(b.Name));
        }

        internal double EcatStartTime;
        internal double EcatEllapsedStartTime;
        internal const double ServoPeriod = 0.44274211;
        
        /// <summary>
        /// Starts the program only when start is true and returns it either way, so it can be added
        /// to the list inline.
        /// </summary>
        private CBackground _Start(CBackground pgm, bool start = true)
        {
            if (start)
                pgm.Start();
            return pgm;
        }

        public CBackgroundStatus[] GetCBackgroundStatus()
        {
            var results = new List<CBackgroundStatus>();
            foreach (var pgm in _backgrounds)
                results.Add(new CBackgroundStatus(pgm));
            return results.ToArray();
        }
        
        public class CBackgroundStatus
        {
            public readonly string Name;
            public readonly string Started;

            internal CBackgroundStatus(CBackground pgm)
            {
                Name = pgm.Name;
                Started = pgm.Started ? "Started" : "Not Started";
            }
        }

        #endregion Background Programs

        #region Tick functions

        private ControllerThread _thread;

        /// <summary>
        /// The tick loop. The event starts signalled, so the first pass runs at once. The timer
        /// then signals it every TickInterval ms, and WaitAny returns 0 only for KillEvent, which
        /// ends the loop. An AutoResetEvent holds a single signal, so ticks that arrive while one
        /// is running merge into one, and the motion, PLC and Gather work is not queued up.
        /// </summary>
        private class ControllerThread : CoreThread
        {
            private readonly Controller _controller;

            public ControllerThread(Controller controller) { _controller = controller; }

            protected override void DoWork()
            {
                var tickEvent = new AutoResetEvent(true);
                var timer = new Timer(OnTick, tickEvent, TickInterval, TickInterval);
                var waitHandles = new WaitHandle[] { KillEvent, tickEvent }; 
                while (WaitHandle.WaitAny(waitHandles) == 1)
                {
                    lock (_controller._plcLock)
                    {
                        // Starts at 1, so Coord[0], the system that UndefineAxes puts motors back
                        // into, is never run here.
                        for (int i = 1; i < _controller.Coord.Length; i++)
                            _controller.Coord[i].ExecuteMotion();
                        _controller.ServoCount++;
                        _controller._ExecutePlcs();
                        _controller.Gather.Tick(_controller);
                    }
                }
                timer.Dispose();
            }

            private void OnTick(object state)
            {
                ((AutoResetEvent) state).Set();
            }
        }
        #endregion

        /// <summary>
        /// Per-motor working state sized by MaxMotor (24). The start-of-injection and injection
        /// arrays have one entry per injection unit, three in all.
        /// </summary>
        public double[] PressureUpdateValue = new double[MaxMotor];
        internal double[] move_started_check = new double[3];
        internal double[] startTriggerTimes = new double[3];
        internal double[] InjectionActive = new double[3];
        internal bool[] p_close_pin_latch = new bool[MaxMotor];
        internal bool[] p_cycle_active = new bool[MaxMotor];
        internal double[] p_cycle_status = new double[MaxMotor];
        internal double[] p_cycle_timer = new double[MaxMotor];
        internal bool[] p_fe_error = new bool[MaxMotor];
        internal int[] p_fe_ith_recovery = new int[MaxMotor];
        internal double[] p_home_status = new double[MaxMotor];
        internal double[] p_move_to_pos = new double[MaxMotor];
        internal bool[] p_enabled_latch = new bool[MaxMotor];
        internal bool[] p_ok_to_move_me = new bool[MaxMotor];
        internal bool[] p_soi_latch = new bool[3];
        internal double[] p_synclosepins_status_arr = new double[32];
        internal bool[] p_soi_PT = new bool[3];
        internal bool[] p_soi_NT = new bool[3];
        internal int[] ZoneStepIndex = new int[MaxMotor];
        /// <summary>
        /// Counts ticks, and ControllerThread adds one per tick.
        /// </summary>
        internal int ServoCount = 40000;
        internal double EcatMasterReady = 1;
        /// <summary>
        /// Both arrays have 25 entries. Motor slots 0 to 24 all exist, but motor PLCs and the
        /// per-motor P tables cover only 24 motors.
        /// </summary>
        internal Coord[] Coord = new Coord[25];
        internal AI[] AI = new AI[48];
        public Motor[] Motor = new Motor[25];
        public ECat[] ECAT = new ECat[1];

        /// <summary>
        /// Per-motor tables that homing writes, 24 slots each, indexed by motor.
        /// </summary>
        internal static class ControllerVariable
        {
            internal const int calibration_status = p_i_calibration_status;
            internal const int home_CE_cnts = p_i_nuGate_Closed_Cnts;
            internal const int home_OE_cnts = p_i_nuGate_Opened_Cnts;
            internal const int home_current = p_i_motor_current;
            internal const int open_travel = 6648;
        }

        /// <summary>
        /// Stored in P[503] as an int. The values are not contiguous, and a number with no named
        /// member casts without error.
        /// </summary>
        public enum ActiveState
        {
            k_as_waiting_to_home = -1,
            k_as_homing = 2,
            k_as_manual = 4,
            k_as_automatic = 5,
            k_as_wait_for_tempSP = 6,
            k_pre_load_active = 7,
        }

        public enum CalibrationStatus
        {
            k_cal_not_calibrated = 0,
            k_cal_status_OK = 1,
            k_cal_status_Not_Responding = 2,
            k_cal_status_Invalid_Range = 3,
            k_cal_status_Reverse = 4,
            k_cal_stuck_at_limit = 5,
            k_cal_cant_find_limit = 6,
            k_cal_failed_to_close = 7,
            k_cal_motor_did_not_enable = 8,
            k_cal_motor_did_not_reach_current = 9,
            k_cal_motor_did_not_move_from_hardstop = 10,
        }

        internal enum ControlMode
        {
            k_ClosedLoopControl = 0,
            k_ClosedLoopWithForceClosed = 1,
            k_OpenedLoopControl = 2,
            k_KeepPinClosedControl = 3,
            k_OpenedLoopNoPosFeedback = 4,
        }

        /// <summary>
        /// k_None is -1. Is_eGate treats k_SeGate, k_LeGate, k_LeGate1 and k_LeGate2 as eGate
        /// types.
        /// </summary>
        public enum ControllerType
        {
            k_None = -1,
            k_SeGate = 0,
            k_Freedom = 1,
            k_hGate = 2,
            k_LeGate1 = 3,
            k_LeGate2 = 4,
            k_hGateDF = 5,
            k_LeGate = 6,
        }

        /// <summary>
        /// GetCommonImmStatus acts only on k_extra_analog_imm_SOP. k_extra_analog_imm_SOP2 has no
        /// case there, so it leaves the extra bit clear.
        /// </summary>
        internal enum ExtraAIEnabled
        {
            k_extra_analog_imm_NONE = 0,
            k_extra_analog_imm_SOI3 = 1,
            k_extra_analog_imm_PURGE = 2,
            k_extra_analog_imm_SOP = 3,
            k_extra_analog_imm_SOP2 = 4,
        }

        internal enum FESignalTrigger
        {
            k_FeImmediately = 1,
            k_FeOnEOI = 2,
            k_FeOnMO = 3,
        }

        /// <summary>
        /// Command codes written to P[609]. Codes 5 and 16 have no name, and 0 is the idle value.
        /// </summary>
        public enum HmiNewParameters
        {
            k_HMI_Idle = 0,
            k_New_HMI_Motor_Parms = 1,
            k_New_Setup_Parameters = 2,
            k_New_Gather_Parameters = 3,
            k_New_Control_Mode = 4,
            k_HPU_Control = 6,
            k_gate_open = 7,
            k_gate_close = 8,
            k_move_to_full_flow = 9,
            k_calibrate_and_zero = 10,
            k_motor_home = 11,
            k_set_Ix69 = 12,
            k_clear_Counters = 13,
            k_clear_Cycle_Counters = 14,
            k_clear_processing_errors = 15,
            k_HMI_enabled_changed = 17,
            k_HMI_Int_Initialize = 18,
            k_test_homing = 19,
            k_Manual_Purge_Start = 20,
            k_Manual_Purge_Finish = 21,
            k_Apply_Pre_Load = 22,
        }

        internal enum InjectionAssignment
        {
            k_InjAll = 0,
            k_Inj1 = 1,
            k_Inj2 = 2,
        }

        internal enum PinType
        {
            k_regular = 0,
            k_Tapered = 1,
            k_DF = 2,
        }

        internal enum PreloadStatus
        {
            k_preload_init = 0,
            k_preload_status_OK = 1,
            k_preload_failed_to_move_back = 2,
            k_preload_failed_to_find_gate = 3,
            k_preload_reached_max_travel = 4,
        }

        internal enum RecipeLoadCondition
        {
            k_rlc_ok = 0,
            k_rlc_running = 1,
            k_rlc_comm_fail = 2,
            k_rlc_missing_recipe = 3,
            k_rlc_imm_active = 4,
            k_rlc_invalid_id = 5,
            k_rlc_bad_recipe = 7,
            k_rlc_terminated = 8,
            k_rlc_missing_map = 9,
        }

        /// <summary>
        /// Stored in P[504]. -1 and 0 come before initialization, and 3 and 4 are its two outcomes.
        /// </summary>
        public enum SystemInitializedState
        {
            k_si_waiting_to_home = -1,
            k_si_not_initialized = 0,
            k_si_system_initialized = 3,
            k_si_ethercat_init_error = 4,
        }

        internal enum ValveType
        {
            k_ProportionalValveType = 0,
            k_SolenoidValveType = 1,
        }

        internal enum XioType
        {
            k_Not_used = 0,
            k_Pressure = 1,
            k_Tempreture = 2,
        }
    }
}
