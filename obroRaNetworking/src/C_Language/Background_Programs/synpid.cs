using System;
using System.Threading;
using obroRa.Networking.Models;

namespace obroRa.Networking.C_Language.Background_Programs
{
    /// <summary>
    /// Regulates each zone's melt pressure against a time profile of up to 15 points with a PID
    /// loop. One thread sets a tick event at a quarter of the PID period; a second thread runs the
    /// control loop on each tick.
    /// </summary>
    public class synpid : CBackground
    {
        private DateTime beginTime;
        private AutoResetEvent tickElapsed;
        private double MasterTimer;

        private const int PROF_STEPS = 15;
        /// <summary>
        /// The integral gain is divided by this after scaling by the period, e.g. Ki 50 at 0.01 s
        /// gives 0.05.
        /// </summary>
        private const double MAGIC_REG_DIVISOR = 10;
        private const int ZONE_COUNT = 24 /*MAX_MOTORS_PER_MOLD_HALF*/;

        private ZoneRuntimeData[] _zoneRuntimeData;
        private int _lastNumMotors;

        // Restriction of the motor PV to manage error detection
        private const double error_lim = 32767;

        /// <summary>
        /// Position at the end of each zone's last executed step; restored to the motor when the
        /// profile runs out.
        /// </summary>
        private double[] LastActPos = new double[ZONE_COUNT];

        private ManualResetEvent _killEvent = new ManualResetEvent(false);

        // ----------------------------------------------------------------

        public synpid(Controller controller) : base("synpid", controller) 
        {
            // Self-test of the 16-bit sign conversion; construction fails if any known value maps
            // wrongly.
            if (this.GetEcatInt16(0) != 0)
            {
                throw new Exception("0");
            }

            if (this.GetEcatInt16(1) != 1)
            {
                throw new Exception("1");
            }

            if (this.GetEcatInt16(error_lim) != 32767) 
            { 
                // 0x7fff
                throw new Exception("0x7fff");
            }

            if (this.GetEcatInt16(32768) != -32768) 
            { 
                // 0x8000
                throw new Exception("0x8000");
            }

            if (this.GetEcatInt16(65535) != -1) 
            {
                // 0xffff
                throw new Exception("0xffff");
            }
        }

        /******************************************************************************
          Description: This code reads the injection pressure and compares it to a
              stored profile. The profile contains up to 15 points which identfy the
              target pressure at a point in time. Between these points the pressure is
              interpolated.

              The difference between the profile and the measured pressure is then
              processed by a PID compensator that creates an output signal to control
              the motor position.
        */

        #region @Enums and structures /////////////////////////////////////////////////////////////////////////////

        private class RuntimeGlobals
        {
            public bool[] InCycle;

            public RuntimeGlobals()
            {
                // Index is the injection number: 1 and 2 follow their pressure-transducer flags, 0
                // and 3 are always false.
                this.InCycle = new bool[4 /* MAX_MOLDS + 2 */];
            }
        }

        // Listing_X01_Regulator_Module_Profile_Definition_Structures
        class ProfileDefinition
        {
            public double startTime;
            public Int16 Pressure;

            public void Reset()
            {
                this.startTime = 0;
                this.Pressure = 0;
            }
        }

        class RegulatorDefinition
        {
            public ProfileDefinition[] Profile;
            public double intg_max;
            public double PressureKp;
            public double PressureKiT0;
            public double PressureKd;
            public double PositionKp;
            public double PositionKiT0;
            public double PositionKd;
            public double posLimit;
            public double ExecPeriod;

            public RegulatorDefinition()
            {
                // Must equal PROF_STEPS.
                this.Profile = new ProfileDefinition[15 /* PROF_STEPS */];
                for (int i = 0; i < Profile.Length; i++)
                {
                    Profile[i] = new ProfileDefinition();
                }
            }

            public void Reset()
            {
                foreach (var profile in this.Profile)
                    profile.Reset();
                
                this.intg_max = 0;
                this.PressureKp = 0;
                this.PressureKiT0 = 0;
                this.PressureKd = 0;
                this.PositionKp = 0;
                this.PositionKiT0 = 0;
                this.PositionKd = 0;
                this.posLimit = 0;
                this.ExecPeriod = 0;
            }
        }

        // End Listing_X01

        // Listing_X03_Regulator_Module_Profile_Scratch_Structures
        class ProfilePoint 
        {
            public double startTime; // Absolute starting time of point.
            /// <summary>
            /// Zero for the first point, which is never used as the end of an interpolated segment.
            /// </summary>
            public double timeRange; // Absolute difference from previous point.
            public double startPressure;
            public double pressureRange; // Absolute difference from previous point.

            public void Reset()
            {
                this.startTime = 0;
                this.timeRange = 0;
                this.startPressure = 0;
                this.pressureRange = 0;
            }
        }

        class ProfileScratch
        {
            public ProfilePoint[] points;
            public double profileStartTime;
            /// <summary>
            /// Index of the next point to reach; it starts at 1 so there is always a previous
            /// point.
            /// </summary>
            public int si;
            
            public ProfileScratch()
            {
                points = new ProfilePoint[15 /* PROF_STEPS */];
                for (int i = 0; i < this.points.Length; i++)
                {
                    points[i] = new ProfilePoint();
                }
            }

            public void Reset()
            {
                foreach (var profile in this.points)
                    profile.Reset();

                this.profileStartTime = 0;
                this.si = 0;
            }
        }
        // End Listing_X03

        // Listing_X04_Regulator_Module_Realtime_Structures
        class RegulatorInput
        {
            public double SetPoint;
            public double ProcessVariable;
            public double Kp;
            public double KiT0;
            public double Kd;
        }

        class RegulatorScratch
        {
            public double intg_term;
            public double error;
            public double fakeOutput;

            public void Reset()
            {
                this.intg_term = 0;
                this.error = 0;
                this.fakeOutput = 0;
            }
        }
        // End Listing_X04

        // Listing_X05_Zone_Runtime_Data
        class ZoneRuntimeData
        {
            public RegulatorDefinition RegulatorDef = new RegulatorDefinition();
            public RegulatorScratch RegulatorScratch = new RegulatorScratch();
            public ProfileScratch ProfileScratch = new ProfileScratch();
            /// <summary>
            /// 0 makes the next execution reload the definition and restart the profile.
            /// </summary>
            public int IsExecuting;
            public double TimeStamp;

            public void Reset()
            {
                this.RegulatorDef.Reset();
                this.RegulatorScratch.Reset();
                this.ProfileScratch.Reset();
                this.IsExecuting = 0;
                this.TimeStamp = 0;
            }
        }
        // End Listing_X05

        // Listing_X12_RealTime_Inputs_Into_Zone_Execution_Loop

        private class RealtimeInputs
        {
            public Int16 MeltPressure;
            public Int16 curPosition;
            public bool canControl;
        }

        #endregion ////////////////////////////////////////////////////////////////////////////////////////////////
        
        /// <summary>
        /// The tick thread must be running before the loop starts setting ticks; after the loop
        /// ends the kill event is set and the worker is joined so it does not outlive the program.
        /// </summary>
        protected override void Emulate()
        {
            if (this.cclInitializationTask() == false) 
            { // 1
                return;
            }
            
            this.beginTime = DateTime.Now;
            this.tickElapsed = new AutoResetEvent(false);
            var taskThread = new Thread(_ClassThreadTask);
            taskThread.Start(this);
            
            
            while(true)
            {
                var execPeriod = this.GetMainExecutionPeriod();
                // The period is returned in nanoseconds and Sleep takes milliseconds; 2.5 ms
                // becomes 2.5e6 ns and rounds up to 3 ms.
                if (!this.Sleep(execPeriod / 1000.0 / 1000.0)) {
                    break;
                }
                    
                this.tickElapsed.Set();
            }

            this._killEvent.Set();
            taskThread.Join();
        }

        private static void _ClassThreadTask(Object arg)
        {
            var task = (synpid)arg;
            task.ThreadTask();
        }

        private void ThreadTask()
        {
            WaitHandle[] wait = new WaitHandle[] {this._killEvent, this.tickElapsed};
            this.DEBUG_SET(1, 1);
            // WaitAny returns 0 for the kill event, which ends the loop; 1 means a tick.
            while (WaitHandle.WaitAny(wait) > 0)
            {
                this.DEBUG_SET(1, 2);
                this.PeriodicTask();
                this.DEBUG_SET(1, 3);
            }
        }
        
        private void PeriodicTask()
        {
            // Elapsed time in seconds since the program started
            DateTime curTime = DateTime.Now;
            this.MasterTimer = (curTime - this.beginTime).TotalSeconds;
            this.DEBUG_SET(4, this.MasterTimer);
            this.cclControlLoopTask();
        }

        // Listing_X06_Debug_Macros
        void DEBUG_SET(Int32 target, double value)
        {
            // Writes debug values into the low P registers, which the status and zone tallies also
            // use.
            this.theController.P[target] = value;
        }

        void DEBUG_ZONE_SET(Int32 zone, Int32 target, double value)
        {
            // P[0] selects which zone's values are written, so only one zone is traced at a time.
            if (zone == this.theController.P[0])
                this.DEBUG_SET(target, value);
        }

        void DEBUG_CLEAR()
        {
            for (int i = 0; i <= 13; i++)
                this.theController.P[i] = 0;
        }
        // End Listing_X06

        // Listing_X09_Utilities_For_Realtime
        private double LimitValue(double value, double lowLimit, double highLimit)
        {
            // Assumes lowLimit is not above highLimit.
            return value < lowLimit ? lowLimit : value > highLimit ? highLimit : value;
        }

        private bool IsHGate()
        {
            return this.theController.p_Controller_Type == Controller.ControllerType.k_hGateDF;
        }
        
        // End Listing_X09

        // Listing_X10_Zone_Access_Macros

        private int GetZoneIndexForAiAndPosition(Int32 zoneNum)
        {
            // Skips a block of 8 after every 8 zones, e.g. zone 3 maps to 3 and zone 9 to 17.
            return (zoneNum / 8 * 8 + zoneNum);
        }

        // End Listing_X10

        // Listing_X11_Realtime_Access_Wrapper_Functions_To_Return_Global_Values

        private void GetRuntimeGlobals(RuntimeGlobals pGlobals)
        {
            pGlobals.InCycle[0] = false;
            pGlobals.InCycle[1] = this.theController.p_soi_1_PT ? true : false;
            pGlobals.InCycle[2] = this.theController.p_soi_2_PT ? true : false;
            pGlobals.InCycle[3] = false;
        }

        private bool IsEnabled(int zone)
        {
            return this.theController.p_enabled(zone);
        }

        private bool ShouldExecute(int zone)
        {
            // A zone runs while its start bit and execute bit differ; toggling either one ends it.
            return BitField.XorTest(theController.p_bf_start_synpid_from_fw, theController.p_bf_exec_synpid_from_synpid, zone);
        }

        private void DeclareProfileComplete(int zone)
        {
            // Clear the execute bit, which will clear
            // the start bit in the profile RP.
            BitField.Toggle(ref this.theController.P[144], zone);

            // setting this variable lets the interface populate the
            // profile graph with the realtime pressure
            this.theController.PressureUpdateValue[zone] = 0.0;
        }

        void OutputControlVariable(Int32 zone, double cv)
        {
            Int16 sCv;
            // Positive values are limited by error_lim and negative by Int16.MinValue; a 40000
            // request sends 32767.
            if (cv > error_lim) 
            {
                sCv = Int16.MaxValue;
            }
            else if (cv < Int16.MinValue) 
            {
                sCv = Int16.MinValue;
            }
            else 
            {
                sCv = (Int16)cv;
            }   

            if (this.IsHGate())
            {
                // On this controller type the motor position is moved directly, scaled by the
                // zone's pressure Kp register.
                this.theController.Motor[zone + 1].ActPos += sCv / this.theController.p_cnts_per_mm(zone) * this.theController.P[6888 + zone];
            } 
            else 
            {
                // Encode as a jog command and send to motor
                this.theController.Cmd(string.Format("#{0}j^{1}", zone + 1, sCv));
            }
        }
        // End Listing_X11

        // Listing_X13_Realtime_Input_Functions_Called_In_Control_Loop
        private Int16 GetEcatInt16(double ecatValue)
        {
            // Takes the low 16 bits as signed, e.g. 65535 gives -1 and 32768 gives -32768.
            var uivalue = (uint)ecatValue;
            
            if ((uivalue & 0x00008000) == 0) {
                return (Int16)uivalue;
            } else {
                return (Int16)(0xFFFF8000 | (uivalue & 0x00007FFF));
            }
        }

        private void GetRealtimeInputs(int zone, RealtimeInputs pRtInputs)
        {
            int ai = this.GetZoneIndexForAiAndPosition(zone);
            int base_ai = (int)this.theController.p_a_xai;

            pRtInputs.MeltPressure = this.GetEcatInt16(this.theController.ECAT[0].IO[base_ai + ai].Data);

            if (IsHGate())
            {
                // nuGate uses the position value from the drive
                pRtInputs.curPosition = this.GetEcatInt16(this.theController.ECAT[0].IO[base_ai + ai + 8].Data);

                pRtInputs.canControl = true;
            } 
            else 
            {
                // Direct Drive uses the position value from the motor
                pRtInputs.curPosition = (Int16)(this.theController.Motor[zone + 1].ActPos - this.theController.Motor[zone + 1].HomePos);
                // Control is only allowed while the motor's desired velocity is zero.
                pRtInputs.canControl = this.theController.Motor[zone + 1].DesVelZero;
            }
        }
        // End Listing_X13

        // Listing_X14_Storage_Support
        private double storedLimitedParam(double value, double lowLimit, double highLimit)
        {
            return LimitValue(value, lowLimit, highLimit);
        }

        private double storedLimitedKi(double value, double lowLimit, double highLimit, double execPeriod) 
        {
            var tmpValue = LimitValue(value, lowLimit, highLimit);
            // Pre-scale the integer work variable by execPeriod.
            // Using storedLimitedParam allows the
            // user to enter whatever value they want into the P
            // register but the kI gets limited appropriately
            // internally.
	        tmpValue *= execPeriod;

            // Divide by the "magic" number.
            tmpValue /= MAGIC_REG_DIVISOR;

            return tmpValue;
        }

        private double GetPidExecutionPeriod()
        {
            // The configured period in ms is clamped to 0.5 to 1000 and returned in seconds.
            return storedLimitedParam(this.theController.p_SynPID_run_period, 0.5, 1000.0) / 1000.0;
        }

        private double GetMainExecutionPeriod()
        {
            // The period of PIDT0 is divided by 4 
            // to transform ms in ns         x1e+6
            //                               x1000
            // convert first part in nanosec x1e+9
            var exec_period_ns = this.GetPidExecutionPeriod() / 4 * 1000 * 1000 * 1000 /* 4000 originally */;
    
            this.DEBUG_SET(3, exec_period_ns / 1e9);
    
            return exec_period_ns;
        }

        private void LoadRegulatorDefinition(int zone, RegulatorDefinition pRegulator)
        {
            int base_xio;
            pRegulator.intg_max = 10000.0;

            pRegulator.ExecPeriod = GetPidExecutionPeriod();

            pRegulator.PressureKp = this.storedLimitedParam(
                this.theController.P[6888 + zone], 0, error_lim);

            pRegulator.PressureKiT0 = this.storedLimitedKi(
                this.theController.P[6912 + zone], 0, error_lim, pRegulator.ExecPeriod); 
            
            pRegulator.PressureKd = this.storedLimitedParam(
                this.theController.P[6936 + zone], 0, error_lim); 

            // POSITION
            base_xio = (zone * 16 * 8) + (int)this.theController.P[1133 + zone] * 16;

            pRegulator.PositionKp = this.storedLimitedParam(
                this.theController.P[1530 + base_xio + 8], 0, error_lim);

            pRegulator.PositionKiT0 = this.storedLimitedKi(
                this.theController.P[1530 + base_xio + 9], 0, error_lim, pRegulator.ExecPeriod); 
            
            pRegulator.PositionKd = this.storedLimitedParam(
                this.theController.P[1530 + base_xio + 10], 0, error_lim);

            double xio_offset = this.storedLimitedParam(this.theController.p_xio_offset(zone), 0, error_lim);
            double xio_polarity = this.theController.p_xio_pspan(zone);
            if (IsHGate())
            {
                pRegulator.posLimit = this.storedLimitedParam(
                    this.theController.p_nuGate_Closed_Cnts(zone) - this.theController.p_SynPID_ff_pos_mm * this.theController.p_cnts_per_mm(zone), 0, error_lim);
            } 
            else 
            {
                pRegulator.posLimit = this.storedLimitedParam(
                    (this.theController.p_closed_pos(zone) - this.theController.p_SynPID_ff_pos_mm) * this.theController.p_cnts_per_mm(zone), 0, error_lim); 
            }
            // 30 registers per zone: 15 pairs of start time and raw value, e.g. zone 2 starts at
            // P[7060].
            var offset = 7000 + zone * 30;
            for (int i = 0; i < 15 /* PROF_STEPS */; i++)
            {
                ProfileDefinition prof = pRegulator.Profile[i];                    
                // A start time below zero marks the end of the profile.
                prof.startTime = this.storedLimitedParam(this.theController.P[offset++], -1, error_lim);

                Int16 velocity = (Int16)this.theController.P[offset++];
                // Scales the raw value to pressure, e.g. 2 at polarity 1000 and offset 100 gives
                // 130. A zero polarity makes this divide by zero.
                prof.Pressure = (Int16)((15000.0 * velocity) / xio_polarity + xio_offset);
            }
        }

        private bool cclInitializationTask()
        {
            // Create a series of pseudo-static values, which will act as a scratchpad.
            this._zoneRuntimeData = new ZoneRuntimeData[ZONE_COUNT];
            for (int index = 0; index < this._zoneRuntimeData.Length; index++)
            {
                this._zoneRuntimeData[index] = new ZoneRuntimeData();
            }

            // Clear the zone debug variables on each startup
            this.DEBUG_CLEAR();

            return true; // success
        }

        private void cclControlLoopTask()
        {
            int numZones = this.theController.p_num_motors;

            // Reset the internals for zones that were added 
            // since the last execution.
            if (numZones > this._lastNumMotors)
            {
                foreach (ZoneRuntimeData zoneData in this._zoneRuntimeData)
                    zoneData.Reset();
            }
            
            this._lastNumMotors = numZones;

            // Now the loop
            var pGlobals = new RuntimeGlobals();
            this.GetRuntimeGlobals(pGlobals);

            for (int zoneIndex = 0; zoneIndex < numZones; zoneIndex++)
            {
                // The injection number indexes InCycle, so it must stay within 0 to 3.
                if (pGlobals.InCycle[(int)this.theController.p_injection_number(zoneIndex)])
                {
                    this.computeAnalogOutputs(zoneIndex, pGlobals);
                }
                // The profile is still flagged as executing although its injection is no longer in cycle.
                else if (this.ShouldExecute(zoneIndex))
                {
                    this.DeclareProfileComplete(zoneIndex);
                }
            }
            
        }

        private void computeAnalogOutputs(int zone, RuntimeGlobals pCurrentGlobals)
        {
            ZoneRuntimeData pZone = this._zoneRuntimeData[zone];
            
            // P[1] counts progress through the steps for debugging: 10 for reached, 10 more when
            // enabled, 100 per stage after that.
            this.theController.P[1] += MAGIC_REG_DIVISOR;

            /* If the zone isn't enabled, then get outta here... */
            if (!this.IsEnabled(zone))
                return;

            this.theController.P[1] += MAGIC_REG_DIVISOR;

            /* If the zone is enabled, has the injection started yet? */
            if (!this.ShouldExecute(zone)) 
            { // 2
                this.theController.P[1] += 100;
                pZone.IsExecuting = 0;
                this.theController.PressureUpdateValue[zone] = 0.0;
                return;
            }
            
            this.theController.P[1] += 100;
            /* OK, everything checks out. Start the profile. */

            /* Assign the refresh bit on profile activation. */
            this.theController.PressureUpdateValue[zone] = -1;

            this.ExecuteZone(zone, pZone);

            this.theController.P[1] += 100;
            pZone.IsExecuting = 1;
        }

        void ExecuteZone(int zone, ZoneRuntimeData pZone)
        {
            RegulatorInput  input = new RegulatorInput();
            RegulatorDefinition pDef = pZone.RegulatorDef;
            RegulatorScratch pScratch = pZone.RegulatorScratch;

            ProfileScratch  pProfScratch = pZone.ProfileScratch;
            ProfileDefinition[] pProfile = pDef.Profile;
            RealtimeInputs  realtimeValues = new RealtimeInputs();
            
            // First step of a run: load gains and profile from the P registers once, so edits made
            // during a profile take effect on the next run.
            if (pZone.IsExecuting == 0)
            {
                this.theController.P[1] += 1000;
                this.LoadRegulatorDefinition(zone, pDef);

                this.theController.P[1] += 1000;
                this.ResetRegulator(pScratch);

                this.theController.P[1] += 1000;
                this.InitializeProfile(pProfile, pProfScratch, pDef);

                this.DEBUG_ZONE_SET(zone, 2, 0);
            }
            else
            {
                // Ticks come four times per period, so later steps only run once ExecPeriod has
                // passed since the last step.
                if ((MasterTimer - pZone.TimeStamp) < pDef.ExecPeriod)
                    return;
            }

            pZone.TimeStamp = MasterTimer;

            this.theController.P[1] += 10000;
            this.DEBUG_ZONE_SET(zone, 2, this.theController.P[2] + 1);

            this.GetRealtimeInputs(zone, realtimeValues);

            this.theController.P[1] += 10000;
            // The profile has run past its last point.
            if (pProfScratch.si >= 15 /* PROF_STEPS */)
            { // 1
                this.theController.P[1] *= -1;
                this.DeclareProfileComplete(zone);
                this.theController.Motor[zone + 1].ActPos = this.LastActPos[zone];
                return;
            }

            Int16 profilePressure = ComputeProfile(zone, pProfile, pProfScratch);
            // Pressure control while pressure is above the profile or position is below the limit;
            // otherwise position control toward posLimit.
            if ((profilePressure < realtimeValues.MeltPressure) || 
                 (realtimeValues.curPosition < pDef.posLimit))
            {
                this.DEBUG_ZONE_SET(zone, 5, 2);

                this.theController.P[1] += 100000;
                input.Kp = pDef.PressureKp;
                input.KiT0 = pDef.PressureKiT0;
                input.Kd = pDef.PressureKd;
                input.SetPoint = profilePressure;
                input.ProcessVariable = realtimeValues.MeltPressure;
                this.theController.P[1] += 100000;
            }
            else
            {
                this.DEBUG_ZONE_SET(zone, 5, 1);

                this.theController.P[1] -= 100000;
                input.SetPoint = pDef.posLimit;
                input.ProcessVariable = realtimeValues.curPosition;

                if (this.theController.p_Controller_Type == Controller.ControllerType.k_hGateDF)
                {
                    input.Kp = pDef.PositionKp;
                    input.KiT0 = pDef.PositionKiT0;
                    input.Kd = pDef.PositionKd;
                }
                else
                {
                    // Just jog the motor to the position limit.
                    Int16 motorPosition = (Int16)pDef.posLimit;
                    this.theController.Cmd(string.Format("#{0}j={1}", zone + 1, motorPosition));
                    return; // Initialize, all done...
                }
                this.theController.P[1] -= 100000;
            }
            
            // The output is passed unnarrowed so OutputControlVariable applies its limits.
            double controlVariable = this.regulate(zone, pZone.RegulatorDef, input, pZone.RegulatorScratch);

            this.theController.P[1] += 1;
            this.OutputControlVariable(zone, controlVariable);

            // Writes the profile pressure back over the zone's input for display; this uses the
            // same mapped index used for reading.
            this.theController.ECAT[0].IO[(int)this.theController.p_a_xai + this.GetZoneIndexForAiAndPosition(zone)].Data = profilePressure;

            this.theController.P[1] += 1;
            this.LastActPos[zone] = this.theController.Motor[zone + 1].ActPos;
        }

        private void InitializeProfile(ProfileDefinition[] pDef, ProfileScratch pScratch, RegulatorDefinition pRegulator)
        {
            ProfilePoint pLast = null;
        
            // Points after the first negative start time keep the zeros from Reset.
            pScratch.Reset();
            pScratch.profileStartTime = this.MasterTimer;

            // Start at 1 to avoid div/0 reactions at zero time.
            pScratch.si = 1;

            for (int i = 0; i < 15 /* PROF_STEPS */; i++)
            {
                if (pDef[i].startTime < 0) break;

                ProfilePoint pCurrent = pScratch.points[i];
                pCurrent.startTime = pDef[i].startTime;
                pCurrent.startPressure = pDef[i].Pressure;

                if (pLast != null)
                {
                    if (pLast.startTime == pCurrent.startTime)
                        pCurrent.startTime += 0.01;

                    pCurrent.pressureRange = pCurrent.startPressure - pLast.startPressure;
                    pCurrent.timeRange = pCurrent.startTime - pLast.startTime;
                }
                pLast = pCurrent;
            }
        }

        private Int16 ComputeProfile(int zone, ProfileDefinition[] pDef, ProfileScratch pScratch)
        {
            double computedPressure;
            double timeIntoProfile;

            this.DEBUG_ZONE_SET(zone, 6, pScratch.si);

            /* Check for invalid data. */
            if (pScratch.si >= 15 /* PROF_STEPS */)
            {
                return 0;
            }

            /* Compute the time since we started executing */
            timeIntoProfile = MasterTimer - pScratch.profileStartTime;

            /* Check to see if we have passed the current point in the profile */
            if (timeIntoProfile >= pScratch.points[pScratch.si].startTime)
            {
                // Advance to the next point (this may skip over multiple if they are too close together).
                pScratch.si += 1;
                // Skips points whose start times have already passed, so a late tick does not
                // interpolate over an old segment.
                while (pScratch.si < 15 /* PROF_STEPS */)
                { 
                    if (timeIntoProfile <= pScratch.points[pScratch.si].startTime)
                        break;
                    pScratch.si += 1;
                }
            }

            this.DEBUG_ZONE_SET(zone, 6, pScratch.si);

            /* Catch the overrun condition. */
            if (pScratch.si >= 15 /* PROF_STEPS */)
            {
                return 0;
            }

            /* Get pointers to the profile points we need */
            ProfilePoint pLast = pScratch.points[pScratch.si - 1];
            ProfilePoint pNext = pScratch.points[pScratch.si];
            
            /* Compute how far along we are between the previous and current points. */
            double ratio = (timeIntoProfile - pLast.startTime) / pNext.timeRange;

            // i = previous point, i + 1 = next point
            // CP = (p_pa * (t - tp)) / (tn - tp) + pp
            //    p_pa = pressure range between points
            //      pn - pp
            //    t = time into profile
            //    tn = time of next point.
            //    tp = time of previous point.

            computedPressure = pLast.startPressure + (ratio * pNext.pressureRange);

            this.DEBUG_ZONE_SET(zone, 7, computedPressure);
            return (Int16)computedPressure;
        }

        double Clamp(double value, double lowLimit, double highLimit) 
        { 
            return value < lowLimit ? lowLimit : (value > highLimit ? highLimit : value);
        }

        /*
        PID computation. The integral is limited ("clamped") to prevent windup and the derivative part is very much simplified.
        */
        double regulate(
            int zone,
            RegulatorDefinition pDef,
            RegulatorInput pInput, 
            RegulatorScratch pScratch)
        {
            // Error is set point minus measurement, so a measurement below the set point gives
            // positive output.
            double result = pInput.SetPoint;
            
            result -= pInput.ProcessVariable;

            DEBUG_ZONE_SET(zone, 9, pInput.SetPoint);
            DEBUG_ZONE_SET(zone, 10, pInput.ProcessVariable);
            DEBUG_ZONE_SET(zone, 11, result);
        
            double intg_term = pScratch.intg_term;

            intg_term += result * pInput.KiT0;
            // The integral is held to plus or minus intg_max, 10000, so long saturation does not
            // wind it up.
            intg_term = Clamp(intg_term, -pDef.intg_max, pDef.intg_max);
            pScratch.intg_term = intg_term; // Save integral window

            DEBUG_ZONE_SET(zone, 12, intg_term);

            double output = intg_term;

            // We don't need to differentiate between using the pressure or
            // position process input. 
            intg_term = pInput.Kd;
            intg_term *= (result - pScratch.error);      

            DEBUG_ZONE_SET(zone, 13, intg_term);
            output += intg_term;

            pScratch.error = result;

            output += result * pInput.Kp;
            DEBUG_ZONE_SET(zone, 8, output); 
        
            return output;
        }

        void ResetRegulator(RegulatorScratch pScratch)
        {
            pScratch.Reset();
        }

        // End Listing_X14
    }
}
