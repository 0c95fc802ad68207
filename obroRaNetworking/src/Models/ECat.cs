/*
 * Simulates an EtherCAT process image. ECat holds 8192 numeric I/O slots, and the EcatIO PLC
 * refreshes them on each tick. Tick first advances the IMM, HPU and every motor model, then writes
 * the machine status word. Only when both the e-stop and safety-gate input buffers are set does it
 * go on to write screw positions, analog inputs and, for eGate with drives, motor and drive alarm
 * status and current. Screw and analog values are clamped to 16-bit signed and stored as their
 * unsigned bit pattern, 0 to 65535.
 */
using System;
using obroRa.Networking.Firmware;

namespace obroRa.Networking.Models
{
    public class ECat
    {
        public class EcatIO
        {
            public double Data = 0;
        }
        
        /// <summary>
        /// Indexes built from the controller's offsets must fall within these 8192 slots, or the
        /// write throws IndexOutOfRangeException.
        /// </summary>
        public EcatIO[] IO = new EcatIO[8192];
        internal double Enable = 0;
        internal double RTStateCheck = 0;
        internal double MasterState = 8;

        /// <summary>
        /// Every slot is filled here, so later writes to Data never meet a null entry.
        /// </summary>
        internal ECat()
        {
            for (int i = 0; i < IO.Length; i++)
            {
                IO[i] = new EcatIO();
            }
        }
    }


    internal class EcatIO : PLC
    {
        internal override string Name { get { return "ECAT I/O Simulation"; } }

        protected override string SpecificState { get { return "Running"; } }

        enum AiHint
        {
            Pressure,
            Position,
        }

        /// <summary>
        /// The models are ticked before any slot is written, so the slots carry this tick's
        /// simulated state. The step passed in is always returned unchanged.
        /// </summary>
        public override int Tick(Controller controller, int step)
        {
            controller.IMM.Tick(controller);
            controller.HPU.Tick(controller);

            for (int i = 0; i < controller.Motor.Length; i++)
            {
                controller.Motor[i].Tick(controller);
            }

            // The status word is written on every tick, even when the safety checks below stop the
            // rest.
            if (!controller.Is_eGate)
            {
                controller.ECAT[0].IO[controller.p_a_imm_status].Data = controller.GetHGateImmStatus();
            }
            else
            {
                controller.ECAT[0].IO[controller.p_a_imm_status].Data = controller.GetEGateImmStatus();
            }

            // If either input is missing, the screw, analog and drive slots keep whatever they
            // held on the last full tick.
            if (!controller.m_in_buf_imm_estop)
                return step;

            if (!controller.m_in_buf_imm_safety_gates)
                return step;

            {
                // Capping at the smaller of the configured maximum and the model's screw list
                // keeps the index valid on both sides. A disabled screw's slot is left as it was.
                int nScrews = Math.Min(controller.p_max_screws, controller.IMM.Screws.Count);
                for (int i = 0; i < nScrews; i++)
                {
                    if (controller.IMM.Screws[i].IsEnabled)
                    {
                        controller.ECAT[0].IO[controller.p_a_screw_position + i].Data = _Si2Ui(controller.IMM.Screws[i].Counts);
                    }
                }
            }

            // Analog inputs occupy consecutive slots starting at p_a_xai, one per input up to
            // p_max_xai.
            int iAi = controller.p_a_xai;

            for (int i = 0; i < controller.p_max_xai; i++)
            {
                int actuatorIndex;
                AiHint hint;
                GetAiInfo(controller, i, out actuatorIndex, out hint); 

                double value;
                // An input mapped past the configured motor count reads as 0 rather than touching
                // a motor that isn't configured.
                if (actuatorIndex >= controller.p_num_motors)
                {
                    value = 0;
                }
                else if (hint == AiHint.Pressure)
                {
                    short sa = controller.AI[i].GetValue(controller, actuatorIndex);
                    value = _Si2Ui(sa);
                }
                else
                {
                    // Motor entries are addressed one-based here, so actuator 0 reads Motor[1].
                    value = _Si2Ui(controller.Motor[actuatorIndex + 1].ActPos);
                }

                // A zone's -1 marker suppresses the write of its pressure input, so that slot keeps
                // its previous value.
                if (hint != AiHint.Pressure || controller.PressureUpdateValue[actuatorIndex] != -1)
                {
                    controller.ECAT[0].IO[iAi + i].Data = value;
                }
            }

            if (controller.Is_eGate && controller.p_max_drives > 0)
            {
                int nDrives = controller.p_max_drives;
                // Motors are split evenly across drives by integer division. For example, 12
                // motors on 4 drives gives 3 per drive.
                int nMotors = controller.p_max_motors / nDrives;
                int iDrive = controller.p_a_drive_input;
                int pdoStep = controller.p_input_drive_pdos;
                int pdoIn = controller.p_o_input_motor_pdo;
                int pdoStatus = controller.p_o_motor_status;
                int pdoCurrent = controller.p_o_motor_current;
                // This is the stride between one motor's PDO block and the next within a drive.
                // For example, a drive stride of 40, an input offset of 4 and 3 motors give (40 -
                // 4) / 3 = 12.
                int pdo2pdo = (pdoStep - pdoIn) / nMotors;

                int drive, motor, idxMotor;
                // idxMotor starts at 1 and keeps counting across drives, so drive 1 begins with
                // the motor after drive 0's last.
                for (drive = 0, idxMotor = 1; drive < nDrives; drive++)
                {
                    Motor.AlarmBitmasks alarmBitsDrive = Motor.AlarmBitmasks.None;

                    int pi = iDrive + pdoIn;

                    for (motor = 0; motor < nMotors; motor++)
                    {
                        controller.ECAT[0].IO[pi + pdoStatus].Data = (int)controller.Motor[idxMotor].AlarmStatus;
                        // A drive's status is the OR of all its motors' alarm bits.
                        alarmBitsDrive |= controller.Motor[idxMotor].AlarmStatus;

                        // An offset of -1 means the layout has no current PDO, so nothing is
                        // written.
                        if (pdoCurrent != -1)
                        {
                            controller.ECAT[0].IO[pi + pdoCurrent].Data = controller.Motor[idxMotor].SimulatedCurrent * 100;
                        }
                        ++idxMotor;
                        pi += pdo2pdo;
                    }
                    // Drive status sits at a fixed offset from the drive's base, not inside any
                    // motor block.
                    controller.ECAT[0].IO[iDrive + controller.p_o_drive_status].Data = (int)alarmBitsDrive;

                    iDrive += pdoStep;
                }
            }

            return step;
        }

        /// <summary>
        /// Above the 2 * p_a_ao boundary, inputs come in groups of 8. Even groups are pressures and
        /// odd groups are positions, with actuator = group / 2 * 8 + index % 8. Example: input 13
        /// is group 1, so position, actuator 0 + 5 = 5.
        /// </summary>
        private void GetAiInfo(Controller controller, int iAiIndex, out int actuatorIndex, out AiHint hint)
        {
            const AiHint Pressure = AiHint.Pressure;
            const AiHint Position = AiHint.Position;

            int i = iAiIndex;

            // A p_a_ao of -1 means there is no boundary, and the code falls through to treat every
            // input as a pressure.
            if (controller.p_a_ao != -1)
            {
                // The boundary is twice p_a_ao. For example, p_a_ao 4 keeps inputs 0 to 7 as plain
                // pressures.
                int nAos = 2 * controller.p_a_ao;
                if (nAos > i)
                {
                    // Below the boundary the input index is used as is.
                }
                else
                {
                    int g = i / 8;
                    int l;

                    hint = ((g & 1) == 0) ? Pressure : Position;

                    // NCUTE-345: This order is to correctly reflect the HMI since it uses pressures as AIs and positions as AOs.
                    // Verify the IO panel as well.
                    l = g / 2;
                    int rem = (i % 8);
                    actuatorIndex = l * 8 + rem;
                    return;
                }
            }

            // Every input is a pressure.
            hint = Pressure;
            actuatorIndex = i;
        }

        private double _Si2Ui(short value)
        {
            // Masking widens the short to its unsigned 16-bit pattern, so -1 becomes 65535 and 100
            // stays 100.
            return (value & 0xffff);
        }

        private double _Si2Ui(double value)
        {
            // The value is clamped first and then truncated by the cast. So 40000 becomes 32767,
            // 12.9 becomes 12, and -40000 becomes -32768, which stores as 32768.
            return _Si2Ui((short)(Math.Max(short.MinValue, Math.Min(short.MaxValue, value))));
        }
    }
}
