/*
 * Simulates one pin motor for the controller. Jog and Out calls queue target moves under a lock.
 * Tick advances the position toward the head move at its speed, clamps it between the pin's
 * full-back and closed limits, and turns the part of the command the pin could not follow into a
 * simulated current. Initialize sets the counts-per-mm resolution, then the travel limits in
 * counts, then a random start position between them. Motor index 0 gets no noise and skips
 * initialization.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace obroRa.Networking.Models {
    public class Motor {
        #region Types
        /// <summary>
        /// Count sizes the CoordSf array.
        /// </summary>
        public enum Axes {
            X = 6,
            Count = 33
        }

        /// <summary>
        /// Value meanings determined by test: software/test_pvt_speed.cpp
        /// </summary>
        private class Move {
            public readonly double MoveTo;
            public readonly double MoveSpeed;
            /// <summary>
            /// Set by Tick on the first tick that moves toward this target, when the start position
            /// and expected duration are taken.
            /// </summary>
            public bool Started;
            public Move(Motor motor, double moveTo, double moveSpeed) {
                // The target is clamped to MinPos..MaxPos only when that range is non-empty, so
                // jogs to double.MinValue or MaxValue stop at those bounds; otherwise only Tick's
                // pin limits apply. Speed is held within 0..MaxSpeed.
                if (motor.MinPos < motor.MaxPos && moveTo < motor.MinPos)
                    MoveTo = motor.MinPos;
                else if (motor.MaxPos > motor.MinPos && moveTo > motor.MaxPos)
                    MoveTo = motor.MaxPos;
                else
                    MoveTo = moveTo;
                if (moveSpeed < 0)
                    MoveSpeed = 0;
                else if (moveSpeed > motor.MaxSpeed)
                    MoveSpeed = motor.MaxSpeed;
                else
                    MoveSpeed = moveSpeed;
            }
        }

        [Flags]
        public enum AlarmBitmasks {
            None               = 0,
            ShortCircuit       = 1,
            DriveTemp          = 2,
            DriveOvervolt      = 4,
            DriveUndervolt     = 8,
            MotorTemp          = 16,
            FeedbackError      = 32,
            PhasingError       = 64,
            CurrentLimit       = 128,
            VoltageLimit       = 256,
            PosLimitSwitch     = 512,
            NegLimitSwitch     = 1024,
            FatalFE            = 1 << 18,
            WarningFE          = 1 << 19
        }
        #endregion
        #region Simulator Parameters
        /// <summary>
        /// These static parameters are shared by every motor. MinimumCurrent is the smallest
        /// current magnitude reported, and PinBending sets how far a tapered pin can pass its
        /// closed limit. The gains scale the current from blocked displacement in mm and from screw
        /// 0 pressure; a pressure gain of 0 removes that term.
        /// </summary>
        public static double MinimumCurrent = 0.07;
        public static double PinBending = 0.1;
        /// <summary>
        /// Shared source for the random start position in SetPinPosition.
        /// </summary>
        private readonly static Random RNG = new Random();
        public static double CurrentDisplacementGain = 12.5;
        public static double CurrentPressureGain = 0;
        #endregion

        private readonly Controller _controller;
        /// <summary>
        /// _nMotor keeps the 1-based motor number, and _iMotor the 0-based index into the per-motor
        /// parameters and noise arrays; motor 0 gets _iMotor -1.
        /// </summary>
        private readonly int _nMotor;
        private readonly int _iMotor;

        #region Motor sf variables
        private double _actPos;
        internal double ActVel;
        internal bool AmpFault;
        internal double AmpFaultLevel;
        /// <summary>
        /// While false, or while HackImmobilize is set, ActPos ignores writes, so the motor stops
        /// moving.
        /// </summary>
        public bool AmpEna = true;
        internal bool ClosedLoop { get; private set; } = true;
        public int Coord;
        public double[] CoordSf = new double[(int)Axes.Count];
        internal double DacBias;
        internal double FatalFeLimit;
        public bool FeWarn;
        public bool HackImmobilize;
        public bool HackRecoverFromFeWarn;
        internal double InPosBand;
        internal double InvAmax;
        internal double InvDmax;
        internal double InvJmax;
        internal double JogSpeed;
        internal double JogTs;
        internal int MaxDac = 15000;
        public double MaxPos { get; internal set; } = 10000;
        private double _maxSpeed = 150;
        internal double PosError;
        public double PosSf = 1;
        internal double ProgJogPos;
        internal Servo Servo = new Servo();
        public double SimulatorOutMultiplier = 1;
        internal double WarnFeLimit;
        internal double JogTa = -10;
        #endregion

        #region External properties
        private bool _motorKilledByEstop;
        #endregion

        /// <summary>
        /// Pending targets; every method that changes the queue does so under _lock.
        /// </summary>
        private Queue<Move> _moves = new Queue<Move>();
        public AlarmBitmasks AlarmStatus;
        private Stopwatch _moveTimer = new Stopwatch();
        private object _lock = new object();

        internal readonly Noise PinNoise;
        internal readonly Noise ProfileNoise;
        
        /// <summary>
        /// Index 0 gets no noise objects. Other motors take slot index - 1 of the arrays, or create
        /// fresh noise when the arrays are null.
        /// </summary>
        internal Motor(Controller controller, int index, Noise[] pinNoises, Noise[] profileNoises) {
            _controller = controller;
            _nMotor = index;
            _iMotor = index - 1;
            if (index > 0) {
                PinNoise = pinNoises == null ? Noise.CreateNoise() : pinNoises[_iMotor];
                ProfileNoise = profileNoises == null ? Noise.CreateNoise() : profileNoises[_iMotor];
            }
        }

        /// <summary>
        /// Order matters: SetResolution may write the fallback resolution that SetPinLimits and
        /// SetPinPosition then read.
        /// </summary>
        internal void Initialize() {
            if (_iMotor < 0) {
                return;
            }
            SetResolution();
            SetPinLimits(_controller.is_hGate);
            SetPinPosition();
        }

        /// <summary>
        /// A motor the loaded setup did not hold was given no travel, and a motor-driven pin's travel
        /// follows its counts per mm (set by the initialization) and pin type; once the HMI has set
        /// it up, it gets the travel a loaded motor gets from its closed position.
        /// </summary>
        internal void SetPinLimitsFromSetup() {
            if (_hard_closed == _full_back || !_controller.is_hGate)
                SetPinLimits(false);
        }

        private void SetResolution() {
            double resolution = _controller.p_cnts_per_mm(_iMotor);
            // A non-positive resolution is replaced by 300 counts per mm in the controller
            // parameters.
            if (resolution <= 0) {
                _controller.P[Controller.p_i_cnts_per_mm + _iMotor] = 300;
            }
        }

        private void SetPinLimits(bool fromCounts) {
            // From counts, the limits come straight from the closed and opened count parameters;
            // otherwise they are computed as mm values times the resolution.
            if (fromCounts) {
                _hard_closed = _controller.p_nuGate_Closed_Cnts(_iMotor);
                _full_back = _controller.p_nuGate_Opened_Cnts(_iMotor);
            }
            else {
                double resolution = _controller.p_cnts_per_mm(_iMotor);
                double backInc = _controller.p_Controller_Type == Controller.ControllerType.k_Freedom ? -1.5
                    : _controller.p_Controller_Type == Controller.ControllerType.k_hGate ? 0 : -1;
                // The full-back limit is negative, one mm behind zero (1.5 mm for k_Freedom, none for
                // an hGate pin, which opens to zero), e.g. 300 cnts/mm gives -450 counts.
                _full_back = backInc * resolution;
                // A tapered pin, and an hGate pin driven closed by pressure, stops at its seat.
                _hard_closed = (_controller.p_pin_type(_iMotor) == Controller.PinType.k_Tapered
                        || _controller.p_Controller_Type == Controller.ControllerType.k_hGate
                    ? _controller.p_closed_pos(_iMotor)
                    : _controller.p_max_travel(_iMotor)) * resolution;
            }
        }

        private void SetPinPosition() {
            double resolution = _controller.p_cnts_per_mm(_iMotor);
            // x is the span from full back to the closed position in counts, so the start lies
            // uniformly between them. E.g. full back -450 and closed at 10 mm with 300 cnts/mm
            // give x = 3450 and a start in [-450, 3000).
            double x = _controller.p_closed_pos(_iMotor) * _controller.p_cnts_per_mm(_iMotor) - _full_back;
            ActPos = RNG.NextDouble() * x + _full_back;
        }

        internal void Reset() {
            // Puts the pin at its closed position, truncated to whole counts.
            if (_iMotor >= 0)
                ActPos = (int)(_controller.p_closed_pos(_iMotor) * _controller.p_cnts_per_mm(_iMotor));
        }

        public double ActPos {
            get { return _actPos; }
            internal set { if (!HackImmobilize && AmpEna) _actPos = value; }
        }

        /// <summary>
        /// Both DesVelZero and InPos only mean that no move is queued; a move held at a limit stays
        /// queued, so InPos stays false.
        /// </summary>
        internal bool DesVelZero { get { return _moves.Count == 0; } }

        public bool HomeComplete { get; internal set; }

        public double HomePos { get; internal set; }

        internal bool InPos {
            get { return _moves.Count == 0; }
        }

        internal double MaxSpeed {
            get { return _maxSpeed; }
            // Values below 20 are raised to 20.
            set { _maxSpeed = Math.Max(value, 20); }
        }

        public double MinPos { get; internal set; }

        /// <summary>
        /// True at or behind the full-back limit in counts.
        /// </summary>
        internal bool MinusLimit { get { return ActPos <= _full_back; } }

        internal bool KilledByEStop {
            get { return _motorKilledByEstop; }
            set { _motorKilledByEstop = value; }
        }

        internal double SimulatedCurrent { get; private set; }

        internal void HomeKill() { HomeComplete = false; }

        /// <summary>
        /// The home position recorded here is added to every JogToPosition target, so those targets
        /// are relative to home.
        /// </summary>
        internal void HomeZero() {
            HomePos = ActPos;
            HomeComplete = true;
        }

        /// <summary>
        /// Move cuts the extreme target to MinPos when that range is set; in any case Tick stops
        /// the pin at _full_back.
        /// </summary>
        internal void JogToNegativeLimit() {
            lock (_lock) {
                Move move = new Move(this, double.MinValue, JogSpeed);
                _moves.Enqueue(move);
            }
        }

        internal void JogToPosition() {
            JogToPosition(ProgJogPos);
        }

        /// <summary>
        /// A JogSpeed of 0 or less yields a zero-speed move, which Tick discards without moving.
        /// </summary>
        internal void JogToPosition(double position) {
            lock (_lock) {
                Move move = new Move(this, position + HomePos, JogSpeed);
                _moves.Enqueue(move);
            }
        }

        internal void JogToPositiveLimit() {
            lock (_lock) {
                Move move = new Move(this, double.MaxValue, JogSpeed);
                _moves.Enqueue(move);
            }
        }

        /// <summary>
        /// The target is taken from the position at the time of the call, not from the end of moves
        /// already queued.
        /// </summary>
        internal void JogToRelativePosition(double delta) {
            lock (_lock) {
                Move move = new Move(this, ActPos + delta, JogSpeed);
                _moves.Enqueue(move);
            }
        }

        /// <summary>
        /// Does nothing while the motor's coordinate system runs a program; otherwise it drops
        /// queued moves and returns to closed loop after Out.
        /// </summary>
        internal void JogStop() {
            if (!_controller.Coord[Coord].ProgRunning) {
                HaltMove();
                ClosedLoop = true;
            }
        }

        internal void Kill() {
            HaltMove();
        }

        /// <summary>
        /// Acts only when moves are queued. The current is then set for zero displacement, which
        /// gives the minimum current with the sign of the last one.
        /// </summary>
        internal void HaltMove() {
            lock (_lock) {
                if (_moves.Count > 0) {
                    _moves.Clear();
                    _moveTimer.Stop();
                    SetCurrent();
                }
            }
        }

        /// <summary>
        /// Open-loop command: the percent, clamped to ±100, replaces the queue with one move of
        /// that share of MaxDac times SimulatorOutMultiplier, at MaxSpeed. E.g. 50% with MaxDac
        /// 15000 and multiplier 1 targets ActPos + 7500 counts.
        /// </summary>
        internal void Out(double percent) {
            if (percent > 100) percent = 100;
            else if (percent < -100) percent = -100;
            lock (_lock) {
                _moves.Clear();
                Move m = new Move(this, ActPos + SimulatorOutMultiplier * MaxDac * percent / 100, MaxSpeed);
                _moves.Enqueue(m);
                ClosedLoop = false;
            }
        }

        internal void Tick(Controller controller) {
            lock (_lock) {
                Move move;
                // Drops a head move with zero speed or already within 0.05 counts of its target.
                // An empty queue just refreshes the current, and a running coordinate program
                // cancels all moves.
                for (;;) {
                    if (_moves.Count == 0) {
                        SetCurrent();
                        return;
                    }
                    if (controller.Coord[Coord].ProgRunning) {
                        HaltMove();
                        return;
                    }
                    move = _moves.Peek();
                    if (move.MoveSpeed <= 0) {
                        _moves.Dequeue();
                        continue;
                    }
                    if (!(Math.Abs(move.MoveTo - ActPos) < 0.05))
                        break;
                    _moves.Dequeue();
                }
                // Speed is counts per millisecond here, since it multiplies ElapsedMilliseconds.
                // E.g. 3000 counts at 150 give an expected 20 ms, and after 8 ms the pin is 1200
                // counts from its start.
                if (!move.Started) {
                    move.Started = true;
                    _moveStartPosition = ActPos;
                    _moveExpectedTime = Math.Abs(move.MoveTo - ActPos) / move.MoveSpeed;
                    _moveTimer.Restart();
                }
                // Capping the elapsed time at the expected time lands exactly on the target, so
                // the next tick dequeues the move.
                double elapsed = Math.Min(_moveTimer.ElapsedMilliseconds, _moveExpectedTime);
                double newPos = _moveStartPosition;
                double diff = elapsed * move.MoveSpeed;
                if (ActPos < move.MoveTo)
                    newPos += diff;
                else
                    newPos -= diff;
                double resolution = controller.p_cnts_per_mm(_iMotor);
                double closedMax = _hard_closed;
                // A tapered pin already past its closed limit may go PinBending × 10 mm further
                // from where it is; e.g. 0.1 at 300 cnts/mm allows 300 counts more.
                if (controller.p_pin_type(_iMotor) == Controller.PinType.k_Tapered && ActPos > closedMax)
                    closedMax = ActPos + PinBending * 10 * resolution;
                // A target beyond a limit keeps the move queued, so the pin holds at the limit
                // while the current reflects the gap.
                double clamped = 
                    Math.Min(Math.Max(newPos, _full_back), closedMax);
                ActPos = clamped;
                // The current follows the part of the command the pin could not follow (a stop).
                SetCurrent((newPos - ActPos) / resolution);
            }
        }

        /// <summary>
        /// Pin travel limits in counts: _full_back is the lowest position Tick allows, and
        /// _hard_closed the highest apart from a tapered pin's bending.
        /// </summary>
        private double _hard_closed;
        private double _full_back;
        /// <summary>
        /// Start position and expected duration in ms of the move under way, both taken when it
        /// starts.
        /// </summary>
        private double _moveStartPosition;
        private double _moveExpectedTime;

        /// <summary>
        /// Counts 0 to 3: SetCurrent adds 0.01 at step 1 and subtracts 0.01 at step 3, giving a
        /// small repeating ripple on the current.
        /// </summary>
        private int _currentNoise = 0;

        /// <summary>
        /// The current is the displacement in mm times CurrentDisplacementGain, plus screw 0
        /// pressure times CurrentPressureGain. Nothing is computed while p_o_motor_current is -1.
        /// </summary>
        internal void SetCurrent(double displacement = 0) {
            if (_controller.p_o_motor_current == -1) {
                return;
            }
            double dispCurrent = displacement * CurrentDisplacementGain;
            double pressCurrent = _controller.IMM.Screws[0].Pressure * CurrentPressureGain;
            double current = dispCurrent + pressCurrent;
            // Small results become MinimumCurrent with the sign of the last current, negative when
            // that was 0; e.g. 0.004 mm × 12.5 = 0.05 becomes ±0.07.
            if (Math.Abs(current) < MinimumCurrent) {
                current = SimulatedCurrent > 0 ? MinimumCurrent : -MinimumCurrent;
            }
            if (_currentNoise == 1) {
                current += 0.01;
            }
            else if (_currentNoise == 3) {
                current -= 0.01;
                _currentNoise = -1;
            }
            ++_currentNoise;
            SimulatedCurrent = current;
        }
    }
}
