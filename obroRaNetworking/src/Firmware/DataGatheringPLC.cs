/*
 * Runs one data-gathering cycle as a step machine that the caller drives by passing in the current
 * step. Tick reads the controller's mold, injection and mode flags and returns the next step.
 * Returning the same step makes it wait, and returning 0 goes back to Start. Collection is
 * switched on by setting controller.Gather.Enable to 3 and off by setting it to 0. The machine
 * then raises p_Data_Gathered_Available and waits for that flag to drop before it resets. Each
 * Timer wait is preceded by a Mark call on the step before it.
 */
using obroRa.Networking.Models;

namespace obroRa.Networking.Firmware
{
    internal class DataGatheringPLC : PLC
    {
        /// <summary>
        /// Set true on entering Start, and checked by most steps as a gate that can end or skip the
        /// cycle.
        /// </summary>
        private bool p_Data_Gathering_Enabled;

        /// <summary>
        /// Progress code for the current wait: 0 start, 1 mold close, 2 injection start, 3 mold
        /// open, 40 end of injection, 5 done, 6 handoff of collected data, 7 final mold open.
        /// </summary>
        public int p_DataGathering_Status;

        /// <summary>
        /// Set true before polling the start-of-injection signals, and cleared as soon as any
        /// counted signal is seen.
        /// </summary>
        private bool p_waiting_for_cycle_start;

        /// <summary>
        /// Keeps Gather.Enable = 3 from being written more than once per cycle, and is reset only
        /// in DataCollectedDelay.
        /// </summary>
        private bool p_Data_Gathering_Active;

        internal override string Name => "Data Gathering";

        /// <summary>
        /// Reports the current step by its enum name, for example "WaitForEOI" rather than 9.
        /// </summary>
        protected override string SpecificState => ((TickStep)base.Step).ToString();

        /// <summary>
        /// Every path that breaks out of the switch reaches the final return step, so that step is
        /// polled again on the next tick.
        /// </summary>
        public override int Tick(Controller controller, int step)
        {
            TickStep tickStep = (TickStep)step;
            switch (tickStep)
            {
                // An unknown step value restarts the machine at Start.
                default:
                    return 0;
                case TickStep.Start:
                    p_Data_Gathering_Enabled = true;
                    p_DataGathering_Status = 0;
                    if (!p_Data_Gathering_Enabled)
                    {
                        return 0;
                    }
                    // Start mode: with mold-clamp mode and start-on-mold-close both set, the cycle
                    // waits for mold close, otherwise it waits for start of injection.
                    if (!controller.p_mold_clamped_enabled || !controller.p_start_gather_on_mc)
                    {
                        return (int)TickStep.WaitForSOI_Start;
                    }
                    return (int)TickStep.WaitForMC;
                case TickStep.WaitForMC:
                    if (p_Data_Gathering_Enabled && !controller.p_mold_closed_PT)
                    {
                        p_DataGathering_Status = 1;
                        break;
                    }
                    return (int)TickStep.DataGatheringStart;
                case TickStep.WaitForSOI_Start:
                    p_waiting_for_cycle_start = true;
                    return (int)TickStep.WaitForSOI_Test;
                case TickStep.WaitForSOI_Test:
                    if (!p_Data_Gathering_Enabled || !p_waiting_for_cycle_start)
                    {
                        return (int)TickStep.DataGatheringStart;
                    }
                    p_DataGathering_Status = 2;
                    // SOI 1 always counts, SOI 2 counts only when injection 2 is enabled, and SOI
                    // 3 counts only when p_inj_3_enabled is k_extra_analog_imm_SOI3.
                    if (controller.p_soi_1_PT)
                    {
                        p_waiting_for_cycle_start = false;
                    }
                    if (controller.p_inj_2_enabled && controller.p_soi_2_PT)
                    {
                        p_waiting_for_cycle_start = false;
                    }
                    if (controller.p_inj_3_enabled == Controller.ExtraAIEnabled.k_extra_analog_imm_SOI3 && controller.p_soi_3_PT)
                    {
                        p_waiting_for_cycle_start = false;
                    }
                    if (!p_waiting_for_cycle_start)
                    {
                        return (int)TickStep.DataGatheringStart;
                    }
                    break;
                case TickStep.DataGatheringStart:
                    Mark();
                    return (int)TickStep.DataGatheringStartDelay;
                case TickStep.DataGatheringStartDelay:
                    // Polled on every tick until the delay begun by Mark in DataGatheringStart
                    // elapses.
                    if (!Timer(0.01))
                    {
                        break;
                    }
                    if (!p_Data_Gathering_Enabled)
                    {
                        controller.Gather.Enable = 0;
                        return 0;
                    }
                    // Incremented once per cycle, whether or not gathering was already active.
                    controller.p_cycle_counter++;
                    if (!p_Data_Gathering_Active && p_Data_Gathering_Enabled)
                    {
                        p_Data_Gathering_Active = true;
                        controller.Gather.Enable = 3;
                    }
                    // When the cycle was started by mold close, the stop trigger is not examined
                    // until an injection start has been seen in WaitForEndOfCycle.
                    if (controller.p_mold_clamped_enabled && controller.p_start_gather_on_mc)
                    {
                        p_waiting_for_cycle_start = true;
                        return (int)TickStep.WaitForEndOfCycle;
                    }
                    return (int)TickStep.WaitForStopTrigger;
                case TickStep.WaitForEndOfCycle:
                    if (p_Data_Gathering_Enabled && p_waiting_for_cycle_start)
                    {
                        p_DataGathering_Status = 2;
                        if (controller.p_soi_1_PT)
                        {
                            p_waiting_for_cycle_start = false;
                        }
                        if (controller.p_inj_2_enabled && controller.p_soi_2_PT)
                        {
                            p_waiting_for_cycle_start = false;
                        }
                        if (controller.p_inj_3_enabled == Controller.ExtraAIEnabled.k_extra_analog_imm_SOI3 && controller.p_soi_3_PT)
                        {
                            p_waiting_for_cycle_start = false;
                        }
                        break;
                    }
                    return (int)TickStep.WaitForStopTrigger;
                case TickStep.WaitForStopTrigger:
                    // Stop mode: mold-clamp mode with end-on-mold-close ends the cycle on
                    // p_mold_closed_NT, otherwise the cycle ends once all three SOI signals are
                    // false.
                    if (!controller.p_mold_clamped_enabled || !controller.p_end_gather_on_mc)
                    {
                        return (int)TickStep.WaitForEOI;
                    }
                    return (int)TickStep.WaitForMO;
                case TickStep.WaitForMO:
                    p_DataGathering_Status = 3;
                    if (!p_Data_Gathering_Enabled || controller.p_mold_closed_NT)
                    {
                        return (int)TickStep.DataGatheringDone;
                    }
                    break;
                case TickStep.WaitForEOI:
                    p_DataGathering_Status = 40;
                    // Unlike the start test, SOI 2 and SOI 3 are read here regardless of their
                    // enable settings.
                    if (!p_Data_Gathering_Enabled || (!controller.p_soi_1_PT && !controller.p_soi_2_PT && !controller.p_soi_3_PT))
                    {
                        return (int)TickStep.DataGatheringDone;
                    }
                    break;
                case TickStep.DataGatheringDone:
                    p_DataGathering_Status = 5;
                    Mark();
                    return (int)TickStep.DataGatheringDoneDelay;
                case TickStep.DataGatheringDoneDelay:
                    // Keeps collecting for p_Extend_Data_Collection, in whatever unit Timer takes,
                    // before gathering is switched off.
                    if (!Timer(controller.p_Extend_Data_Collection))
                    {
                        break;
                    }
                    // Gathering is turned off before p_Data_Gathered_Available is raised, so the
                    // data is already complete when the flag is seen.
                    controller.Gather.Enable = 0;
                    controller.p_Data_Gathered_Available = true;
                    return (int)TickStep.WaitForDataCollected;
                case TickStep.WaitForDataCollected:
                    p_DataGathering_Status = 6;
                    // Holds here while the flag stays true, and moves on once it is cleared or
                    // gathering is disabled.
                    if (controller.p_Data_Gathered_Available && p_Data_Gathering_Enabled)
                    {
                        break;
                    }
                    Mark();
                    return (int)TickStep.DataCollectedDelay;
                case TickStep.DataCollectedDelay:
                    if (!Timer(0.01))
                    {
                        break;
                    }
                    p_Data_Gathering_Active = false;
                    controller.p_Data_Gathered_Available = false;
                    // In mold-close start mode, the machine returns to Start only after
                    // p_Data_Gathered_Available is cleared and then p_mold_closed_NT is seen.
                    if (!controller.p_mold_clamped_enabled || !controller.p_start_gather_on_mc)
                    {
                        return 0;
                    }
                    return (int)TickStep.WaitForFinalMO;
                case TickStep.WaitForFinalMO:
                    p_DataGathering_Status = 7;
                    if (controller.p_mold_closed_NT || !p_Data_Gathering_Enabled)
                    {
                        return 0;
                    }
                    break;
            }
            return step;
        }

        /// <summary>
        /// These numbers are the step values passed to and returned from Tick, and Start = 0 is why
        /// returning 0 begins a new cycle.
        /// </summary>
        private enum TickStep
        {
            Start = 0,
            WaitForMC = 1,
            WaitForSOI_Start = 2,
            WaitForSOI_Test = 3,
            DataGatheringStart = 4,
            DataGatheringStartDelay = 5,
            WaitForEndOfCycle = 6,
            WaitForStopTrigger = 7,
            WaitForMO = 8,
            WaitForEOI = 9,
            DataGatheringDone = 10,
            DataGatheringDoneDelay = 11,
            WaitForDataCollected = 12,
            DataCollectedDelay = 13,
            WaitForFinalMO = 14
        }
    }
}
