using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace obroRa.Networking.Models
{
    /// <summary>
    /// Groups motors into one coordinate system. Motion is simulated only when exactly one motor is
    /// assigned and its CoordSf[6] scale factor is nonzero.
    /// </summary>
    public class Coord
    {
        private readonly Controller _controller;
        private Object _lock = new Object();
        private bool _progRunning;
        private double _startPositionMm = 0;
        private double _distance = 0;
        private long _duration = 0;

        public bool ClosedLoop
        {
            get
            {
                // With no motors assigned, this loop never runs and the property reports true.
                foreach (int nodeId in Motors)
                {
                    if (!_controller.Motor[nodeId].ClosedLoop)
                        return false;
                }
                return true;
            }
        }


        /// <summary>
        /// Duplicates are ignored. The array is re-sorted after each append, so Motors[0] is always
        /// the lowest motor number.
        /// </summary>
        internal void AddMotor(int nMotor)
        {
            if (Array.IndexOf(Motors, nMotor) == -1)
            {
                if (Motors.Length == 0)
                {
                    Motors = new int[1];
                    Motors[0] = nMotor;
                    return;
                }
                int[] res = new int[Motors.Length + 1];
                Array.Copy(Motors, 0, res, 0, Motors.Length);
                res[Motors.Length] = nMotor;
                Array.Sort(res);
                Motors = res;
            }
        }

        /// <summary>
        /// An unknown motor number is ignored. Removal keeps the order of the remaining motors.
        /// </summary>
        internal void RemoveMotor(int nMotor)
        {
            int nIdx = Array.IndexOf(Motors, nMotor);
            if (nIdx != -1)
            {
                if (Motors.Length == 1)
                {
                    // Zero motors
                    Motors = new int[0];
                    return;
                }
                List<int> list = new List<int>(Motors);
                list.RemoveAt(nIdx);
                Motors = list.ToArray();
            }
        }
        public int NumMotors
        {
            get { return Motors.Length; }
        }
        
        public int[] Motors { get; private set; } = new int[0];
        public bool ProgRunning 
        { 
            get { return _progRunning; }
            private set
            {
                // Only a change of state acts. Setting true while already running does not
                // re-queue the motion.
                if (_progRunning != value)
                {
                    _progRunning = value;
                    if (_progRunning)
                        InitializeMotion();
                    else
                        ClearMotion();
                }
            }
        }
        /// <summary>
        /// Entries in _feedrates and _positionsMm pair up by queue order: each segment dequeues one
        /// of each.
        /// </summary>
        private Queue<double> _feedrates = new Queue<double>();
        private Queue<double> _positionsMm = new Queue<double>();
        private Stopwatch _motionTimer = new Stopwatch(); // elapsed time of current sub-motion

        internal Coord(Controller controller)
        {
            _controller = controller;
        }

        internal void Abort()
        {
            ProgRunning = false;
            
            // after abort, set the velocity back to zero
            foreach (int nodeId in Motors)
            {
                _controller.Motor[nodeId].ActVel = 0;
            }
        }

        internal void Begin(int progNumber)
        {
            ProgRunning = true;
        }

        /// <summary>
        /// Falls back to 1 without an assignment, so AxisValue divides by 1 and reads (0 - 0) / 1 =
        /// 0.
        /// </summary>
        private double _xAxisScale => !HasAxisAssignment ? 1 : _controller.Motor[Motors[0]].CoordSf[6];

        internal bool HasAxisAssignment => NumMotors == 1 && (_controller.Motor[Motors[0]].CoordSf[6] != 0);

        private void InitializeMotion()
        {
            lock (_lock)
            {
                ClearMotion();

                if (!HasAxisAssignment)
                    return;

                // queue up the motions that the the servo motor simulation will perform...

                int idxAxis = Motors[0] - 1; // motor index is one-based, so subtract one here

                // "main" feed rate and target position
                double feedRate = _controller.P[_controller.ZoneStepIndex[idxAxis] + 5]; // feedrate is a scalar 5 parameters into the Zone Step Table
                _feedrates.Enqueue(feedRate);
                double ss = _controller.P[_controller.ZoneStepIndex[idxAxis] + 6]; // ss is a scalar 6 parameters into the Zone Step Table
                double pos = _controller.p_move_to_pos[idxAxis];
                // A nonzero soft stop splits the move into two segments. Example: current 100,
                // target 20, ss 5 gives 100 to 25 at feedRate, then 25 to 20 at ssFeedRate. From 0
                // to 50 it gives 45 at feedRate, then 50 at ssFeedRate.
                if (ss != 0)
                {
                    // feedrate for soft stop
                    double ssFeedRate = _controller.P[_controller.ZoneStepIndex[idxAxis] + 7]; // ss_feedrate is a scalar 7 parameters into the Zone Step Table
                    _feedrates.Enqueue(ssFeedRate);
                    // Read once at program start. The split point is not recomputed while moving.
                    double currentPos = AxisValue;
                    _positionsMm.Enqueue(currentPos > pos ? pos + ss : pos - ss);
                }
                _positionsMm.Enqueue(pos);

            }
        }

        private void ClearMotion()
        {
            lock (_lock)
            {
                _feedrates.Clear();
                _positionsMm.Clear();
                _motionTimer.Stop();
            }
        }

        internal void ExecuteMotion()
        {
            lock (_lock)
            {
                // Once the queues drain, ProgRunning goes false here, which also clears the queues
                // and stops the timer.
                if (!ProgRunning)
                    return;

                if (!HasAxisAssignment)
                {
                    ProgRunning = false;
                    return;
                }

                int idxAxis = Motors[0] - 1;
                Motor motor = _controller.Motor[Motors[0]];

                // run the pending motions...
                if (!_motionTimer.IsRunning)
                {
                    // start a new motion timer...
                    if (_positionsMm.Count == 0)
                    {
                        // no more pending motions
                        ProgRunning = false;
                        return;
                    }
                    double feedRate = _feedrates.Dequeue();
                    double positionMm = _positionsMm.Dequeue();
                    // Each segment starts from the actual position, including any noise added on
                    // the previous tick.
                    _startPositionMm = AxisValue;
                    _distance = positionMm - _startPositionMm;
                    // Duration in ms, with feed rate in axis units per second. Example: distance
                    // -30, feed rate 60 gives ceil(500) = 500 ms.
                    _duration = (long)Math.Ceiling(Math.Abs(1000 * _distance / feedRate));
                    _motionTimer.Restart();
                }

                // update our model, one tick at a time...
                long nDeltaMs = _motionTimer.ElapsedMilliseconds;
                double fraction;
                // A zero-length segment has duration 0 and completes on its first tick, which also
                // avoids 0/0.
                if (nDeltaMs >= _duration)
                {
                    // last tick...
                    _motionTimer.Stop();
                    fraction = 1;
                }
                else
                {
                    fraction = (double)nDeltaMs / _duration;
                }

                // Linear interpolation in axis units, mapped to motor units. Example: home 1000,
                // scale 10, start 0, distance 50, fraction 0.5 gives 1000 + 25 * 10 = 1250.
                _xMotorActPos = _xMotorHomePos + (_startPositionMm + fraction * _distance) * _xAxisScale;

                // Simulate axis noise for opened/closed tooling axes.
                double nCurrentAxisPosition = AxisValue;

                // Add considerations for motor velocity > 0 to prevent displaying noise while at home.
                if (!(motor.ActVel == 0) && nCurrentAxisPosition > _controller.p_opened_pos((idxAxis)) && nCurrentAxisPosition < _controller.p_closed_pos((idxAxis)))
                {
                    _xMotorActPos += motor.PinNoise.Sample * _xAxisScale;
                }
            }
        }

        internal double AxisValue
        {
            // Inverse of the mapping written to ActPos in ExecuteMotion.
            get { return (_xMotorActPos - _xMotorHomePos) / _xAxisScale; }
        }

        private double _xMotorActPos
        {
            // Without an assignment, reads return 0 and writes are dropped.
            get { return !HasAxisAssignment ? 0 : _controller.Motor[Motors[0]].ActPos; }
            set { if (HasAxisAssignment) _controller.Motor[Motors[0]].ActPos = value; }
        }

        private double _xMotorHomePos
        {
            get { return !HasAxisAssignment ? 0 : _controller.Motor[Motors[0]].HomePos; }
        }
    }
}
