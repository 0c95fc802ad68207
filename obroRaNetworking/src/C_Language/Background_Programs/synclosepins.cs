/*
 * Watches the controller for pin-close requests and keeps one worker thread per motor that checks
 * and recovers that motor's pin. The main loop sleeps 2 s per pass in svg_yield, which also copies
 * p_bf_enable_motor_control into _enable_flags. On an initialized system it turns the three
 * selection flags into pending InjectionActive entries, marks enabled motors of a pending
 * injection and triggers their workers. A worker that finds an open pin while processing steps are
 * active raises error bits, disables and aborts the motor, optionally jogs it closed and
 * re-enables it.
 */
using System;
using System.Threading;
using obroRa.Networking.Models;

namespace obroRa.Networking.C_Language.Background_Programs
{
    public class synclosepins : CBackground
    {
        //
        // Conditional execution responses for SVGL emulation methods.
        //
        private enum ExecutionTriState
        {
            Abort,      // The execution has encountered a kill signal and should be aborted.
            Ignore,     // The code should not execute because the motors are not enabled.
            Execute     // The code is free to run.
        }

        /// <summary>
        /// Snapshot of p_bf_enable_motor_control written only by svg_should_run(-1) on the main
        /// loop and read by the worker threads; a value of -1 makes every svg_should_run check
        /// return false.
        /// </summary>
        private long _enable_flags;

        /// <summary>
        /// Taken around each read-modify-write of a controller bit field in the workers, so two
        /// motors updating the same field at once do not lose each other's bit.
        /// </summary>
        private readonly object _bitFieldLock = new object();

        public synclosepins(Controller controller) : base("synclosepins", controller) { }

        protected override void Emulate()
        {
            this._main();
        }

        protected override void Prepare()
        {
            base.Prepare();
            this.theController.p_synclosepins_status = 2;
        }

        /// <summary>
        /// Converts seconds to milliseconds and rounds up, e.g. 0.0012 s sleeps 2 ms; returns false
        /// if the exit event is signaled, which also ends the sleep early.
        /// </summary>
        private bool svg_sleep2(double seconds)
        {
            return this.Sleep((int)Math.Ceiling(seconds * 1000.0));
        }

        /// <summary>
        /// Per-motor worker handle: the thread is started in the constructor and blocks in Wait
        /// until Trigger or Stop signals it.
        /// </summary>
        private class ThreadInfo
        {
            public readonly int iMotor;
            public readonly synclosepins task;
            public readonly Controller controller;

            private readonly ManualResetEvent _killEvent = new ManualResetEvent(false);
            private readonly AutoResetEvent _triggerEvent = new AutoResetEvent(false);
            private readonly WaitHandle[] _waitHandles;
            private Thread _thread;

            public ThreadInfo(ParameterizedThreadStart threadProc, synclosepins task, Controller controller, int iMotor)
            {
                this.iMotor = iMotor;
                this.task = task;
                this.controller = controller;

                // Kill must stay at index 0: WaitAny reports the lowest signaled index, so a set
                // kill event wins over a pending trigger and Wait returns false.
                this._waitHandles = new WaitHandle[] { this._killEvent, this._triggerEvent };
                this._thread = new Thread(threadProc);
                this._thread.Start(new object[]{ task, this });
            }

            public void Stop()
            {
                if (this._thread != null)
                {
                    this._killEvent.Set();
                    // Join has no timeout, so this blocks until the worker finishes its current
                    // pass; its sleeps share the program's exit event, already set on the kill
                    // path, so they return early.
                    this._thread.Join();
                    this._thread = null;
                }
            }

            public void Trigger()
            {
                // The trigger is an auto-reset event, so several triggers before the worker wakes
                // are handled as one pass.
                this._triggerEvent.Set();
            }

            // Wait for thread to be triggered.
            // Returns false if the thread is aborted.
            public bool Wait()
            {
                return WaitHandle.WaitAny(this._waitHandles) != 0;
            }
        }
        
        private ThreadInfo[] thread_info = new ThreadInfo[32];
        
        private bool CHECK_IF_PROCESSING_STEPS_ACTIVE(int iMotor)
        {
            // True when the motor's enable-control bit is set and P variable 1133+iMotor is below
            // P variable 1506+iMotor; a worker clears that bit on an open pin, so this stays false
            // until it is set again.
            bool result = BitField.Test(this.theController.p_bf_enable_motor_control, iMotor) && this.get_motor_var(1133, iMotor) < this.get_motor_var(1506, iMotor);

            return result;
        }

        private void _main()
        {
            bool[] injectionAffectsMotor = new bool[32];

            // Initialize the thread info objects which will monitor status change variables
            for (int iMotor = 0; iMotor < this.theController.p_max_motors; iMotor++)
            {
                this.thread_info[iMotor] = new ThreadInfo(_prog_task, this, this.theController, iMotor);
            }

            // In InjectionActive, -1 means no request and 1 a pending one; index 0 selects all
            // pins and indexes 1 and 2 one machine each.
            this.theController.InjectionActive[0] = -1; /* PINS ANY */
            this.theController.InjectionActive[1] = -1; /* machine for PIN1 */
            this.theController.InjectionActive[2] = -1;	/* machine for PIN2 */

            this.theController.p_synclosepins_status = 1;

            // do forever
            while (this.svg_yield(-1) != ExecutionTriState.Abort)
            {
                // svg_yield in the loop condition has already slept 2 s and refreshed
                // _enable_flags; an Ignore result still runs the pass, only Abort ends the loop.
                if (this.theController.p_system_initialized == Controller.SystemInitializedState.k_si_system_initialized)
                {
                    // system is active

                    this.theController.p_synclosepins_status = 3;
                    
                    // Reset each active pass; workers overwrite it with their latest pin check, so
                    // it holds whichever motor checked last and feeds the 800/810 status below.
                    this.theController.Is_Closed = false;

                    var closepins_all_was_selected = false;

                    // check for selections
                    if (this.theController.p_selected_Allinj || this.theController.p_selected_inj1 || this.theController.p_selected_inj2)
                    {
                        if (this.theController.p_selected_Allinj)
                        {
                            // PINS
                            this.theController.InjectionActive[0] = 1;

                            // Clearing each selection flag consumes it, so one request is handled
                            // once even though it stays pending in InjectionActive.
                            this.theController.p_selected_Allinj = false;

                            // Sendevent: closepins_was_selected
                            this.theController.p_synclosepins_status = 4;

                            closepins_all_was_selected = true;
                        }

                        if (this.theController.p_selected_inj1)
                        {
                            // machine for PIN1
                            this.theController.InjectionActive[1] = 1;

                            this.theController.p_selected_inj1 = false;

                            // Sendevent: closepins_was_selected
                            this.theController.p_synclosepins_status = 4;
                        }

                        if (this.theController.p_selected_inj2)
                        {
                            // machine for PIN2
                            this.theController.InjectionActive[2] = 1;

                            this.theController.p_selected_inj2 = false;
                            // Sendevent: closepins_was_selected
                            this.theController.p_synclosepins_status = 4;
                        }
                    }
                    // end if new selections

                    //
                    // if a machine has been requested to start
                    //
                    if (Array.IndexOf(this.theController.InjectionActive, 1) >= 0)
                    {
                        for (int iMotor = 0; iMotor < this.theController.p_num_motors; iMotor++)
                        {
                            // The injection number is used directly as an index into
                            // InjectionActive, so it must be a valid index there.
                            int inj_number = (int)this.theController.p_injection_number(iMotor);

                            // A motor qualifies when its own injection or the all-pins entry is
                            // pending, e.g. with only InjectionActive[2] = 1 a motor on injection
                            // 1 gets status 63.
                            if (this.theController.InjectionActive[inj_number] == 1 || this.theController.InjectionActive[0] == 1)
                            {
                                // start from the first, set status on every iteration

                                this.theController.p_synclosepins_status_arr[iMotor] = 500;

                                if (this.theController.p_enabled(iMotor))
                                {
                                    // if motor is enabled in the current cycle A, B, AB

                                    this.theController.p_synclosepins_status_arr[iMotor] = 61;

                                    injectionAffectsMotor[iMotor] = true;

                                    this.theController.areMotorsAffected = true;
                                }
                                else
                                {
                                    // not enabled motor

                                    this.theController.p_synclosepins_status_arr[iMotor] = 62;

                                    injectionAffectsMotor[iMotor] = false;
                                }
                            }
                            else
                            {
                                // not in this injection

                                this.theController.p_synclosepins_status_arr[iMotor] = 63;

                                injectionAffectsMotor[iMotor] = false;
                            }
                        }

                        // If no qualifying motor is enabled, nothing is triggered and
                        // InjectionActive keeps its 1 entries, so the request is re-examined on
                        // every pass.
                        if (this.theController.areMotorsAffected)
                        {
                            // if something to do, do it

                            // Sendevent: closepins_are_cycling
                            this.theController.p_synclosepins_status = 7;

                            this.theController.areMotorsAffected = false;

                            if (this.theController.InjectionActive[0] == 1) closepins_all_was_selected = true;

                            for (int iMotor = 0; iMotor < this.theController.p_num_motors; iMotor++)
                            {
                                // for all motors to do

                                if (!injectionAffectsMotor[iMotor]) continue;

                                int inj_number = (int)this.theController.p_injection_number(iMotor);

                                // reset the InjectionActive variables
                                if (closepins_all_was_selected)
                                {
                                    // An all-pins request clears only entry 0, so if injection 1
                                    // was selected in the same pass its entry stays 1 and its
                                    // motors are triggered again on the next pass.
                                    this.theController.InjectionActive[0] = -1;
                                }
                                else
                                {
                                    this.theController.InjectionActive[inj_number] = -1;
                                }

                                // 800 or 810, depending on the Is_Closed value most recently
                                // written by any worker.
                                this.theController.p_synclosepins_status_arr[iMotor] = 800 + (this.theController.Is_Closed ? 1 : 0) * 10;

                                // Kick off the Thread job
                                this.thread_info[iMotor].Trigger();
                            }
                        }
                    }
                }
            }
            //
            // on kill
            //
            for(int iMotor = 0; iMotor < this.theController.p_max_motors; iMotor++)
            {
                // Each Stop sets the worker's kill event and joins it, so the program's thread
                // ends only after all workers have.
                this.thread_info[iMotor].Stop();
            }
        }

        private static void _prog_task(Object context)
        {
            var parameters = (Object[])context;
            var cbg = (synclosepins)parameters[0];
            var info = (ThreadInfo)parameters[1];

            cbg.prog_task(info);
        }

        private void prog_task(ThreadInfo thread_info)
        {
            // loop forever 

            int iMotor = thread_info.iMotor;
            int svg_motor_number = iMotor + 1;

            while (thread_info.Wait())
            {
                bool runJogTask = true;
                
                var sleepTime = this.theController.p_delay_SS_notdone_check;
                // A negative delay is replaced by 5 ms; the sleep's result is not checked, so a
                // pass continues even if the program is stopped during it.
                if (sleepTime < 0) sleepTime = 0.005;
                this.svg_sleep2(sleepTime);

                bool isPinClosed = this.CHECK_IF_PIN_CLOSED(iMotor);
                this.theController.Is_Closed = isPinClosed;

                // Do we have trouble?
                if (this.CHECK_IF_PROCESSING_STEPS_ACTIVE(iMotor) && !isPinClosed)
                {
                    lock (this._bitFieldLock) { this.theController.p_bf_ss_notdone_error = BitField.SetTo(this.theController.p_bf_ss_notdone_error, iMotor, true); }

                    // The PLC number is the motor index plus 8, e.g. motor index 0 sends "disable
                    // plc8".
                    this.svg_command(iMotor, string.Format("disable plc{0}", 8 + iMotor));

                    // Clearing the enable-control bit makes CHECK_IF_PROCESSING_STEPS_ACTIVE false
                    // for this motor until the bit is set again at the end of this pass.
                    lock (this._bitFieldLock) { this.theController.p_bf_enable_motor_control = BitField.SetTo(this.theController.p_bf_enable_motor_control, iMotor, false); }

                    lock (this._bitFieldLock) { this.theController.p_bf_pin_opened_error = BitField.SetTo(this.theController.p_bf_pin_opened_error, iMotor, true); }

                    // Open Pin Error!
                    this.theController.P[Controller.p_i_pin_opened_counter + iMotor]++;

                    // Sends the abort command with the 1-based motor number, e.g. "&1a" for index
                    // 0; the result is that motor's bit in the _enable_flags snapshot, not the bit
                    // just cleared.
                    bool abortSuccess = this.Abort_motion(iMotor);

                    // Leaves the worker loop for good only when the enable snapshot signals abort;
                    // the thread then ends and later triggers do nothing.
                    if (!abortSuccess && this._enable_flags == -1)
                        break;

                    this.theController.p_synclosepins_status_arr[iMotor] = 10;
                    // Sendevent: closepins_are_closed
                    this.svg_sleep2(0.05); // 50ms
                }
                else
                {
                    // Pin closed or no processing steps active: clear the not-done error and skip
                    // the recovery below.
                    lock (this._bitFieldLock) { this.theController.p_bf_ss_notdone_error = BitField.SetTo(this.theController.p_bf_ss_notdone_error, iMotor, false); }

                    // PINS okay
                    this.theController.p_synclosepins_status_arr[iMotor] = 999;

                    runJogTask = false;
                }

                if (runJogTask)
                {
                    if (this.theController.p_close_pins_on_SS_notdone)
                    {
                        this.theController.P[Controller.p_i_forced_closed_counter + iMotor]++; // counter counters synchstep_loops

                        // Speed times counts per mm divided by 1000, e.g. speed 20 with 1000
                        // counts per mm gives 20.
                        this.theController.Motor[svg_motor_number].JogSpeed = this.theController.p_open_close_speed * this.theController.p_cnts_per_mm(iMotor) / 1000;

                        // The position must remain consistent between calls
                        this.theController.Motor[svg_motor_number].ProgJogPos = this.theController.p_closed_pos(iMotor) * this.theController.p_cnts_per_mm(iMotor);

                        // Jogs to the ProgJogPos just set, e.g. closed position 2.5 mm with 1000
                        // counts per mm gives 2500 counts.
                        this.jog_equals_star(iMotor);

                        this.theController.p_synclosepins_status_arr[iMotor] = 11;
                    }

                    // Re-enables the PLC and the enable-control bit after a recovery whether or
                    // not a forced close ran, ending with status 12.
                    this.svg_command(iMotor, string.Format("enable plc{0}", iMotor + 8));

                    // Sendevent: closepins_cycled
                    lock (this._bitFieldLock) { this.theController.p_bf_enable_motor_control = BitField.SetTo(this.theController.p_bf_enable_motor_control, iMotor, true); }

                    this.theController.p_synclosepins_status_arr[iMotor] = 12; //done
                }
            }
        }

        private bool jog_to(int iMotor, double position)
        {
            int motorNum = iMotor + 1;

            this.theController.Motor[motorNum].JogToPosition(position);

            return this.svg_should_run(iMotor);
        }

        // Always jog to the same location
        private bool jog_equals_star(int iMotor)
        { 
            return this.jog_to(iMotor, this.theController.Motor[iMotor + 1].ProgJogPos);
        }

        /// <summary>
        /// Sends the command text unchanged through the controller, then reports the motor's bit in
        /// the enable snapshot.
        /// </summary>
        private bool svg_command(int iMotor, string cmd)
        {
            this.theController.Cmd(cmd);
            return this.svg_should_run(iMotor);
        }

        private bool Abort_motion(int iMotor)
        {
            return this.svg_command(iMotor, string.Format("&{0}a", iMotor + 1));
        }

        private bool CHECK_IF_PIN_CLOSED(int iMotor)
        {
            int motorNum = iMotor + 1;

            // Converts the position relative to home into mm and compares it with the closed
            // position, e.g. ActPos 5200, HomePos 200 and 1000 counts per mm give 5.0 mm, closed
            // for a closed position of 5.02 and tolerance 0.05.
            return Math.Abs((this.theController.Motor[motorNum].ActPos - this.theController.Motor[motorNum].HomePos) / this.theController.p_cnts_per_mm(iMotor) - this.theController.p_closed_pos(iMotor)) < this.theController.p_led_tol;
        }

        private bool svg_should_run(int iMotor)
        {
            if (iMotor == -1)
            {
                // Only the -1 call, made by the main loop, refreshes the snapshot; worker calls
                // read whatever the last pass stored.
                this._enable_flags = this.theController.p_bf_enable_motor_control;
            }

            // Indicates yield has returned false, which causes immediate abort
            if (this._enable_flags == -1)
            {
                return false;
            }

            // iMotor is more that a one-byte motor number, so we need this special case check.
            if (iMotor == -1)
            {
                return true;
            }

            return BitField.Test(this._enable_flags, iMotor);
        }

        // Sleeps the thread and returns ExecutionTriState.Abort if the thread was terminated while sleeping.
        private ExecutionTriState svg_yield(int iMotor)
        {
            // Sleep returns false when the exit event is set, which is the only way the main loop
            // ends.
            if (!this.Sleep(2000))
            {
                return ExecutionTriState.Abort;
            }

            if (!this.svg_should_run(iMotor))
                return ExecutionTriState.Ignore;

            return ExecutionTriState.Execute;
        }
    }
}
