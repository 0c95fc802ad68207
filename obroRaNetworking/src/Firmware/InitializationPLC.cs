/*
 * Brings the controller up at start as a step machine: it resets run-time flags, clears all
 * processing errors, waits for the servo count and the EtherCAT master, then configures motors by
 * controller type. On success it enables PLCs 0, 1, 2, 5, 6 and 7; if the master does not reach
 * the state in k_ecat_master_state_op within 120 of controller.Time's units, it sets
 * k_si_ethercat_init_error instead. Both paths end in DisableDelay, which flags background
 * programs ready and disables PLC 4. plc_5_status records progress, and InputPLC later tests the
 * eStop_bit chosen here.
 */
using System;
using obroRa.Networking.Models;

namespace obroRa.Networking.Firmware
{
    internal class InitializationPLC : PLC
    {
        /// <summary>
        /// Value of ECAT[0].MasterState that counts as initialized.
        /// </summary>
        const double k_ecat_master_state_op = 8;

        /// <summary>
        /// Helper stepped by ClearProcessingErrorsLoop; it is non-null only while clearing runs,
        /// which SpecificState uses to show its motor and state.
        /// </summary>
        PLC.CLEAR_ALL_PROCESSING_ERRORS _clearErrorsState;

        enum TickStep
        {
            Start,
            ClearProcessingErrorsLoop,
            WaitForServoCount,
            WaitForEcatReady,
            CheckEcatMasterState,
            CheckEcatMasterStateDelay,
            DisableDelay,
            EcatInitialized,
        }

        internal override string Name
        {
            get { return "Initialization"; }
        }

        protected override string SpecificState
        {
            get
            {
                var ret = ((TickStep)Step).ToString();

                if (_clearErrorsState != null)
                    ret += String.Format(" ({0}/{1})", _clearErrorsState.iMotor, _clearErrorsState.State);

                return ret;
            }
        }

        /// <summary>
        /// A step that falls through to break returns the same step, so it is polled again on the
        /// next call; an unknown step returns 0.
        /// </summary>
        public override int Tick(Controller controller, int step)
        {
            switch ((TickStep)step)
            {
                case TickStep.Start:
                    controller.p_sw_version_number = SetVersion(1, 6, 6); // ALWAYS UPDATE THIS NUMBER WITH THE PROGRAM VERSION NUMBER WHEN CPRG IS COMPILED (major/minor/bug)

                    controller.p_bf_enable_motor_control = 0;
                    controller.p_recipe_load_count = 0;

                    controller.p_system_initialized = Controller.SystemInitializedState.k_si_not_initialized;

                    // Incremented each time Start runs.
                    controller.p_turned_on_counter++;

                    controller.p_recipe_load_condition = Controller.RecipeLoadCondition.k_rlc_ok;
                    controller.p_bf_start_synpid_from_fw = 0;
                    controller.p_bf_exec_synpid_from_synpid = 0;
                    controller.p_Data_Gathered_Available = false;
                    controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                    controller.plc_5_status = 0.1;
                    // Clears errors for every injection assignment; Execute is called once per
                    // tick until it returns true.
                    _clearErrorsState = new PLC.CLEAR_ALL_PROCESSING_ERRORS(Controller.InjectionAssignment.k_InjAll);
                    return (int)TickStep.ClearProcessingErrorsLoop;

                case TickStep.ClearProcessingErrorsLoop:
                    if (_clearErrorsState.Execute(controller, this))
                    {
                        _clearErrorsState = null;

                        for (var i = 0; i < 24; i++)
                            controller.P[581 + i] = 0; //clear o_set_temp_er_fw_enabled and o_recipe_value_wrote_by_fw

                        controller.plc_5_status = 1;
                        controller.ECAT[0].RTStateCheck = 1;
                        return (int)TickStep.WaitForServoCount;
                    }
                    break;

                        case TickStep.WaitForServoCount:
                    // Waits until ServoCount reaches 20000 before touching EtherCAT.
                    if (controller.ServoCount >= 20000)
                    {
                        controller.plc_5_status = 2;

                        return (int)TickStep.WaitForEcatReady;
                }
                    break;

                case TickStep.WaitForEcatReady:
                    // Continues when the master is already enabled or reports ready; EcatStartTime
                    // starts the 120 limit checked below.
                    if (controller.ECAT[0].Enable != 0 || controller.EcatMasterReady == 1)
                {
                        controller.plc_5_status = 3;
                        controller.ECAT[0].Enable = 1;
                            controller.plc_5_status = 4;
                        controller.EcatStartTime = controller.Time;

                        return (int)TickStep.CheckEcatMasterState;
                }
                break;

                case TickStep.CheckEcatMasterState:
                    // While the master is not in the state in k_ecat_master_state_op, the check is
                    // retried after one Timer interval.
                    if (controller.ECAT[0].MasterState != k_ecat_master_state_op)
                {
                        Mark();
                        return (int)TickStep.CheckEcatMasterStateDelay;
                }
                    else
                        return (int)TickStep.EcatInitialized;

                case TickStep.CheckEcatMasterStateDelay:
                    if (Timer(1)) // EtherCat initialization up to this point is still very flaky and the slave sometimes does not turn to OP after one second.  It takes up to approximately 20 seconds to go from PREOP firmware update to OP, even when everything is working.
                    {
                        controller.EcatEllapsedStartTime = controller.Time - controller.EcatStartTime;
                        // Example: EcatStartTime 10 and Time 125 give 115, so the check repeats;
                        // at Time 131 the value is 121 and initialization fails.
                        if (controller.EcatEllapsedStartTime <= 120)
                    {
                            return (int)TickStep.CheckEcatMasterState;
                }
                        else
                        {
                            controller.p_system_initialized = Controller.SystemInitializedState.k_si_ethercat_init_error;

                            Mark();
                            return (int)TickStep.DisableDelay;
                        }
                    }
                    break;

                case TickStep.DisableDelay:
                    if (Timer(1))
                    {
                        // Reached after both success and the EtherCAT timeout, so background
                        // programs are released either way.
                        controller.p_ready_for_background_pgms = true;
                        controller.DisablePLC(4);
                        return (int)TickStep.Start;
                    }
                    break;

                case TickStep.EcatInitialized:
                    controller.plc_5_status = 5;

                    // eStop_bit selects which bit of the IMM status word InputPLC tests as the
                    // e-stop input: 6 on LeGate1, 0 otherwise.
                    if (controller.p_Controller_Type == Controller.ControllerType.k_LeGate1)

                    {
                        controller.eStop_bit = 6;
                    }
                    else
                    {
                        controller.eStop_bit = 0;
                    };
                    controller.plc_5_status = 6;
                    // Clears the edge and latch flags of the mold-closed and SOI inputs so no
                    // stale edge is seen after start.
                    controller.p_mold_closed_NT = false;
                    controller.p_mold_closed_latch = false;
                    controller.p_soi_1_PT = false;
                    controller.p_soi_1_NT = false;
                    controller.p_soi_1_latch = false;
                    controller.p_soi_2_PT = false;
                    controller.p_soi_2_NT = false;
                    controller.p_soi_3_PT = false;
                    controller.p_soi_3_NT = false;

                    // Runs over p_max_motors, not only configured motors; p_enabled_latch keeps a
                    // copy of each motor's enabled state at start.
                    for (var i = 0; i < controller.p_max_motors; i++)
                    {
                        controller.p_cycle_active[i] = false;
                        controller.p_enabled_latch[i] = controller.p_enabled(i);
                    }

                    // LeGate types and SeGate run without PID and with a 0.05 tolerance; every
                    // other type is treated as hGate.
                    if ((controller.p_Controller_Type == Controller.ControllerType.k_LeGate1) || (controller.p_Controller_Type == Controller.ControllerType.k_LeGate2) || (controller.p_Controller_Type == Controller.ControllerType.k_LeGate) || (controller.p_Controller_Type == Controller.ControllerType.k_SeGate))
                    {
                        controller.is_hGate = false;
                        controller.p_Controller_Needs_PID = false;
                        controller.p_led_tol = 0.05;

                        // Counts per mm are written into P[p_i_cnts_per_mm + i] by type: a fixed
                        // value for SeGate, otherwise one of two values chosen by a controller
                        // flag.
                        for (var i = 0; i < controller.p_num_motors; i++)
                        {
                            var motorNum = i + 1;

                            if (controller.p_Controller_Type == Controller.ControllerType.k_SeGate)
                            {
                                controller.P[Controller.p_i_cnts_per_mm + i] = 2531.646;
                            }
                            else
                            {
                                controller.P[Controller.p_i_cnts_per_mm + i] = controller.UseParkerMotor ? 10000 : 3276.8;
                            }

                            controller.Motor[motorNum].InvAmax = 0.2;
                            controller.Motor[motorNum].InvDmax = 0.2;
                            controller.Motor[motorNum].InvJmax = 0.2;
                            controller.Motor[motorNum].JogTs = 0;
                        }
                    }
                    else
                    {
                        controller.is_hGate = true;
                        controller.p_Controller_Needs_PID = true;
                        controller.p_led_tol = 0.5;

                        for (var i = 0; i < controller.p_num_motors; i++)
                        {
                            var motorNum = i + 1;

                            controller.Motor[motorNum].AmpFaultLevel = 1;
                            controller.Motor[motorNum].InvAmax = 0.2;
                            controller.Motor[motorNum].InvDmax = 0.2;
                            controller.Motor[motorNum].InvJmax = 0.2;
                            controller.Motor[motorNum].JogTs = 0;
                        }

                        // The HPU starts as on only if it is available and the IMM status word
                        // already shows its motor-running bit.
                        controller.p_HPU_is_on = (BitField.Test(controller.Ecat_IMM_Status, Controller.ImmStatusBit_HpuMotorRunning) && controller.p_HPU_available);
                    }

                    controller.p_active_state = Controller.ActiveState.k_as_waiting_to_home;
                    controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Int_Initialize;
                    // Hands over to the run-time PLCs, then still passes through DisableDelay's
                    // one-Timer wait.
                    controller.Sys.MaxRtPlc = 2;
                    controller.EnablePLC(new int[] { 0, 1, 2, 5, 6, 7 });
                    Mark();
                    return (int)TickStep.DisableDelay;
                default:
                    return 0;
            }

            return step;
        }

        double SetVersion(int a, int b, int c)
        {
            // Packs major, minor and bug into one number, one byte each: (((1 << 8) + 6) << 8) + 6
            // = 67078; a part above 255 spills into the next field.
            return ((((a << 8) + b) << 8) + c);
        }
    }
}
