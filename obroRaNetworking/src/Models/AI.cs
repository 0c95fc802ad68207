/*
 * Simulates one analog input of the controller. GetValue chooses its behaviour from the input's
 * XIO type. Unused and temperature inputs read 0, and other unlisted types throw. Pressure inputs
 * take the pressure of the screw that drives the given actuator, either straight from the screw or
 * from a time-based profile loaded by StartProfile, then scale it against the configured span and
 * add an offset. Profile points are consumed as time passes, so Controller.Time must not go
 * backwards while a profile runs.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace obroRa.Networking.Models
{
    public class AI
    {
        public short Value { get; private set; }

        private readonly int _aiIndex;
        private const double PressurePerStep = 200d;

        private class ProfilePoint
        {
            public readonly double Time;
            public readonly double Pressure;

            public ProfilePoint(double time, double pressure)
            {
                Time = time;
                Pressure = pressure;
            }
        }
        private List<ProfilePoint> _profilePoints = new List<ProfilePoint>();
        private double _profileStart;

        public AI(int aiIndex)
        {
            _aiIndex = aiIndex;
        }

        public short GetValue(Controller controller, int actuatorIndex)
        {
            switch (controller.p_xio_type(_aiIndex))
            {
                case Controller.XioType.k_Not_used:
                case Controller.XioType.k_Tempreture:
                    return 0;
                case Controller.XioType.k_Pressure:
                    double p;
                    // Injection numbers are 1-based, so injection 1 maps to Screws[0].
                    int screw = (int)controller.p_injection_number(actuatorIndex) - 1;

                    if (!controller.IMM.Screws[screw].IsInjecting)
                    {
                        p = 0;
                    }
                    else if (_profilePoints.Count == 0)
                    {
                        p = controller.IMM.Screws[screw].Pressure;
                    }
                    else
                    {
                        double t = controller.Time - _profileStart;

                        // Drops each point whose successor is already in the past, so the first
                        // two points are the current segment. Once past the last point, only one
                        // point remains and its pressure is held.
                        while (_profilePoints.Count > 1 && _profilePoints[1].Time < t)
                        {
                            _profilePoints.RemoveAt(0);
                        }

                        if (_profilePoints.Count == 1)
                        {
                            p = _profilePoints[0].Pressure;
                        }
                        else
                        {
                            t -= _profilePoints[0].Time;

                            // Linear interpolation. With points (0, 100) and (2, 300) and t = 1,
                            // variance is 0.5 and p is 200.
                            double variance = t / (_profilePoints[1].Time - _profilePoints[0].Time);
                            
                            p = _profilePoints[0].Pressure + variance * (_profilePoints[1].Pressure - _profilePoints[0].Pressure);
                        }
                    }

                    double pressureSpan = controller.p_xio_pspan(_aiIndex);

                    // The scaled pressure is clamped to 0..15000 before the offset is added, then
                    // truncated to short.
                    Value = (short)(Math.Max(0, Math.Min(p * 15000.0 / pressureSpan, 15000.0)) + controller.p_xio_offset(_aiIndex));
                    return Value;
                default:
                    throw new NotImplementedException(string.Format("XioType {0} is not supported", controller.p_xio_type(_aiIndex)));
            }
        }

        internal void StartProfile(Controller controller, int profileAddress)
        {
            EndProfile();

            // Reads (time, pressure) pairs from P starting at profileAddress. It reads at most 15
            // pairs and stops early at a time entry of -1.
            for (int i = profileAddress; i < profileAddress + 30 && controller.P[i] != -1d; i += 2)
            {
                _profilePoints.Add(new ProfilePoint(controller.P[i], controller.P[i + 1]));
            }

            // A single point cannot form a segment, so it is dropped and GetValue falls back to
            // the screw's own pressure.
            if (_profilePoints.Count == 1)
            {
                _profilePoints.Clear();
            }

            _profileStart = controller.Time;
        }

        internal void EndProfile()
        {
            _profilePoints.Clear();
        }
    }
}
