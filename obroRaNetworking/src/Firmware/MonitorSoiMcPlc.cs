/*
 * Watches the injection-start inputs of two screws, the mold-closed input and another digital
 * input, and turns their rising and falling edges into latched, counted controller flags. Each
 * call to Tick runs one state and returns the next, so one pass scans screw 0, then screw 1, then
 * the mold signal, then the other input, and returns to the start. A rising injection-start input
 * is debounced before it counts; a falling one is acted on at once. When an injection starts while
 * no mold-closed edge has been seen, the code synthesizes one, then runs the shared
 * CLEAR_ALL_PROCESSING_ERRORS machine across several calls through _clearErrorsState.
 */
using obroRa.Networking.Models;

namespace obroRa.Networking.Firmware
{
    /// <summary>
    /// Each Tick call performs exactly one TickStep and returns the step to run next; waiting
    /// states return their own step unchanged.
    /// </summary>
    internal class MonitorSoiMcPlc : PLC
    {
        internal override string Name
        {
            get { return "Monitor SOI/MC"; }
        }

        protected override string SpecificState
        {
            get
            {
                // Reports the current step name and, while an error clear is pending, the motor
                // and sub-state it has reached.
                var state = ((TickStep) Step).ToString();
                if (this._clearErrorsState != null)
                {
                    state += string.Format(" (clearing errors for {0}/{1})", this._clearErrorsState.iMotor, this._clearErrorsState.State);
                }
                return state;
            }
        }

        /// <summary>
        /// Non-null only from the moment an error clear is started until its Execute returns true;
        /// a fresh instance is built for every clear because a finished one throws if executed
        /// again.
        /// </summary>
        private PLC.CLEAR_ALL_PROCESSING_ERRORS _clearErrorsState;
        /// <summary>
        /// Screw index for the scan: 0 and 1 select a screw and map into the per-screw arrays, and
        /// 2 ends the screw part of the pass.
        /// </summary>
        private int iScrew;
        /// <summary>
        /// The start-of-injection input for the current screw, sampled again after the debounce
        /// when the input was high.
        /// </summary>
        private bool injState;
        private Networking.Models.Controller.InjectionAssignment injScrew;
        /// <summary>
        /// Controller time taken when an injection start is accepted; it is used for the trigger
        /// time and the move-started deadline.
        /// </summary>
        private double time_now;

        public override int Tick(Networking.Models.Controller controller, int step)
        {
            TickStep state = (TickStep) step;

            switch (state)
            {
                // Every pass begins at screw 0.
                case TickStep.Start:
                    iScrew = 0;
                    return (int) TickStep.ScrewLoop;

                case TickStep.ScrewLoop:

                    // A high input starts the debounce timer; a low input goes straight to
                    // Debounced with injState false, so an end of injection is handled without
                    // delay.
                    if (iScrew == 0)
                    {
                        injScrew = Networking.Models.Controller.InjectionAssignment.k_Inj1;
                        injState = controller.m_in_buf_imm_start_inj1;
                        if (injState)
                        {
                            Mark();
                            return (int) TickStep.Debounce1;
                        }
                    }
                    else if (iScrew == 1)
                    {
                        injScrew = Networking.Models.Controller.InjectionAssignment.k_Inj2;
                        injState = controller.m_in_buf_imm_start_inj2;
                        if (injState)
                        {
                            Mark();
                            return (int) TickStep.Debounce2;
                        }
                    }
                    else
                    {
                        // Both screws are done, so the mold-closed signal is handled next.
                        return (int) TickStep.ScrewLoopBreak;
                    }
                    return (int) TickStep.Debounced;

                // Waits until p_debounce_soi seconds have passed since Mark, then samples the
                // input again; if it dropped meanwhile, the rising edge is dropped too.
                case TickStep.Debounce1:
                    if (!Timer(controller.p_debounce_soi))
                    {
                        return step;
                    }
                    injState = controller.m_in_buf_imm_start_inj1;
                    return (int) TickStep.Debounced;

                case TickStep.Debounce2:
                    if (!Timer(controller.p_debounce_soi))
                    {
                        return step;
                    }
                    injState = controller.m_in_buf_imm_start_inj2;
                    return (int) TickStep.Debounced;

                case TickStep.Debounced:
                    // A low input leads to end-of-injection handling, which does nothing unless a
                    // start was latched earlier.
                    if (!injState)
                    {
                        return (int) TickStep.SL_CheckForEOI;
                    }

                    // The latch is already set, so this start was counted on an earlier pass and
                    // only a new rising edge goes further.
                    if (controller.p_soi_latch[iScrew])
                    {
                        return (int)TickStep.ScrewLoopIter;
                    }

                    time_now = controller.Time;
                    if (!controller.p_start_gather_on_mc)
                    {
                        // With gathering tied to mold-closed, the trigger time is set by the
                        // mold-closed edge instead.
                        controller.startTriggerTimes[(int) injScrew] = time_now;
                    }
                    // A delay of 0 or less stores 0; for example a time of 100 with a delay of 2.5
                    // stores a deadline of 105.5.
                    controller.move_started_check[iScrew] = controller.p_move_started_delay <= 0 ? 0 : time_now + controller.p_move_started_delay;

                    // Check for Mold is closed transition
                    if (controller.p_mold_clamped_enabled && controller.p_mold_closed_PT == false && controller.p_mold_closed_latch == false)
                    {
                        // The injection started while mold-clamp monitoring is on and no
                        // mold-closed edge or latch exists, so a mold-closed edge is produced here
                        // in place of the missing input.
                        if (controller.p_start_gather_on_mc)
                        {
                            controller.startTriggerTimes[0] = controller.Time;
                        }
                        // p_mold_closed_latch is left false here, so only ScrewLoopBreak, driven
                        // by the real input, sets it.
                        controller.p_mold_closed_PT = true;
                        controller.p_mold_closed_NT = false;
                        controller.p_mold_closed_counter++;
                        CLEAR_CLOSE_PIN_LATCH(controller, injScrew);
                        // Pin latches and errors are cleared only for motors assigned to this
                        // screw.
                        _clearErrorsState = new CLEAR_ALL_PROCESSING_ERRORS(injScrew);
                        return (int) TickStep.SL_ClearErrorsMC;
                    }
                    else
                    {
                        return (int) TickStep.SL_MissingMCResolved;
                    }

                case TickStep.SL_ClearErrorsMC:
                    // Execute returns false while a motor is still being waited on, so this step
                    // repeats on the next call.
                    if (!_clearErrorsState.Execute(controller, this))
                    {
                        return step;
                    }
                    _clearErrorsState = null;
                    controller.p_SetFEdelay_latch = false;
                    // This has to come after the clear finishes, because the clear's first state
                    // resets this flag; it tells SL_CheckForEOI to produce the matching mold-open
                    // edge at end of injection.
                    controller.p_mold_signal_not_detected = true;
                    return (int) TickStep.SL_MissingMCResolved;

                case TickStep.SL_MissingMCResolved:
                    // Sets the start-of-injection latch and positive-transition flag for this
                    // screw and counts one injection start.
                    controller.p_soi_latch[iScrew] = true;
                    controller.p_soi_PT[iScrew] = true;
                    controller.p_soi_NT[iScrew] = false;
                    controller.IncrementSoiCounter(iScrew);

                    // Without mold-clamp monitoring, no mold-closed edge will clear pin latches
                    // and errors, so each injection start does it for its own screw.
                    if (!controller.p_mold_clamped_enabled)
                    {
                        CLEAR_CLOSE_PIN_LATCH(controller, injScrew);
                        _clearErrorsState = new CLEAR_ALL_PROCESSING_ERRORS(injScrew);
                        return (int) TickStep.SL_ClearErrorsA;
                    }
                    return (int) TickStep.ScrewLoopIter;

                case TickStep.SL_ClearErrorsA:
                    if (!_clearErrorsState.Execute(controller, this))
                    {
                        return step;
                    }
                    _clearErrorsState = null;
                    controller.p_SetFEdelay_latch = false;
                    return (int) TickStep.ScrewLoopIter;

                case TickStep.SL_CheckForEOI:

                    // A set latch with a low input marks the falling edge, the end of injection
                    // for this screw.
                    if (controller.p_soi_latch[iScrew])
                    {
                        controller.p_soi_PT[iScrew] = false;
                        controller.p_soi_NT[iScrew] = true;
                        controller.p_soi_latch[iScrew] = false;

                        RESET_PROFILE_COMMANDS(controller, injScrew);

                        // When enabled, the end of injection sets the selection flag of the screw
                        // that just finished.
                        if (controller.p_ss_notdone_on_EOI)
                        {
                            if (injScrew == Networking.Models.Controller.InjectionAssignment.k_Inj1)
                                controller.p_selected_inj1 = true;
                            else
                                controller.p_selected_inj2 = true;
                        }

                        // The mold-closed edge for this injection was synthesized, so a mold-open
                        // edge is produced now to pair with it.
                        if (controller.p_mold_signal_not_detected)
                        {
                            controller.p_mold_closed_PT = false;
                            controller.p_mold_closed_NT = true;
                            if (controller.p_ss_notdone_on_MO)
                            {
                                if (injScrew == Networking.Models.Controller.InjectionAssignment.k_Inj1)
                                    controller.p_selected_inj1 = true;
                                else
                                    controller.p_selected_inj2 = true;
                            }
                        }
                    }
                    return (int)TickStep.ScrewLoopIter;

                // The next call handles the next screw; with 2, ScrewLoop moves on to
                // ScrewLoopBreak.
                case TickStep.ScrewLoopIter:
                    iScrew++;
                    return (int) TickStep.ScrewLoop;

                case TickStep.ScrewLoopBreak:
                    // With mold-clamp monitoring off, the mold-closed input is ignored entirely.
                    if (!controller.p_mold_clamped_enabled)
                    {
                        return (int) TickStep.Finish;
                    }
                    if (controller.m_in_buf_imm_mold_closed)
                    {
                        // Rising edge of the real mold-closed input: latch it, count it, and clear
                        // pin latches and errors for every motor.
                        if (!controller.p_mold_closed_latch)
                        {
                            if (controller.p_start_gather_on_mc)
                            {
                                controller.startTriggerTimes[0] = controller.Time;
                            }

                            controller.p_mold_closed_latch = true;
                            controller.p_mold_closed_PT = true;
                            controller.p_mold_closed_NT = false;
                            controller.p_mold_closed_counter++;
                            CLEAR_CLOSE_PIN_LATCH(controller, Networking.Models.Controller.InjectionAssignment.k_InjAll);
                            _clearErrorsState = new CLEAR_ALL_PROCESSING_ERRORS(Networking.Models.Controller.InjectionAssignment.k_InjAll);
                            return (int) TickStep.ClearErrorsB;
                        }
                    }
                    else
                    {
                        // Falling edge: the mold opened, so the mold-closed flags drop and the
                        // negative-transition flags of all three start-of-injection slots are
                        // cleared.
                        if (controller.p_mold_closed_latch)
                        {
                            controller.p_mold_closed_PT = false;
                            controller.p_mold_closed_NT = true;
                            controller.p_mold_closed_latch = false;
                            controller.p_soi_NT[0] = false;
                            controller.p_soi_NT[1] = false;
                            controller.p_soi_NT[2] = false;

                            if (controller.p_ss_notdone_on_MO)
                            {
                                controller.p_selected_Allinj = true;
                            }
                        }
                    }
                    return (int) TickStep.Finish;


                case TickStep.ClearErrorsB:
                    if (!_clearErrorsState.Execute(controller, this))
                    {
                        return step;
                    }
                    _clearErrorsState = null;
                    controller.p_SetFEdelay_latch = false;
                    return (int) TickStep.Finish;

                case TickStep.Finish:
                    // The m_in_buf_imm_sop input is latched on its rising edge and gives PT and NT
                    // flags; the same edge logic is used for the other inputs here.
                    if (controller.m_in_buf_imm_sop)
                    {
                        if (!controller.p_sop_latch)
                        {
                            controller.p_sop_latch = true;
                            controller.p_sop_PT = true;
                        }
                    }
                    else
                    {
                        if (controller.p_sop_latch)
                        {
                            controller.p_sop_PT = false;
                            controller.p_sop_NT = true;
                            controller.p_sop_latch = false;
                        }
                    }
                    // 0 is TickStep.Start, so the value returned here starts a new pass at screw
                    // 0.
                    return 0;

                default:
                    return 0;
            }
        }
        /// <summary>
        /// The numeric values are the step integers passed in and returned by Tick, and Start must
        /// stay 0 because Finish returns 0 and PLC.Disable resets Step to 0.
        /// </summary>
        private enum TickStep
        {
            Start,
            Debounce1,
            Debounce2,
            Debounced,
            ScrewLoop,
            SL_ClearErrorsMC,
            SL_MissingMCResolved,
            SL_ClearErrorsA,
            SL_CheckForEOI,
            ScrewLoopIter,
            ScrewLoopBreak,
            ClearErrorsB,
            Finish
        }
    }
}
