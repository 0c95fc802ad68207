/*
 * Handles the HMI manual gate commands (open, close and move to full flow), each within a single
 * tick. Start ignores other request values. A command is dropped to Idle without motion when pins
 * may not move, when either injection start input is set, or when the system is not initialized on
 * a non-hGate controller. Otherwise each selected, enabled motor is driven, by out commands on
 * hGate types and by absolute jogs in counts elsewhere. The following-error warning of every motor
 * is then copied to p_fe_error before the request is cleared.
 */
using obroRa.Networking.Models;
using System;

namespace obroRa.Networking.Firmware
{
    internal class ManualOpenClosePLC : PLC
    {
        private enum TickStep
        {
            Start,
        }

        internal override string Name
        {
            get
            {
                return "Manual Open/Close";
            }
        }

        protected override string SpecificState
        {
            get
            {
                return ((TickStep)Step).ToString();
            }
        }

        public override int Tick(Controller controller, int step)
        {
            switch ((TickStep)step)
            {
                case TickStep.Start:
                    // Any other request value is left in place, so the same field can carry the
                    // requests that LoadHmiParamsPLC handles.
                    if (controller.p_HMI_New_Parameters != Controller.HmiNewParameters.k_gate_close
                        && controller.p_HMI_New_Parameters != Controller.HmiNewParameters.k_gate_open
                        && controller.p_HMI_New_Parameters != Controller.HmiNewParameters.k_move_to_full_flow) // preload_nuGate
                    {
                        return (int)TickStep.Start;
                    }
                    if (!controller.p_ok_to_move_pins || controller.m_in_buf_imm_start_inj1
                            || controller.m_in_buf_imm_start_inj2
                            || (controller.p_system_initialized != Controller.SystemInitializedState.k_si_system_initialized 
                                && !controller.is_hGate /* nuGate can operate in Keep Pin Open / Keep Pin Closed without full system */))
                    {
                        controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                        return (int)TickStep.Start;
                    }
                    for (int iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                    {
                        int MotorNum = iMotor + 1;
                        // Jog speed is set on every motor before the skip test, e.g. a speed of 20
                        // at 500 counts/mm gives 10.
                        controller.Motor[MotorNum].JogSpeed = controller.p_open_close_speed
                                * controller.p_cnts_per_mm(iMotor) / 1000;
                        controller.Motor[MotorNum].JogTa = -1; // Magic! See CServo::VelocityEstimator
                        // A motor moves only when it is selected and enabled; ok_to_move_me is
                        // also required, except on hGate types.
                        if ((!controller.p_ok_to_move_me[iMotor] && !controller.is_hGate) || !controller.p_selected(iMotor) || !controller.p_enabled(iMotor)) { continue; } // preload_nuGate
                        switch (controller.p_HMI_New_Parameters)
                        {
                            case Controller.HmiNewParameters.k_gate_open:
                                if( controller.is_hGate ) // preload_nuGate
                                {
                                    controller.Cmd(string.Format("#{0}out-100", MotorNum));
                                }
                                else
                                {
                                    // Absolute jog to the opened position in counts, e.g. 2 mm at
                                    // 500 counts/mm gives "=1000".
                                    controller.Jog(MotorNum, string.Format("={0}", controller.p_opened_pos(iMotor) * controller.p_cnts_per_mm(iMotor)));
                                }
                                break;
                            case Controller.HmiNewParameters.k_gate_close:
                                if( controller.is_hGate ) // preload_nuGate
                                {
                                    controller.Cmd(string.Format("#{0}out+100", MotorNum));
                                }
                                else
                                {
                                    controller.Jog(MotorNum, string.Format("={0}", controller.p_closed_pos(iMotor) * controller.p_cnts_per_mm(iMotor)));
                                }
                                break;
                            case Controller.HmiNewParameters.k_move_to_full_flow: // preload_nuGate
                                controller.Motor[MotorNum].Servo.kp = controller.p_nuGate_Manual_P; // preload_nuGate
                                controller.Motor[MotorNum].Servo.Ki = controller.p_nuGate_Manual_I; // preload_nuGate
                                controller.Motor[MotorNum].Servo.Kvfb = controller.p_nuGate_Manual_D; // preload_nuGate
                                controller.Jog(MotorNum, string.Format("={0}", ((controller.p_closed_pos(iMotor) - controller.p_SynPID_ff_pos_mm)
                                        * controller.p_cnts_per_mm(iMotor))));
                                break;
                            default:
                                // Cannot be reached after the Start filter, which admits only the
                                // three cases above.
                                throw new InvalidOperationException(); // Should never happen
                        }
                    }
                    // Covers all motors, including skipped ones, so p_fe_error holds each motor's
                    // FeWarn after the commands.
                    for (int iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                    {
                        int MotorNum = iMotor + 1;
                        controller.p_fe_error[iMotor] = controller.Motor[MotorNum].FeWarn;
                    }
                    controller.p_HMI_New_Parameters = Controller.HmiNewParameters.k_HMI_Idle;
                    return (int)TickStep.Start;

                default:
                    return (int)TickStep.Start;
            }
        }
    }
}
