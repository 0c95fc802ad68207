/*
 * Simulates an injection molding machine's cycle and its XML configuration. Read(path) builds the
 * screws and the per-motor noise settings from an "Imm" element, and Write(path) emits the same
 * layout. After Start hands it a Controller, each Tick does four things in order: it samples the
 * ready input, fires timers whose delay has passed, ticks each screw and advances a state machine.
 * That machine runs Preparing, MoldClosing, MoldClosed, Injecting, Cooling, MoldOpening, then
 * Pause (or Idle in semi-automatic). Timed steps are _DelayedAction entries in one shared list,
 * which _StopCycle empties. The gate, E-stop, inhibit and ready setters stop the cycle or try to
 * restart it on each change.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Xml;

namespace obroRa.Networking.Models {
    /// <summary>
    /// Models an injection molding machine
    /// </summary>
    public class Imm {
        #region enumerations
        /// <summary>
        /// Possible operating modes of the machine
        /// </summary>
        public enum OperatingMode : int {
            /// <summary>
            /// Affects pins and unit motions
            /// </summary>
            Automatic = 0,

            /// <summary>
            /// Affects only unit motions
            /// </summary>
            SemiAutomatic = 1
        }

        /// <summary>
        /// Possible safety gate states
        /// </summary>
        public enum SafetyGateCondition {
            Opened = 0,
            Closed = 1
        }

        /// <summary>
        /// Posssible E-Stop states
        /// </summary>
        public enum EStopCondition {
            Pressed = 0,
            NotPressed = 1
        }

        /// <summary>
        /// Posssible injection starting point
        /// </summary>
        public enum ScrewTrigger {
            /// <summary>
            /// Trigger when injection motion starts
            /// </summary>
            SOI = 0,

            /// <summary>
            /// Trigger when packing motion starts
            /// </summary>
            SOP = 1,

            /// <summary>
            /// Trigger when injection motion ends
            /// </summary>
            EOI = 2,

            /// <summary>
            /// Trigger when melt cushion is detected
            /// </summary>
            MC = 3
        }

        /// <summary>
        /// Pause, MoldClosed and MoldOpening advance only through queued timers; the other non-idle
        /// states are checked on each tick in _ProcessInjectionCycle.
        /// </summary>
        public enum CycleState {
            Idle,
            Pause,
            Preparing,
            MoldClosing,
            MoldClosed,
            Injecting,
            Cooling,
            MoldOpening,
        }
        #endregion

        #region ctor and public methods
        public Imm() { }
        /// <summary>
        /// Both Read and Start pad a single screw with a second one built from the first, so the
        /// cycle logic sees two screws when one is configured.
        /// </summary>
        public readonly List<Screw> Screws = new List<Screw>();

        /// <summary>
        /// Set by Start and cleared by Stop; _HandleEstopChange skips the motor flags while it is
        /// null.
        /// </summary>
        private Controller _controller;

        /// <summary>
        /// Any failure to load or parse is logged and reported as false rather than thrown.
        /// </summary>
        internal bool Read(string path) {
            try {
                XmlDocument doc = new XmlDocument();
                doc.Load(path);
                return Read(doc.DocumentElement);
            }
            catch (Exception e) {
                Logger.WriteLine(e);
                return false;
            }
        }

        /// <summary>
        /// Writes the current machine configuration to an XML file
        /// so that the settings can be restored in the future.
        /// </summary>
        /// <param name="path">Path to the XML file</param>
        /// <returns>Returns whether or not the operation succeeded</returns>
        public bool Write(string path) {
            try {
                XmlDocument doc = new XmlDocument();
                doc.AppendChild(doc.CreateXmlDeclaration("1.0", "UTF-8", null));
                // The private Write builds the Imm element after the declaration; the finished
                // document is saved here.
                Write(doc);
                doc.Save(path);
                return true;
            }
            catch (Exception e) {
                Logger.WriteLine(e);
                return false;
            }
        }

        /// <summary>
        /// Reads the Imm attributes, then its Screws and Motors children. Any other child element
        /// name, zero screws or a bad motor ID is logged and makes this return false. Screws are
        /// appended to the list as it stands.
        /// </summary>
        private bool Read(XmlElement elem) {
            try {
                if (elem.Name != "Imm")
                    throw new Exception(string.Format("Expceted element 'Imm', found {0}", elem.Name));
                XmlHelper.ReadAttributes(this, elem);

                foreach (XmlNode childNode in elem.ChildNodes) {
                    if (childNode.NodeType == XmlNodeType.Element) {
                        XmlElement childElem = (XmlElement)childNode;
                        switch (childElem.Name) {
                            case "Screws":
                                foreach (XmlNode childNode2 in childElem.ChildNodes) {
                                    if (childNode2.NodeType == XmlNodeType.Element) {
                                        // Each screw is numbered by how many screws were accepted
                                        // before it. A screw whose Read fails is dropped, so the
                                        // next screw reuses its number.
                                        Screw screw = new Screw(Screws.Count);
                                        if (screw.Read((XmlElement)childNode2)) {
                                            Screws.Add(screw);
                                        }
                                    }
                                }
                                // Zero accepted screws is fatal; a single one is padded with a
                                // second screw at index 1 derived from the first.
                                if (Screws.Count == 0)
                                    throw new Exception("No Imm screws found");
                                if (Screws.Count == 1)
                                    Screws.Add(new Screw(1, Screws[0])); // hardcoded two screws
                                break;
                            case "Motors":
                                // Every motor first gets the defaults read from the Motors element
                                // itself, so motors without a Motor child share the same default
                                // noise objects.
                                _pinNoise = new Noise[Controller.MaxMotor];
                                _profileNoise = new Noise[Controller.MaxMotor];
                                _defaultPinNoise = Noise.CreateNoise(childElem, Noise.NoiseClass.Pin, null);
                                _defaultProfileNoise = Noise.CreateNoise(childElem, Noise.NoiseClass.Profile, null);
                                for (int i = 0; i < Controller.MaxMotor; ++i) {
                                    _pinNoise[i] = _defaultPinNoise;
                                    _profileNoise[i] = _defaultProfileNoise;
                                }
                                // Motor children override their own slot. IDs are 1-based, so ID 1
                                // lands in index 0, and non-numeric IDs or IDs outside 1..MaxMotor
                                // abort the read. Children not named Motor are skipped.
                                foreach (XmlNode childNode2 in childElem.ChildNodes) {
                                    if (childNode2.NodeType == XmlNodeType.Element) {
                                        if (childNode2.Name != "Motor")
                                            continue;
                                        XmlElement motorElem = (XmlElement)childNode2;
                                        if (!motorElem.HasAttribute("ID"))
                                            throw new Exception("Motor element does not have an ID attribute");
                                        int motorId;
                                        string sMotorId = motorElem.GetAttribute("ID");
                                        if (!int.TryParse(sMotorId, out motorId) || motorId < 1 || motorId > Controller.MaxMotor)
                                            throw new Exception(string.Format("Invalid Motor ID {0}", sMotorId));
                                        _pinNoise[motorId - 1] = Noise.CreateNoise(motorElem, Noise.NoiseClass.Pin, _defaultPinNoise);
                                        _profileNoise[motorId - 1] = Noise.CreateNoise(motorElem, Noise.NoiseClass.Profile, _defaultProfileNoise);
                                    }
                                }
                                break;
                            default:
                                throw new Exception(string.Format("Unexpected Imm child '{0}'", childElem.Name));
                        }
                    }
                }
                return true;
            }
            catch (Exception e) {
                Logger.WriteLine(e);
                return false;
            }
        }

        /// <summary>
        /// Mirrors Read: attributes first, then one element per screw, then the default noise on
        /// the Motors element.
        /// </summary>
        private bool Write(XmlDocument doc) {
            try {
                XmlElement rootElem = doc.CreateElement("Imm");
                doc.AppendChild(rootElem);
                XmlHelper.WriteAttributes(this, rootElem);

                XmlElement screwsElem = doc.CreateElement("Screws");
                rootElem.AppendChild(screwsElem);
                foreach (Screw screw in Screws) {
                    screw.Append(screwsElem);
                }

                XmlElement motorsElem = doc.CreateElement("Motors");
                _defaultPinNoise.Write(motorsElem, Noise.NoiseClass.Pin, null);
                _defaultProfileNoise.Write(motorsElem, Noise.NoiseClass.Profile, null);
                rootElem.AppendChild(motorsElem);
                // Only motors whose pin or profile noise differs from the defaults get a Motor
                // element. Its ID is index + 1, matching the 1-based IDs Read expects.
                for (int i = 0; i < _pinNoise.Length; ++i) {
                    if (!_pinNoise[i].Equals(_defaultPinNoise) || !_profileNoise[i].Equals(_defaultProfileNoise)) {
                        XmlElement motorElem = doc.CreateElement("Motor");
                        XmlAttribute xAtr = doc.CreateAttribute("ID");
                        xAtr.Value = string.Format("{0}", i + 1);
                        motorElem.Attributes.Append(xAtr);
                        _pinNoise[i].Write(motorElem, Noise.NoiseClass.Pin, _defaultPinNoise);
                        _profileNoise[i].Write(motorElem, Noise.NoiseClass.Profile, _defaultProfileNoise);
                        motorsElem.AppendChild(motorElem);
                    }
                }
                return true;
            }
            catch (Exception e) {
                Logger.WriteLine(e);
                return false;
            }
        }
        #endregion

        #region Machine attributes in XML
        /// <summary>
        /// Injection Machine's safety gate -- Closed is enough for normal operation
        /// </summary>
        [XmlAttr("Closed")]
        public SafetyGateCondition SafetyGate {
            get { return _safetyGate; }
            set {
                // Only a real change acts. Closing tries to start the cycle, which still stays put
                // if another block remains; opening stops it.
                if (_safetyGate != value) {                    
                    _safetyGate = value;
                    if (_safetyGate == SafetyGateCondition.Closed) {
                        _StartCycle();
                    }
                    else {
                        _StopCycle();
                    }
                }
            }
        }
        private SafetyGateCondition _safetyGate = SafetyGateCondition.Closed;

        /// <summary>
        /// Injection Machine's estop condition -- NotPressed is enough for normal operation
        /// </summary>
        [XmlAttr("NotPressed")]
        public EStopCondition EStop {
            get { return _estop; }
            set {
                // Only a real change reaches _HandleEstopChange, so setting the same value twice
                // does not restart the cycle.
                if (_estop != value) {
                    _estop = value;
                    _HandleEstopChange(value == EStopCondition.Pressed);
                }
            }
        }
        private EStopCondition _estop = EStopCondition.NotPressed;

        private bool _injectionInhibit;

        /// <summary>
        /// Injection Machine's mold closed state (automatically determined)
        /// </summary>
        internal bool MoldClosed { get; private set; }

        /// <summary>
        /// Whether the injection cycle is ongoing or not
        /// </summary>
        public CycleState Cycle { get; private set; }

        /// <summary>
        /// Setting it stops the cycle. Clearing it restarts from the first screw unless the gate,
        /// E-stop or ready input still blocks.
        /// </summary>
        public bool InjectionInhibit {
            get { return _injectionInhibit; }
            set {
                if (_injectionInhibit != value) {
                    _injectionInhibit = value;
                    if (value) {
                        _StopCycle();
                    }
                    else {
                        _StartCycle();
                    }
                }
            }
        }
        #endregion

        #region Noise source parameters in XML
        private Noise _defaultPinNoise;
        private Noise _defaultProfileNoise;
        private Noise[] _pinNoise;
        private Noise[] _profileNoise;
        /// <summary>
        /// Built lazily when Read never saw a Motors element: every motor then shares one noise
        /// object from CreateNoise().
        /// </summary>
        internal Noise[] PinNoise {
            get {
                if (_pinNoise == null) {
                    Noise noise = Noise.CreateNoise();
                    _pinNoise = new Noise[Controller.MaxMotor];
                    for (int i = 0; i < Controller.MaxMotor; ++i) {
                        _pinNoise[i] = noise;
                    }
                }
                return _pinNoise;
            }
        }
        /// <summary>
        /// Same lazy fallback as PinNoise, for the profile noise.
        /// </summary>
        internal Noise[] ProfileNoise {
            get {
                if (_profileNoise == null) {
                    Noise noise = Noise.CreateNoise();
                    _profileNoise = new Noise[Controller.MaxMotor];
                    for (int i = 0; i < Controller.MaxMotor; ++i) {
                        _profileNoise[i] = noise;
                    }
                }
                return _profileNoise;
            }
        }
        #endregion

        /// <summary>
        /// Backing field for _systemReady, which Tick refreshes from the ready input. Like the gate
        /// and E-stop setters, its setter stops or starts the cycle on each change.
        /// </summary>
        private bool __systemReady;
        private bool _systemReady {
            get { return __systemReady; }
            set {
                if (__systemReady != value) {                    
                    __systemReady = value;
                    if (__systemReady) {
                        _StartCycle();
                    }
                    else {
                        _StopCycle();
                    }
                }
            }
        }

        /// <summary>
        /// True while any of the four conditions forbids running. _StartCycle checks it, so a
        /// change in one input cannot start the cycle while another still blocks it.
        /// </summary>
        private bool _cycleBlocked {
            get {
                return SafetyGate == SafetyGateCondition.Opened
                    || EStop == EStopCondition.Pressed
                    || !_systemReady
                    || InjectionInhibit;
            }
        }

        /// <summary>
        /// Pads to two screws and initializes each against the controller. Then it registers this
        /// machine as controller.IMM and starts the controller's background work; Motor.SetCurrent
        /// reads controller.IMM.Screws[0], so it relies on that assignment.
        /// </summary>
        internal void Start(Controller controller) {
            _controller = controller;
            if (Screws.Count == 1)
                Screws.Add(new Screw(1, Screws[0])); // hardcoded two screws
            foreach (Screw screw in Screws) {
                screw.Initialize(controller);
            }
            _controller.IMM = this;
            _controller._StartCBackground();
            _controller.EnablePLC(4);
        }

        /// <summary>
        /// Releases the controller before stopping the cycle; the cycle stop also stops every
        /// screw.
        /// </summary>
        internal void Stop() {
            if (_controller != null) {
                _controller.Kill();
                _controller = null;
            }
            _StopCycle();
        }

        /// <summary>
        /// Order matters: the ready input is read first, so losing it stops the cycle and clears
        /// the timers before any of them fire this tick.
        /// </summary>
        internal void Tick(Controller controller) {
            // A nonzero value at input p_a_imm_ready of ECAT[0] means ready; the setter reacts
            // only to changes.
            _systemReady = controller.ECAT[0].IO[controller.p_a_imm_ready].Data != 0;

            if (_delayedActions.Count > 0) {
                // Triggered actions are gathered first and invoked from this copy. An action may
                // add a new timer to _delayedActions (e.g. _OnMoldClosed), and changing that list
                // during its own foreach would throw.
                List<_DelayedAction> readyToTrigger = new List<_DelayedAction>();
                foreach (var delayedAction in _delayedActions) {
                    if (delayedAction.IsTriggered) {
                        readyToTrigger.Add(delayedAction);
                    }
                }
                if (readyToTrigger.Count > 0) {
                    foreach (var delayedAction in readyToTrigger) {
                        _delayedActions.Remove(delayedAction);
                        delayedAction.Action.Invoke();   
                    }
                }
            }

            // Screws are ticked before the state machine, so it evaluates their motion states from
            // this tick.
            foreach (Screw screw in Screws) {
                screw.Tick(controller);
            }

            _ProcessInjectionCycle();
        }

        /// <summary>
        /// On a press, the cycle stops before the motors are flagged. On a release, the flags clear
        /// first, so the restarted cycle finds the motors free. Motors are numbered 1..MaxMotor
        /// here.
        /// </summary>
        private void _HandleEstopChange(bool eStopPressed) {
            if (eStopPressed) {
                _StopCycle();
            }
            for (int i = 1; _controller != null && i <= Controller.MaxMotor; ++i) {
                _controller.Motor[i].KilledByEStop = eStopPressed;
            }
            if (!eStopPressed) {
                _StartCycle();
            }
        }

        /// <summary>
        /// Returns to Idle and drops every pending timer, so no queued step fires after a stop;
        /// each screw is stopped as well.
        /// </summary>
        private void _StopCycle() {
            Cycle = CycleState.Idle;
            MoldClosed = false;
            _delayedActions.Clear();
            foreach (var screw in Screws) {
                screw.Stop();
            }
        }

        /// <summary>
        /// Resetting _nextScrewToMove makes a fresh start inject from the first enabled screw.
        /// </summary>
        private void _StartCycle() {
            if (!_cycleBlocked) {
                _nextScrewToMove = 0;
                _ResumeCycle();
            }
        }

        /// <summary>
        /// Serves both fresh starts and the between-cycles timer, so unlike _StartCycle it keeps
        /// _nextScrewToMove. Enabled screws not yet Recovered are told to recover, and Preparing
        /// waits for them.
        /// </summary>
        private void _ResumeCycle() {
            foreach (var screw in Screws) {
                if (screw.IsEnabled) {
                    if (screw.MotionState != Screw.MotionStates.Recovered) {
                        screw.Recover();
                    }
                }                
            }
            Cycle = CycleState.Preparing;
        }

        /// <summary>
        /// The cycle durations are timer delays in milliseconds, since _DelayedAction compares them
        /// with Stopwatch.ElapsedMilliseconds.
        /// </summary>
        [XmlAttr("250")]
        private uint MoldCloseDuration { get; set; } = 250;

        [XmlAttr("1000")]
        private uint DelayAfterMoldClose { get; set; } = 1000;

        /// <summary>
        /// Passed to Screw.Inject for each shot.
        /// </summary>
        [XmlAttr("5000")]
        public uint PackDuration { get; set; } = 5000;

        [XmlAttr("2000")]
        public uint CoolingDuration { get; set; } = 2000;

        [XmlAttr("250")]
        private uint MoldOpenDuration { get; set; } = 250;

        [XmlAttr("2000")]
        private uint DelayBetweenCycles { get; set; } = 2000;

        /// <summary>
        /// Selects which state change of a screw starts the next enabled screw: SOI on Injecting,
        /// SOP on Packing, EOI on Recovering. MC instead moves the next cycle's first screw
        /// forward.
        /// </summary>
        [XmlAttr("SOI")] public ScrewTrigger SecondScrewTrigger;

        /// <summary>
        /// Milliseconds between that trigger and the next screw's start; 0 starts it within the
        /// same tick.
        /// </summary>
        [XmlAttr("0")] public uint SecondScrewTriggerDelay;

        /// <summary>
        /// Shared by every timed step. MoldClosing, Cooling, Preparing and the end of Injecting
        /// treat a nonempty list as a step still pending.
        /// </summary>
        private List<_DelayedAction> _delayedActions = new List<_DelayedAction>();

        /// <summary>
        /// Automatic queues the next cycle after DelayBetweenCycles; SemiAutomatic goes Idle once
        /// the mold has opened.
        /// </summary>
        [XmlAttr("Automatic")]
        public OperatingMode Mode;
        public bool TemperatureSpReached = true;

        /// <summary>
        /// Motion state of each screw seen on the previous tick, indexed like Screws. It is reset
        /// to Recovered when Preparing hands over to MoldClosing, and Injecting reacts only to
        /// changes from it.
        /// </summary>
        private List<Screw.MotionStates> _lastScrewStates = new List<Screw.MotionStates>();

        /// <summary>
        /// Index from which the next _StartNextScrew() begins scanning for an enabled screw.
        /// </summary>
        private int _nextScrewToMove;

        /// <summary>
        /// MoldClosing and Cooling queue their timer only on a tick with none pending, so each
        /// queues one, and the queued action moves on once its delay has passed.
        /// </summary>
        private void _ProcessInjectionCycle() {
            switch(Cycle) {
                case CycleState.Idle:
                    break;
                case CycleState.Cooling:
                    // Entered with the mold-open action already pending; one is enough.
                    if (_delayedActions.Count == 0)
                        _StartCooling();
                    break;
                // These states only wait for a timer; the only thing checked here is a screw
                // switched to Manual, which stops the cycle.
                case CycleState.Pause:
                case CycleState.MoldClosed:
                case CycleState.MoldOpening:
                    _CheckIfInManual();
                    break;
                case CycleState.MoldClosing:
                    if (_delayedActions.Count == 0)
                        _StartMoldClosing();
                    break;
                case CycleState.Injecting:
                    _EvaluateInjectingState();
                    break;
                case CycleState.Preparing:
                    _EvaluatePreparingState();
                    break;
                // Every CycleState value is handled above, so this only catches a value outside
                // the enum.
                default: 
                    throw new InvalidOperationException();
            }
        }

        private void _StartMoldClosing() {
            // Calls _ResumeCycle, which sets Cycle to Preparing and keeps the next screw to move
            // (set by the melt cushion trigger); the state is then forced back to MoldClosing so the
            // close timer can be queued.
            _ResumeCycle();
            Cycle = CycleState.MoldClosing;
            _delayedActions.Add(new _DelayedAction(MoldCloseDuration, _OnMoldClosed));
        }

        /// <summary>
        /// The mold now counts as closed; injection begins after DelayAfterMoldClose.
        /// </summary>
        private void _OnMoldClosed() {
            MoldClosed = true;
            Cycle = CycleState.MoldClosed;
            _delayedActions.Add(new _DelayedAction(DelayAfterMoldClose, _StartNextScrew));
        }

        /// <summary>
        /// Scans forward from _nextScrewToMove for the first enabled screw, advancing the field as
        /// it goes. If none is found, screw 0 is injected whether enabled or not. E.g. with two
        /// screws and _nextScrewToMove left at 1 by the MC trigger, screw 1 is injected if enabled,
        /// else screw 0.
        /// </summary>
        private void _StartNextScrew() {
            Cycle = CycleState.Injecting;
            while (_nextScrewToMove < Screws.Count) {
                if (Screws[_nextScrewToMove].IsEnabled) {
                    _StartInjecting(_nextScrewToMove);
                    return;
                }
                ++_nextScrewToMove;
            }
            _StartInjecting(0);
        }

        private void _StartInjecting(int iScrew) {
            Screws[iScrew].Inject(PackDuration);
        }

        /// <summary>
        /// The mold-open timer queued here is what makes the Cooling case skip requeueing on later
        /// ticks.
        /// </summary>
        private void _StartCooling() {
            Cycle = CycleState.Cooling;
            _delayedActions.Add(new _DelayedAction(CoolingDuration, _StartMoldOpen));
        }

        /// <summary>
        /// Clears MoldClosed as the opening starts, before MoldOpenDuration has passed.
        /// </summary>
        private void _StartMoldOpen() {
            Cycle = CycleState.MoldOpening;
            MoldClosed = false;
            _delayedActions.Add(new _DelayedAction(MoldOpenDuration, _OnMoldOpened));
        }

        /// <summary>
        /// In automatic mode the between-cycles timer calls _ResumeCycle, which goes back to
        /// Preparing without resetting _nextScrewToMove.
        /// </summary>
        private void _OnMoldOpened() {
            if (Mode == OperatingMode.SemiAutomatic) {
                Cycle = CycleState.Idle;
            }
            else {
                Cycle = CycleState.Pause;
                _delayedActions.Add(new _DelayedAction(DelayBetweenCycles, _ResumeCycle));
            }
        }

        /// <summary>
        /// Any enabled screw in Manual stops the whole cycle; returning true lets callers skip the
        /// rest of their tick.
        /// </summary>
        private bool _CheckIfInManual() {
            foreach (var screw in Screws) {
                if (screw.IsEnabled) {
                    if (screw.MotionState == Screw.MotionStates.Manual) {
                        _StopCycle();
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Starts the first enabled screw after iScrew, either now or after delay ms. The lambda
        /// captures the parameter iScrew, which is not changed after the return, so the screw found
        /// here is the one started. With no later enabled screw, the next cycle starts from screw 0
        /// again.
        /// </summary>
        private void _StartNextScrew(int iScrew, uint delay) {
            for (++iScrew; iScrew < Screws.Count; ++iScrew) {
                if (Screws[iScrew].IsEnabled) {
                    if (delay == 0) {
                        _StartInjecting(iScrew);
                    }
                    else {
                        _delayedActions.Add(new _DelayedAction(delay, () => _StartInjecting(iScrew)));
                    }
                    return;
                }
            }
            _nextScrewToMove = 0;
        }

        /// <summary>
        /// Reacts once per state change of each enabled screw. It then moves to Cooling when no
        /// timer is pending and every enabled screw is Recovered or Recovering.
        /// </summary>
        private void _EvaluateInjectingState() {
            if (_CheckIfInManual()) {
                return;
            }
            for (int i = 0; i < Screws.Count; ++i) {
                Screw screw = Screws[i];
                if (screw.IsEnabled && screw.MotionState != _lastScrewStates[i]) {
                    _lastScrewStates[i] = screw.MotionState;
                    switch(screw.MotionState) {
                        case Screw.MotionStates.Recovered:
                            break;
                        case Screw.MotionStates.Injecting:
                            if (SecondScrewTrigger == ScrewTrigger.SOI) {
                                _StartNextScrew(i, SecondScrewTriggerDelay);
                            }
                            break;
                        case Screw.MotionStates.Packing:
                            if (SecondScrewTrigger == ScrewTrigger.SOP) {
                                _StartNextScrew(i, SecondScrewTriggerDelay);
                            }
                            break;
                        case Screw.MotionStates.Recovering:
                            if (SecondScrewTrigger == ScrewTrigger.EOI) {
                                _StartNextScrew(i, SecondScrewTriggerDelay);
                            }
                            else if (SecondScrewTrigger == ScrewTrigger.MC) {
                                // MC starts no screw now; the next cycle's _StartNextScrew()
                                // begins at i + 1 and falls back to screw 0 past the last screw.
                                // E.g. with two enabled screws the shots alternate 0, 1, 0, 1
                                // across automatic cycles.
                                _nextScrewToMove = i + 1;
                            }
                            break;
                        // Manual was ruled out by _CheckIfInManual at the top, so reaching this
                        // means an unexpected state.
                        case Screw.MotionStates.Manual:
                        default:
                            throw new InvalidOperationException();
                    }
                }
            }
            // A pending timer, such as a delayed start of the next screw, holds off cooling so
            // that shot is not skipped.
            if (_delayedActions.Count == 0) {
                foreach (var screw in Screws) {
                    if (screw.IsEnabled
                        && screw.MotionState != Screw.MotionStates.Recovered
                        && screw.MotionState != Screw.MotionStates.Recovering) {
                        return;
                    }
                }
                _StartCooling();
            }
        }

        /// <summary>
        /// Waits until no timer is pending and every enabled screw is Recovered. It then seeds
        /// _lastScrewStates with Recovered for every screw, so Injecting sees each screw's first
        /// change.
        /// </summary>
        private void _EvaluatePreparingState() {
            if (_CheckIfInManual()) {
                return;
            }
            
            if (_delayedActions.Count != 0) {
                return;
            }

            foreach (var screw in Screws) {
                if (screw.IsEnabled && screw.MotionState != Screw.MotionStates.Recovered) {
                    return;
                }
            }

            _lastScrewStates.Clear();
            foreach (var screw in Screws) {
                _lastScrewStates.Add(Screw.MotionStates.Recovered);
            }
            Cycle = CycleState.MoldClosing;
        }

        /// <summary>
        /// A callback that is due once its own Stopwatch, started at construction, reaches the
        /// delay in milliseconds. It is polled, so it fires on the first Imm.Tick after that; a
        /// delay of 0 fires on the next tick.
        /// </summary>
        private class _DelayedAction {
            private readonly Stopwatch _sw = new Stopwatch();
            private readonly long _delay;
            public readonly Action Action;
            public bool IsTriggered => _sw.ElapsedMilliseconds >= _delay;
            public _DelayedAction(long delay, Action action) {
                Action = action;
                _delay = delay;
                _sw.Start();
            }
        }
    }
}
