/*
 * Runs as a tick-driven state machine that serves the requests the HMI posts in
 * controller.p_HMI_New_Parameters. These cover motor and setup parameter loads, the homing check,
 * data-gather restart, control-mode moves, HPU start and stop, counter and error clears, enable
 * changes, manual purge and pin preload. The Start step dispatches on the request. Short jobs
 * finish within that tick and either reset the request to k_HMI_Idle or write a follow-on request
 * that Start picks up on the next tick, so parameter loads flow into setup and then into the
 * homing test. Longer jobs return a TickStep that Tick receives back on later calls, pause with
 * Mark and Timer, and keep the motor index and per-motor preload data in fields between ticks.
 */
using obroRa.Networking.Models;
using System;
using System.Linq;

namespace obroRa.Networking.Firmware
{
    internal class LoadHmiParamsPLC : PLC
    {
        /// <summary>
        /// Steps that Tick moves through, carried between calls as ints; Start dispatches HMI
        /// requests, and the later groups run the gather restart, control-mode move, HPU start,
        /// error clear and preload sequences in the order listed.
        /// </summary>
        private enum TickStep
        {
            Start,
            NewGatherParameters,
            NewGatherParametersDelay,
            NewControlMode,
            NewControlModeWait,
            HpuControl,
            HpuControlStartDelay,
            HpuControlChargeDelay,
            ClearProcessingErrors,
            ClearProcessingErrorsLoop,
            ApplyPreLoad,
            ApplyPreLoadDelay,
            ApplyPreLoadStopLoop,
            ApplyPreLoadStopLoopDelay,
            ApplyPreLoadStopLoopIter,
            ApplyPreLoadStopLoopExit,
            ApplyPreLoadCurrentMotorLoop,
            ApplyPreLoadCurrentCaptureLoop,
            ApplyPreLoadCaptureMotorLoopIter,
            ApplyPreLoadFinish,
        }

        internal override string Name
        {
            get
            {
                return "Load HMI Params";
            }
        }

        /// <summary>
        /// Shows the current step name, and while an error clear is running adds the motor index
        /// and state of that clear in parentheses after it.
        /// </summary>
        protected override string SpecificState
        {
            get
            {
                string state = ((TickStep)Step).ToString();
                if (_clearErrorsState != null)
                {
                    state += string.Format(" ({0}/{1})", _clearErrorsState.iMotor, _clearErrorsState.State);
                }
                return state;
            }
        }

        /// <summary>
        /// Clear-all job created in ClearProcessingErrors and driven until Execute returns true; it
        /// is non-null only while that clear runs, which is what SpecificState tests.
        /// </summary>
        private PLC.CLEAR_ALL_PROCESSING_ERRORS _clearErrorsState = null;
        /// <summary>
        /// Motor loop index kept as a field so the one-motor-per-tick preload loops resume at the
        /// same motor on the next call; the inline loops in other steps reuse and overwrite it.
        /// </summary>
        private int iMotor;
        /// <summary>
        /// One-based motor number for controller.Motor, set to iMotor + 1 wherever it is assigned.
        /// </summary>
        private int MotorNum;
        /// <summary>
        /// Set by the k_test_homing check when an enabled motor has not completed homing.
        /// </summary>
        private bool mustHome;
        /// <summary>
        /// Time allowed for a motor to be driven into the gate until the preload current is
        /// reached; passed to Timer in the capture loop.
        /// </summary>
        private const double timeout_duration_to_limit = 30;
        /// <summary>
        /// Time allowed after the pull-away jog for a motor to stop (DesVelZero); if it is still
        /// moving after this, its preload status becomes failed_to_move_back.
        /// </summary>
        private const double timeout_move_away_limit = 10;
        /// <summary>
        /// Position of the motor being preloaded, in counts from HomePos, refreshed on each tick of
        /// the capture loop.
        /// </summary>
        private double ActualPosition;
        /// <summary>
        /// Travel limit in counts for that motor (p_max_travel in mm times counts per mm); reaching
        /// it ends the preload move.
        /// </summary>
        private double MaxTravel;
        /// <summary>
        /// WarnFeLimit of each preloaded motor, saved before it is zeroed and restored in
        /// ApplyPreLoadFinish; sized for motor indices 0 to 31.
        /// </summary>
        private double[] FeLimit = new double[32];
        /// <summary>
        /// Which motors take part in the current preload; filled in ApplyPreLoad and read by each
        /// later preload step.
        /// </summary>
        private bool[] preload_selected = new bool[32];

        /// <summary>
        /// Runs one step and returns the next. Returning step unchanged makes the same step run
        /// again on the next call, which is how waits on Timer, DesVelZero, clear progress and
        /// motor current are polled without blocking.
        /// </summary>
        public override int Tick(Controller controller, int step)
        {
            switch ((TickStep)step)
            {
                // Start reads the pending HMI request; Idle and unlisted values leave it unchanged
                // and stay here.
                case TickStep.Start:
                    switch (controller.p_HMI_New_Parameters)
                    {
                        case Controller.HmiNewParameters.k_HMI_Idle:
                            return (int)TickStep.Start;

                        // Motor parameter loads apply only to calibrated motors. hGate types store
                        // open travel and the count scale. Other types get a positive position
                        // limit half a mm past max travel, e.g. 8 mm at 500 counts/mm gives (8 +
                        // 0.5) * 500 = 4250 counts.
                        case Controller.HmiNewParameters.k_New_HMI_Motor_Parms:
                        case Controller.HmiNewParameters.k_HMI_Int_Initialize:
                            for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                            {
                                if (controller.p_calibration_status(iMotor) == Controller.CalibrationStatus.k_cal_status_OK)
                                {
                                    MotorNum = iMotor + 1;
                                    if( controller.is_hGate ) // preload_nuGate
                                    {
                                        // Stores the closed-minus-opened count span per millimetre
                                        // of travel (the calibrated open travel, as homing does).
                                        // For example, a 4000-count span over 8 mm gives 500.
                                        controller.P[Controller.ControllerVariable.open_travel + iMotor] = 
                                            (controller.p_nuGate_Closed_Cnts(iMotor) - controller.p_nuGate_Opened_Cnts(iMotor)) / controller.p_max_travel(iMotor);
                                        controller.Motor[MotorNum].CoordSf[6] = controller.p_cnts_per_mm(iMotor);
                                    }
                                    else
                                    {
                                        controller.Motor[MotorNum].MaxPos = (controller.p_max_travel(iMotor) + 0.5) * controller.p_cnts_per_mm(iMotor);
                                    }
                                }
                            }
                            // Chains the next request instead of going to Idle. hGate or an
                            // internal initialize runs k_New_Setup_Parameters on the next tick,
                            // which then leads to k_test_homing; a plain HMI motor parameter load
                            // goes straight to the homing test.
                            if (controller.is_hGate ||
                                    controller.p_HMI_New_Parameters == Controller.HmiNewParameters.k_HMI_Int_Initialize)
                            {
                                controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_New_Setup_Parameters; // Skip homing for opening
                            }
                            else
                            {
                                controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_test_homing;
                            }
                            return (int)TickStep.Start;

                        // Converts setup values from mm to counts for every motor, calibrated or
                        // not; e.g. a max program velocity of 100 at 500 counts/mm gives MaxSpeed
                        // 100 * 500 / 1000 = 50.
                        case Controller.HmiNewParameters.k_New_Setup_Parameters:
                            for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                            {
                                MotorNum = iMotor + 1;
                                controller.Motor[MotorNum].MaxSpeed = controller.p_max_pgm_vel_Ix16
                                        * controller.p_cnts_per_mm(iMotor) / 1000;
                                controller.Motor[MotorNum].SetPinLimitsFromSetup();
                                // hGate types run with zero in-position band and zero
                                // following-error limits; other types scale the mm tolerances,
                                // e.g. a p_wfe of 0.5 at 500 counts/mm gives WarnFeLimit 250.
                                if( controller.is_hGate )
                                {
                                    controller.Motor[MotorNum].InPosBand = 0; // preload_nuGate
                                    controller.Motor[MotorNum].WarnFeLimit = 0; // preload_nuGate
                                    controller.Motor[MotorNum].FatalFeLimit = 0; // preload_nuGate
                                }
                                else
                                {
                                    controller.Motor[MotorNum].InPosBand = controller.p_in_position_band
                                            * controller.p_cnts_per_mm(iMotor);
                                    controller.Motor[MotorNum].WarnFeLimit = controller.p_wfe
                                            * controller.p_cnts_per_mm(iMotor);
                                    controller.Motor[MotorNum].FatalFeLimit = controller.p_ffe
                                            * controller.p_cnts_per_mm(iMotor);
                                }
                            }
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_test_homing;
                            return (int)TickStep.Start;

                        // The loop stops at the first enabled motor whose HomeComplete is false;
                        // disabled motors never require homing.
                        case Controller.HmiNewParameters.k_test_homing:
                            mustHome = false;
                            for (iMotor = 0; iMotor < controller.p_num_motors && !mustHome; ++iMotor)
                            {
                                if (controller.p_enabled(iMotor))
                                {
                                    mustHome = !controller.Motor[iMotor + 1].HomeComplete;
                                }
                            }
                            // With every enabled motor homed, the system is marked initialized and
                            // PLCs 3 and 7 plus all motion PLCs are enabled; otherwise it is set
                            // to wait for homing.
                            if (!mustHome)
                            {
                                controller.p_system_initialized = Controller.SystemInitializedState.k_si_system_initialized;
                                controller.EnablePLC(new int[] { 3, 7 });
                                ENABLE_ALL_MOTION_PLC(controller);
                            }
                            else
                            {
                                // On hGate types each motor up to p_num_motors gets an out0
                                // command before the wait-to-home state is set.
                                for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                                {
                                    if (controller.is_hGate)
                                    {
                                        controller.Cmd(string.Format("#{0}out0", iMotor + 1)); // preload_nuGate
                                    }
                                }
                                controller.p_system_initialized = Controller.SystemInitializedState.k_si_waiting_to_home;
                            }
                            // Both branches end the request chain here.
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                            return (int)TickStep.Start;

                        // These three requests run in later steps; the request value stays set
                        // until those steps reset it to Idle, and Start is not reached meanwhile.
                        case Controller.HmiNewParameters.k_New_Gather_Parameters:
                            return (int)TickStep.NewGatherParameters;

                        case Controller.HmiNewParameters.k_New_Control_Mode:
                            return (int)TickStep.NewControlMode;

                        case Controller.HmiNewParameters.k_HPU_Control:
                            return (int)TickStep.HpuControl;

                        // Math.Round rounds halves to even, so a DAC limit of 2.5 becomes 2 and
                        // 3.5 becomes 4; the same value goes to every motor.
                        case Controller.HmiNewParameters.k_set_Ix69:
                            for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                            {
                                controller.Motor[iMotor + 1].MaxDac = (int)Math.Round(
                                        controller.p_max_DAC_output_Ix69);
                            }
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                            return (int)TickStep.Start;

                        // CLEAR_ALL_COUNTERS handles k_clear_Counters, while
                        // k_clear_Cycle_Counters only zeroes p_cycle_counter.
                        case Controller.HmiNewParameters.k_clear_Counters:
                            CLEAR_ALL_COUNTERS(controller);
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                            return (int)TickStep.Start;

                        case Controller.HmiNewParameters.k_clear_Cycle_Counters:
                            controller.p_cycle_counter = 0;
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                            return (int)TickStep.Start;

                        case Controller.HmiNewParameters.k_clear_processing_errors:
                            return (int)TickStep.ClearProcessingErrors;

                        // Scans p_max_motors rather than p_num_motors, and acts only on motors
                        // whose enabled flag differs from the latch, so a repeated request without
                        // a change moves nothing; the latch is updated first so each change is
                        // handled once.
                        case Controller.HmiNewParameters.k_HMI_enabled_changed:
                            for (iMotor = 0; iMotor < controller.p_max_motors; iMotor++)
                            {
                                if (controller.p_enabled(iMotor) != controller.p_enabled_latch[iMotor])
                                {
                                    controller.p_enabled_latch[iMotor] = controller.p_enabled(iMotor);
                                    // A newly enabled motor gets a jog stop, has ok_to_move_me
                                    // cleared, and has its motor PLC and control bit enabled; a
                                    // disabled motor gets a k command and has its PLC and bit
                                    // cleared.
                                    if (controller.p_enabled(iMotor))
                                    {
                                        controller.p_ok_to_move_me[iMotor] = false;
                                        controller.Jog(iMotor + 1, "/");
                                        controller.EnableMotorPLC(iMotor);
                                        controller.p_bf_enable_motor_control = BitField.SetTo(
                                                controller.p_bf_enable_motor_control, iMotor, true);
                                    }
                                    else
                                    {
                                        controller.Cmd(string.Format("#{0}k", iMotor + 1));
                                        controller.DisableMotorPLC(iMotor);
                                        controller.p_bf_enable_motor_control = BitField.SetTo(
                                                controller.p_bf_enable_motor_control, iMotor, false);
                                    }
                                }
                            }
                            // Re-runs the homing test so that a newly enabled, unhomed motor puts
                            // the system back into waiting to home.
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_test_homing;
                            return (int)TickStep.Start;

                        // Purge start sets the inhibit and disables the motor PLC and control bit
                        // of every motor up to p_max_motors; Finish clears the inhibit and enables
                        // all of them again, whatever their enabled setting.
                        case Controller.HmiNewParameters.k_Manual_Purge_Start:
                            controller.temp_Purge_inhibit = true;
                            for (int iMotor = 0; iMotor < controller.p_max_motors; iMotor++)
                            {
                                controller.DisableMotorPLC(iMotor);
                                controller.p_bf_enable_motor_control = BitField.SetTo(controller.p_bf_enable_motor_control, iMotor, false);
                            }
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                            return (int)TickStep.Start;
                        case Controller.HmiNewParameters.k_Manual_Purge_Finish:
                            controller.temp_Purge_inhibit = false;
                            for (int iMotor = 0; iMotor < controller.p_max_motors; iMotor++)
                            {
                                controller.EnableMotorPLC(iMotor);
                                controller.p_bf_enable_motor_control = BitField.SetTo(controller.p_bf_enable_motor_control, iMotor, true);
                            }
                            controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                            return (int)TickStep.Start;

                        case Controller.HmiNewParameters.k_Apply_Pre_Load:
                            return (int)TickStep.ApplyPreLoad;

                        default:
                            return (int)TickStep.Start;
                    }

                // PLC 3 is disabled, then enabled again after Timer(1), before the request is
                // cleared.
                case TickStep.NewGatherParameters:
                    controller.DisablePLC(3);
                    Mark();
                    return (int)TickStep.NewGatherParametersDelay;

                case TickStep.NewGatherParametersDelay:
                    if (!Timer(1))
                        return step;
                    controller.EnablePLC(3);
                    controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                    return (int)TickStep.Start;

                // Stays in this step while any of p_soi_1_PT, p_soi_2_PT or p_soi_3_PT is set, so
                // the mode change waits until all three are clear.
                case TickStep.NewControlMode:
                    if (controller.p_soi_1_PT || controller.p_soi_2_PT || controller.p_soi_3_PT)
                        return step;
                    for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                    {
                        if (controller.p_enabled(iMotor))
                        {
                            if (controller.p_control_mode(iMotor)
                                    == Controller.ControlMode.k_KeepPinClosedControl)
                            {
                                // SeGate is handled like the LeGate types. These
                                // move by position jog to the closed point, and only after homing.
                                if (controller.p_Controller_Type == Controller.ControllerType.k_LeGate1
                                        || controller.p_Controller_Type == Controller.ControllerType.k_LeGate2
                                        || controller.p_Controller_Type == Controller.ControllerType.k_LeGate
                                        || controller.p_Controller_Type == Controller.ControllerType.k_SeGate
                                        )
                                {
                                    // Jogs to the absolute closed position in counts, e.g. 6 mm at
                                    // 500 counts/mm gives "=3000"; motors that are not homed are
                                    // not moved.
                                    MotorNum = iMotor + 1;
                                    if (controller.Motor[MotorNum].HomeComplete)
                                    {
                                        controller.Jog(MotorNum, string.Format("={0}", controller.p_closed_pos(iMotor)
                                            * controller.p_cnts_per_mm(iMotor)));
                                    }
                                }
                                else
                                {
                                    // Other controller types move only when ok_to_move_me is set,
                                    // using an out+100 command, or out-100 for k_hGateDF.
                                    if (controller.p_ok_to_move_me[iMotor])
                                    {
                                        MotorNum = iMotor + 1;
                                        if( controller.p_Controller_Type == Controller.ControllerType.k_hGateDF )
                                        {
                                            // preload_nuGate
                                            controller.Cmd(string.Format("#{0}out-100", MotorNum));
                                        }
                                        else
                                        {
                                            controller.Cmd(string.Format("#{0}out+100", MotorNum));
                                        }
                                    }
                                }
                            }
                        }
                    }
                    // Waits Timer(1) before clearing the request to Idle, so Start takes no new
                    // request during that time.
                    Mark();
                    return (int)TickStep.NewControlModeWait;

                case TickStep.NewControlModeWait:
                    if (!Timer(1))
                        return step;
                    controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                    return (int)TickStep.Start;

                // When HPU control is off, the HPU is not available, or the temperature alarm flag
                // is set, the run command is dropped and the HPU is reported off.
                case TickStep.HpuControl:
                    if (!controller.p_HPU_control || !controller.p_HPU_available
                            || controller.m_in_buf_imm_temp_alarm)
                    {
                        Set_HPU_Run_Cmd(controller, false);
                        controller.p_HPU_is_on = false;
                        controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                        return (int)TickStep.Start;
                    }
                    // Otherwise the run command is set, and the motor-running status bit is
                    // checked after Timer(5).
                    Set_HPU_Run_Cmd(controller, true);
                    Mark();
                    return (int)TickStep.HpuControlStartDelay;

                case TickStep.HpuControlStartDelay:
                    if (!Timer(5))
                        return step;
                    // If the running bit is absent after the start delay, the HPU is stopped and
                    // reported off.
                    if (!BitField.Test(controller.Ecat_IMM_Status, Controller.ImmStatusBit_HpuMotorRunning))
                    {
                        Set_HPU_Run_Cmd(controller, false);
                        controller.p_HPU_is_on = false;
                        controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                        return (int)TickStep.Start;
                    }
                    // Should be in this state because config D1 was not changed. Use the pump feedback
                    // as it is. For instance, if the HPU motor wiring is incorrect, this value may be
                    // different than what is commanded to the IMM. For robustness (i.e., debug), do
                    // not attempt to be smart about checking or setting IMM_IO. Just report what we
                    // know regarding the pump.
                    if (!controller.p_HPU_acc_charged_enabled)
                    {
                        controller.p_HPU_is_on = true;
                        controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                        return (int)TickStep.Start;
                    }
                    // With accumulator charging enabled, the running bit is checked again after a
                    // further Timer(15) and decides the reported state.
                    Mark();
                    return (int)TickStep.HpuControlChargeDelay; // Wait for charged

                case TickStep.HpuControlChargeDelay:
                    if (!Timer(15))
                        return step;
                    if (BitField.Test(controller.Ecat_IMM_Status, Controller.ImmStatusBit_HpuMotorRunning))
                    {
                        controller.p_HPU_is_on = true;
                    }
                    else
                    {
                        Set_HPU_Run_Cmd(controller, false);
                        controller.p_HPU_is_on = false;
                    }
                    controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                    return (int)TickStep.Start;

                // Builds a clear job for all injection assignments and drops the PM hardware error
                // flag; ClearProcessingErrorsLoop then calls Execute once per tick, passing this
                // PLC, until it returns true.
                case TickStep.ClearProcessingErrors:
                    _clearErrorsState = new CLEAR_ALL_PROCESSING_ERRORS(Controller.InjectionAssignment.k_InjAll);
                    controller.m_in_buf_imm_hasPMError = false; // PM_Hardware_Error_Clear
                    return (int)TickStep.ClearProcessingErrorsLoop;

                case TickStep.ClearProcessingErrorsLoop:
                    if (!_clearErrorsState.Execute(controller, this)) { return step; }
                    // Clearing the field removes the clear progress from SpecificState.
                    _clearErrorsState = null;
                    controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                    return (int)TickStep.Start;

                // A motor is left out of the preload unless it is calibrated OK, enabled and
                // fitted with a tapered pin; when preload_use_selection is Idle or k_motor_home,
                // it must also be selected on the HMI.
                case TickStep.ApplyPreLoad:
                    for (iMotor = 0; iMotor < controller.p_num_motors; ++iMotor)
                    {
                        if (controller.p_calibration_status(iMotor) != Controller.CalibrationStatus.k_cal_status_OK)
                        {
                            preload_selected[iMotor] = false;
                            continue;
                        }
                        if (!controller.p_enabled(iMotor))
                        {
                            preload_selected[iMotor] = false;
                            continue;
                        }
                        if (controller.p_pin_type(iMotor) != Controller.PinType.k_Tapered)
                        {
                            preload_selected[iMotor] = false;
                            continue;
                        }
                        // For these requests, only the selected motors get the preload.
                        if (controller.preload_use_selection == Controller.HmiNewParameters.k_HMI_Idle ||
                            controller.preload_use_selection == Controller.HmiNewParameters.k_motor_home)
                        {
                                if (!controller.p_selected(iMotor))
                                {
                                    preload_selected[iMotor] = false;
                                    continue;
                                }
                        }
                        // Each chosen motor gets MaxPos and MinPos of 0, its WarnFeLimit saved to
                        // FeLimit and set to 0, Servo.MaxInt of 0, and a jog speed of counts per
                        // mm / 1000 (500 counts/mm gives 0.5); Finish restores the position limits
                        // and WarnFeLimit.
                        MotorNum = iMotor + 1;
                        controller.Motor[MotorNum].MaxPos = 0;
                        controller.Motor[MotorNum].MinPos = 0;
                        FeLimit[iMotor] = controller.Motor[MotorNum].WarnFeLimit;
                        controller.Motor[MotorNum].WarnFeLimit = 0;
                        controller.Motor[MotorNum].Servo.MaxInt = 0;
                        controller.Motor[MotorNum].JogSpeed = controller.P[Controller.p_i_cnts_per_mm + iMotor] / 1000;
                        preload_selected[iMotor] = true;
                    }

                    // First pull axial pin away from the nuGate so that it has room to move. This is
                    // so that the motor does not bite into the nuGate.

                    for( iMotor = 0; iMotor < controller.p_num_motors; iMotor++ )
                    {
                        if (preload_selected[iMotor])
                        {
                            MotorNum = iMotor + 1;
                            // Position in mm from home, e.g. ActPos - HomePos of 3010 at 500
                            // counts/mm is 6.02 mm.
                            double actPos = (controller.Motor[MotorNum].ActPos 
                                    - controller.Motor[MotorNum].HomePos) / controller.p_cnts_per_mm(iMotor);
                            // Within p_led_tol of the closed position, the pin is jogged back by
                            // one mm's worth of counts; when it is below p_led_tol from home, it
                            // is jogged forward by three mm's worth.
                            if (Math.Abs(actPos - controller.p_closed_pos(iMotor)) < controller.p_led_tol)
                            {
                                controller.Jog(MotorNum, string.Format("^{0}", -controller.p_cnts_per_mm(iMotor)));
                            }
                            if (actPos < controller.p_led_tol)
                            {
                                controller.Jog(MotorNum, string.Format("^{0}", 3 * controller.p_cnts_per_mm(iMotor)));
                            }
                        }
                    }

                    // The Timer(0.1) wait runs before the per-motor stop checks, which read
                    // DesVelZero.
                    Mark();
                    return (int)TickStep.ApplyPreLoadDelay;

                case TickStep.ApplyPreLoadDelay:
                    if (!Timer(0.1))
                        return step;
                    iMotor = 0;
                    return (int)TickStep.ApplyPreLoadStopLoop;

                // Handles one motor per pass. Unselected motors are skipped without touching their
                // preload status; a selected motor is marked k_preload_init and its timeout is
                // started.
                case TickStep.ApplyPreLoadStopLoop:
                    if( iMotor >= controller.p_num_motors )
                    {
                        return (int)TickStep.ApplyPreLoadStopLoopExit;
                    }
                    if (!preload_selected[iMotor])
                    {
                        return (int)TickStep.ApplyPreLoadStopLoopIter;
                    }
                    Mark();
                    controller.P[Controller.p_i_preload_status + iMotor] = (int)Controller.PreloadStatus.k_preload_init; // preload_nuGate
                    return (int)TickStep.ApplyPreLoadStopLoopDelay;

                case TickStep.ApplyPreLoadStopLoopDelay:
                    MotorNum = iMotor + 1;
                    // Waits until the motor's desired velocity is zero or timeout_move_away_limit
                    // passes; a motor still moving at the timeout is marked failed_to_move_back
                    // and gets no preload push.
                    if (!controller.Motor[MotorNum].DesVelZero && !Timer(timeout_move_away_limit))
                    {
                        return step;
                    }
                    controller.P[Controller.p_i_preload_status + iMotor]
                                = (!controller.Motor[MotorNum].DesVelZero) // preload_nuGate
                                ? (int)Controller.PreloadStatus.k_preload_failed_to_move_back // preload_nuGate
                                : (int)Controller.PreloadStatus.k_preload_status_OK; // preload_nuGate
                    return (int)TickStep.ApplyPreLoadStopLoopIter;

                case TickStep.ApplyPreLoadStopLoopIter:
                    iMotor++;
                    return (int)TickStep.ApplyPreLoadStopLoop;

                case TickStep.ApplyPreLoadStopLoopExit:
                    iMotor = 0;
                    return (int)TickStep.ApplyPreLoadCurrentMotorLoop;

                // Only motors whose status is OK and that are selected are pushed; the status is
                // tested before the selection.
                case TickStep.ApplyPreLoadCurrentMotorLoop:
                    if (iMotor >= controller.p_num_motors)
                    {
                        return (int)TickStep.ApplyPreLoadFinish;
                    }
                    if( controller.P[Controller.p_i_preload_status + iMotor] 
                            != (int)Controller.PreloadStatus.k_preload_status_OK ) // preload_nuGate
                    {
                        return (int)TickStep.ApplyPreLoadCaptureMotorLoopIter;
                    }
                    if (!preload_selected[iMotor])
                    {
                        return (int)TickStep.ApplyPreLoadCaptureMotorLoopIter;
                    }
                    // Records the start position and the travel limit in counts (e.g. 8 mm at 500
                    // counts/mm gives MaxTravel 4000), starts a relative jog of 100000 counts, and
                    // marks the timeout start.
                    MotorNum = iMotor + 1;
                    ActualPosition = controller.Motor[MotorNum].ActPos - controller.Motor[MotorNum].HomePos;
                    MaxTravel = controller.p_max_travel(iMotor) * controller.p_cnts_per_mm(iMotor);
                    controller.Jog(MotorNum, "^100000");
                    Mark();
                    return (int)TickStep.ApplyPreLoadCurrentCaptureLoop;

                case TickStep.ApplyPreLoadCurrentCaptureLoop:
                    // Keeps pushing while the absolute motor current is below this motor's preload
                    // setting, the timeout has not passed and the position is below MaxTravel,
                    // refreshing the position each tick.
                    if (Math.Abs(controller.P[Controller.p_i_motor_current + iMotor]) 
                                < controller.P[Controller.p_i_pre_load + iMotor] // preload_nuGate
                            && !Timer(timeout_duration_to_limit) 
                            && ActualPosition < MaxTravel)
                    {
                        ActualPosition = controller.Motor[MotorNum].ActPos - controller.Motor[MotorNum].HomePos;
                        return step;
                    }
                    // On exit the jog is stopped and the cause is recorded, tested in this order:
                    // max travel, then timeout, otherwise the current reached the preload.
                    controller.Jog(MotorNum, "/");
                    if (ActualPosition >= MaxTravel)
                    {
                        controller.P[Controller.p_i_preload_status + iMotor] 
                                = (int)Controller.PreloadStatus.k_preload_reached_max_travel; // preload_nuGate
                    }
                    else if (Timer(timeout_duration_to_limit))
                    {
                        controller.P[Controller.p_i_preload_status + iMotor] 
                                = (int)Controller.PreloadStatus.k_preload_failed_to_find_gate; // preload_nuGate
                    }
                    else
                    {
                        controller.P[Controller.p_i_preload_status + iMotor] 
                                = (int)Controller.PreloadStatus.k_preload_status_OK; // preload_nuGate
                    }
                    // Only a successful preload stores the stopped position, in mm from home, as
                    // the motor's closed position.
                    if (controller.P[Controller.p_i_preload_status + iMotor] == (int)Controller.PreloadStatus.k_preload_status_OK) // preload_nuGate
                    {
                        controller.P[Controller.p_i_closed_pos + iMotor]
                                = (controller.Motor[MotorNum].ActPos 
                                - controller.Motor[MotorNum].HomePos) / controller.p_cnts_per_mm(iMotor); // preload_nuGate
                    }
                    return (int)TickStep.ApplyPreLoadCaptureMotorLoopIter;

                case TickStep.ApplyPreLoadCaptureMotorLoopIter:
                    iMotor++;
                    return (int)TickStep.ApplyPreLoadCurrentMotorLoop;

                case TickStep.ApplyPreLoadFinish:
                    // Restores each preloaded motor's MaxPos to half a mm past max travel, MinPos
                    // to half a mm below home (-250 counts at 500 counts/mm), and WarnFeLimit to
                    // its saved value.
                    for (iMotor = 0; iMotor < controller.p_num_motors; ++iMotor)
                    {
                        if (preload_selected[iMotor])
                        {
                            MotorNum = iMotor + 1;
                            controller.Motor[MotorNum].MaxPos = (controller.p_max_travel(iMotor) + 0.5) * controller.p_cnts_per_mm(iMotor); // preload_nuGate
                            controller.Motor[MotorNum].MinPos = -0.5 * controller.p_cnts_per_mm(iMotor); // preload_nuGate
                            controller.Motor[MotorNum].WarnFeLimit = FeLimit[iMotor]; // preload_nuGate
                        }
                    }
                    // Writing preload_use_selection back as the request means Start handles that
                    // value on its next tick.
                    controller.p_HMI_New_Parameters = controller.preload_use_selection; // signal our completion to the GUI.
                    return (int)TickStep.Start;

                // Unrecognised step values restart at Start.
                default:
                    return (int)TickStep.Start;
            }
        }
    }
}
