/*
 * Runs as a repeating step machine that, on each pass, works out the two IMM handshake outputs,
 * ready and error, and writes them to the EtherCAT IO words at p_a_imm_ready and p_a_imm_ready +
 * 1. Start derives both from e-stop, safety gates, temperature, move-start timeouts,
 * initialization and HPU state, then branches on whether any following error is active. The FE
 * path can wait for a trigger and a delay, then close each faulted pin in turn while in automatic,
 * and FEEnd applies the FE signal settings. Finish adds the SS-not-done, calibration, temperature
 * and PM checks, writes the outputs and loops back to Start. The fields iMotor, motorNum,
 * _set_ready and _set_error carry state between the steps of one pass.
 */
using System;
using obroRa.Networking.Models;

namespace obroRa.Networking.Firmware
{
    internal class ErrorSignalPLC : PLC
    {
        /// <summary>
        /// Zero-based motor index shared by the Start scan, the pin-closing loop and the Finish
        /// scans; SpecificState reports it plus one while a kill delay runs.
        /// </summary>
        int iMotor;
        /// <summary>
        /// One-based motor number (iMotor + 1) used for Motor[] and command strings; it must stay
        /// paired with iMotor between FEStep3Loop and FEStep3KillMotorDelay.
        /// </summary>
        int motorNum;
        /// <summary>
        /// Output values built up during one pass: Start resets them to ready and no error, later
        /// steps can only lower ready or raise error, and Finish writes them out.
        /// </summary>
        int _set_ready;
        int _set_error;

        /// <summary>
        /// Values written as the IO data of the ready and error outputs.
        /// </summary>
        const int k_System_Not_Ready = 0;
        const int k_System_Ready = 1;
        const int k_System_Error_Off = 0;
        const int k_System_Error_On = 1;

        public const bool k_estop_pressed = false;
        public const bool k_gates_opened = false;

        enum TickStep
        {
            Start,
            FEActive,
            FEWaitForMC,
            FEWaitForSOI,
            FETriggerDelay,
            FEStep2,
            FEWaitForMO,
            FEWaitForEOI,
            FEStep3,
            FEStep3Loop,
            FEStep3KillMotorDelay,
            FEStep3LoopIter,
            FEEnd,
            FEInactive,
            Finish,
        }

        internal override string Name
        {
            get { return "Error Signal"; }
        }

        protected override string SpecificState
        {
            get
            {
                string ret = ((TickStep)Step).ToString();

                // Example: with iMotor at 2 during the kill delay the state reads
                // "FEStep3KillMotorDelay/Motor 3".
                if (Step == (int)TickStep.FEStep3KillMotorDelay)
                    ret += string.Format("/Motor {0}", iMotor + 1);

                return ret;
            }
        }

        /// <summary>
        /// Returns the next step; a step that must wait returns itself, so each call does one
        /// step's work. An unknown step returns 0, which is Start.
        /// </summary>
        public override int Tick(Controller controller, int step)
        {
            switch ((TickStep)step)
            {
                case TickStep.Start:
                    controller.plc_2_status = 0;
                    // Reset on every pass so the outputs reflect only this pass's conditions.
                    iMotor = 0;
                    motorNum = 0;
                    _set_ready = k_System_Ready;
                    _set_error = k_System_Error_Off;

                    // Check e-stop
                    if (!controller.m_in_buf_imm_estop)
                    {
                        _set_ready = k_System_Not_Ready;
                        _set_error = k_System_Error_On;

                        // With the e-stop input low the HPU is also marked off and its run command
                        // dropped, but only where an HPU is available.
                        if (controller.p_HPU_available)
                        {
                            controller.p_HPU_is_on = false;
                            Set_HPU_Run_Cmd(controller, false);
                        }
                    }

                    // Check safety/temperature
                    if (!controller.m_in_buf_imm_safety_gates || controller.p_move_start_failed || controller.m_in_buf_imm_temp_alarm || controller.temp_Purge_inhibit ||
                        controller.p_system_initialized != Controller.SystemInitializedState.k_si_system_initialized)
                    {
                        _set_ready = k_System_Not_Ready;
                        _set_error = k_System_Error_On;
                    }

                    // On the hGateDF type an available HPU that is not running also blocks
                    // readiness.
                    if (controller.p_Controller_Type == Controller.ControllerType.k_hGateDF && controller.p_HPU_available && !controller.p_HPU_is_on)
                    {
                        _set_ready = k_System_Not_Ready;
                        _set_error = k_System_Error_On;
                    }

                    // Each move_started_check entry above zero is a deadline in controller.Time;
                    // an entry whose deadline has passed is cleared, so it is reported only once.
                    if (controller.move_started_check[0] > 0 || controller.move_started_check[1] > 0 || controller.move_started_check[2] > 0)
                    {
                        bool FAILED = false;
                        for (int i = 0; i < 3; i++)
                        {
                            if (controller.move_started_check[i] > 0)
                            {
                                if (controller.move_started_check[i] < controller.Time)
                                {
                                    controller.move_started_check[i] = 0;
                                    FAILED = true;
                                }
                            }
                        }

                        // A timeout counts as a start failure only if every enabled motor not in
                        // KeepPinClosed mode is still within p_move_started_band of its closed
                        // position; the first motor farther away clears FAILED and ends the scan.
                        // Example: ActPos 12000, HomePos 2000 and 1000 counts/mm give 10 mm; with
                        // closed position 10 and band 0.5 the gap is 0, so FAILED stays set.
                        if (FAILED)
                        {
                            iMotor = 0;

                            while (iMotor < controller.p_num_motors && FAILED)
                            {
                                if (controller.p_enabled(iMotor))
                                {
                                    if (controller.p_control_mode(iMotor) != Controller.ControlMode.k_KeepPinClosedControl)
                                    {
                                        motorNum = iMotor + 1;
                                        // Motor[] is indexed one-based by motorNum while the p_
                                        // accessors take the zero-based iMotor.
                                        var position_mm = ((controller.Motor[motorNum].ActPos - controller.Motor[motorNum].HomePos) / controller.p_cnts_per_mm(iMotor));
                                        if (Math.Abs(position_mm - controller.p_closed_pos(iMotor)) > controller.p_move_started_band)
                                            FAILED = false;
                                    }
                                }

                                iMotor++;
                            }

                            // Written only when a deadline expired; the stored value also feeds
                            // the safety check above on the next pass.
                            controller.p_move_start_failed = FAILED;                            
                        }
                    }

                    // Check if all pins are disabled
                    var allPinsDisabled = true;

                    for (int i = 0; i < controller.p_num_motors; i++)
                    {
                        if (controller.p_enabled(i))
                        {
                            allPinsDisabled = false;
                            break;
                        }
                    }

                    // With no enabled pin the system is not ready, but the error output is left as
                    // it is.
                    if (allPinsDisabled)
                    {
                        _set_ready = k_System_Not_Ready;
                        controller.p_all_pins_disabled = true;
                    }
                    else
                        controller.p_all_pins_disabled = false;

                    // The FE branch is chosen only after all Start checks, so FE handling can only
                    // add to their result.
                    if (!CHECK_IF_ANY_FOLLOWING_ERROR_IS_ACTIVE(controller))
                    {
                        return (int)TickStep.FEInactive;
                    }

                    return (int)TickStep.FEActive;

                case TickStep.FEActive:
                    controller.plc_2_status = 4;
                    // With both FE signals off and close-on-FE off there is nothing to do, so the
                    // signal path is skipped.
                    if (!controller.p_SetNotReadyOnFE && !controller.p_SetErrorOnFE && !controller.p_close_pins_on_FE)
                    {
                        return (int)TickStep.Finish;
                    }

                    // p_SetFEdelay_latch makes the trigger wait and delay happen once per stretch
                    // of active following error; later passes go straight to FEStep2 until
                    // FEInactive clears it.
                    if (!controller.p_SetFEdelay_latch)
                    {
                        controller.p_SetFEdelay_latch = true;
                        // k_FeOnMO waits for p_mold_closed_NT and any other non-immediate trigger
                        // waits for an SOI flag; both then run the p_SetFEDelay timer.
                        switch (controller.p_SetFESignalTrigger)
                        {
                            case Controller.FESignalTrigger.k_FeImmediately:
                                return (int)TickStep.FEStep2;

                            case Controller.FESignalTrigger.k_FeOnMO:
                                controller.plc_2_status = 5;
                                return (int)TickStep.FEWaitForMC;

                            default:
                                controller.plc_2_status = 7;
                                return (int)TickStep.FEWaitForSOI;
                        }
                    }
                    else
                        return (int)TickStep.FEStep2;

                case TickStep.FEWaitForMC:
                    // The wait also ends as soon as the state leaves automatic, so leaving
                    // automatic cannot hold the machine here.
                    if (!controller.p_mold_closed_NT && controller.p_active_state == Controller.ActiveState.k_as_automatic)
                        return (int)TickStep.FEWaitForMC;

                    // Mark() is called right before each step that polls Timer, as here for
                    // FETriggerDelay.
                    Mark();
                    return (int)TickStep.FETriggerDelay;

                case TickStep.FEWaitForSOI:
                    if (!controller.p_soi_1_NT && !controller.p_soi_2_NT && !controller.p_soi_3_NT && controller.p_active_state == Controller.ActiveState.k_as_automatic)
                        return (int)TickStep.FEWaitForSOI;

                    Mark();
                    return (int)TickStep.FETriggerDelay;

                case TickStep.FETriggerDelay:
                    if (!Timer(controller.p_SetFEDelay))
                        return (int)TickStep.FETriggerDelay;

                    return (int)TickStep.FEStep2;

                case TickStep.FEStep2:
                    controller.plc_2_status = 12;

                    // Pin closing runs only when p_close_pins_on_FE is set and the state is
                    // automatic; otherwise only the FE signals are applied in FEEnd.
                    if (!controller.p_close_pins_on_FE || controller.p_active_state != Controller.ActiveState.k_as_automatic)
                        return (int)TickStep.FEEnd;

                    controller.plc_2_status = 13;

                    // The k_FeOnEOI and k_FeOnMO triggers wait again for their flag before closing
                    // pins; any other trigger closes at once.
                    switch (controller.p_SetFESignalTrigger)
                    {
                        case Controller.FESignalTrigger.k_FeOnEOI:
                            controller.plc_2_status = 132;
                            return (int)TickStep.FEWaitForEOI;

                        case Controller.FESignalTrigger.k_FeOnMO:
                            controller.plc_2_status = 131;
                            return (int)TickStep.FEWaitForMO;
                    }

                    return (int)TickStep.FEStep3;

                case TickStep.FEWaitForEOI:
                    if (!controller.p_soi_1_NT && !controller.p_soi_2_NT && !controller.p_soi_3_NT && controller.p_active_state == Controller.ActiveState.k_as_automatic)
                        return (int)TickStep.FEWaitForEOI;

                    return (int)TickStep.FEStep3;

                case TickStep.FEWaitForMO:
                    if (!controller.p_mold_closed_NT && controller.p_active_state == Controller.ActiveState.k_as_automatic)
                        return (int)TickStep.FEWaitForMO;

                    return (int)TickStep.FEStep3;

                case TickStep.FEStep3:
                    iMotor = 0;

                    return (int)TickStep.FEStep3Loop;

                // Motors are visited one per pass through FEStep3Loop and FEStep3LoopIter, so
                // iMotor must survive between Tick calls.
                case TickStep.FEStep3Loop:
                    if (iMotor >= controller.p_num_motors)
                        return (int)TickStep.FEEnd;

                    motorNum = iMotor + 1;

                    var closed = CHECK_IF_PIN_CLOSED(controller, iMotor);

                    // A pin is closed only if its motor is enabled, has an FE error, is not
                    // already closed and is not latched; the latch stops the same pin being closed
                    // again on later passes until p_close_pin_latch is cleared, which InputPLC
                    // does when the pendant is switched on.
                    if (controller.p_enabled(iMotor) && controller.p_fe_error[iMotor] && !closed && !controller.p_close_pin_latch[iMotor])
                    {
                        controller.p_close_pin_latch[iMotor] = true;

                        if (!closed)
                        {
                            // Kills the motor, disables its motor PLC and enable bit and stops the
                            // jog, then waits 0.05 before commanding the close move.
                            controller.Cmd(string.Format("&{0}a", motorNum));
                            controller.DisableMotorPLC(iMotor);

                            controller.p_bf_enable_motor_control = BitField.SetTo(controller.p_bf_enable_motor_control, iMotor, false);

                            controller.Jog(motorNum, "/");

                            Mark();
                            return (int)TickStep.FEStep3KillMotorDelay;
                        }
                    }
                    return (int)TickStep.FEStep3LoopIter;

                case TickStep.FEStep3KillMotorDelay:
                    if (!Timer(0.05))
                        return (int)TickStep.FEStep3KillMotorDelay;

                    // Closes the pin with a jog to p_closed_pos in counts; e.g. 3276.8 counts/mm
                    // gives speed 5.0 * 3276.8 / 1000 = 16.384, and a closed position of 10 mm
                    // gives ProgJogPos 32768, the cast truncating any fraction.
                    controller.Motor[motorNum].JogSpeed = 5.0 * controller.p_cnts_per_mm(iMotor) / 1000.0;
                    controller.Motor[motorNum].ProgJogPos = (int)(controller.p_closed_pos(iMotor) * controller.p_cnts_per_mm(iMotor));
                    controller.Jog(motorNum, "=*");
                    // The motor PLC and enable bit are restored after the jog is issued, undoing
                    // the disable from FEStep3Loop.
                    controller.EnableMotorPLC(iMotor);
                    controller.p_bf_enable_motor_control = BitField.SetTo(controller.p_bf_enable_motor_control, iMotor, true);

                    return (int)TickStep.FEStep3LoopIter;

                case TickStep.FEStep3LoopIter:
                    iMotor++;

                    return (int)TickStep.FEStep3Loop;

                case TickStep.FEEnd:
                    // FE signals apply only when a following error was active and their settings
                    // are on; the FEInactive path skips this step.
                    if (controller.p_SetNotReadyOnFE)
                        _set_ready = k_System_Not_Ready;

                    if (controller.p_SetErrorOnFE)
                        _set_error = k_System_Error_On;

                    return (int)TickStep.Finish;

                case TickStep.FEInactive:
                    controller.plc_2_status = 15;
                    // Clearing the latch lets the next following error run its trigger wait again.
                    controller.p_SetFEdelay_latch = false;

                    return (int)TickStep.Finish;

                case TickStep.Finish:
                    // If either SS-not-done option is set, the first enabled motor with its bit
                    // set in p_bf_ss_notdone_error applies the chosen signals; one such motor is
                    // enough.
                    if (controller.p_set_notready_ss_notdone || controller.p_set_error_ss_notdone)
                    {
                        controller.plc_2_status = 16;
                        bool determined = false;
                        iMotor = 0;

                        while (iMotor < controller.p_num_motors && !determined)
                        {
                            if (controller.p_enabled(iMotor))
                            {
                                if (BitField.Test(controller.p_bf_ss_notdone_error, iMotor))
                                {
                                    controller.plc_2_status = 17;
                                    determined = true;
                                    break;
                                }
                            }
                            iMotor++;
                        }

                        if (determined)
                        {
                            if (controller.p_set_notready_ss_notdone)
                            {
                                controller.plc_2_status = 18;
                                _set_ready = k_System_Not_Ready;
                            }

                            if (controller.p_set_error_ss_notdone)
                            {
                                controller.plc_2_status = 19;
                                _set_error = k_System_Error_On;
                            }
                        }
                    }

                    // On hGate controllers any enabled motor whose calibration status is not OK
                    // drops readiness and leaves the error output unchanged.
                    if (controller.is_hGate)
                    {
                        iMotor = 0;

                        while (iMotor < controller.p_num_motors)
                        {
                            if (controller.p_enabled(iMotor) && (controller.p_calibration_status(iMotor) != Controller.CalibrationStatus.k_cal_status_OK))
                            {
                                _set_ready = k_System_Not_Ready;
                                break;
                            }                            

                            iMotor++;
                        }
                    }
                    
                    // A temperature alarm forces both outputs regardless of the earlier checks.
                    if (controller.m_in_buf_imm_temp_alarm)
                    {
                        _set_error = k_System_Error_On;
                        _set_ready = k_System_Not_Ready;
                    }

                    // Each PM error effect is gated by its own setting.
                    if (controller.m_in_buf_imm_hasPMError)
                    {
                        if (controller.p_set_NotReady_On_PmError)
                        {
                            _set_ready = k_System_Not_Ready;
                        }

                        if (controller.p_set_Error_On_PmError)
                        {
                            _set_error = k_System_Error_On;
                        }
                    }

                        // Ready goes to IO word p_a_imm_ready and error to the word after it;
                        // these writes happen once per full pass.
                        controller.ECAT[0].IO[controller.p_a_imm_ready].Data = _set_ready;
                    controller.ECAT[0].IO[controller.p_a_imm_ready + 1].Data = _set_error;

                    // Non-hGate controllers also run ENABLE_DRIVES_AFTER_ESTOP_CLEAR on every
                    // pass.
                    if (!controller.is_hGate)
                    {
                        ENABLE_DRIVES_AFTER_ESTOP_CLEAR(controller);
                    }

                    // Returning Start makes the machine run continuously.
                    return (int)TickStep.Start;

                default:
                    break;
            }

            return 0;
        }
    }
}
