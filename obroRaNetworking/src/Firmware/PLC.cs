/*
 * Gives every firmware state machine a shared base: an integer Step, an enabled flag, a state
 * description and helpers that read and write controller parameters, motors and EtherCAT I/O.
 * Subclasses implement Tick as a switch on Step, and the nested CLEAR_ALL_PROCESSING_ERRORS and
 * WAIT_FOR_MOTORS_TO_STOP machines are driven from those Ticks, one Execute call per tick, until
 * Execute returns true. Mark and Timer use one wall-clock timestamp per instance, and that
 * timestamp is shared by the subclass and any nested machine given this instance. DebugStep logs
 * step changes without repeating the same step and motor twice in a row.
 */
using System;
using obroRa.Networking.Models;

namespace obroRa.Networking.Firmware
{
    internal abstract class PLC
    {
        /// <summary>
        /// The current step of the subclass state machine, stored as the int value of its step
        /// enum.
        /// </summary>
        internal int Step;

        internal abstract string Name { get; }

        protected abstract string SpecificState { get; }

        public void Enable() { IsRunning = true; }

        /// <summary>
        /// Resetting Step to 0 means that re-enabling starts the machine at its first step.
        /// </summary>
        public void Disable()
        {
            Step = 0;
            IsRunning = false;
        }

        public bool IsRunning { get; private set; }

        internal string State
        {
            get
            {
                // A disabled machine reports "disabled" whatever its Step.
                return this.IsRunning ? this.SpecificState : "disabled";
            }
        }

        /// <summary>
        /// Both start at -1, so the first DebugStep call always logs "entering new".
        /// </summary>
        private int _lastStep = -1;
        private int _lastMotor = -1;

        protected bool CHECK_IF_ANY_FOLLOWING_ERROR_IS_ACTIVE(Networking.Models.Controller controller)
        {
            for (int i = 0; i < controller.p_num_motors; i++)
            {
                if (controller.p_fe_error[i])
                    return true;
            }
            return false;
        }

        protected bool CHECK_IF_OTHER_MOTOR_IN_CYCLE(Networking.Models.Controller controller, int currentMotor)
        {
            for (int i = 0; i < controller.p_num_motors; i++)
            {
                // Only enabled motors other than currentMotor count; currentMotor -1 checks every
                // motor.
                if (i != currentMotor && controller.p_enabled(i) && controller.p_cycle_active[i])
                    return true;
            }
            return false;
        }

        protected bool CHECK_IF_PIN_CLOSED(Networking.Models.Controller controller, int iMotor)
        {
            // Motor is indexed from 1 while the parameter helpers take a 0-based index; for
            // example ActPos 12000, HomePos 2000 and 1000 counts per mm give 10 mm, which counts
            // as closed against a closed position of 10.05 with p_led_tol 0.1.
            int motor = iMotor + 1;
            double curPos = (controller.Motor[motor].ActPos - controller.Motor[motor].HomePos) / controller.p_cnts_per_mm(iMotor);
            double targetPos = controller.p_closed_pos(iMotor);
            // For the k_hGateDF controller type, the opened position is the target compared.
            if (controller.p_Controller_Type == Networking.Models.Controller.ControllerType.k_hGateDF)
                targetPos = controller.p_opened_pos(iMotor);
            return Math.Abs(curPos - targetPos) < controller.p_led_tol;
        }

        protected void CLEAR_ALL_COUNTERS(Networking.Models.Controller controller)
        {
            for (int iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
            {
                // Per-motor counters live in P at a base index plus the motor index.
                controller.P[Networking.Models.Controller.p_i_ss_notdone_counter + iMotor] = 0;
                controller.P[Networking.Models.Controller.p_i_pin_opened_counter + iMotor] = 0.0;
                controller.P[Networking.Models.Controller.p_i_forced_closed_counter + iMotor] = 0;
                controller.P[Networking.Models.Controller.p_i_fe_total_counter + iMotor] = 0;
                controller.P[Networking.Models.Controller.p_i_fe_recovery_ok_counter + iMotor] = 0;
                controller.P[Networking.Models.Controller.p_i_fe_recovery_notok_counter + iMotor] = 0;
            }
            controller.p_turned_on_counter = 0;
            controller.p_mold_closed_counter = 0;
            controller.p_soi_1_counter = 0;
            controller.p_soi_2_counter = 0;
            controller.p_soi_3_counter = 0;
        }

        protected void CLEAR_CLOSE_PIN_LATCH(Networking.Models.Controller controller, Networking.Models.Controller.InjectionAssignment iInj)
        {
            for (int iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
            {
                // k_InjAll matches every motor regardless of its injection number.
                if (controller.p_injection_number(iMotor) == iInj || iInj == Networking.Models.Controller.InjectionAssignment.k_InjAll)
                {
                    controller.p_close_pin_latch[iMotor] = false;
                }
            }
        }

        protected void DISABLE_ALL_MOTION_PLC(Networking.Models.Controller controller)
        {
            // All of p_max_motors are disabled, not only the configured p_num_motors, and each
            // gets a command built from its 1-based number.
            controller.p_bf_enable_motor_control = 0;
            for (int i = 0; i < controller.p_max_motors; i++)
            {
                controller.DisableMotorPLC(i);
                controller.Cmd("&" + (i + 1) + "a");
            }
        }

        protected void ENABLE_ALL_MOTION_PLC(Networking.Models.Controller controller)
        {
            // Sets one bit per configured motor: 3 motors give (1 << 3) - 1 = 7, binary 111.
            controller.p_bf_enable_motor_control = (1 << controller.p_num_motors) - 1;
            for (int i = 0; i < controller.p_num_motors; i++)
                controller.EnableMotorPLC(i);
            // Slots above p_num_motors and up to p_max_motors are disabled.
            for (int i = controller.p_num_motors; i < controller.p_max_motors; i++)
                controller.DisableMotorPLC(i);
        }

        protected void ENABLE_DRIVES_AFTER_ESTOP_CLEAR(Networking.Models.Controller controller)
        {
            for (int iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
            {
                // Only enabled drives that are in amp fault, were not killed by the E-stop and are
                // out of closed loop are jogged with "/".
                if (controller.Motor[iMotor + 1].AmpFault && controller.p_enabled(iMotor) && (!controller.Motor[iMotor + 1].KilledByEStop) && (!controller.Motor[iMotor + 1].ClosedLoop))
                {
                    controller.Jog(iMotor + 1, "/");
                }
            }
        }

        protected int GetZoneIndexForAiAndPosition(int zoneNum)
        {
            // Integer division groups zones by 8 and spaces the groups 16 apart: zone 1 gives 0,
            // zone 8 gives 7, zone 9 gives 16 and zone 17 gives 32.
            return (zoneNum - 1) / 8 * 8 + zoneNum - 1;
        }

        protected void RESET_PROFILE_COMMANDS(Networking.Models.Controller controller, Networking.Models.Controller.InjectionAssignment iInj)
        {
            for (int iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
            {
                if (controller.p_injection_number(iMotor) == iInj || iInj == Networking.Models.Controller.InjectionAssignment.k_InjAll)
                {
                    // For each motor on the given injection, the bit in
                    // P[p_i_bf_start_synpid_from_fw] is toggled when BitField.XorTest holds for
                    // the two fields at that motor's bit.
                    if (BitField.XorTest(controller.p_bf_start_synpid_from_fw, controller.p_bf_exec_synpid_from_synpid, iMotor))
                    {
                        BitField.Toggle(ref controller.P[Networking.Models.Controller.p_i_bf_start_synpid_from_fw], iMotor);
                    }
                }
            }
            // Runs after the loop whatever injection was passed.
            controller.p_bf_start_synpid_from_fw = 0;
        }
        
        protected void Set_HPU_Run_Cmd(Networking.Models.Controller controller, bool state)
        {
            // A negative p_a_hpu_control leaves the output alone; otherwise 1 or 0 is written to
            // that I/O index of the first EtherCAT slave.
            if (controller.p_a_hpu_control >= 0)
                controller.ECAT[0].IO[controller.p_a_hpu_control].Data = state ? 1 : 0;
        }

        protected void Mark()
        {
            // Wall-clock time, independent of controller.Time; one mark is kept per instance, so
            // only one timed wait can be in progress at a time.
            _mark = DateTime.Now;
        }

        private DateTime _mark;

        protected bool Timer(double seconds)
        {
            // True once at least the given number of seconds have passed since the last Mark;
            // before any Mark, _mark is DateTime.MinValue and this is true at once.
            return (DateTime.Now - _mark).TotalSeconds >= seconds;
        }

        protected void DebugStep(int step, Type stepType, int iMotor = -1)
        {
            string status;
            
            // The same step is logged again only when it is reached for a different motor, and
            // then as "continuing".
            if (step != _lastStep)
            {
                _lastStep = step;
                status = "entering new";
            }
            else if (_lastMotor != iMotor)
            {
                status = "continuing";
            }
            else
            {
                return;
            }

            // Logs only the class name, without the namespace.
            var name = GetType().ToString();
            var parts = name.Split('.');
            name = parts[parts.Length - 1];

            _lastMotor = iMotor;
            
            // The step number is shown by its name in stepType, and the motor is added only when
            // one is given.
            Logger.Write(string.Format("{0}: {1} step {2}", name, status, Enum.GetName(stepType, step)), true);
            if (iMotor != -1)
            {
                Logger.Write(string.Format(" for motor {0}", iMotor), false);
            }
            Logger.WriteLine(string.Empty, false);
        }

        public abstract int Tick(Networking.Models.Controller controller, int step);

        #region Common state machines

        /// <summary>
        /// A clear of error flags across several calls: each Execute call moves through as many
        /// motors as it can through recursive calls and stops only to wait on a motor.
        /// </summary>
        protected class CLEAR_ALL_PROCESSING_ERRORS
        {
            public enum States
            {
                Start,
                Loop,
                WaitForKill,
                LoopEnd,
                Done
            }

            private readonly Networking.Models.Controller.InjectionAssignment _inj;

            /// <summary>
            /// State and iMotor are public so the owning machine can report progress.
            /// </summary>
            public States State { get; private set; }
            public int iMotor { get; private set; }

            public CLEAR_ALL_PROCESSING_ERRORS(Networking.Models.Controller.InjectionAssignment inj)
            {
                _inj = inj;
            }

            private bool Finish()
            {
                return Transition(States.Done);
            }

            /// <summary>
            /// Returns true only when entering Done, which lets a state finish the machine and
            /// return the result in one line.
            /// </summary>
            private bool Transition(States nextState)
            {
                State = nextState;
                return State == States.Done;
            }

            public bool Execute(Networking.Models.Controller controller, PLC plc)
            {
                // return true when finished

                switch (State)
                {
                    // The mold-signal flag is reset here, so a caller that wants it set must do so
                    // after Execute returns true.
                    case States.Start:
                        controller.p_move_start_failed = false;
                        controller.p_mold_signal_not_detected = false;
                        iMotor = 0;
                        Transition(States.Loop);
                        return Execute(controller, plc);
                    case States.Loop:
                        // Loop ends after the last configured motor; with no motors it finishes on
                        // the first call.
                        if (iMotor >= controller.p_num_motors)
                        {
                            return Finish();
                        }
                        // k_InjAll selects every motor; otherwise only motors assigned to _inj are
                        // cleared.
                        if (controller.p_injection_number(iMotor) == _inj || _inj == Networking.Models.Controller.InjectionAssignment.k_InjAll)
                        {
                            controller.p_bf_ss_notdone_error = BitField.SetTo(controller.p_bf_ss_notdone_error, iMotor, false);
                            controller.p_bf_pin_opened_error = BitField.SetTo(controller.p_bf_pin_opened_error, iMotor, false);
                            controller.p_bf_pin_fe_recover_failed = BitField.SetTo(controller.p_bf_pin_fe_recover_failed, iMotor, false);
                            controller.p_bf_pin_fe_recover_ok = BitField.SetTo(controller.p_bf_pin_fe_recover_ok, iMotor, false);
                            controller.p_fe_error[iMotor] = false;
                            controller.P[Networking.Models.Controller.p_i_preload_status + iMotor] = 0.0;
                            // An enabled motor with FeWarn is sent a command, the timer is marked
                            // and Execute returns false, pausing the loop on this motor.
                            if (controller.p_enabled(iMotor) && controller.Motor[iMotor + 1].FeWarn)
                            {
                                controller.Cmd("#" + (iMotor + 1) + "k");
                                plc.Mark();
                                return Transition(States.WaitForKill);
                            }
                        }
                        Transition(States.LoopEnd);
                        return Execute(controller, plc);
                    case States.WaitForKill:
                        // After 0.1 s the motor gets a second command and the loop goes on to the
                        // next motor in the same call.
                        if (!plc.Timer(0.1))
                        {
                            return false;
                        }
                        controller.Cmd("#" + (iMotor + 1) + "j/");
                        Transition(States.LoopEnd);
                        return Execute(controller, plc);
                    case States.LoopEnd:
                        iMotor++;
                        Transition(States.Loop);
                        return Execute(controller, plc);
                    // Done has no case, so calling Execute after it returned true throws, and a
                    // new instance is needed for each clear.
                    default:
                        throw new InvalidOperationException();
                }
            }
        }

        /// <summary>
        /// Waits for all enabled motors to report zero desired velocity, with an optional timeout
        /// in seconds where 0 means no limit.
        /// </summary>
        protected class WAIT_FOR_MOTORS_TO_STOP
        {
            public enum States
            {
                Start,
                InitialPause,
                IsAnythingMoving,
                Finished
            }

            private readonly double _timeout;

            public States State { get; private set; }

            private bool Finish()
            {
                return Transition(States.Finished);
            }

            private bool Transition(States nextState)
            {
                State = nextState;
                return State == States.Finished;
            }

            public WAIT_FOR_MOTORS_TO_STOP(double timeout)
            {
                _timeout = timeout;
            }

            public bool Execute(Networking.Models.Controller controller, PLC plc)
            {
                switch (State)
                {
                    // The first call only marks the timer and returns false.
                    case States.Start:
                        plc.Mark();
                        return Transition(States.InitialPause);
                    case States.InitialPause:
                        if (!plc.Timer(0.010))
                        {
                            return false;
                        }
                        // The timer is marked again so the timeout is counted from the end of the
                        // 10 ms pause.
                        plc.Mark();
                        Transition(States.IsAnythingMoving);
                        return Execute(controller, plc);
                    case States.IsAnythingMoving:
                        // Returns true once nothing moves, false while motors move and the timeout
                        // has not passed or is 0, and true on timeout, so the return value does
                        // not tell a stop from a timeout.
                        if (!IsAnythingMoving(controller))
                        {
                            return Finish();
                        }
                        else if (_timeout == 0 || !plc.Timer(_timeout))
                        {
                            return false;
                        }
                        else
                        {
                            return Finish();
                        }
                    default:
                        throw new InvalidOperationException();
                }
            }

            private bool IsAnythingMoving(Networking.Models.Controller controller)
            {
                for (int iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                {
                    // Disabled motors are ignored whatever their velocity.
                    if (controller.p_enabled(iMotor) && !controller.Motor[iMotor + 1].DesVelZero)
                        return true;
                }
                return false;
            }
        }

        #endregion
    }
}
