/*
 * Runs motor homing and calibration as a step machine. Each Tick call does one step's work and
 * returns the next step, so loop indexes, saved limits and snapshots are kept in fields between
 * calls. Start waits for a home or calibrate-and-zero request. It then saves each motor's
 * selection and calibration status, deselects every motor, and resets the enabled, selected ones.
 * One of three paths follows: an hGate path that samples closed and open positions and grades the
 * travel, a LeGate path that homes motors one at a time against a hard stop, or a seGate path that
 * drives all motors to their minus limit together. Every path ends in Cleanup, which restores
 * selections and saved statuses, posts the next HMI request, restores the active state and enables
 * the other PLCs before going back to Start.
 */
using obroRa.Networking.Models;


namespace obroRa.Networking.Firmware
{
    //===============================================================================
    // Home Motors
    //===============================================================================

    class HomeMotorsPLC : PLC
    {
        /// <summary>
        /// Zero-based index of the motor the current per-motor loop is working on. It must be a
        /// field because a loop advances by one motor per pass through several Tick calls. Each
        /// loop sets it to 0 before starting and stops when it reaches p_num_motors. MotorNum turns
        /// it into the 1-based number used in Motor[] and in command strings.
        /// </summary>
        int iMotor;
        /// <summary>
        /// Counts the three position samples in the hGate close and open averaging loops. After
        /// sampling it is reused in hGateHomeEndCloseDelay to hold the absolute closed-minus-opened
        /// count difference that grades the motor.
        /// </summary>
        int iSample;
        /// <summary>
        /// Set in seGateHomeStart when at least one calibrated motor starts on its minus limit. It
        /// decides whether the clear-limit wait loop runs or the sequence goes straight to the
        /// initial stop wait.
        /// </summary>
        bool generic_flag;

        /// <summary>
        /// Step number of Start. Returning it ends a run and leaves the sequencer polling for the
        /// next home request.
        /// </summary>
        const int default_state = (int)TickSteps.Start;

        internal override string Name { get { return "Home Motors"; } }

        /// <summary>
        /// Reports the current step by casting the base class Step back to TickSteps and using the
        /// enum member name.
        /// </summary>
        protected override string SpecificState
        {
            get
            {
                return ((TickSteps)Step).ToString();
            }
        }

        //===============================================================================
        // 1-Based Motor Number

        int MotorNum { get { return iMotor + 1; } }

        //===============================================================================
        // Sequencer

        enum TickSteps
        {
            /// <summary>
            /// Each case returns its successor explicitly, so the order of these members does not
            /// drive the flow. Their integer values are the step numbers passed in and out of Tick,
            /// and SpecificState turns them back into these names.
            /// </summary>
            Start,
            //===============================================================================
            // Reset Positions
            ResetLoop,
            /// <summary>
            /// ResetPause follows ResetLoop for every motor index, including motors that were not
            /// reset.
            /// </summary>
            ResetPause,
            ResetLoopEnd,

            //===============================================================================
            // Find Open Travel
            hGateHome,
            /// <summary>
            /// The hGate members form a loop over motors: close, sample three times, open, sample
            /// three times, zero, close again and grade. hGateHomeIter then moves on to the next
            /// motor.
            /// </summary>
            hGateHomeLoop,
            hGateHomeCloseDelay,
            hGateHomeCloseSampleLoop,
            hGateHomeCloseSampleDelay,
            hGateHomeCloseSampleEnd,
            hGateHomeOpenDelay,
            hGateHomeOpenSampleLoop,
            hGateHomeOpenSampleDelay,
            hGateHomeOpenSampleEnd,
            hGateHomeOpenZeroDelay,
            hGateHomeEndCloseDelay,
            hGateHomeIter,

            //===============================================================================
            // Wait To Enable
            eGateHome,
            /// <summary>
            /// Each calibrated motor gets its own enable wait. One that never enables is excluded
            /// from the later steps by a changed calibration status.
            /// </summary>
            eGateWaitToEnableLoop,
            eGateWaitToEnableLoopDelay,
            eGateWaitToEnableLoopIter,
            eGateWaitToEnableLoopEnd,

            //===============================================================================
            // LeGate Home
            leGateHomeStart,
            /// <summary>
            /// The LeGate steps run the whole sequence for one motor before leGateHomeLoopIter
            /// moves on to the next, so only one motor is homed at a time.
            /// </summary>
            leGateHomeLoop,
            leGateJogFullBackDelay,
            leGateWaitForFullBackCurrentSpike,
            leGateParkerKillFullBackDelay,
            leGateJogForwardOneMm,
            leGateJogJogForwardOneMmDelay,
            leGateWaitForForwardOneMm,
            leGateWaitForHmzCommand,
            leGateForwardOneMmFinished,
            leGateWaitForCoordDefinition,
            leGateCoordDefined,
            leGateWaitForClose,
            leGateWaitForCloseTest,
            leGateWaitForCloseEnd,
            leGateHomePreload,
            leGateHomeLoopIter,

            //===============================================================================
            // seGate Home
            seGateHomeStart,
            /// <summary>
            /// The seGate steps issue a move to all calibrated motors at once, then wait on each
            /// motor in turn. This repeats for limit clearing, the minus-limit run, the back-off
            /// and the close move.
            /// </summary>
            seGateHomeClearLimitLoop,
            seGateHomeClearLimitLoopTest,
            seGateHomeClearLimitIter,
            seGateHomeInitialStopLoopInit,
            seGateHomeInitialStopLoop,
            seGateHomeInitialStopLoopWait,
            seGateHomeInitialStopLoopIter,
            seGateHomeInitialStopEnd,
            seGateHomeMinusLimitLoop,
            seGateHomeWaitForMinusLimit,
            seGateHomeMinusLimitIter,
            seGateHomeMoveToHome,
            seGateHomeMoveToHomeLoop,
            seGateHomeWaitForHomeDesValZero,
            seGateHomeWaitForHomeDelay,
            seGateHomeMoveToHomeIter,
            seGateHomeMoveToHomeLoopEnd,

            seGateFinishHoming,
            seGateCoordAssignmentLoop,
            seGateCoordAssignmentDelay,
            seGateCoordAssignmentIter,
            seGateCoordAssignmentEnd,
            seGateHomeWaitForCloseLoop,
            seGateHomeWaitForCloseLoopDelay,
            seGateHomeWaitForCloseLoopIter,
            seGateTaperStartPreload,
            seGateTaperPreloadWait,

            /// <summary>
            /// All three paths finish here. Cleanup walks every motor once before CleanupLoopExit
            /// hands control back to Start.
            /// </summary>
            Cleanup,
            CleanupLoop,
            CleanupLoopDelay,
            CleanupLoopIter,
            CleanupLoopExit
        }
        /// <summary>
        /// Per-motor flag, indexed by iMotor. ResetLoop clears it for each reset motor.
        /// seGateHomeStart sets it for calibrated motors that start on their minus limit, so the
        /// clear-limit loop waits only on those. The fixed size of 32 means a motor index of 32 or
        /// more would throw.
        /// </summary>
        bool[] generic_flags = new bool[32] { false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false };


        /// <summary>
        /// Active state saved at Start before it is switched to homing. CleanupLoopExit writes it
        /// back.
        /// </summary>
        Models.Controller.ActiveState oldActiveState;

        /// <summary>
        /// Calibration status of every motor as it was at Start. In Cleanup it is written back for
        /// motors that were not selected, which undoes the not-calibrated mark ResetLoop gave them.
        /// </summary>
        Models.Controller.CalibrationStatus[] backUp_calibration_status = new Models.Controller.CalibrationStatus[32];
        /// <summary>
        /// Snapshot of each motor's selection taken at Start. The controller's own selection is
        /// cleared for the whole run, and this array decides which motors are reset, which get
        /// travel limits, and what selection Cleanup restores.
        /// </summary>
        bool[] local_Selected = new bool[32] { false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false, false };
        /// <summary>
        /// Absolute value of the motor's home current, read while waiting for the LeGate hard-stop
        /// spike.
        /// </summary>
        double current;
        /// <summary>
        /// Holds one motor's WarnFeLimit from leGateHomeLoop until leGateForwardOneMmFinished. A
        /// single field is enough because LeGate motors are homed one at a time, and every branch
        /// for a motor passes through leGateForwardOneMmFinished before the next motor starts.
        /// </summary>
        double feLimit;

        /// <summary>
        /// Current threshold for the LeGate hard-stop spike: 1.2 when UseParkerMotor is set,
        /// otherwise 4.
        /// </summary>
        double HomeAmpLimit;


        double timeout_duration_to_limit = 30.0;  // seconds
        /// <summary>
        /// Time, in seconds, allowed for a short move away from a stop or limit to finish, checked
        /// through DesVelZero.
        /// </summary>
        double timeout_move_away_limit = 10.0;
        /// <summary>
        /// Time, in seconds, allowed for a drive to report AmpEna, and for a motor to leave its
        /// minus limit after the back-off jog.
        /// </summary>
        double timeout_enable_drive_or_limit_stuck = 5.0;

        /// <summary>
        /// Does the work of one step and returns the step to run next. Returning the same step
        /// makes the next call repeat it, so waits are polled and never block. A wait calls Mark()
        /// in one step, then keeps returning step until Timer(seconds) passes or the watched motor
        /// flag changes. Controller values are read fresh on every call.
        /// </summary>
        public override int Tick(Models.Controller controller, int step)
        {
            // Any step value not handled below falls out of the switch and returns Start.
            switch ((TickSteps)step)
            {
                //===============================================================================
                // Initialize
                case TickSteps.Start:
                    // A pending home or calibrate request is dropped to idle when the temperature
                    // alarm flag is set, so the sequence never starts and the request does not
                    // stay pending.
                    if (controller.p_HMI_New_Parameters == Models.Controller.HmiNewParameters.k_motor_home || controller.p_HMI_New_Parameters == Models.Controller.HmiNewParameters.k_calibrate_and_zero)
                    {
                        if (controller.m_in_buf_imm_temp_alarm)
                        {
                            controller.p_HMI_New_Parameters = Models.Controller.HmiNewParameters.k_HMI_Idle;
                            return default_state;
                        }
                    }
                    // For any other request nothing is changed and the sequencer stays in Start.
                    if (controller.p_HMI_New_Parameters != Models.Controller.HmiNewParameters.k_motor_home && controller.p_HMI_New_Parameters != Models.Controller.HmiNewParameters.k_calibrate_and_zero)
                    {
                        return default_state;
                    }
                    // From here the run is committed: the active state is saved before it is
                    // replaced, because CleanupLoopExit restores it.
                    controller.p_system_initialized = Models.Controller.SystemInitializedState.k_si_waiting_to_home;
                    oldActiveState = controller.p_active_state;
                    controller.p_active_state = Models.Controller.ActiveState.k_as_homing;

                    // Every motor from 0 to p_num_motors - 1 has its status and selection saved,
                    // then is deselected. Selection stays cleared for the whole run except while a
                    // preload is being requested, and Cleanup puts it back from local_Selected.
                    for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                    {
                        backUp_calibration_status[iMotor] = controller.p_calibration_status(iMotor);
                        local_Selected[iMotor] = controller.p_selected(iMotor);
                        controller.p_selected_Value(iMotor, false);
                    }

                    // Resets the motor index that the snapshot loop left at p_num_motors.
                    iMotor = 0;
                    return (int)TickSteps.ResetLoop;


                //===============================================================================
                // Reset Positions
                case TickSteps.ResetLoop:
                    // One motor is handled per pass through ResetLoop and ResetPause, with a 0.05
                    // s pause between motors.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.ResetLoopEnd;

                    // Only enabled, selected motors are marked OK here. Every later path picks
                    // motors by OK status, so unselected or disabled motors drop out of homing
                    // from this point. Their not-calibrated mark is temporary for unselected
                    // motors, because Cleanup restores the saved status.
                    if (controller.p_enabled(iMotor)
                        && local_Selected[iMotor])
                    {
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_status_OK;
                        controller.P[6744 + iMotor] = 0.0;
                        controller.P[6720 + iMotor] = 0.0;
                        generic_flags[iMotor] = false;

                        // Travel limits of a reset motor are set to zero. They get travel-based
                        // values again only after that motor finishes homing with an OK status.
                        controller.Motor[MotorNum].MaxPos = 0;
                        controller.Motor[MotorNum].MinPos = 0;
                        controller.p_home_status[iMotor] = 0.0;

                        // MotorNum is iMotor + 1. For iMotor 0 these commands are "#1hmz" and
                        // "&1#1->X".
                        controller.Cmd(string.Format("#{0}hmz", MotorNum));
                        controller.Cmd(string.Format("&{0}#{1}->X", MotorNum, MotorNum));
                    }
                    else
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_not_calibrated;

                    // Starts the 0.05 s pause that ResetPause measures.
                    Mark();
                    return (int)TickSteps.ResetPause;


                case TickSteps.ResetPause:
                    // After the pause, CoordSf[6] is set to counts per mm for every motor index,
                    // including motors that were skipped by the reset.
                    if (!Timer(0.05)) return step;

                    controller.Motor[MotorNum].CoordSf[6] = controller.p_cnts_per_mm(iMotor);

                    iMotor++;
                    return (int)TickSteps.ResetLoop;

                //===============================================================================
                // Find Open Travel
                case TickSteps.ResetLoopEnd:
                    // is_hGate picks the path. The hGate path goes straight to Cleanup after its
                    // own loop and never uses the enable wait.
                    if (controller.is_hGate)
                    {
                        return (int)TickSteps.hGateHome;
                    }
                    else
                    {
                        return (int)TickSteps.eGateHome;
                    }

                case TickSteps.hGateHome:
                    // Starts the hGate motor loop at the first motor.
                    iMotor = 0;

                    return (int)TickSteps.hGateHomeLoop;

                case TickSteps.hGateHomeLoop:
                    // The hGate loop picks motors by enabled and selected rather than by
                    // calibration status.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.Cleanup;
                    if (!controller.p_enabled(iMotor)
                        || !local_Selected[iMotor]) return (int)TickSteps.hGateHomeIter;

                    // Close pin and command a move check
                    controller.Cmd(string.Format("#{0}out+100", MotorNum));

                    Mark();
                    return (int)TickSteps.hGateHomeCloseDelay;

                case TickSteps.hGateHomeCloseDelay:
                    // One second after the close command, the close-side samples start.
                    if (!Timer(1.0)) return step;

                    // Clears the accumulator that the three samples are summed into.
                    controller.P[Models.Controller.ControllerVariable.home_CE_cnts + iMotor] = 0;

                    iSample = 0;
                    return (int)TickSteps.hGateHomeCloseSampleLoop;

                case TickSteps.hGateHomeCloseSampleLoop:
                    // Three samples of ActPos are taken 0.25 s apart. The count of 3 here must
                    // match the divisor in hGateHomeCloseSampleEnd. For example, readings of 300,
                    // 303 and 306 sum to 909, which is stored as 303.
                    if (iSample >= 3) return (int)TickSteps.hGateHomeCloseSampleEnd;

                    // Adds the current actual position to the running sum held in P.
                    controller.P[Models.Controller.ControllerVariable.home_CE_cnts + iMotor] += controller.Motor[MotorNum].ActPos;

                    Mark();
                    return (int)TickSteps.hGateHomeCloseSampleDelay;

                case TickSteps.hGateHomeCloseSampleDelay:
                    // Waits 0.25 s between samples.
                    if (!Timer(0.25)) return step;

                    iSample++;
                    return (int)TickSteps.hGateHomeCloseSampleLoop;

                case TickSteps.hGateHomeCloseSampleEnd:
                    controller.P[Models.Controller.ControllerVariable.home_CE_cnts + iMotor] /= 3; // average it

                    // Open pin and command a move check
                    controller.Cmd(string.Format("#{0}out-100", MotorNum));
                    Mark();
                    return (int)TickSteps.hGateHomeOpenDelay;

                case TickSteps.hGateHomeOpenDelay:
                    // One second after the open command, the open-side samples start.
                    if (!Timer(1.0)) return step;

                    // Clears the open-side accumulator before summing.
                    controller.P[Models.Controller.ControllerVariable.home_OE_cnts + iMotor] = 0;

                    iSample = 0;
                    return (int)TickSteps.hGateHomeOpenSampleLoop;

                case TickSteps.hGateHomeOpenSampleLoop:
                    // Same three-sample loop as on the close side. Its count must match the
                    // divisor in hGateHomeOpenSampleEnd.
                    if (iSample >= 3) return (int)TickSteps.hGateHomeOpenSampleEnd;

                    controller.P[Models.Controller.ControllerVariable.home_OE_cnts + iMotor] += controller.Motor[MotorNum].ActPos;

                    Mark();
                    return (int)TickSteps.hGateHomeOpenSampleDelay;

                case TickSteps.hGateHomeOpenSampleDelay:
                    // Waits 0.25 s between open-side samples.
                    if (!Timer(0.25)) return step;
                    iSample++;
                    return (int)TickSteps.hGateHomeOpenSampleLoop;

                case TickSteps.hGateHomeOpenSampleEnd:
                    controller.P[Models.Controller.ControllerVariable.home_OE_cnts + iMotor] /= 3; // average it

                    // Home Motor
                    controller.Cmd(string.Format("#{0}hmz", MotorNum)); // Zero position at the OFFA sensor

                    // Gives the home command 0.1 s before the open travel is computed.
                    Mark();
                    return (int)TickSteps.hGateHomeOpenZeroDelay;

                case TickSteps.hGateHomeOpenZeroDelay:
                    // Open travel is the closed-minus-opened count difference divided by
                    // p_max_travel. For example, counts of 5000 and 1000 with a max travel of 20
                    // store 200.
                    if (!Timer(0.1)) return step;

                    // Calibrated Open Travel
                    controller.P[Models.Controller.ControllerVariable.open_travel + iMotor] = (controller.p_nuGate_Closed_Cnts(iMotor) - controller.p_nuGate_Opened_Cnts(iMotor)) / controller.p_max_travel(iMotor);

                    // Return to closed position to detect and fix coupler phase alignment issues.
                    controller.Motor[MotorNum].CoordSf[6] = controller.p_cnts_per_mm(iMotor);
                    controller.Cmd(string.Format("#{0}out+100", MotorNum));

                    Mark();
                    return (int)TickSteps.hGateHomeEndCloseDelay;

                case TickSteps.hGateHomeEndCloseDelay:
                    // One second after the final close command, the motor is graded by its closed
                    // and opened counts.
                    if (!Timer(1.0)) return step;

                    if (controller.p_control_mode(iMotor) == Models.Controller.ControlMode.k_OpenedLoopNoPosFeedback)
                    {
                        // "boltless" gates don't have coupler phase alignment problem and use a different triac
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_status_OK;
                    }
                    else
                    {
                        // The thresholds are checked in order. A difference under 100 means
                        // Not_Responding and 100 to 199 means Invalid_Range. At 200 or more,
                        // closed below opened means Reverse; otherwise the status is OK. For
                        // example, closed 1000 and opened 1150 give 150, which is Invalid_Range.
                        // Closed 1000 and opened 1500 give 500, and since closed is below opened
                        // the status is Reverse.
                        iSample = System.Math.Abs(controller.p_nuGate_Closed_Cnts(iMotor) - controller.p_nuGate_Opened_Cnts(iMotor));

                        if (iSample < 100) // Not moving, significant phase alignment problem
                        {
                            controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_status_Not_Responding;
                        }
                        else if (iSample < 200) // Not withing 360 degrees
                        {
                            controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_status_Invalid_Range;
                        }
                        else if (controller.p_nuGate_Closed_Cnts(iMotor) < controller.p_nuGate_Opened_Cnts(iMotor)) // Moving backwards
                        {
                            controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_status_Reverse;
                        }
                        else
                        {
                            controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_status_OK;
                        }
                    }

                    return (int)TickSteps.hGateHomeIter;



                case TickSteps.hGateHomeIter:
                    // Moves to the next motor. Passing p_num_motors ends the hGate path in
                    // Cleanup.
                    iMotor++;
                    return (int)TickSteps.hGateHomeLoop;


                //===============================================================================
                // Wait To Enable

                case TickSteps.eGateHome:
                    // The loop below reuses the same index, so this assignment is overwritten at
                    // once.
                    iMotor = 0;

                    // Set status for displayed initial status
                    for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                    {
                        // On this path an OK status at this point means exactly the motors that
                        // ResetLoop found enabled and selected.
                        if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                        {
                            // home_status is a per-motor progress value for display. Later steps
                            // raise it as the motor advances, and a failing branch writes its own
                            // distinct value.
                            controller.p_home_status[iMotor] = 1.1;
                            // This is for leGate pin Homing
                            controller.Motor[MotorNum].JogSpeed = 10.0 * controller.p_cnts_per_mm(iMotor) / 1000.0; // 10 mm/sec, JogSpeed is counts per millisecond.
                            // With 1000 counts per mm, the speed set above is 10 * 1000 / 1000 =
                            // 10 counts per ms. The stop jog is issued with that speed in place.
                            controller.Jog(MotorNum, "/");
                        }
                        else
                        {
                            controller.p_home_status[iMotor] = 1.2;
                        }
                    }

                    // Resets the index the status loop left at p_num_motors, ready for the enable
                    // wait.
                    iMotor = 0;
                    return (int)TickSteps.eGateWaitToEnableLoop;

                case TickSteps.eGateWaitToEnableLoop:

                    // Motors are checked one after another, each with its own timeout measured
                    // from its own Mark.
                    if (iMotor >= controller.p_num_motors)
                    {
                        return (int)TickSteps.eGateWaitToEnableLoopEnd;
                    }

                    // Only OK motors wait for the drive. Others pass straight to the next index.
                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        Mark();
                        return (int)TickSteps.eGateWaitToEnableLoopDelay;
                    }
                    else
                    {
                        return (int)TickSteps.eGateWaitToEnableLoopIter; //if cal_status is not OK, skip this  motor,proceed  to next motor
                    }

                case TickSteps.eGateWaitToEnableLoopDelay:
                    // Waits while AmpEna is false and fewer than
                    // timeout_enable_drive_or_limit_stuck seconds have passed since the Mark in
                    // eGateWaitToEnableLoop. An already enabled drive passes on the first tick.
                    if (!controller.Motor[MotorNum].AmpEna && !Timer(timeout_enable_drive_or_limit_stuck))
                    {
                        return step;
                    }

                    // Reached either when the drive enabled or when the timeout ran out. The
                    // second check tells the two cases apart, and a drive that never enabled gets
                    // a non-OK status, which removes it from the homing that follows.
                    controller.p_home_status[iMotor] = 1.3;
                    if (!controller.Motor[MotorNum].AmpEna)
                    {
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_motor_did_not_enable;
                        controller.p_home_status[iMotor] = 1.4;
                    }
                    return (int)TickSteps.eGateWaitToEnableLoopIter;


                case TickSteps.eGateWaitToEnableLoopIter:
                    iMotor++;
                    return (int)TickSteps.eGateWaitToEnableLoop;


                case TickSteps.eGateWaitToEnableLoopEnd:
                    // Any controller type other than LeGate takes the seGate path.
                    if (controller.p_Controller_Type != Models.Controller.ControllerType.k_LeGate)
                    {
                        return (int)TickSteps.seGateHomeStart;
                    }
                    else
                    {
                        return (int)TickSteps.leGateHomeStart;
                    }

                //===============================================================================
                // LeGate Home
                case TickSteps.leGateHomeStart:
                    // Starts the LeGate motor loop at the first motor.
                    iMotor = 0;
                    return (int)TickSteps.leGateHomeLoop;

                case TickSteps.leGateHomeLoop:
                    // Only motors still OK after the enable wait are homed. The others skip
                    // straight to the next index.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.Cleanup;
                    if (controller.p_calibration_status(iMotor) != Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        return (int)TickSteps.leGateHomeLoopIter;
                    }

                    feLimit = controller.Motor[MotorNum].WarnFeLimit; // Make a backup  FE limit so it can be restored after the PLC is finished.

                    // The following-error warning limit stays at zero while the motor is pushed
                    // against the stop. It is restored in leGateForwardOneMmFinished.
                    controller.Motor[MotorNum].WarnFeLimit = 0.0;
                    // As in eGateHome, 1000 counts per mm gives 10 counts per ms.
                    controller.Motor[MotorNum].JogSpeed = 10.0 * controller.p_cnts_per_mm(iMotor) / 1000.0; // 10 mm/sec, JogSpeed is counts per millisecond.
                    controller.p_home_status[iMotor] = 1.5;
                    controller.Jog(MotorNum, "^-100000");  // eGate moving back.

                    // Starts the 0.05 s delay before current is watched.
                    Mark();
                    return (int)TickSteps.leGateJogFullBackDelay;


                case TickSteps.leGateJogFullBackDelay:
                    // After 0.05 s, Mark is called again, so the 30 s current timeout is measured
                    // from here rather than from the jog command.
                    if (!Timer(0.05)) return step;
                    Mark();
                    return (int)TickSteps.leGateWaitForFullBackCurrentSpike;


                case TickSteps.leGateWaitForFullBackCurrentSpike:

                    // The sign of the home current is dropped so a spike in either direction
                    // counts. For example, a reading of -1.5 becomes 1.5.
                    current = controller.P[Models.Controller.ControllerVariable.home_current + iMotor];
                    if (current < 0)
                    {
                        current *= -1;
                    }

                    // The threshold is chosen on every poll from UseParkerMotor.
                    if (controller.UseParkerMotor)
                    {
                        HomeAmpLimit = 1.2;
                    }
                    else // Moving gate motor.
                    {
                        HomeAmpLimit = 4; // amps
                    }


                    // Stays while the current is below the threshold and timeout_duration_to_limit
                    // has not passed. For example, with a Parker motor a current of 1.5 is at
                    // least 1.2, so the wait ends.
                    if ((current < HomeAmpLimit) && (!Timer(timeout_duration_to_limit)))
                    {
                        return step; // Get out if timeout has not been exceeded and current has not spiked.
                    }

                    // Timer is checked again, so if the spike and the timeout both hold on the
                    // same tick, the motor is still marked as not reaching current. A marked motor
                    // continues through the forward jog, but from leGateForwardOneMmFinished on
                    // its non-OK status zeroes its limits and skips the closing.
                    if (Timer(timeout_duration_to_limit))
                    {
                        controller.p_home_status[iMotor] = 4.1;
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_motor_did_not_reach_current;
                    }


                    controller.Jog(MotorNum, "/"); // if current spiked,or if timeout exceeded, kill the move.
                    // Parker motors get an extra 0.5 s after the stop before jogging forward.
                    // Other motors go straight on.
                    if (controller.UseParkerMotor)
                    {
                        Mark();
                        return (int)TickSteps.leGateParkerKillFullBackDelay;
                    }
                    else
                    {
                        return (int)TickSteps.leGateJogForwardOneMm; // for the push test motor just skip  kill fullback delay and proceed  to leGateJogForwardOneMm
                    }


                case TickSteps.leGateParkerKillFullBackDelay:
                    // The 0.5 s Parker pause is measured from the Mark in
                    // leGateWaitForFullBackCurrentSpike.
                    if (!Timer(0.5)) return step;

                    return (int)TickSteps.leGateJogForwardOneMm;



                case TickSteps.leGateJogForwardOneMm:
                    // A relative jog of one mm in counts. With 1000 counts per mm the command is
                    // "^1000". It runs whatever the motor's status, including after a current
                    // timeout.
                    controller.Jog(MotorNum, string.Format("^{0}", controller.p_cnts_per_mm(iMotor)));
                    Mark();
                    return (int)TickSteps.leGateJogJogForwardOneMmDelay;

                case TickSteps.leGateJogJogForwardOneMmDelay:
                    // After 0.05 s, Mark again so the move-away timeout starts from here.
                    if (!Timer(0.05)) return step;
                    Mark();
                    return (int)TickSteps.leGateWaitForForwardOneMm;



                case TickSteps.leGateWaitForForwardOneMm:

                    // Stays while the motor still has a commanded velocity and
                    // timeout_move_away_limit has not passed.
                    if ((!controller.Motor[MotorNum].DesVelZero) && (!(Timer(timeout_move_away_limit))))
                    {
                        return step;
                    }


                    if (!controller.Motor[MotorNum].DesVelZero)   // timeout_move_away_limit has expired, and Motor is still moving.
                    {
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_motor_did_not_move_from_hardstop; // mark as a Jam
                        return (int)TickSteps.leGateForwardOneMmFinished;
                    }
                    else            // DesVelZero became zero before the timeout expired.
                    {
                        controller.Cmd(string.Format("#{0}hmz", MotorNum)); // Zero position at the OFFA sensor
                        Mark();
                        // Starts the 0.05 s wait after the home command.
                        return (int)TickSteps.leGateWaitForHmzCommand;
                    }




                case TickSteps.leGateWaitForHmzCommand:
                    // Gives the home command 0.05 s before the motor's result is evaluated.
                    if (!Timer(0.05)) return step;
                    return (int)TickSteps.leGateForwardOneMmFinished;

                case TickSteps.leGateForwardOneMmFinished:// Moved forward one mm
                    controller.Motor[MotorNum].WarnFeLimit = feLimit; // restore FE limit  
                    // Only OK motors get the coordinate assignment and its 0.05 s wait. Failed
                    // motors go straight to leGateCoordDefined.
                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.p_home_status[iMotor] = 9.1;
                        controller.Cmd(string.Format("&{0}#{1}->X", MotorNum, MotorNum)); // Assign X coordinate system to X axis

                        Mark();
                        return (int)TickSteps.leGateWaitForCoordDefinition;
                    }
                    else
                    {
                        // A motor that is not OK skips the coordinate assignment and its wait.
                        return (int)TickSteps.leGateCoordDefined;
                    }


                case TickSteps.leGateWaitForCoordDefinition: // Let the Coordinate Definition take.
                    if (!Timer(0.05)) return step;

                    // After 0.05 s the coordinate assignment is taken as done.
                    return (int)TickSteps.leGateCoordDefined;


                case TickSteps.leGateCoordDefined:

                    // Failed motors keep zero limits. OK motors get limits half a mm beyond each
                    // end of travel. For example, with max travel 20 and 1000 counts per mm,
                    // MaxPos is 20500 and MinPos is -500.
                    if (controller.p_calibration_status(iMotor) != Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.Motor[MotorNum].MaxPos = 0;
                        controller.Motor[MotorNum].MinPos = 0;
                    }
                    else
                    {
                        controller.p_home_status[iMotor] = 10.0;
                        controller.Motor[MotorNum].MaxPos = (controller.p_max_travel(iMotor) + 0.5) * controller.p_cnts_per_mm(iMotor);
                        controller.Motor[MotorNum].MinPos = -0.5 * controller.p_cnts_per_mm(iMotor);
                    }


                    // For OK motors the close target is in counts. Tapered pins stop 2 mm short:
                    // closed_pos 15 with 1000 counts per mm gives 13000 instead of 15000. JogSpeed
                    // follows p_open_close_speed, so 50 gives 50 counts per ms at 1000 counts per
                    // mm.
                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.p_home_status[iMotor] = 11.0;
                        controller.Motor[MotorNum].CoordSf[6] = controller.p_cnts_per_mm(iMotor);
                        controller.Motor[MotorNum].JogSpeed = controller.p_open_close_speed * controller.p_cnts_per_mm(iMotor) / 1000.0;

                        // Move back to closed position.
                        if (controller.p_pin_type(iMotor) == Models.Controller.PinType.k_Tapered)
                        {
                            controller.Motor[MotorNum].ProgJogPos = (controller.p_closed_pos(iMotor) - 2.0) * controller.p_cnts_per_mm(iMotor); //Travel to position minus 2 mm and then do preload
                        }
                        else
                        {
                            controller.Motor[MotorNum].ProgJogPos = controller.p_closed_pos(iMotor) * controller.p_cnts_per_mm(iMotor);
                        }

                        // Sends the programmed jog that moves the motor to the ProgJogPos set
                        // above.
                        controller.Jog(MotorNum, "=*");
                    }

                    // Mark runs for failed motors as well, so they also pass through the 0.1 s
                    // wait.
                    Mark();
                    return (int)TickSteps.leGateWaitForClose;

                case TickSteps.leGateWaitForClose:
                    // DesVelZero is first tested 0.1 s after the close jog was issued.
                    if (!Timer(0.1)) return step;

                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.p_home_status[iMotor] = 12.0; // First get on closed pos and Mark time, Second run leGateWaitForClose check FE fault and MD trv zero
                        Mark();
                        return (int)TickSteps.leGateWaitForCloseTest;
                    }
                    else
                    {
                        return (int)TickSteps.leGateWaitForCloseEnd; //Skip this motor if the cal status is not OK
                    }



                case TickSteps.leGateWaitForCloseTest:

                    // The 30 s close timeout is measured from the Mark in leGateWaitForClose.
                    if ((!controller.Motor[MotorNum].DesVelZero) && !(Timer(timeout_duration_to_limit)))
                    {
                        controller.p_home_status[iMotor] = 12.1;
                        return step; // Stay here, motor is moving towards close, and have not hit timeout.
                    }
                    else if (!controller.Motor[MotorNum].DesVelZero) // Timeout expired, but motor is still moving-Hardware Jam
                    {
                        // A motor still moving at the timeout is marked as failing to close, and
                        // its travel limits are set to zero.
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_failed_to_close;
                        controller.p_home_status[iMotor] = 12.2;
                        controller.Motor[MotorNum].MaxPos = 0.0;
                        controller.Motor[MotorNum].MinPos = 0.0;

                        return (int)TickSteps.leGateWaitForCloseEnd;

                    }
                    else  // DesVelZero is zero, Motor is not moving. Good.
                    {
                        return (int)TickSteps.leGateWaitForCloseEnd;
                    }


                case TickSteps.leGateWaitForCloseEnd:

                    // Only OK motors reach either branch. Failed motors go straight on to the next
                    // index.
                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {

                        if (controller.p_pin_type(iMotor) == Models.Controller.PinType.k_Tapered) // Apply preload 
                        {
                            controller.p_selected_Value(iMotor, true); //enable Taper Preload for two iterations.
                            // The preload request saves the request that started homing into
                            // preload_use_selection. It then selects only this motor and sets the
                            // HMI request to Apply_Pre_Load.
                            controller.preload_use_selection = controller.p_HMI_New_Parameters;
                            controller.p_HMI_New_Parameters = Models.Controller.HmiNewParameters.k_Apply_Pre_Load;
                            return (int)TickSteps.leGateHomePreload;
                        }
                        else //Only enable hardware limits for Non Taper Pins, to prevent jam, and allow the user to move away and disable the drive.
                        {
                            // Same limits as in leGateCoordDefined, half a mm beyond each end of
                            // travel.
                            controller.Motor[MotorNum].MaxPos = (controller.p_max_travel(iMotor) + 0.5) * controller.p_cnts_per_mm(iMotor);
                            controller.Motor[MotorNum].MinPos = -0.5 * controller.p_cnts_per_mm(iMotor);

                        }
                    }
                    return (int)TickSteps.leGateHomeLoopIter;



                case TickSteps.leGateHomePreload:
                    // Waits with no timeout until some other code changes p_HMI_New_Parameters
                    // away from Apply_Pre_Load.
                    if (controller.p_HMI_New_Parameters == Models.Controller.HmiNewParameters.k_Apply_Pre_Load)
                    {
                        controller.p_home_status[iMotor] = 13.0;
                        return step;
                    }
                    else
                    {
                        // Once the preload request is gone, the saved request is cleared and this
                        // motor is deselected again.
                        controller.preload_use_selection = Models.Controller.HmiNewParameters.k_HMI_Idle;
                        controller.p_selected_Value(iMotor, false);
                        controller.p_home_status[iMotor] = 13.1;
                        return (int)TickSteps.leGateHomeLoopIter;
                    }


                case TickSteps.leGateHomeLoopIter:
                    // Moves to the next motor. Passing p_num_motors ends the LeGate path in
                    // Cleanup.
                    iMotor++;
                    return (int)TickSteps.leGateHomeLoop;




                // seGate Home
                case TickSteps.seGateHomeStart:
                    // We're going to have to wait some time for movement to complete

                    generic_flag = false;
                    // Unlike the LeGate path, every OK motor is handled in this one pass. The loop
                    // records which ones sit on their minus limit and starts a positive jog on
                    // each of them, so all back-offs run at the same time.
                    for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                    {
                        if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                        {

                            generic_flags[iMotor] = controller.Motor[MotorNum].MinusLimit;

                            if (controller.Motor[MotorNum].MinusLimit == true)
                            {
                                // Marks a motor that starts on its minus limit.
                                controller.p_home_status[iMotor] = 2.2;

                                // Backup away from the minus limit
                                generic_flag = true;
                                // Starts the positive jog that moves this motor off its minus
                                // limit.
                                controller.Jog(MotorNum, "+");

                            }
                        }
                        else
                        {
                            // Motors that are not OK are never waited on in the clear-limit loop.
                            generic_flags[iMotor] = false;
                        }
                    }

                    // if we are backing off the limit
                    if (generic_flag)
                    {
                        // The clear-limit loop runs only when at least one motor was jogged off
                        // its limit.
                        iMotor = 0;
                        return (int)TickSteps.seGateHomeClearLimitLoop;
                    }

                    // go jog the motor in the range
                    return (int)TickSteps.seGateHomeInitialStopLoopInit;

                case TickSteps.seGateHomeClearLimitLoop:
                    // Waits on flagged motors in index order. Each gets its own
                    // timeout_enable_drive_or_limit_stuck seconds from its own Mark, while all of
                    // them keep moving.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.seGateHomeInitialStopLoopInit;

                    // Only Wait for back-off from minus limit.

                    if (generic_flags[iMotor] == true)
                    {

                        Mark();
                        return (int)TickSteps.seGateHomeClearLimitLoopTest;
                    }
                    else
                    {
                        return (int)TickSteps.seGateHomeClearLimitIter; // Skip motors that are not minus limit
                    }


                case TickSteps.seGateHomeClearLimitLoopTest:

                    // Stays while the motor is still on its minus limit and the timeout has not
                    // passed.
                    if ((controller.Motor[MotorNum].MinusLimit == true) && (!Timer(timeout_enable_drive_or_limit_stuck)))
                    {
                        controller.p_home_status[iMotor] = 3.0;
                        return step;
                    }

                    // A motor still on its limit is marked stuck. The status value 4.1 is the same
                    // one the LeGate current timeout writes.
                    if (controller.Motor[MotorNum].MinusLimit == true)
                    {
                        controller.p_home_status[iMotor] = 4.1;
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_stuck_at_limit;
                    }
                    else
                    {
                        controller.p_home_status[iMotor] = 4.0;
                    }

                    // This variant positions

                    controller.Jog(MotorNum, "/");
                    // Only motors still OK get the 2 mm relative jog. With 1000 counts per mm the
                    // command is "^2000".
                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.Jog(MotorNum, string.Format("^{0}", 2.0 * controller.p_cnts_per_mm(iMotor)));
                    }
                    // Moves to the next flagged motor.
                    return (int)TickSteps.seGateHomeClearLimitIter;

                case TickSteps.seGateHomeClearLimitIter:
                    iMotor++;
                    return (int)TickSteps.seGateHomeClearLimitLoop;



                case TickSteps.seGateHomeInitialStopLoopInit:
                    // Starts the initial stop wait at the first motor.
                    iMotor = 0;
                    return (int)TickSteps.seGateHomeInitialStopLoop;

                case TickSteps.seGateHomeInitialStopLoop:
                    // Each OK motor must have no commanded velocity before the negative run starts
                    // for all motors.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.seGateHomeInitialStopEnd;

                    // Waits for the initial stop before going into the minus limit part

                    if (controller.p_calibration_status(iMotor) != Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        return (int)TickSteps.seGateHomeInitialStopLoopIter;
                    }

                    Mark();
                    return (int)TickSteps.seGateHomeInitialStopLoopWait;

                case TickSteps.seGateHomeInitialStopLoopWait:

                    // Stays while the motor is moving and timeout_move_away_limit has not passed
                    // since its Mark.
                    if ((!controller.Motor[MotorNum].DesVelZero) && (!Timer(timeout_move_away_limit)))
                    {
                        return step; // back off motor until it reaches a stuck limit
                    }

                    if (!controller.Motor[MotorNum].DesVelZero) // timeout_move_away_limit has expired, and Motor is still moving.
                    {
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_motor_did_not_move_from_hardstop; // mark as a Jam
                    }

                    // Moves on whether the motor stopped or was marked as jammed.
                    return (int)TickSteps.seGateHomeInitialStopLoopIter;


                case TickSteps.seGateHomeInitialStopLoopIter:
                    iMotor++;
                    return (int)TickSteps.seGateHomeInitialStopLoop;

                case TickSteps.seGateHomeInitialStopEnd:
                    // Start to move negative
                    iMotor = 0;
                    // Every OK motor starts its negative jog in this one pass, so all of them
                    // travel toward their limits at the same time.
                    while (iMotor < controller.p_num_motors)
                    {
                        if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                        {
                            controller.p_home_status[iMotor] = 5.0;
                            controller.Jog(MotorNum, "-");
                        }
                        iMotor++;
                    }
                    // Resets the index the jog loop left at p_num_motors.
                    iMotor = 0;
                    generic_flag = false;
                    return (int)TickSteps.seGateHomeMinusLimitLoop;

                case TickSteps.seGateHomeMinusLimitLoop:
                    // Motors are checked in index order while all are moving. A later motor may
                    // already be on its limit when its turn comes, and then its wait ends on the
                    // first tick.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.seGateHomeMoveToHome;
                    // Now wait for minus limit to be set

                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.p_home_status[iMotor] = 6.0;
                        Mark();
                        return (int)TickSteps.seGateHomeWaitForMinusLimit;
                    }
                    else
                    {
                        return (int)TickSteps.seGateHomeMinusLimitIter; //Skip motor if Cal status is not OK.
                    }


                case TickSteps.seGateHomeWaitForMinusLimit:

                    // Waits up to timeout_duration_to_limit seconds from this motor's Mark for
                    // MinusLimit.
                    if ((!controller.Motor[MotorNum].MinusLimit) && (!Timer(timeout_duration_to_limit)))
                    {
                        return step; // Timeout has not been reached and the minus limit has not been hit yet.
                    }
                    // Reached when the limit was hit or the time ran out. A motor that never hit
                    // its limit is marked as unable to find it.
                    if (controller.Motor[MotorNum].MinusLimit)
                    {
                        controller.p_home_status[iMotor] = 7.0;
                    }
                    else
                    {
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_cant_find_limit;
                        controller.p_home_status[iMotor] = 7.1;
                    }

                    // Kill the jog motion
                    controller.Jog(MotorNum, "/");

                    // The jog is stopped in both cases before moving on.
                    return (int)TickSteps.seGateHomeMinusLimitIter;


                case TickSteps.seGateHomeMinusLimitIter:
                    iMotor++;
                    return (int)TickSteps.seGateHomeMinusLimitLoop;


                case TickSteps.seGateHomeMoveToHome:
                    // Start the seGate back-off for warm up

                    iMotor = 0;
                    // Every OK motor gets a relative back-off of 1.5 mm at once. With 1000 counts
                    // per mm the command is "^(1500)".
                    while (iMotor < controller.p_num_motors)
                    {
                        if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                        {
                            controller.p_home_status[iMotor] = 8.0;
                            controller.Jog(MotorNum, string.Format("^({0})", controller.p_cnts_per_mm(iMotor) * 1.5));
                        }
                        iMotor++;
                    }
                    // Resets the index the back-off loop left at p_num_motors.
                    iMotor = 0;
                    return (int)TickSteps.seGateHomeMoveToHomeLoop;

                case TickSteps.seGateHomeMoveToHomeLoop:
                    // Only OK motors wait for the back-off to finish. Others skip straight to the
                    // next index.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.seGateHomeMoveToHomeLoopEnd;

                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.p_home_status[iMotor] = 9.0;
                        Mark();
                        return (int)TickSteps.seGateHomeWaitForHomeDesValZero;
                    }
                    else
                    {
                        return (int)TickSteps.seGateHomeMoveToHomeIter; // skip  motors that do not have cal_status OK
                    }


                case TickSteps.seGateHomeWaitForHomeDesValZero:
                    // Stays while the motor is moving and timeout_move_away_limit has not passed.
                    if ((!controller.Motor[MotorNum].DesVelZero) && (!Timer(timeout_move_away_limit)))
                    {
                        return step; // Stay here and wait until the motor has moved away from the limit, or until the timeout
                    }
                    // A motor still moving at the timeout is marked jammed and is not zeroed.
                    if (!controller.Motor[MotorNum].DesVelZero)
                    {
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_motor_did_not_move_from_hardstop;
                        return (int)TickSteps.seGateHomeMoveToHomeIter;  // skip this motor, since it is still moving
                    }
                    else
                    {
                        controller.Cmd(string.Format("#{0}hmz", MotorNum)); // Zero position. This is the only time we can do this since the seGate can toss the min/max registers if there's a sudden load drop.
                        Mark();
                        // Starts the 0.5 s wait after the home command.
                        return (int)TickSteps.seGateHomeWaitForHomeDelay;

                    }


                case TickSteps.seGateHomeWaitForHomeDelay:
                    // Gives the home command 0.5 s before the next motor is checked.
                    if (!Timer(0.5)) return step;
                    return (int)TickSteps.seGateHomeMoveToHomeIter;


                case TickSteps.seGateHomeMoveToHomeIter:
                    // Moves to the next motor in the back-off wait.
                    iMotor++;

                    return (int)TickSteps.seGateHomeMoveToHomeLoop;


                case TickSteps.seGateHomeMoveToHomeLoopEnd:
                    // This Mark is not read by a Timer: seGateFinishHoming only resets the index,
                    // and the coordinate loop calls Mark again before its own wait.
                    Mark();
                    return (int)TickSteps.seGateFinishHoming;

                case TickSteps.seGateFinishHoming:
                    iMotor = 0;
                    return (int)TickSteps.seGateCoordAssignmentLoop;

                case TickSteps.seGateCoordAssignmentLoop:

                    // Coordinates are assigned to OK motors one at a time, with a 0.05 s pause
                    // each.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.seGateCoordAssignmentEnd;
                    // Modify coordinate system to be the same as the X axis
                    if (controller.p_calibration_status(iMotor) != Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        return (int)TickSteps.seGateCoordAssignmentIter; // skip if cal_status != ok
                    }

                    controller.p_home_status[iMotor] = 9.1;
                    controller.Cmd(string.Format("&{0}#{1}->X", MotorNum, MotorNum)); // Assign X coordinate system to X axis
                    Mark();
                    return (int)TickSteps.seGateCoordAssignmentDelay;

                case TickSteps.seGateCoordAssignmentDelay:
                    // Waits 0.05 s for the coordinate assignment before moving on.
                    if (!Timer(0.05)) return step;
                    return (int)TickSteps.seGateCoordAssignmentIter;

                case TickSteps.seGateCoordAssignmentIter:
                    // Moves to the next motor for coordinate assignment.
                    iMotor++;
                    return (int)TickSteps.seGateCoordAssignmentLoop;


                case TickSteps.seGateCoordAssignmentEnd:
                    iMotor = 0;
                    // Travel limits are written only for motors selected at Start. Unselected
                    // motors keep the limits they had before homing, since ResetLoop never zeroed
                    // them.
                    while (iMotor < controller.p_num_motors)
                    {
                        if (local_Selected[iMotor]) //Set at the beginning of PLC, used to be global_selected
                        {
                            if (controller.p_calibration_status(iMotor) != Models.Controller.CalibrationStatus.k_cal_status_OK)
                            {
                                controller.Motor[MotorNum].MaxPos = 0;
                                controller.Motor[MotorNum].MinPos = 0;
                            }
                            else
                            {
                                controller.p_home_status[iMotor] = 10;
                                controller.Motor[MotorNum].MaxPos = (controller.p_max_travel(iMotor) + 0.5) * controller.p_cnts_per_mm(iMotor); // Bumper switch
                                controller.Motor[MotorNum].MinPos = -0.5 * controller.p_cnts_per_mm(iMotor); // Bumper switch
                            }
                        }
                        iMotor++;
                    }


                    iMotor = 0;
                    // All OK motors are set up and sent toward their closed position together. The
                    // warning following-error limit is scaled to counts, so p_wfe 2 with 1000
                    // counts per mm gives 2000. Tapered pins stop 2 mm short, as in the LeGate
                    // path.
                    while (iMotor < controller.p_num_motors)
                    {
                        if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                        {
                            controller.p_home_status[iMotor] = 11;

                            controller.Motor[MotorNum].WarnFeLimit = controller.p_wfe * controller.p_cnts_per_mm(iMotor);
                            controller.Motor[MotorNum].CoordSf[6] = controller.p_cnts_per_mm(iMotor);
                            controller.Motor[MotorNum].JogSpeed = controller.p_open_close_speed * controller.p_cnts_per_mm(iMotor) / 1000.0;

                            if (controller.p_pin_type(iMotor) == Models.Controller.PinType.k_Tapered)
                            {
                                controller.Motor[MotorNum].ProgJogPos = (controller.p_closed_pos(iMotor) - 2.0) * controller.p_cnts_per_mm(iMotor);
                            }
                            else
                            {
                                controller.Motor[MotorNum].ProgJogPos = controller.p_closed_pos(iMotor) * controller.p_cnts_per_mm(iMotor);
                            }
                            controller.Jog(MotorNum, "=*");
                        }

                        iMotor++;
                    }

                    // Resets the index the close loop left at p_num_motors.
                    iMotor = 0;
                    return (int)TickSteps.seGateHomeWaitForCloseLoop;


                case TickSteps.seGateHomeWaitForCloseLoop:
                    // Each OK motor is waited on in order until its close move ends or times out.
                    // The preload request comes only after all of them.
                    if (iMotor >= controller.p_num_motors) return (int)TickSteps.seGateTaperStartPreload;

                    if (controller.p_calibration_status(iMotor) == Models.Controller.CalibrationStatus.k_cal_status_OK)
                    {
                        controller.p_home_status[iMotor] = 12.0;
                        Mark();
                        return (int)TickSteps.seGateHomeWaitForCloseLoopDelay;
                    }
                    else
                    {
                        return (int)TickSteps.seGateHomeWaitForCloseLoopIter; //Skip this motor if the cal status is not OK
                    }




                case TickSteps.seGateHomeWaitForCloseLoopDelay:
                    // Waits up to timeout_duration_to_limit seconds from this motor's Mark while
                    // it is still moving.
                    if ((!controller.Motor[MotorNum].DesVelZero) && !(Timer(timeout_duration_to_limit)))
                    {
                        return step; // Stay here, motor is moving towards close, and have not hit timeout.
                    }
                    // A motor still moving at the timeout is marked as failing to close, and its
                    // limits are set to zero.
                    if (!controller.Motor[MotorNum].DesVelZero) // Timeout expired, but motor is still moving-Hardware Jam
                    {
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)Models.Controller.CalibrationStatus.k_cal_failed_to_close;
                        controller.p_home_status[iMotor] = 12.1;
                        controller.Motor[MotorNum].MaxPos = 0;
                        controller.Motor[MotorNum].MinPos = 0;

                    }
                    // Moves on whether the motor stopped or was marked as failing to close.
                    return (int)TickSteps.seGateHomeWaitForCloseLoopIter;


                case TickSteps.seGateHomeWaitForCloseLoopIter:

                    // Moves to the next motor in the close wait.
                    iMotor++;
                    return (int)TickSteps.seGateHomeWaitForCloseLoop;



                case TickSteps.seGateTaperStartPreload:
                    //needs to be done once uses the current and coordinates to move very very slowly to set the desvel zero
                    //high speed is not allowed there.
                    controller.preload_use_selection = controller.p_HMI_New_Parameters;
                    // Preload here is requested once for all motors: the selection taken at Start
                    // is put back, as a homing request preloads only the selected pins.
                    for (iMotor = 0; iMotor < controller.p_num_motors; iMotor++)
                        controller.p_selected_Value(iMotor, local_Selected[iMotor]);
                    // Posting Apply_Pre_Load hands the preload to whatever code watches this
                    // request. The wait below depends on that code changing the request.
                    controller.p_HMI_New_Parameters = Models.Controller.HmiNewParameters.k_Apply_Pre_Load;
                    return (int)TickSteps.seGateTaperPreloadWait;

                case TickSteps.seGateTaperPreloadWait:
                    // There is no timeout: the sequence holds until p_HMI_New_Parameters is no
                    // longer Apply_Pre_Load.
                    if (controller.p_HMI_New_Parameters == Models.Controller.HmiNewParameters.k_Apply_Pre_Load)
                    {
                        return step;// hold on here until the preload is done by the other process.
                    }
                    else
                    {
                        // Clears the saved request once the preload is done.
                        controller.preload_use_selection = Models.Controller.HmiNewParameters.k_HMI_Idle;
                        controller.p_selected_Value(iMotor, false);//disable the taper preload
                    }
                    return (int)TickSteps.Cleanup;


                case TickSteps.Cleanup: // sequencer exit 
                    // Cleanup is reached from the end of the hGate loop, the end of the LeGate
                    // loop, and the seGate preload wait.
                    iMotor = 0;
                    return (int)TickSteps.CleanupLoop;

                case TickSteps.CleanupLoop:
                    // After every motor index has been handled, the run finishes in
                    // CleanupLoopExit.
                    if (iMotor >= controller.p_num_motors)
                        return (int)TickSteps.CleanupLoopExit;

                    if (local_Selected[iMotor])
                    {
                        // Selected motors that failed while enabled get their coordinates
                        // undefined, zero set at the current spot, and are killed. Selected motors
                        // that succeeded get their selection back and skip straight ahead.
                        if (controller.p_calibration_status(iMotor) != Models.Controller.CalibrationStatus.k_cal_status_OK && controller.p_enabled(iMotor))
                        {
                            // Failed motors have their coordinate assignment undefined before the
                            // zeroing and stop that follow.
                            controller.Cmd(string.Format("&{0} undefine", MotorNum));
                            controller.Cmd(string.Format("#{0}hmk", MotorNum)); // Define current position as zero revolution offset
                            controller.Cmd(string.Format("#{0}k", MotorNum)); //Stop the motor
                        }
                        else
                        {
                            // This branch also takes selected motors that are disabled, whatever
                            // their status. It skips the 0.05 s pause.
                            controller.p_selected_Value(iMotor, local_Selected[iMotor]);
                            return (int)TickSteps.CleanupLoopIter;
                        }
                    }
                    else
                    {
                        // Unselected motors get back the status saved at Start, which undoes the
                        // not-calibrated mark from ResetLoop.
                        controller.P[Models.Controller.ControllerVariable.calibration_status + iMotor] = (int)backUp_calibration_status[iMotor];
                    }
                    // Failed motors and unselected motors get their selection back and then wait
                    // 0.05 s before the next index.
                    controller.p_selected_Value(iMotor, local_Selected[iMotor]);
                    Mark();
                    return (int)TickSteps.CleanupLoopDelay;

                case TickSteps.CleanupLoopDelay:
                    // Waits 0.05 s before moving to the next motor.
                    if (!Timer(0.05)) return step;
                    return (int)TickSteps.CleanupLoopIter;

                case TickSteps.CleanupLoopIter:

                    // Moves to the next motor in Cleanup.
                    iMotor++;
                    return (int)TickSteps.CleanupLoop;

                case TickSteps.CleanupLoopExit:
                    // The next HMI request depends on the path that ran. Neither value is a home
                    // or calibrate request, so Start does not restart the sequence on the next
                    // tick.
                    if (controller.is_hGate)
                    {
                        controller.p_HMI_New_Parameters = Models.Controller.HmiNewParameters.k_New_Setup_Parameters;
                    }
                    else
                    {
                        controller.p_HMI_New_Parameters = Models.Controller.HmiNewParameters.k_test_homing;
                    }


                    // Puts back the active state saved at Start.
                    controller.p_active_state = oldActiveState;

                    // Re-enables the listed PLCs and all motion PLCs, then returns to Start to
                    // wait for the next request.
                    controller.EnablePLC(new int[] { 3, 6, 7 });
                    ENABLE_ALL_MOTION_PLC(controller);
                    return default_state;


            }
            // Reached only for a step value with no matching case. It sends the sequencer back to
            // Start.
            return default_state;
        }
    }
}
