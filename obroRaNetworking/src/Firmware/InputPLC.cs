/*
 * Refreshes the controller's view of the IMM inputs on each pass as a step machine: it decodes the
 * EtherCAT IMM status word into the m_in_buf_imm_* flags and drops the HPU on a fault. It then
 * handles safety gates opening or closing, decides whether pins may move, follows pendant on and
 * off edges, chooses the active state and reads motor currents from the drive input PDOs. A plain
 * pass goes Start, SafetyGateProcessed, SetMode and back to Start, with delay steps added on
 * gate-open and pendant edges. The constructor checks GetEcatInt16 against fixed cases before any
 * Tick runs.
 */
using System;
using obroRa.Networking.Models;

namespace obroRa.Networking.Firmware
{
    internal class InputPLC : PLC
    {
        /// <summary>
        /// Bit positions in the IMM status word for the HPU checks; a cleared bit counts as a
        /// fault.
        /// </summary>
        const int ECAT_IMM_BIT_HPU_START = 1;
        const int ECAT_IMM_BIT_HPU_FLUID_FILTER = 8;
        const int ECAT_IMM_BIT_HPU_ACC_CHARGE = 10;
        const int ECAT_IMM_BIT_HPU_FLUID_TEMP = 12;
        const int ECAT_IMM_BIT_HPU_FLUID_LEVEL = 14;

        internal override string Name
        {
            get { return "Input"; }
        }

        protected override string SpecificState
        {
            get { return "Running"; }
        }

        /// <summary>
        /// Construction fails, with the input as message, if any sign conversion case is wrong;
        /// e.g. 0x8000 must give -32768.
        /// </summary>
        public InputPLC()
        {
            // test to be sure we can interpret EtherCAT signed integers properly
            if (GetEcatInt16(0x0000) != 0x0000)
                throw new Exception("0");
            if (GetEcatInt16(0x0001) != 0x0001)
                throw new Exception("1");
            if (GetEcatInt16(0x7FFF) != 0x7fff)
                throw new Exception("0x7fff");
            if (GetEcatInt16(0x8000) != -0x8000)
                throw new Exception("0x8000");
            if (GetEcatInt16(0xffff) != -1)
                throw new Exception("0xffff");
        }

        enum TickSteps
        {
            Start,
            DelayAfterSafetyGate,
            CheckSafetyGateClosed,
            SafetyGateProcessed,
            DelayAfterEnable,
            SetMode,
        }

        public override int Tick(Controller controller, int step)
        {
            switch ((TickSteps)step)
            {
                case TickSteps.Start:
                    // Read once so every check in this pass sees the same word.
                    long Ecat_DI = (long)controller.Ecat_IMM_Status;

                    //Here: Read commands from MAIN PLC located on MM1 RAM 0 - 1 IMMs we are only use MM1. To set the alarm and injection commands
                    if (!controller.p_Imm_Simulation)
                    {
                        // Process HPU faults (only for hGate controllers)
                        // If the HPU should be on and no longer is on, then kill the HPU run command
                        if (controller.is_hGate && controller.p_HPU_available && controller.p_HPU_is_on)
                        {
                            // Checks run in this order and the first one whose bit is clear turns
                            // the HPU off; fluid checks apply only when their option is enabled,
                            // while the e-stop bit (eStop_bit, set at initialization) and the
                            // start bit are always tested.
                            if (controller.p_HPU_oil_level_enabled && !BitField.Test(Ecat_DI, ECAT_IMM_BIT_HPU_FLUID_LEVEL))
                            {
                                controller.p_HPU_is_on = false;
                            }
                            else if (controller.p_HPU_oil_temp_enabled && !BitField.Test(Ecat_DI, ECAT_IMM_BIT_HPU_FLUID_TEMP))
                            {
                                controller.p_HPU_is_on = false;
                            }
                            else if (controller.p_HPU_oil_filter_enabled && !BitField.Test(Ecat_DI, ECAT_IMM_BIT_HPU_FLUID_FILTER))
                            {
                                controller.p_HPU_is_on = false;
                            }
                            else if (controller.p_HPU_acc_charged_enabled && !BitField.Test(Ecat_DI, ECAT_IMM_BIT_HPU_ACC_CHARGE))
                            {
                                controller.p_HPU_is_on = false;
                            }
                            else if (!BitField.Test(Ecat_DI, controller.eStop_bit))
                            {
                                controller.p_HPU_is_on = false;
                            }
                            else if (!BitField.Test(Ecat_DI, ECAT_IMM_BIT_HPU_START))
                            {
                                controller.p_HPU_is_on = false;
                            }

                            // Because this block runs only while p_HPU_is_on is true, the run
                            // command is dropped once, on the pass that finds the fault.
                            if (!controller.p_HPU_is_on)
                            {
                                Set_HPU_Run_Cmd(controller, false);
                            }
                        }

                        // Mold closed and temperature alarm read as false when their feature is
                        // disabled.
                        controller.m_in_buf_imm_mold_closed = (controller.p_mold_clamped_enabled ? controller.Ecat_MC(Ecat_DI) : false);
                        controller.m_in_buf_imm_start_inj1 = controller.Ecat_SOI1(Ecat_DI);
                        controller.m_in_buf_imm_start_inj2 = controller.Ecat_SOI2(Ecat_DI);
                        controller.m_in_buf_imm_safety_gates = controller.Ecat_Safety_Gates(Ecat_DI);
                        controller.m_in_buf_imm_temp_alarm = (controller.p_temp_sp_enabled ? controller.Ecat_Mold_Temp(Ecat_DI) : false);
                        controller.m_in_buf_imm_estop = controller.Ecat_eStop(Ecat_DI);
                        controller.p_close_pin_prog_malfunction = controller.p_synclosepins_status == -5;
                        controller.p_close_pin_prog_not_start = controller.p_synclosepins_status == 0;
                        // The three extra-input flags are cleared first, so at most the one chosen
                        // by p_inj_3_enabled can be true; any other setting leaves all three
                        // false.
                        controller.m_in_buf_imm_start_inj3 = false;
                        controller.m_in_buf_imm_sop = false;
                        controller.m_in_buf_imm_purge = false;

                        switch (controller.p_inj_3_enabled)
                        {
                            case Controller.ExtraAIEnabled.k_extra_analog_imm_PURGE:
                                controller.m_in_buf_imm_purge = controller.Ecat_Extra_Inj(Ecat_DI);
                                break;

                            case Controller.ExtraAIEnabled.k_extra_analog_imm_SOI3:
                                controller.m_in_buf_imm_start_inj3 = controller.Ecat_Extra_Inj(Ecat_DI);
                                break;

                            case Controller.ExtraAIEnabled.k_extra_analog_imm_SOP:
                                controller.m_in_buf_imm_sop = controller.Ecat_Extra_Inj(Ecat_DI);
                                break;
                        }
                    }

                    // In simulation the input flags are not refreshed above and keep their earlier
                    // values. Gate handling: with the feature off it is skipped, closed gates go
                    // to CheckSafetyGateClosed, and open gates act once per opening through
                    // p_gates_opened_latch.
                    if (!controller.p_close_pins_on_gates_opened)
                        return (int)TickSteps.SafetyGateProcessed;

                    if (controller.m_in_buf_imm_safety_gates)
                        return (int)TickSteps.CheckSafetyGateClosed;

                    if (controller.p_gates_opened_latch)
                        return (int)TickSteps.SafetyGateProcessed;
                    controller.p_gates_opened_latch = true;
                    // Disables motion and kills every motor up to p_max_motors, then waits 0.05
                    // before moving pins.
                    DISABLE_ALL_MOTION_PLC(controller);

                    for (int i = 0; i < controller.p_max_motors; i++)
                        controller.Cmd(string.Format("&{0}a", i + 1));

                    Mark();
                    return (int)TickSteps.DelayAfterSafetyGate;

                case TickSteps.DelayAfterSafetyGate:
                    if (Timer(0.05)) //make sure motors are disabled
                    {
                        RESET_PROFILE_COMMANDS(controller, Controller.InjectionAssignment.k_InjAll);

                        for (int i = 0; i < controller.p_num_motors; i++)
                        {
                            if (controller.p_enabled(i))
                            {
                                // Enabled pins are then driven closed: hGate sends an out+100
                                // command, other types jog to p_closed_pos at p_open_close_speed;
                                // e.g. closed position 10 mm at 3276.8 counts/mm gives target
                                // 32768.
                                if (controller.is_hGate)
                                {
                                    controller.Cmd(string.Format("#{0}out+100", i + 1));
                                }
                                else
                                {
                                    var m = controller.Motor[i + 1];
                                    var cnts_per_mm = controller.p_cnts_per_mm(i);
                                    m.JogSpeed = controller.p_open_close_speed * cnts_per_mm / 1000.0;
                                    m.JogTa = -1.0;
                                    controller.Jog(i + 1, string.Format("=({0})", controller.p_closed_pos(i) * cnts_per_mm));
                                }
                            }
                        }

                        return (int)TickSteps.SafetyGateProcessed;
                    }

                    return (int)TickSteps.DelayAfterSafetyGate;

                case TickSteps.CheckSafetyGateClosed:
                    // Motion is re-enabled only if this opening was latched, that is, if it had
                    // disabled motion.
                    if (controller.p_gates_opened_latch)
                    {
                        controller.p_gates_opened_latch = false;
                        ENABLE_ALL_MOTION_PLC(controller);
                    }

                    return (int)TickSteps.SafetyGateProcessed;

                case TickSteps.SafetyGateProcessed:
                    // Pins may move only with the e-stop input high, gates closed or a user logged
                    // in, and no temperature alarm; each motor also needs to be enabled and homed,
                    // and slots beyond p_num_motors are forced false.
                    if (controller.m_in_buf_imm_estop && (controller.m_in_buf_imm_safety_gates || controller.p_user_logged_in) && !controller.m_in_buf_imm_temp_alarm)
                    {
                        controller.p_ok_to_move_pins = true;

                        for (int i = 0; i < controller.p_max_motors; i++)
                        {
                            if (i < controller.p_num_motors)
                                controller.p_ok_to_move_me[i] = controller.p_enabled(i) && controller.Motor[i + 1].HomeComplete;
                            else
                                controller.p_ok_to_move_me[i] = false;
                        }
                    }
                    else
                    {
                        controller.p_ok_to_move_pins = false;

                        // This branch clears only the first p_num_motors entries.
                        for (int i = 0; i < controller.p_num_motors; i++)
                            controller.p_ok_to_move_me[i] = false;
                    }

                    // On the first pendant-on pass p_pendant_ON is set and all close-pin latches
                    // are cleared; on the first pendant-off pass it is cleared and enabled
                    // open-loop motors get a jog stop. Each edge waits 0.05 before SetMode.
                    if (controller.p_HMI_Pendant_Activated)
                    {
                        if (!controller.p_pendant_ON_latch)
                        {
                            controller.p_pendant_ON_latch = true;
                            controller.p_pendant_ON = true;
                            CLEAR_CLOSE_PIN_LATCH(controller, Controller.InjectionAssignment.k_InjAll);
                            Mark();
                            return (int)TickSteps.DelayAfterEnable;
                        }
                    }
                    else if (controller.p_pendant_ON_latch)
                    {
                        controller.p_pendant_ON_latch = false;
                        controller.p_pendant_ON = false;

                        for (int i = 0; i < controller.p_num_motors; i++)
                        {
                            if (controller.p_enabled(i) && !controller.Motor[i + 1].ClosedLoop)
                            {
                                controller.Cmd(string.Format("#{0}j/", i + 1));
                            }
                        }

                        Mark();
                        return (int)TickSteps.DelayAfterEnable;
                    }

                    return (int)TickSteps.SetMode;

                case TickSteps.DelayAfterEnable:
                    if (!Timer(0.05))
                        return (int)TickSteps.DelayAfterEnable;

                    return (int)TickSteps.SetMode;

                case TickSteps.SetMode:
                    // A temperature alarm takes priority and homing is left alone; otherwise the
                    // state becomes waiting-to-home, manual with the pendant on, or automatic.
                    if (controller.m_in_buf_imm_temp_alarm)
                    {
                        controller.p_active_state = Controller.ActiveState.k_as_wait_for_tempSP;
                    }
                    else if (controller.p_active_state != Controller.ActiveState.k_as_homing)
                    {
                        if (controller.p_system_initialized == Controller.SystemInitializedState.k_si_waiting_to_home)
                        {
                            controller.p_active_state = Controller.ActiveState.k_as_waiting_to_home;
                        }
                        else if (controller.p_pendant_ON)
                        {
                            controller.p_active_state = Controller.ActiveState.k_as_manual;
                        }
                        else
                        {
                            controller.p_active_state = Controller.ActiveState.k_as_automatic;
                        }
                    }

                    // A current offset of -1 turns motor current reading off.
                    if (controller.p_o_motor_current != -1)
                    {
                        // Walks drives and the motors inside each drive, with j counting motors
                        // across drives up to p_num_motors. Example: 8 max motors on 4 drives
                        // gives 2 per drive; with 20 PDOs per drive and motor PDOs at offset 4 the
                        // stride is (20 - 4) / 2 = 8, so a drive's second motor is read 8 words
                        // after its first.
                        var motorsPerDrive = controller.p_max_motors / controller.p_max_drives;

                        var motorPdoStride = (controller.p_input_drive_pdos - controller.p_o_input_motor_pdo) / motorsPerDrive;

                        for (int i = 0, j = 0; i < controller.p_max_drives && j < controller.p_num_motors; i++)
                        {
                            var address = controller.p_a_drive_input + i * controller.p_input_drive_pdos + controller.p_o_input_motor_pdo + controller.p_o_motor_current;

                            for (int k = 0; k < motorsPerDrive && j < controller.p_num_motors; k++)
                            {
                                // The sign-converted raw value is divided by 100; e.g. raw 0xFF38
                                // gives -200 and so -2.0.
                                var current = GetEcatInt16(controller.ECAT[0].IO[address].Data);
                                controller.P[Controller.p_i_motor_current + j] = current / 100.0;

                                j += 1;
                                address += motorPdoStride;
                            }
                        }
                    }

                    return (int)TickSteps.Start;

                default:
                    break;
            }

            return 0;
        }

        /// <summary>
        /// Treats the low 16 bits as two's complement: a raw value up to 0x7FFF is returned
        /// unchanged, and any larger value takes the negative branch, which keeps only bits 0 to 14
        /// under the sign; e.g. 0x8001 gives -32767 and 0xFFFF gives -1.
        /// </summary>
        public double GetEcatInt16(double ecatValue)
        {
            ulong raw = (ulong)ecatValue;
            long signedValue = raw <= 0x7fff ? (long)raw : -0x8000L | ((long)raw & 0x7fff);
            return signedValue;
        }
    }
}
