namespace obroRa.Networking.Models
{
    // do not assume this is a "clean" Servo
    // if null, it is valid, because some machines do not have this configuration item
    class Servo
    {
        // PID
        public double kp, Kfff, Ki;
        public double Kvfb;
        /// <summary>
        /// Clamp for the absolute integral term applied after each scan update.
        /// </summary>
        public double MaxInt = 28000; // Maximum allowable absolute value of the integral term after the integrator is updated during the scan.
    }
}
