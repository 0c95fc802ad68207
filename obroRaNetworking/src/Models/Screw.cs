/*
 * Simulates an injection screw whose position is a count that moves in straight lines through a
 * queue of timed legs. Inches and counts are converted using stroke and endpoint setpoints that
 * the controller holds for each screw index. Inject, Recover, MoveTo and Stop fill or clear that
 * queue under one lock; Tick advances the head leg from a stopwatch, and _StartMovement removes
 * finished legs and steps the motion state. An inject goes Injecting, then Packing for the given
 * pack time, then Recovering, then Recovered. Read and Append load and save settings and stages as
 * XML, and motion calls do nothing until Initialize attaches a controller.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Xml;

namespace obroRa.Networking.Models
{
    public class Screw
    {
        public enum MotionStates { Manual, Recovered, Injecting, Packing, Recovering }
        /// <summary>
        /// One queued leg: the screw travels linearly from its count at the leg's start to
        /// TargetCount over Duration milliseconds.
        /// </summary>
        struct Movement
        {
            public short TargetCount;
            public uint Duration;
            public override string ToString()
            {
                return $"to {TargetCount} in {Duration} ms";
            }
        }
        /// <summary>
        /// One injection stage; Inject turns each into a forward leg of Distance inches, scaled
        /// when the stages exceed the stroke, lasting Duration ms.
        /// </summary>
        public class Stage
        {
            [XmlAttr("30")]
            public double Distance = 30;

            [XmlAttr("1000")]
            public uint Duration = 1000;

            /// <summary>
            /// Duration is unsigned, so its check only rejects zero.
            /// </summary>
            internal Stage(XmlElement elem)
            {
                if (elem.Name != "Stage") throw new Exception($"Expceted element 'Stage', found {elem.Name}");

                XmlHelper.ReadAttributes(this, elem);

                if (Duration <= 0 || Distance <= 0)
                {
                    throw new Exception($"Cannot have non-positive stage duration or distance");
                }
            }

            internal Stage(Screw.Stage src)
            {
                XmlHelper.CopyAttributes(this, src);
            }

            /// <summary>
            /// Validates again because the fields are public and may change after loading; failures
            /// are logged and reported as false.
            /// </summary>
            internal bool Append(XmlElement parent)
            {
                try
                {
                    if (Duration <= 0 || Distance <= 0)
                    {
                        throw new Exception($"Cannot have non-positive stage duration or distance");
                    }

                    XmlElement elem = parent.OwnerDocument.CreateElement("Stage");
                    parent.AppendChild(elem);
                    XmlHelper.WriteAttributes(this, elem);

                    return true;
                }
                catch (Exception e)
                {
                    Logger.WriteLine(e);
                    return false;
                }
            }
        }

        public MotionStates MotionState { get; private set; }

        internal bool IsInjecting
        {
            get
            {
                return MotionState == MotionStates.Injecting || MotionState == MotionStates.Packing;
            }
        }

        internal bool IsPacking
        {
            get
            {
                return MotionState == MotionStates.Packing;
            }
        }

        public short FullForwardCounts { get { return _controller._GetSpFwdCnts(_screwIndex); } } // ifMinSp
        internal double FullForwardPosition { get { return _controller._GetSpMin(_screwIndex); } } // ifMinp
        public short FullBackCounts { get { return _controller._GetSpBackCnts(_screwIndex); } } // ifMaxSp
        /// <summary>
        /// Inches where an inject starts: the forward end plus the shot plus the fixed 1 inch
        /// offset.
        /// </summary>
        public double RecoveryPosition { get { return FullForwardPosition + ActualShotSize + RecoveryOffset; } }
        internal short RecoveryCounts { get { return _P2C(RecoveryPosition); } }
        /// <summary>
        /// Count span of the whole stroke, e.g. back 10050 minus forward 50 gives 10000.
        /// </summary>
        short FullCounts { get { return (short)(FullBackCounts - FullForwardCounts); } }

        public double FullStroke { get { return _controller._GetSpStroke(_screwIndex); } } // ifPiston
        double MaxShotSize { get { return FullStroke - RecoveryOffset; } }
        double StageShotSize
        {
            get
            {
                double size = 0;
                foreach (Screw.Stage s in Stages) size += s.Distance;
                return size;
            }
        }
        /// <summary>
        /// Stage sum capped at the stroke minus the offset; e.g. stages of 30 and 40 on a 60 inch
        /// stroke give 59, and StageDistanceMultiplier becomes 59/70, so the scaled stages add up
        /// exactly to 59.
        /// </summary>
        public double ActualShotSize { get { return Math.Min(StageShotSize, MaxShotSize); } }
        double StageDistanceMultiplier { get { return ActualShotSize / StageShotSize; } }

        public double Position { get { return _C2P(Counts); } }
        public short Counts { get; private set; }

        /// <summary>
        /// Both obsolete properties forward get and set to RecoveryDuration and MaximumStroke, so
        /// each pair of names shares one stored value.
        /// </summary>
        [Obsolete("Use RecoveryDuration instead")]
        [XmlAttr("1000")]
        uint RetractionDuration { get { return RecoveryDuration; } set { RecoveryDuration = value; } }
        [Obsolete("Use MaximumStroke instead")]
        [XmlAttr("60")]
        double ShotSize { get { return MaximumStroke; } set { MaximumStroke = value; } }

        const double RecoveryOffset = 1; // inches
        [XmlAttr("1000")]
        public uint RecoveryDuration; // ms, a shot of size 100% should recover to 1 inch from the zero point within this duration
        [XmlAttr("60")]
        double MaximumStroke;
        [XmlAttr("10")]
        double PsiPerCount = 10; // if whack won't take the real number can be changed

        public List<Stage> Stages = new List<Stage>();

        short _movementStartCount;
        readonly int _screwIndex;
        Controller _controller;

        List<Movement> _movements = new List<Movement>();

        Stopwatch _movementStopWatch = new Stopwatch();

        /// <summary>
        /// Milliseconds to stay in Packing, timed by _movementStopWatch once the inject legs
        /// finish.
        /// </summary>
        uint _packTime;

        /// <summary>
        /// Guards the queue, Counts and MotionState between the commands and Tick; C# lock is
        /// reentrant, so Recover can call _MoveToPosition, which locks again.
        /// </summary>
        object _lock = new object();

        internal Screw(int screwIndex)
        {
            _screwIndex = screwIndex;
        }
        /// <summary>
        /// The controller is not copied, so the clone also needs Initialize.
        /// </summary>
        internal Screw(int screwIndex, Screw src) : this(screwIndex)
        {
            XmlHelper.CopyAttributes(this, src);
            foreach (Screw.Stage s in src.Stages) Stages.Add(new Stage(s));
        }

        /// <summary>
        /// Target of the last queued leg, where the screw stops if not interrupted; otherwise the
        /// current position.
        /// </summary>
        public double MoveToPosition
        {
            get
            {
                if (_movements.Count > 0)
                    return _C2P(_movements[_movements.Count - 1].TargetCount);
                else
                    return Position;
            }
        }

        public double Pressure
        {
            get
            {
                // Grows as the screw moves forward of the recovery point and is never negative;
                // e.g. 100 counts ahead at 10 psi per count reads 1000.
                return Math.Max(0, (RecoveryCounts - Counts) * PsiPerCount);
            }
        }

        public bool IsEnabled
        {
            get
            {
                if (_controller == null) return false;
                // Screw 0 is on whenever a controller is attached; other indexes also need the
                // controller's p_inj_2_enabled flag.
                return _screwIndex == 0 || _controller.p_inj_2_enabled;
            }
        }
        public bool IsMoving { get { return _movements.Count > 0; } }

        // the screw can move in "deadbands" smaller than this number due to rounding errors
        short _CountDeadband { get { return (short)(FullCounts / 1000); } }

        /// <summary>
        /// Recovered means nothing queued and within one deadband of RecoveryCounts, e.g. 10 counts
        /// for a 10000 count span.
        /// </summary>
        bool _IsRecovered
        {
            get
            {
                return !IsMoving && _GetDistance(Counts, RecoveryCounts) <= _CountDeadband;
            }
        }

        internal void Initialize(Controller controller)
        {
            Random rand = new Random();

            // generate some values to make the simulated screw move
            if (_controller == null) _controller = controller;
            // When disabled, writes random setpoints: a back end near 10000 counts, a forward end
            // offset by the same random amount, the configured stroke, and a forward position
            // between 0 and pi inches.
            if (!IsEnabled)
            {
                int r = rand.Next(-100, +100);
                _controller._SetSpBackCnts(_screwIndex, (short)(10000 + r));
                _controller._SetSpFwdCnts(_screwIndex, (short)(+r));
                _controller._SetSpStroke(_screwIndex, MaximumStroke);
                _controller._SetSpMin(_screwIndex, rand.NextDouble() * Math.PI);
            }

            Counts = (short)rand.Next(FullForwardCounts, FullBackCounts);
        }

        /// <summary>
        /// Any error, including a stage failing validation, is logged and returns false; stages
        /// read before the error stay in the list.
        /// </summary>
        internal bool Read(XmlElement elem)
        {
            try
            {
                if (elem.Name != "Screw") throw new Exception($"Expceted element 'Screw', found {elem.Name}");

                XmlHelper.ReadAttributes(this, elem);

                if (RecoveryDuration == 0) throw new Exception($"Cannot have a zero recovery duration");

                foreach (XmlNode child in elem.ChildNodes)
                {
                    if (child.NodeType != XmlNodeType.Element) continue;

                    XmlElement childElem = (XmlElement)child;
                    if (childElem.Name == "Stages")
                    {
                        foreach (XmlNode stageNode in childElem.ChildNodes)
                        {
                            if (stageNode.NodeType != XmlNodeType.Element) continue;

                            XmlElement stageElem = (XmlElement)stageNode;
                            Stages.Add(new Stage(stageElem));
                        }
                        continue;
                    }
                    else
                    {
                        throw new Exception($"Unexpected screw child '{childElem.Name}'");
                    }
                }

                if (Stages.Count == 0) throw new Exception("No screw stages found");

                // Checks the raw stage sum against MaximumStroke, while ActualShotSize caps
                // against FullStroke minus the offset.
                if (StageShotSize > MaximumStroke)
                {
                    throw new Exception("Screw stages exceed the maximum stroke");
                }

                return true;
            }
            catch(Exception e)
            {
                Logger.WriteLine(e);
                return false;
            }
        }

        internal void Append(XmlElement parent)
        {
            if (StageShotSize <= 0 || RecoveryDuration == 0) throw new Exception("Cannot have non-positive screw shot size or recovery duration");

            if (Stages.Count == 0) throw new Exception("No screw stages found");

            XmlElement screwElem = parent.OwnerDocument.CreateElement("Screw");
            parent.AppendChild(screwElem);
            XmlHelper.WriteAttributes(this, screwElem);

            XmlElement stagesElem = screwElem.OwnerDocument.CreateElement("Stages");
            screwElem.AppendChild(stagesElem);
            foreach (Screw.Stage s in Stages) s.Append(stagesElem);
        }

        // automatically returns to recovery point after packing time
        public bool Inject(uint packTime)
        {
            if (!IsEnabled) return false;

            lock (_lock)
            {
                // Only starts from the recovery point, so an Inject during a shot is rejected.
                if (!_IsRecovered) return false;

                double targetShotSize = ActualShotSize;

                // when injecting, as part of the first move it retracts to the minimum 
                _AddMovement(_P2C(targetShotSize), (uint)(RecoveryDuration / ActualShotSize));

                double ratio = StageDistanceMultiplier;
                // from the minimum add on negative moves meant to represent stages
                foreach (Stage s in Stages)
                {
                    // Because the scaled distances sum to ActualShotSize, the last leg targets
                    // zero before clamping.
                    targetShotSize -= ratio * s.Distance;
                    _AddMovement(_P2C(targetShotSize), s.Duration);
                }

                _packTime = packTime;

                // Set before _StartMovement so that, if every leg is within the deadband, the
                // empty-queue branch moves straight to Packing.
                MotionState = MotionStates.Injecting;
                _StartMovement();

                return true;
            }
        }

        void _AddMovement(short target, uint duration)
        {
            Movement m;
            m.Duration = duration;
            // Clamps each target into the stroke, e.g. 12000 with a back end of 10050 becomes
            // 10050.
            m.TargetCount = Math.Max(FullForwardCounts, Math.Min(FullBackCounts, target));
            _movements.Add(m);
        }

        public void MoveTo(double percent)
        {
            if (!IsEnabled) return;

            lock (_lock)
            {
                // Percent is clamped to 0..1 and scaled by the stroke, so 0.5 on a 60 inch stroke
                // asks for 30 inches.
                _MoveToPosition(FullStroke * Math.Max(0, Math.Min(1, percent)));
                MotionState = MotionStates.Manual;
            }
        }

        public bool Recover()
        {
            if (!IsEnabled) return false;

            lock (_lock)
            {
                // Already in place: only the state is corrected, and false means nothing was
                // queued.
                if (_IsRecovered)
                {
                    MotionState = MotionStates.Recovered;
                    return false;
                }

                _MoveToPosition(RecoveryCounts);
                MotionState = MotionStates.Recovering;

                return true;
            }
        }

        public void Stop()
        {
            if (!IsEnabled) return;

            lock (_lock)
            {
                _StopMovement();
                MotionState = MotionStates.Manual;
            }
        }

        internal void Tick(Controller controller)
        {
            if (!IsEnabled) return;

            lock (_lock)
            {
                if (IsMoving)
                {
                    _TickMove();
                }
                else if (MotionState == MotionStates.Packing && _movementStopWatch.ElapsedMilliseconds >= _packTime)
                {
                    Recover();
                }
            }
        }

        void _TickMove()
        {
            Movement m = _movements[0];

            long timeElapsed = _movementStopWatch.ElapsedMilliseconds;

            // A finished leg snaps to its exact target, absorbing interpolation rounding, before
            // the next leg starts.
            if (timeElapsed >= _movements[0].Duration)
            {
                Counts = m.TargetCount;

                _movements.RemoveAt(0);
                _StartMovement();
            }
            else
            {
                // if the move went well, will eventually get to target
                short deltaCounts = (short)((double)timeElapsed / m.Duration * _GetDistance(_movementStartCount, m.TargetCount));

                // apply movement
                if (_movementStartCount > m.TargetCount)
                {
                    // The move so far is the elapsed fraction of the leg times its length, e.g.
                    // start 1000, target 3000, 2000 ms, 500 ms elapsed gives 500, so Counts
                    // becomes 1500; it is subtracted when the target lies forward of the start.
                    Counts = (short)(_movementStartCount - deltaCounts);
                }
                else
                {
                    Counts = (short)(_movementStartCount + deltaCounts);
                }
            }
        }

        void _MoveToPosition(double target)
        {
            _MoveToPosition(_P2C(target));
        }

        void _MoveToPosition(short target)
        {
            lock (_lock)
            {
                _StopMovement();

                short distance = _GetDistance(Counts, target);

                // Within the deadband nothing is queued, though the queue has already been
                // cleared.
                if (distance <= _CountDeadband) return;

                // Scales RecoveryDuration by the share of the forward-to-recovery span being
                // travelled, e.g. 1000 ms with 2000 counts of a 4000 count span gives 500 ms.
                _AddMovement(target, (uint)((double)RecoveryDuration * distance / (RecoveryCounts - FullForwardCounts)));

                _StartMovement();
            }
        }

        string _TimeStamp()
        {
            DateTime time = DateTime.Now;
            // Minutes, seconds and milliseconds of local time, e.g. 07:05.042.
            return $"{time.Minute:00}:{time.Second:00}.{time.Millisecond:000}";
        }

        void _StartMovement()
        {
            // skip any movements that are small, including starting at the target
            while (_movements.Count > 0 && _GetDistance(Counts, _movements[0].TargetCount) <= _CountDeadband)
            {
                // A leg already within the deadband completes at once and the recursive call
                // handles the next, so this loop body runs at most once per call.
                Counts = _movements[0].TargetCount;
                _movements.RemoveAt(0);
                _StartMovement(); // try to start another move
                return;
            }

            if (_movements.Count == 0)
            {
                // Queue empty: Injecting becomes Packing with a fresh timer and Recovering becomes
                // Recovered; other states stay.
                _movementStopWatch.Reset();

                if (MotionState == MotionStates.Injecting)
                {
                    MotionState = MotionStates.Packing;
                    _movementStopWatch.Restart();
                }
                else if (MotionState == MotionStates.Recovering)
                {
                    MotionState = MotionStates.Recovered;
                }
            }
            else
            {
                // apply a new one
                _movementStartCount = Counts;
                _movementStopWatch.Restart();
            }
        }

        // immediate
        void _StopMovement()
        {
            // Leaves MotionState alone; callers set it after stopping.
            _movements.Clear();
            _movementStopWatch.Restart();
        }

        double _C2P(short counts)
        {
            // Linear map; with forward 0 counts at 0 inches, back 10000 counts and a 60 inch
            // stroke, 5000 counts is 30 inches, and _P2C maps 30 back to 5000, truncating toward
            // zero.
            return FullForwardPosition + (counts - FullForwardCounts) * FullStroke / FullCounts;
        }

        short _P2C(double position)
        {
            return (short)(FullForwardCounts + (position - FullForwardPosition) * FullCounts / FullStroke);
        }

        short _GetDistance(short a, short b)
        {
            // Shorts subtract as int, so two of opposite sign do not overflow before the abs; the
            // result is cast back to short.
            return (short)Math.Abs(a - b);
        }
    }
}
