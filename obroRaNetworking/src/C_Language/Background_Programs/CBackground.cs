using System;
using System.Threading;
using obroRa.Networking.Models;

namespace obroRa.Networking.C_Language.Background_Programs
{
    //
    // Base class for implementing functionality that was once a c-language background program.
    //
    // This base class saves the specified controller reference and the specified name.
    //
    public abstract class CBackground
    {
        //
        // The name of the C-Language program.
        //
        public readonly string Name;

        //
        // The controller object that this program operates on.
        //
        protected readonly Controller theController;

        //
        // Derived classes should override this method to provide a custom emulation of the C-program.
        //
        protected abstract void Emulate();

        //
        // Indicates whether the background process has started.
        //
        public bool Started => this._thread != null;

        //
        // The delay in milliseconds after processing a slice of data.
        //
        public int WaitQuantum { get { return this._waitQuantum; } set { if (value < 1) throw new ArgumentOutOfRangeException("WaitQuantum", "must be at least 1"); this._waitQuantum = value; } }

        //
        // See corresponding property.
        //
        private int _waitQuantum = 100;

        //
        // The event used to signal that the thread will close.
        //
        private ManualResetEvent _exitEvent;

        //
        // The background task.
        //
        private Thread _thread;

        /// <summary>
        /// Only stores the name and controller; the thread is not created until Start is called.
        /// </summary>
        public CBackground(String name, Controller controller)
        {
            this.Name = name;
            this.theController = controller;
        }

        //
        // C#-style destructor.
        //
        ~CBackground()
        {
            // Ensure the task is terminated when the class is garbage collected.
            this.Stop();
        }

        /// <summary>
        /// Calling Start twice replaces the event and thread references without stopping the first
        /// thread, so pair each Start with a Stop.
        /// </summary>
        public void Start()
        {
            // Create an event.
            this._exitEvent = new ManualResetEvent(false);

            // Spawn the thread.
            this._thread = new Thread(_ClassThreadProc);
            this._thread.Name = this.Name;
            this._thread.Start(this);
        }

        /// <summary>
        /// Waits at most 500 ms for the thread; if it has not exited by then the thread reference is
        /// dropped anyway and the thread keeps running until it next checks the exit event.
        /// </summary>
        public void Stop()
        {
            if (this._thread != null)
            {
                // Signal that program is done.
                this._exitEvent.Set();

                // Wait for the thread to close.
                bool exited = this._thread.Join(500);

                // Clear the thread reference, and the event once the thread has exited.
                this._thread = null;
                if (exited) this._exitEvent = null;
            }
        }

        /// <summary>
        /// Motor variables are laid out as consecutive P registers from a base index, one per
        /// motor, e.g. base 1133 and motor 2 reads P[1135].
        /// </summary>
        protected double get_motor_var(int baseIndex, int iMotor)
        {
            return this.theController.P[baseIndex + iMotor];
        }

        //
        // Derived classes should override this instead of the constructor.
        //
        protected virtual void Prepare() { }

        //
        // Suspends the execution of the program for <delay> milliseconds
        //
        // Sleep will not return until the entire delay has passed, however it will return early if the program receives a kill signal.
        //
        protected bool Sleep(double delay)
        {
            // Rounds up so a fractional delay never becomes a shorter wait, e.g. 0.2 ms sleeps 1
            // ms.
            return this.Sleep((int)Math.Ceiling(delay));
        }

        //
        // Suspends the execution of the program for <delay> milliseconds
        //
        // Sleep will not return until the entire delay has passed, however it will return early if the program receives a kill signal.
        //
        protected bool Sleep(int delay)
        {
            // Wait on exit event then run timeout.
            return !this._exitEvent.WaitOne(delay);
        }

        //
        // Execution in the program halts until either the expression in <test> evaluates to true,
        // or the program receives a kill signal.
        //
        // If no signal is received and the expression in <test> is true, the thread immediately returns.
        //
        protected bool Wait(Func<bool> test)
        {
            // Polls the predicate every WaitQuantum milliseconds, 100 by default.
            return this.Wait(test, this.WaitQuantum);
        }

        //
        // Execution in the program halts until either the expression in <test> evaluates to true,
        // or the program receives a kill signal.
        //
        // If no signal is received and the expression in <test> is true, the thread immediately returns.
        //
        // The <pause> determines how long will elapse between each time the <test> is evaluated.
        // This is desirable to prevent hard loops that can heat up the CPU.
        //
        protected bool Wait(Func<bool> test, int pause)
        {
            // Test whether to yield before calculating wait handle.
            // This prevents hard loops while maintaining async control.
            do
            {
                // If actual predicate passes, exit.
                if (test()) return true;

            } while (!_exitEvent.WaitOne(pause));
            // Poll for existing events until there is one.

            // If lock is released, return immediately by definition.
            return false;
        }

        //
        // Put the program to sleep for a timeslice and resume execution at the following line.
        //
        // Under non realtime operating systems, the program will continue to execute while many other programs also consume CPU time.
        // Calling ScriptEngine.Yield interrupts execution of the program temporarily, allowing the system to distribute CPU time to other programs as needed.
        //
        // Use Yield in programs that do not need to respond such time sensitive events, but must never lock out the CPU.
        //
        // Returns false if kill signal is sent.
        //
        protected bool Yield()
        {
            // Returns false as soon as the exit event is set, so loops written as while (Yield())
            // end on Stop.
            return this.Sleep(this.WaitQuantum);
        }

        // Event arguments will never be null.
        private static void _ClassThreadProc(Object context)
        {
            // Start passes the instance itself, so this cast always succeeds.
            var cbg = (CBackground)context;
            cbg._ThreadProc();
        }

        /// <summary>
        /// Emulate is skipped entirely if Stop is called before the controller reports ready;
        /// Prepare is never called from here.
        /// </summary>
        private void _ThreadProc()
        {
            // Wait for controller to exit initialization state.
            if (this.Wait(() => theController.p_ready_for_background_pgms, 100))
                this.Emulate();
        }
    }
}
