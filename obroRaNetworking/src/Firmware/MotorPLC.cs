/*
 * Runs one motor's step sequence as a state machine. Each Tick call does the work of the current
 * state and returns the next one, and returning the same value means wait. A cycle first waits for
 * other motors and for mold close or start of injection, then loops over the configured steps.
 * Each step picks a target, waits for its start event, may delay, and then either runs a motion
 * program with following-error recovery or hands a pressure profile to SynPID through a bit
 * handshake. Settings and status live in the shared controller's P array and per-motor arrays, and
 * ZoneStepIndex selects the current step's block. Fields like start_sp, IO_index and boost_start
 * carry values from one state to the state that polls them, so those pairs must run in order.
 */
using obroRa.Networking.Models;

namespace obroRa.Networking.Firmware
{
    internal class MotorPLC : PLC
    {
        /// <summary>
        /// The owning controller holds all shared state; the accessors below read and write its
        /// arrays on every access, so values can change between ticks.
        /// </summary>
        private readonly Controller _controller;
        /// <summary>
        /// Zero-based index used for P offsets and per-motor controller arrays, while MotorNum is
        /// the one-based number used for Motor, Coord, command strings and Jog.
        /// </summary>
        private readonly int iMotor;
        private readonly int MotorNum;
        /// <summary>
        /// Full-flow target in counts, set in CheckForProfile as (closed position minus the SynPID
        /// full-flow mm) times counts per mm; e.g. (10 - 2) * 1000 = 8000.
        /// </summary>
        private double FullFlow;
        /// <summary>
        /// Screw-position threshold in analog counts, computed once in WaitForScrewPosition1A or 2A
        /// and compared on every poll of the matching B state.
        /// </summary>
        private double start_sp;
        /// <summary>
        /// Threshold set in WaitForXioA and compared against the ECAT IO data in WaitForXioB.
        /// </summary>
        private double xio_trigger_val;
        /// <summary>
        /// Level the digital input bit must show in WaitForDiB; true whenever the step's xio
        /// trigger value is non-zero.
        /// </summary>
        private bool trigger_val;
        /// <summary>
        /// ECAT IO entry polled by WaitForXioB or WaitForDiB, already offset by p_a_xai or p_a_xdi.
        /// </summary>
        private int IO_index;
        /// <summary>
        /// Bit within the polled IO data tested by WaitForDiB, from 0 to 15.
        /// </summary>
        private int bit_position;
        /// <summary>
        /// Controller time at which RegularMove applied the boost gain; WaitForFollowingError
        /// measures p_ss_boost_delay from it.
        /// </summary>
        private double boost_start;

        /// <summary>
        /// Uses the one-based number, so motor index 0 appears as "Motor 1 Step Sequencer".
        /// </summary>
        internal override string Name { get { return string.Format("Motor {0} Step Sequencer", MotorNum); } }

        /// <summary>
        /// Shows the current state by its TickSteps name; a step value with no enum member prints
        /// as its number.
        /// </summary>
        protected override string SpecificState
        {
            get
            {
                return ((TickSteps) Step).ToString();
            }
        }




        /// <summary>
        /// Both index the controller arrays by the one-based MotorNum, unlike the iMotor-indexed
        /// values below.
        /// </summary>
        private Coord Coord { get { return _controller.Coord[MotorNum]; } }
        private Motor Motor { get { return _controller.Motor[MotorNum]; } }

        /// <summary>
        /// Per-motor cycle values stored at iMotor. p_cycle_status holds the numeric code of the
        /// current phase, with -1 marking a step whose wait no longer matches its own
        /// configuration.
        /// </summary>
        private bool p_cycle_active { get { return _controller.p_cycle_active[iMotor]; } set { _controller.p_cycle_active[iMotor] = value; } }
        private double p_cycle_status { get { return _controller.p_cycle_status[iMotor]; } set { _controller.p_cycle_status[iMotor] = value; } }
        private double p_cycle_timer { get { return _controller.p_cycle_timer[iMotor]; } }
        private bool p_fe_error { get { return _controller.p_fe_error[iMotor]; } set { _controller.p_fe_error[iMotor] = value; } }
        private int p_fe_ith_recovery { get { return _controller.p_fe_ith_recovery[iMotor]; } set { _controller.p_fe_ith_recovery[iMotor] = value; } }
        private double p_move_to_pos { get { return _controller.p_move_to_pos[iMotor]; } set { _controller.p_move_to_pos[iMotor] = value; } }
        private bool p_ok_to_move_me { get { return _controller.p_ok_to_move_me[iMotor]; } }

        /// <summary>
        /// Start of the current step's parameter block in P. ControllLoop sets it from step_index
        /// before StartStep, and every p_ss_* accessor except boost and boost delay reads relative
        /// to it.
        /// </summary>
        private int ZoneStepIndex { get { return _controller.ZoneStepIndex[iMotor]; } set { _controller.ZoneStepIndex[iMotor] = value; } }

        /// <summary>
        /// Only k_KeepPinClosedControl is checked in this class. It sends Start to KeepPinClosed
        /// and makes ControllLoop and EndAllSteps finish the sequence.
        /// </summary>
        private enum ControlMode
        {
            k_ClosedLoopControl = 0,
            k_ClosedLoopWithForceClosed = 1,
            k_OpenedLoopControl = 2,
            k_KeepPinClosedControl = 3,
            k_OpenedLoopNoPosFeedback = 4,
        }


        /// <summary>
        /// Fixed-base per-motor parameters take the slot base plus iMotor, so the motors' values
        /// sit in consecutive P entries.
        /// </summary>
        private double p_closed_pos { get { return _controller.P[Controller.p_i_closed_pos + iMotor]; } }
        private double p_cnts_per_mm { get { return _controller.P[Controller.p_i_cnts_per_mm + iMotor]; } }
        /// <summary>
        /// The stored double is cast to the enum, dropping any fraction. A value outside 0..4 gives
        /// an unnamed ControlMode that matches no check and so runs the normal sequence.
        /// </summary>
        private ControlMode p_control_mode { get { return (ControlMode)_controller.P[6696 + iMotor]; } }

        private bool p_enabled { get { return _controller.p_enabled(iMotor); } }     
        /// <summary>
        /// Counts entries into FE auto recovery; incremented in WaitForAbortMotion and stored back
        /// in P as a double.
        /// </summary>
        private int p_fe_recovery_counter { get { return (int)_controller.P[49 + iMotor]; } set { _controller.P[49 + iMotor] = value; } }
        /// <summary>
        /// Incremented only in EndAllStepsFinal, so cycles that restart from EndAllSteps are not
        /// counted.
        /// </summary>
        private int p_life_time_cycles { get { return (int)_controller.P[25 + iMotor]; } set { _controller.P[25 + iMotor] = value; } }

        /// <summary>
        /// Time between the cycle's recorded start trigger and the moment CheckForProfileResume
        /// starts SynPID.
        /// </summary>
        private double p_profile_start_elapsed_sec { get { return _controller.P[761 + iMotor]; } set { _controller.P[761 + iMotor] = value; } }

        /// <summary>
        /// Zero-based number of the current step. Start resets it, EndThisStep advances it, and
        /// ControllLoop ends the sequence once it reaches p_ss_number_of_steps.
        /// </summary>
        private int p_ss_ith_step { get { return (int)_controller.P[1133 + iMotor]; } set { _controller.P[1133 + iMotor] = value; } }
        private int p_ss_number_of_steps { get { return (int)_controller.P[1506 + iMotor]; } }

        /// <summary>
        /// Each step is described by sixteen consecutive P values at offsets 0 to 15 from
        /// ZoneStepIndex, from the start event at offset 0 to the xio trigger value at offset 15.
        /// </summary>
        private StartTrigger p_ss_start_event { get { return (StartTrigger)_controller.P[ZoneStepIndex]; } }
        private double p_ss_start_sp { get { return _controller.P[ZoneStepIndex + 1]; } }
        private double p_ss_start_delay { get { return _controller.P[ZoneStepIndex + 2]; } }
        private MoveTo p_ss_move_type { get { return (MoveTo)_controller.P[ZoneStepIndex + 3]; } }
        private double p_ss_move_to_position { get { return _controller.P[ZoneStepIndex + 4]; } }
        private double p_ss_s1_vel { get { return _controller.P[ZoneStepIndex + 5]; } }
        private double p_ss_sop1 { get { return _controller.P[ZoneStepIndex + 6]; } }
        private double p_ss_s2_vel { get { return _controller.P[ZoneStepIndex + 7]; } }
        private double p_ss_P_Start { get { return _controller.P[ZoneStepIndex + 8]; } }
        private double p_ss_I_Start { get { return _controller.P[ZoneStepIndex + 9]; } }
        private double p_ss_D_Start { get { return _controller.P[ZoneStepIndex + 10]; } }
        private double p_ss_P_End { get { return _controller.P[ZoneStepIndex + 11]; } }
        private double p_ss_I_End { get { return _controller.P[ZoneStepIndex + 12]; } }
        private double p_ss_D_End { get { return _controller.P[ZoneStepIndex + 13]; } }
        private int p_ss_xio_trigger_id { get { return (int)_controller.P[ZoneStepIndex + 14]; } }
        private double p_ss_xio_trigger_val { get { return _controller.P[ZoneStepIndex + 15]; } }

        private double p_fe_total_counter { get { return _controller.P[Controller.p_i_fe_total_counter + iMotor]; } set { _controller.P[Controller.p_i_fe_total_counter + iMotor] = value; } }
        /// <summary>
        /// Each motor owns bit iMotor of these shared bitfields; the setter stores the result of
        /// SetTo back into the controller field.
        /// </summary>
        private bool p_pin_fe_recover_failed { get { return Models.BitField.Test(_controller.p_bf_pin_fe_recover_failed, iMotor); } set { _controller.p_bf_pin_fe_recover_failed = Models.BitField.SetTo(_controller.p_bf_pin_fe_recover_failed, iMotor, value); } }
        private bool p_pin_fe_recover_ok { get { return Models.BitField.Test(_controller.p_bf_pin_fe_recover_ok, iMotor); } set { _controller.p_bf_pin_fe_recover_ok = Models.BitField.SetTo(_controller.p_bf_pin_fe_recover_ok, iMotor, value); } }
        private double p_fe_recovery_notok_counter { get { return _controller.P[Controller.p_i_fe_recovery_notok_counter + iMotor]; } set { _controller.P[Controller.p_i_fe_recovery_notok_counter + iMotor] = value; } }
        private double p_fe_recovery_ok_counter { get { return _controller.P[Controller.p_i_fe_recovery_ok_counter + iMotor]; } set { _controller.P[Controller.p_i_fe_recovery_ok_counter + iMotor] = value; } }
        /// <summary>
        /// Boost and boost delay are indexed from p_ss_ith_step, so they follow the current
        /// step number directly rather than ZoneStepIndex.
        /// </summary>
        private double p_ss_boost { get { return _controller.P[4602 + (iMotor * 8) + p_ss_ith_step]; } }
        /// <summary>
        /// Same layout as p_ss_boost with 8 slots per motor, so iMotor 1 at step 2 reads P[4794 + 8
        /// + 2] = P[4804].
        /// </summary>
        private double p_ss_boost_delay { get { return _controller.P[4794 + (iMotor * 8) + p_ss_ith_step]; } }
        
        private Controller.InjectionAssignment p_injection_number { get { return _controller.p_injection_number(iMotor); } }
        
        /// <summary>
        /// Each motor has 8 step blocks of 16 values. For iMotor 1 at step 2 the offset is 128 + 32
        /// = 160, so step_index is 1530 + 160 = 1690. Step numbers 0 to 7 stay inside the motor's
        /// 128 values.
        /// </summary>
        private int step_offset { get { return (iMotor * 8 * 16) + (p_ss_ith_step * 16); } }
        private int step_index { get { return 1530 + step_offset; } }

        /// <summary>
        /// Motor PLC
        /// </summary>
        /// <param name="controller"></param>
        /// <param name="motorIndex">zero-based motor index</param>
        public MotorPLC(Controller controller, int motorIndex)
        {
            _controller = controller;
            iMotor = motorIndex;
            // Motor index 0 becomes motor number 1 here. Every later use must pick the right one
            // of the two indexes.
            MotorNum = iMotor + 1;
        }

        /// <summary>
        /// Move type of a step. StartStep sets p_move_to_pos only for move_to, move_opened,
        /// move_closed and move_full_flow, and other types keep the previous value. CheckForProfile
        /// sends k_ss_pressure_profile to the SynPID path and every other type to RegularMove.
        /// </summary>
        enum MoveTo
        {
            k_ss_move_to = 1,
            k_ss_move_by,
            k_ss_move_opened,
            k_ss_move_closed,
            k_ss_shake_mode,
            k_ss_position_profile,
            k_ss_pressure_profile,
            k_ss_move_opened_in_open_loop,
            k_ss_move_closed_in_open_loop,
            k_ss_move_full_flow
        }
        /// <summary>
        /// Start event of a step. StartStep sends each named event other than k_ss_no_trigger and
        /// k_ss_END_OF_PREVIOUS to a wait state. Those two, and any unlisted value, go straight to
        /// Triggered.
        /// </summary>
        enum StartTrigger
        {
            k_ss_no_trigger = 0,
            k_ss_SOI_1 = 1,
            k_ss_MC_ON = 4,
            k_ss_SP1 = 5,
            k_ss_END_OF_PREVIOUS = 7,
            k_ss_EOI_1 = 8,
            k_ss_MC_OFF = 11,
            k_ss_Xio=12,
            k_ss_trigger_SOPForInj1 = 13,
            k_ss_DI = 14,
            k_ss_trigger_SOPForInj2 = 15,
        }

        /// <summary>
        /// Integer step values that Tick receives and returns; the order of the values does not
        /// matter, only the transitions written in Tick.
        /// </summary>
        enum TickSteps
        {
            Start = 0,
            WaitForNoMotorsInCycle = 1,
            ControllLoop = 2,
            WaitForMoldClose = 3,
            WaitForStartOfInjection = 4,
            StartStep = 5,
            WaitForSOI1Trigger = 6,
            WaitForSOI2Trigger = 7,
            WaitForMoldClosedTrigger = 8,
            WaitForScrewPosition1A = 9,
            WaitForScrewPosition1B = 10,
            WaitForScrewPosition2A = 11,
            WaitForScrewPosition2B = 12,
            WaitForXioA = 13,
            WaitForXioB = 14,
            WaitForDiA = 15,
            WaitForDiB = 16,
            WaitForEOI1 = 17,
            WaitForEOI2 = 18,
            WaitForMoldOpen = 19,
            WaitForSOP1 = 20,
            WaitForSOP2 = 21,
            Triggered = 22,
            WaitForDelay = 23,
            CheckForProfile = 24,
            CheckForProfileJogDelay = 25,
            CheckForProfileWaitForStop = 26,
            CheckForProfileResume = 27,
            SimulateSynPID=28,
            PauseForSynPID = 29,
            WaitForSynPID = 30,
            WaitForSynPIDNoMotion = 31,
            WaitForSynPIDEnd = 32,
            RegularMove = 33,
            WaitForMotionToComplete = 34,
            WaitForFollowingError = 35,
            WaitForAbortMotion = 36,
            WaitForFeRecovery = 37,
            WaitForFeRecoveryA = 38,
            WaitForFeRecoveryB = 39,
            WaitForFeRecoveryC = 40,
            EndOfMotion = 41,
            EndThisStep = 42,
            EndAllSteps = 43,
            EndAllStepsWaitForMoldOpen = 44,
            EndAllStepsWaitForEndOfInjection = 45,
            EndAllStepsFinal = 46,
            KeepPinClosed = 47,
        }

        /// <summary>
        /// Each case does one state's work and returns the next state; returning step unchanged
        /// makes the same case run on the next call. Cases read both the controller argument and
        /// the accessors built on _controller.
        /// </summary>
        public override int Tick(Controller controller, int step)
        {
            var enumStep = (TickSteps) step;
            switch (enumStep)
            {
                case TickSteps.Start:
                {
                    // Resets per-cycle values. Because KeepPinClosed always returns to Start, a
                    // motor in keep-pin-closed mode alternates between these two states on every
                    // call and never enters the step sequence.
                    p_cycle_status = 0.0;
                    p_ss_ith_step = 0;
                    p_cycle_active = false;
                    return (p_control_mode != ControlMode.k_KeepPinClosedControl)
                        ? (int)TickSteps.WaitForNoMotorsInCycle
                        : (int)TickSteps.KeepPinClosed;
                }
                case TickSteps.WaitForNoMotorsInCycle:
                    {
                        // Status 0.5, 1 and 2 mark waiting for other motors, for mold close and
                        // for start of injection.
                        p_cycle_status = 0.5;
                        // While CHECK_IF_OTHER_MOTOR_IN_CYCLE reports true this motor stays here
                        // with status 0.5.
                        if (CHECK_IF_OTHER_MOTOR_IN_CYCLE(controller, iMotor))
                            return step;
                        // With clamp monitoring enabled the cycle is gated on mold close,
                        // otherwise on the start of injection.
                        if (controller.p_mold_clamped_enabled)
                        {
                            p_cycle_status = 1.0;
                            return (int) TickSteps.WaitForMoldClose;
                        }
                        p_cycle_status = 2.0;
                        return (int)TickSteps.WaitForStartOfInjection;
                    }

                case TickSteps.WaitForMoldClose:
                    {
                        // Also proceeds if clamp monitoring is turned off while waiting.
                        if (controller.p_mold_closed_PT || !controller.p_mold_clamped_enabled)
                            return (int)TickSteps.ControllLoop;
                        return step;
                    }

                case TickSteps.WaitForStartOfInjection:
                    {
                        // Waits for the start-of-injection signal of the unit this motor is
                        // assigned to; any other assignment proceeds at once.
                        switch (p_injection_number)
                        {
                            case Controller.InjectionAssignment.k_Inj1:
                                if (!controller.p_soi_1_PT && p_injection_number == Controller.InjectionAssignment.k_Inj1)
                                    return step;
                                break;
                            case Controller.InjectionAssignment.k_Inj2:
                                if (!controller.p_soi_2_PT && p_injection_number == Controller.InjectionAssignment.k_Inj2)
                                    return step;
                                break;
                        }
                        return (int)TickSteps.ControllLoop;
                    }

                case TickSteps.ControllLoop:
                    {
                        // Ends the sequence in keep-pin-closed mode, when not allowed to move, or
                        // after the last step. ZoneStepIndex is set only after these checks, so
                        // StartStep reads a step below p_ss_number_of_steps.
                        if (p_control_mode == ControlMode.k_KeepPinClosedControl || !p_ok_to_move_me || p_ss_ith_step >= p_ss_number_of_steps)
                            return (int)TickSteps.EndAllSteps;
                        // Must come before StartStep, because every p_ss_* value read there and in
                        // later states is taken relative to ZoneStepIndex.
                        ZoneStepIndex = step_index;
                        return (int)TickSteps.StartStep;
                    }

                case TickSteps.StartStep:
                    {
                        // Targets are mm measured back from the closed position. With p_closed_pos
                        // 10 and a step position of 3, move_to sets 7. Full flow uses the
                        // controller's SynPID full-flow distance instead.
                        switch (p_ss_move_type)
                        {
                            case MoveTo.k_ss_move_to:
                                p_move_to_pos = p_closed_pos - p_ss_move_to_position;
                                break;

                            case MoveTo.k_ss_move_opened:
                                p_move_to_pos = controller.p_opened_pos(iMotor);
                                break;

                            case MoveTo.k_ss_move_closed:
                                p_move_to_pos = p_closed_pos;
                                break;

                            case MoveTo.k_ss_move_full_flow:
                                p_move_to_pos = p_closed_pos - controller.p_SynPID_ff_pos_mm;
                                break;
                        }
                        // Chooses the wait state for the start event and records its status code.
                        // The SOI, SP and EOI events pick the Inj1 or Inj2 variant, and any other
                        // assignment breaks out to Triggered.
                        switch (p_ss_start_event)
                        {
                            case StartTrigger.k_ss_END_OF_PREVIOUS:
                                return (int)TickSteps.Triggered;

                            case StartTrigger.k_ss_SOI_1:
                                switch (p_injection_number)
                                {
                                    case Controller.InjectionAssignment.k_Inj1:
                                        p_cycle_status = 3.0;
                                        return (int)TickSteps.WaitForSOI1Trigger;
                                    case Controller.InjectionAssignment.k_Inj2:
                                        p_cycle_status = 4.0;
                                        return (int)TickSteps.WaitForSOI2Trigger;
                                }
                                break;

                            case StartTrigger.k_ss_MC_ON:
                                p_cycle_status = 6.0;
                                return (int)TickSteps.WaitForMoldClosedTrigger;

                            case StartTrigger.k_ss_SP1:
                                switch (p_injection_number)
                                {
                                    case Controller.InjectionAssignment.k_Inj1:
                                        p_cycle_status = 7.0;
                                        return (int)TickSteps.WaitForScrewPosition1A;
                                    case Controller.InjectionAssignment.k_Inj2:
                                        p_cycle_status = 9.0;
                                        return (int)TickSteps.WaitForScrewPosition2A;
                                }
                                break;

                            case StartTrigger.k_ss_Xio:
                                p_cycle_status = 113.0;
                                return (int)TickSteps.WaitForXioA;

                            case StartTrigger.k_ss_DI:
                                p_cycle_status = 114.0;
                                return (int)TickSteps.WaitForDiA;

                            case StartTrigger.k_ss_EOI_1:
                                switch (p_injection_number)
                                {
                                    case Controller.InjectionAssignment.k_Inj1:
                                        p_cycle_status = 11.0;
                                        return (int)TickSteps.WaitForEOI1;
                                    case Controller.InjectionAssignment.k_Inj2:
                                        p_cycle_status = 12.0;
                                        return (int)TickSteps.WaitForEOI2;
                                }
                                break;

                            case StartTrigger.k_ss_MC_OFF:
                                p_cycle_status = 14.0;
                                return (int)TickSteps.WaitForMoldOpen;

                            case StartTrigger.k_ss_trigger_SOPForInj1:
                                p_cycle_status = 15.0;
                                return (int)TickSteps.WaitForSOP1;

                            case StartTrigger.k_ss_trigger_SOPForInj2:
                                p_cycle_status = 16.0;
                                return (int)TickSteps.WaitForSOP2;
                        }
                        // Reached by END_OF_PREVIOUS, no trigger, unlisted events and unmatched
                        // assignments. None of these set p_cycle_status, so a -1 left by an
                        // earlier step also makes Triggered end this step.
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForSOI1Trigger:
                    {
                        // Holds only while the signal is off and the step's event and assignment
                        // still match. If either changed during the wait, status becomes -1 and
                        // Triggered ends the step without moving; the following wait states repeat
                        // this pattern.
                        if (!controller.p_soi_1_PT && p_ss_start_event == StartTrigger.k_ss_SOI_1 && p_injection_number == Controller.InjectionAssignment.k_Inj1)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_SOI_1 || p_injection_number != Controller.InjectionAssignment.k_Inj1)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForSOI2Trigger:
                    {
                        // Second-injection version of WaitForSOI1Trigger.
                        if (!controller.p_soi_2_PT && p_ss_start_event == StartTrigger.k_ss_SOI_1 && p_injection_number == Controller.InjectionAssignment.k_Inj2)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_SOI_1 || p_injection_number != Controller.InjectionAssignment.k_Inj2)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForMoldClosedTrigger:
                    {
                        // Same pattern with the mold-closed signal and k_ss_MC_ON.
                        if (!controller.p_mold_closed_PT && p_ss_start_event == StartTrigger.k_ss_MC_ON)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_MC_ON)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForScrewPosition1A:
                    {
                        // Waits for start of injection 1 first, then converts the set point to
                        // analog counts once.
                        if (!controller.p_soi_1_PT && p_ss_start_event == StartTrigger.k_ss_SP1 && p_injection_number == Controller.InjectionAssignment.k_Inj1)
                            return step;
                        // Linear scaling: set point 50, F1Min 0, range 10000, stroke 100 and
                        // forward counts 2000 give 50 * 10000 / 100 + 2000 = 7000. A zero stroke
                        // gives infinity or NaN in double arithmetic rather than an exception.
                        start_sp = (p_ss_start_sp - controller.p_analog_input_1_F1Min) * controller.p_SP1_range_cnts / controller.p_analog_input_1_SP1Stroke + controller.p_analog_input_1_SP1FwdCnts;
                        p_cycle_status = 8.0;
                        return (int)TickSteps.WaitForScrewPosition1B;
                    }

                case TickSteps.WaitForScrewPosition1B:
                    {
                        // Stays while the reading is above start_sp and the step still matches. It
                        // triggers once the reading falls to start_sp or below, e.g. at 7000 with
                        // start_sp 7000.
                        if (!(controller.m_in_buf_analog_input_1(controller.p_a_screw_position) > start_sp) || p_ss_start_event != StartTrigger.k_ss_SP1 || p_injection_number != Controller.InjectionAssignment.k_Inj1)
                        {
                            if (p_ss_start_event != StartTrigger.k_ss_SP1 || p_injection_number != Controller.InjectionAssignment.k_Inj1)
                                p_cycle_status = -1.0;
                            return (int)TickSteps.Triggered;
                        }
                        return step;
                    }

                case TickSteps.WaitForScrewPosition2A:
                    {
                        if (!controller.p_soi_2_PT && p_ss_start_event == StartTrigger.k_ss_SP1 && p_injection_number == Controller.InjectionAssignment.k_Inj2)
                            return step;
                        // Same scaling with injection 2's calibration values.
                        start_sp = (p_ss_start_sp - controller.p_analog_input_2_F2Min) * controller.p_SP2_range_cnts / controller.p_analog_input_2_SP2Stroke + controller.p_analog_input_2_SP2FwdCnts;
                        p_cycle_status = 10.0;
                        return (int)TickSteps.WaitForScrewPosition2B;
                    }

                case TickSteps.WaitForScrewPosition2B:
                    {
                        // Reads the channel after p_a_screw_position and, like 1B, triggers once
                        // the reading is no longer above start_sp.
                        if (controller.m_in_buf_analog_input_2(controller.p_a_screw_position + 1) > start_sp && p_ss_start_event == StartTrigger.k_ss_SP1 && p_injection_number == Controller.InjectionAssignment.k_Inj2)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_SP1 || p_injection_number != Controller.InjectionAssignment.k_Inj2)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForXioA:
                    {
                        // Waits until any of the three start-of-injection signals is on.
                        if (!controller.p_soi_1_PT && !controller.p_soi_2_PT && !controller.p_soi_3_PT)
                            return step;

                        int trigger_id = p_ss_xio_trigger_id;

                        // A trigger id of 0 or less, or an XIO typed k_Not_used, skips the wait
                        // and triggers at once.
                        if (trigger_id > 0 && controller.p_xio_type(trigger_id - 1) != Controller.XioType.k_Not_used)
                        {
                            // With trigger value 2, span 100 and offset 500 the threshold is 2 *
                            // 15000 / 100 + 500 = 800. Status becomes 114 + id, e.g. 117 for id 3.
                            xio_trigger_val = p_ss_xio_trigger_val * 15000.0 / controller.p_xio_pspan(trigger_id) + controller.p_xio_offset(trigger_id);
                            p_cycle_status = 114 + trigger_id;
                            // The IO entry is the zone index returned for this id plus the p_a_xai
                            // base.
                            IO_index = GetZoneIndexForAiAndPosition(trigger_id) + controller.p_a_xai;
                            return (int)TickSteps.WaitForXioB;
                        }
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForXioB:
                    {
                        // Triggers once the IO value is no longer below the threshold; a NaN
                        // threshold also triggers, since the comparison is then false.
                        if (!(controller.ECAT[0].IO[IO_index].Data < xio_trigger_val))
                            return (int)TickSteps.Triggered;
                        return step;
                    }

                case TickSteps.WaitForDiA:
                    {
                        // Same start-of-injection gate as WaitForXioA.
                        if (!controller.p_soi_1_PT && !controller.p_soi_2_PT && !controller.p_soi_3_PT)
                            return step;

                        int trigger_id = p_ss_xio_trigger_id;

                        // Digital ids are one-based and packed 16 per IO entry. Id 20 gives entry
                        // 19 / 16 = 1 and bit 20 - 16 - 1 = 3, and id 16 gives entry 0, bit 15.
                        // Ids of 0 or less trigger at once.
                        if (trigger_id > 0)
                        {
                            trigger_val = p_ss_xio_trigger_val != 0.0;
                            p_cycle_status = 115 + trigger_id;
                            IO_index = (trigger_id - 1) / 16;
                            bit_position = trigger_id - (IO_index * 16) - 1;
                            IO_index += controller.p_a_xdi;
                            return (int)TickSteps.WaitForDiB;
                        }
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForDiB:
                    {
                        // Triggers when the bit equals the wanted level. Re-reading trigger_val on
                        // each poll lets a change to the step's trigger value take effect during
                        // the wait.
                        if (Models.BitField.Test(controller.ECAT[0].IO[IO_index].Data, bit_position) == trigger_val)
                            return (int)TickSteps.Triggered;
                        trigger_val = p_ss_xio_trigger_val != 0.0;
                        return step;
                    }

                case TickSteps.WaitForEOI1:
                    {
                        // Uses p_soi_1_NT with k_ss_EOI_1; otherwise the same pattern as
                        // WaitForSOI1Trigger.
                        if (!controller.p_soi_1_NT && p_ss_start_event == StartTrigger.k_ss_EOI_1 && p_injection_number == Controller.InjectionAssignment.k_Inj1)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_EOI_1 || p_injection_number != Controller.InjectionAssignment.k_Inj1)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForEOI2:
                    {
                        // Injection 2 counterpart of WaitForEOI1.
                        if (!controller.p_soi_2_NT && p_ss_start_event == StartTrigger.k_ss_EOI_1 && p_injection_number == Controller.InjectionAssignment.k_Inj2)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_EOI_1 || p_injection_number != Controller.InjectionAssignment.k_Inj2)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForMoldOpen:
                    {
                        // Uses p_mold_closed_NT with k_ss_MC_OFF, in the same pattern.
                        if (!controller.p_mold_closed_NT && p_ss_start_event == StartTrigger.k_ss_MC_OFF)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_MC_OFF)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForSOP1:
                    {
                        // Waits only when the extra analog input is configured as
                        // k_extra_analog_imm_SOP and the SOP signal is off. With any other
                        // configuration the step triggers at once, because the mismatch check
                        // below looks only at event and assignment.
                        if (controller.p_inj_3_enabled == Controller.ExtraAIEnabled.k_extra_analog_imm_SOP && !controller.p_sop_PT && p_ss_start_event == StartTrigger.k_ss_trigger_SOPForInj1 && p_injection_number == Controller.InjectionAssignment.k_Inj1)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_trigger_SOPForInj1 || p_injection_number != Controller.InjectionAssignment.k_Inj1)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.WaitForSOP2:
                    {
                        // SOP2 counterpart, which needs k_extra_analog_imm_SOP2 instead.
                        if (controller.p_inj_3_enabled == Controller.ExtraAIEnabled.k_extra_analog_imm_SOP2 && !controller.p_sop_PT && p_ss_start_event == StartTrigger.k_ss_trigger_SOPForInj2 && p_injection_number == Controller.InjectionAssignment.k_Inj2)
                            return step;
                        if (p_ss_start_event != StartTrigger.k_ss_trigger_SOPForInj2 || p_injection_number != Controller.InjectionAssignment.k_Inj2)
                            p_cycle_status = -1.0;
                        return (int)TickSteps.Triggered;
                    }

                case TickSteps.Triggered:
                    {
                        // The cycle is flagged active even for a step that is about to be skipped.
                        p_cycle_active = true;
                        // A -1 from a wait state ends the step without delay, motion or gain
                        // changes.
                        if (p_cycle_status == -1.0)
                            return (int)TickSteps.EndThisStep;

                        // A zero delay skips the timer. Mark starts the interval that WaitForDelay
                        // checks with Timer.
                        if (p_ss_start_delay != 0.0)
                        {
                            Mark();
                            return (int)TickSteps.WaitForDelay;
                        }
                        return (int)TickSteps.CheckForProfile;
                    }

                case TickSteps.WaitForDelay:
                    {
                        if (!Timer(p_ss_start_delay))
                            return step;
                        return (int)TickSteps.CheckForProfile;
                    }

                case TickSteps.CheckForProfile:
                    {
                        if (p_ss_move_type != MoveTo.k_ss_pressure_profile)
                            return (int)TickSteps.RegularMove;

                        // If the motor is already within FullFlow of HomePos no positioning jog is
                        // needed. For example, ActPos 12000 and HomePos 5000 give 7000 <= 8000, so
                        // it resumes directly.
                        FullFlow = (controller.p_closed_pos(iMotor) - controller.p_SynPID_ff_pos_mm) * controller.p_cnts_per_mm(iMotor);
                        if (controller.Motor[MotorNum].ActPos - controller.Motor[MotorNum].HomePos <= FullFlow)
                            return (int)TickSteps.CheckForProfileResume;

                        p_cycle_status = 201.0;
                        // Otherwise it jogs to FullFlow at the maximum programmed velocity, with
                        // mm scaled to counts and divided by 1000 (e.g. 50 * 200 / 1000 = 10). The
                        // jog times are set before Jog is issued.
                        controller.Motor[MotorNum].JogTa = 0.01;
                        controller.Motor[MotorNum].JogTs = 0.0;
                        controller.Motor[MotorNum].ProgJogPos = FullFlow;
                        controller.Motor[MotorNum].JogSpeed = controller.p_max_pgm_vel_Ix16 * controller.p_cnts_per_mm(iMotor) / 1000.0;
                        Jog("=*");
                        // Mark starts the Timer(0.1) wait, so DesVelZero is not checked in the
                        // same call that issued the jog.
                        Mark();
                        return (int)TickSteps.CheckForProfileJogDelay;
                    }

                case TickSteps.CheckForProfileJogDelay:
                    {
                        if (!Timer(0.1))
                            return step;
                        return (int)TickSteps.CheckForProfileWaitForStop;
                    }

                case TickSteps.CheckForProfileWaitForStop:
                    {
                        if (!controller.Motor[MotorNum].DesVelZero)
                            return step;
                        // Once stopped, the jog settings return to the open/close speed, with
                        // JogTa -1.0 replacing the 0.01 used for positioning.
                        controller.Motor[MotorNum].JogTa = -1.0;
                        controller.Motor[MotorNum].JogTs = 0.0;
                        controller.Motor[MotorNum].JogSpeed = controller.p_open_close_speed * controller.p_cnts_per_mm(iMotor) / 1000.0;
                        return (int)TickSteps.CheckForProfileResume;
                    }

                case TickSteps.CheckForProfileResume:
                    {
                        // hGate controllers get the out0 command and others a SynPID jog speed.
                        // Both paths then start SynPID by toggling this motor's start bit.
                        if (controller.is_hGate)
                            controller.Cmd(string.Format("#{0}out0", MotorNum));
                        else
                            controller.Motor[MotorNum].JogSpeed = controller.p_SynPID_Jog_Speed(iMotor) * controller.p_cnts_per_mm(iMotor) / 1000.0;
                        // Selects the trigger time from the all-injection slot when gathering
                        // starts on mold close, otherwise from this motor's injection assignment
                        // cast to an index.
                        p_profile_start_elapsed_sec = controller.Time - controller.startTriggerTimes[(int)(controller.p_start_gather_on_mc ? Controller.InjectionAssignment.k_InjAll : p_injection_number)];
                        // Toggle flips bit iMotor of the start bitfield; WaitForSynPID compares it
                        // with the exec bitfield.
                        Models.BitField.Toggle(ref controller.P[Controller.p_i_bf_start_synpid_from_fw], iMotor);
                        Mark();
                        return (int)TickSteps.PauseForSynPID;
                    }

                case TickSteps.PauseForSynPID:
                    {
                        if (!Timer(0.1))
                            return step;
                        // After the Timer(0.1) pause started by Mark, status 201 is set again for
                        // the handshake wait.
                        p_cycle_status = 201.0;
                        return (int)TickSteps.WaitForSynPID;
                    }

                case TickSteps.WaitForSynPID:
                    {
                        // Waits while XorTest reports true for this motor's bit in the exec and
                        // start bitfields.
                        if (Models.BitField.XorTest(controller.P[Controller.p_i_bf_exec_synpid_from_synpid], controller.P[Controller.p_i_bf_start_synpid_from_fw], iMotor))
                            return step;
                        // After SynPID, the open/close jog speed is restored, and on hGate DacBias
                        // is zeroed.
                        controller.Motor[MotorNum].JogSpeed = controller.p_open_close_speed * controller.p_cnts_per_mm(iMotor) / 1000.0;

                        if (controller.is_hGate)
                            controller.Motor[MotorNum].DacBias = 0.0;

                        // Only the last step closes the pin: hGate by command, others by jogging
                        // to the closed position in counts. JogSpeed is written twice, and the
                        // open/close value is the one set when Jog runs.
                        if (p_ss_ith_step + 1 == p_ss_number_of_steps)
                        {
                            if (controller.is_hGate)
                                controller.Cmd(string.Format("#{0}out+100", MotorNum));
                            else
                            {
                                controller.Motor[MotorNum].JogSpeed = controller.p_max_pgm_vel_Ix16 * controller.p_cnts_per_mm(iMotor) / 1000.0;
                                controller.Motor[MotorNum].ProgJogPos = controller.p_closed_pos(iMotor) * controller.p_cnts_per_mm(iMotor);
                                controller.Motor[MotorNum].JogSpeed = controller.p_open_close_speed * controller.p_cnts_per_mm(iMotor) / 1000.0;
                                Jog("=*");
                            }
                            return (int)TickSteps.WaitForSynPIDNoMotion;
                        }
                        // Steps that are not last call Jog("/") and finish through
                        // WaitForSynPIDEnd.
                        Jog("/");
                        return (int)TickSteps.WaitForSynPIDEnd;
                    }

                case TickSteps.WaitForSynPIDNoMotion:
                    {
                        // Holds status 202 until the closing jog stops, then restores the
                        // open/close speed.
                        if (controller.Motor[MotorNum].DesVelZero)
                        {
                            controller.Motor[MotorNum].JogSpeed = controller.p_open_close_speed * controller.p_cnts_per_mm(iMotor) / 1000.0;
                            return (int)TickSteps.WaitForSynPIDEnd;
                        }
                        p_cycle_status = 202.0;
                        return step;
                    }

                case TickSteps.WaitForSynPIDEnd:
                    {
                        // Records status 203 and ends the step in the same call.
                        p_cycle_status = 203.0;
                        return (int)TickSteps.EndThisStep;
                    }

                case TickSteps.RegularMove:
                    {
                        // Start gains are applied only when the controller needs PID; EndOfMotion
                        // applies the end gains under the same condition.
                        if (controller.p_Controller_Needs_PID)
                        {
                            Motor.Servo.kp = p_ss_P_Start;
                            Motor.Servo.Ki = p_ss_I_Start;
                            Motor.Servo.Kvfb = p_ss_D_Start;
                        }

                        // The step's boost goes into Kfff, and boost_start records when, so the
                        // boost can be dropped later.
                        controller.Motor[MotorNum].Servo.Kfff = p_ss_boost;
                        boost_start = controller.Time;
                        // Jog("/") is issued first if the motor is not in closed loop.
                        if (!controller.Motor[MotorNum].ClosedLoop)
                            Jog("/");
                        // Starts the motion program by command string; MotorNum 2 gives "&2B10R".
                        // Status 21 marks the motion as started.
                        controller.Cmd(string.Format("&{0}B{1}R", MotorNum, iMotor + 8));
                        p_cycle_status = 21.0;
                        return (int)TickSteps.WaitForMotionToComplete;
                    }

                case TickSteps.WaitForMotionToComplete:
                    {
                        // Waits until the coordinate system reports the program running, so the
                        // next state does not take a program that has not started for one that has
                        // finished.
                        if (!Coord.ProgRunning)
                            return step;
                        p_cycle_status = 22.0;
                        return (int)TickSteps.WaitForFollowingError;
                    }

                case TickSteps.WaitForFollowingError:
                    {
                        // While the program runs without a following-error warning, the boost is
                        // cleared once more than p_ss_boost_delay has passed. With the boost
                        // applied at 10.0 and a delay of 0.2, it is cleared on any poll after
                        // 10.2.
                        if (Coord.ProgRunning && !Motor.FeWarn)
                        {
                            if (controller.Motor[MotorNum].Servo.Kfff > 0.0 && controller.Time - boost_start > p_ss_boost_delay)
                                controller.Motor[MotorNum].Servo.Kfff = 0.0;
                            return step;
                        }
                        // When the program stops or a warning appears, the boost is always
                        // cleared. A clean stop goes to EndOfMotion. A warning is counted, the
                        // program is aborted with the "&{n}a" command, and Mark starts a 0.05
                        // wait.
                        controller.Motor[MotorNum].Servo.Kfff = 0.0;
                        if (!Motor.FeWarn)
                            return (int)TickSteps.EndOfMotion;
                        p_fe_total_counter++;
                        controller.Cmd(string.Format("&{0}a", MotorNum));
                        Mark();
                        return (int)TickSteps.WaitForAbortMotion;
                    }

                case TickSteps.WaitForAbortMotion:
                    {
                        if (!Timer(0.05))
                            return step;
                        // With auto recovery, sets up a slow jog back to p_move_to_pos in counts
                        // (7 mm at 1000 counts per mm gives 7000) and starts attempt 1. Without
                        // it, the error is flagged and the end gains are still applied.
                        if (controller.p_FE_Auto_Recovery_Enabled)
                        {
                            p_cycle_status = 23.0;
                            Motor.JogSpeed = 5.0 * p_cnts_per_mm / 1000.0;
                            Motor.ProgJogPos = p_move_to_pos * p_cnts_per_mm;
                            p_fe_ith_recovery = 1;
                            p_fe_recovery_counter++;
                            return (int)TickSteps.WaitForFeRecovery;
                        }
                        p_fe_error = true;
                        return (int)TickSteps.EndOfMotion;
                    }

                case TickSteps.WaitForFeRecovery:
                    {
                        // Attempts 1 and 2 each run A, B and C. C sets the counter to 5 on success
                        // or adds 1 after a warning, so two failures reach 3 and the result is
                        // judged here.
                        if (p_fe_ith_recovery < 3)
                        {
                            Jog("/");
                            Mark();
                            return (int)TickSteps.WaitForFeRecoveryA;
                        }
                        // When HackRecoverFromFeWarn is set the warning is cleared first, so the
                        // recovery counts as successful.
                        if (Motor.HackRecoverFromFeWarn)
                            Motor.FeWarn = false;
                        // Failure sets both error flags, counts it and issues Jog("/"); success
                        // clears them and counts it. Both record status 26 and go to EndOfMotion.
                        if (Motor.FeWarn)
                        {
                            p_fe_error = true;
                            p_pin_fe_recover_failed = true;
                            p_pin_fe_recover_ok = false;
                            p_fe_recovery_notok_counter++;
                            Jog("/");
                        }
                        else
                        {
                            p_fe_error = false;
                            p_pin_fe_recover_failed = false;
                            p_pin_fe_recover_ok = true;
                            p_fe_recovery_ok_counter++;
                        }
                        p_cycle_status = 26.0;
                        return (int)TickSteps.EndOfMotion;
                    }

                case TickSteps.WaitForFeRecoveryA:
                    {
                        // After the 0.05 wait, Jog("=*") starts the jog to the ProgJogPos set in
                        // WaitForAbortMotion.
                        if (!Timer(0.05))
                            return step;
                        Jog("=*");
                        Mark();
                        return (int)TickSteps.WaitForFeRecoveryB;
                    }

                case TickSteps.WaitForFeRecoveryB:
                    {
                        if (!Timer(0.05))
                            return step;
                        p_cycle_status = 25.0;
                        return (int)TickSteps.WaitForFeRecoveryC;
                    }

                case TickSteps.WaitForFeRecoveryC:
                    {
                        // Waits until the jog stops or a warning appears.
                        if (!Motor.DesVelZero && !Motor.FeWarn)
                            return step;
                        if (Motor.FeWarn)
                            p_fe_ith_recovery++;
                        else
                            p_fe_ith_recovery = 5;
                        return (int)TickSteps.WaitForFeRecovery;
                    }

                case TickSteps.EndOfMotion:
                    {
                        // End gains use the same condition as the start gains in RegularMove.
                        if (controller.p_Controller_Needs_PID)
                        {
                            Motor.Servo.kp = p_ss_P_End;
                            Motor.Servo.Ki = p_ss_I_End;
                            Motor.Servo.Kvfb = p_ss_D_End;
                        }
                        return (int)TickSteps.EndThisStep;
                    }

                    case TickSteps.EndThisStep:
                        // ControllLoop then either recomputes ZoneStepIndex for the next step or
                        // finishes the sequence.
                        p_ss_ith_step++;
                        return (int)TickSteps.ControllLoop;

                    case TickSteps.EndAllSteps:
                        {
                            // In keep-pin-closed mode the step count is forced to the total, so
                            // the sequence finishes rather than restarts.
                            if (p_control_mode == ControlMode.k_KeepPinClosedControl)
                                p_ss_ith_step = p_ss_number_of_steps;
                            // A -1 status, or an unfinished sequence such as p_ok_to_move_me going
                            // false at step 2 of 4, restarts at Start without the end command or a
                            // cycle count.
                            if (p_cycle_status == -1)
                                return (int)TickSteps.Start;

                            if (p_ss_ith_step != p_ss_number_of_steps)
                                return (int)TickSteps.Start;

                            if (controller.is_hGate)
                                controller.Cmd(string.Format("#{0}out+100", MotorNum));

                            // The final wait is for mold open when clamp monitoring is enabled
                            // (status 111), otherwise for the end of injection (status 222).
                            if (controller.p_mold_clamped_enabled == true)
                            {
                                p_cycle_status = 111.0;
                                return (int)TickSteps.EndAllStepsWaitForMoldOpen;
                            }
                            p_cycle_status = 222.0;
                            return (int)TickSteps.EndAllStepsWaitForEndOfInjection;
                        }

                case TickSteps.EndAllStepsWaitForMoldOpen:
                    {
                        // Also finishes if clamp monitoring is turned off while waiting.
                        if (!controller.p_mold_closed_PT || !controller.p_mold_clamped_enabled)
                            return (int)TickSteps.EndAllStepsFinal;
                        return step;
                    }

                case TickSteps.EndAllStepsWaitForEndOfInjection:
                    {
                        // Finishes once all three start-of-injection signals are off.
                        if (!controller.p_soi_1_PT && !controller.p_soi_2_PT && !controller.p_soi_3_PT)
                            return (int)TickSteps.EndAllStepsFinal;
                        return step;
                    }

                case TickSteps.EndAllStepsFinal:
                    {
                        // Only fully completed cycles reach this state, which clears the active
                        // flag and counts the cycle.
                        p_cycle_active = false;
                        p_life_time_cycles++;
                        return (int)TickSteps.Start;
                    }

                case TickSteps.KeepPinClosed:
                    {
                        // Acts only in automatic state, with the motor enabled and the pin not
                        // closed; in every case it returns to Start.
                        if (controller.p_active_state == Controller.ActiveState.k_as_automatic && controller.p_enabled(iMotor) &&
                            !CHECK_IF_PIN_CLOSED(controller, iMotor))
                        {
                            switch (controller.p_Controller_Type)
                            {
                                // These controller types jog to the closed position in counts, and
                                // only once homing is complete. A closed position of 10 at 1000
                                // counts per mm gives "=10000".
                                case Controller.ControllerType.k_LeGate1:
                                case Controller.ControllerType.k_LeGate2:
                                case Controller.ControllerType.k_LeGate:
                                case Controller.ControllerType.k_SeGate:
                                    if (controller.Motor[MotorNum].HomeComplete)
                                        Jog(string.Format("={0}", controller.p_closed_pos(iMotor) * controller.p_cnts_per_mm(iMotor)));
                                    break;

                                // hGateDF gets out-100, and every other type gets out+100.
                                case Controller.ControllerType.k_hGateDF:
                                    controller.Cmd(string.Format("#{0}out-100", MotorNum));
                                    break;

                                default:
                                    controller.Cmd(string.Format("#{0}out+100", MotorNum));
                                    break;
                            }
                        }

                        return (int)TickSteps.Start;
                    }

            }
            // Any step value without a case, such as SimulateSynPID, returns 0 and restarts at
            // Start.
            return 0;
        }

        public void Jog(string modifier)
        {
            // Forwards the command with the one-based MotorNum; modifiers used here are "/", "=*"
            // and "=" followed by a position.
            _controller.Jog(MotorNum,modifier);
        }

    }

}
