namespace obroRa.Networking.Models {
    /// <summary>
    /// This class is an example for exposing other devices.
    /// Such a device may be actually connected to the machine (PLC or similar), but can also
    /// be simulated without actual hardware, for example to run automatic scripting test cases
    /// without having to have hardware present.
    /// </summary>
    public class HPU {
        /// <summary>
        /// The injection unit oil pump's motor is malfunctioning
        /// </summary>
        public bool MotorNotRunning { get; set; } = false;

        /// <summary>
        /// The oil filter is clogged
        /// </summary>
        public bool FilterClogged { get; set; } = false;

        /// <summary>
        /// The high-pressure accumulator has discharged its load fully at least once.
        /// </summary>
        public bool AccumulatorNotCharged { get; set; } = false;

        /// <summary>
        /// The hydraulic oil's temperature is too high
        /// </summary>
        public bool OilTemperatureHigh { get; set; } = false;

        /// <summary>
        /// The hydraulic oil level is too low
        /// </summary>
        public bool OilLevelLow { get; set; } = false;

        /// <summary>
        /// Example tick function that is called at the device update frequency.
        /// </summary>
        /// <param name="controller"></param>
        public void Tick(Controller controller) { }
    }
}
