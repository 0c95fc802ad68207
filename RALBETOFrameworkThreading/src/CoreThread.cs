using System;
using System.Threading;
namespace RALBETO.Framework.Threading
{
    public static class Logger
    {
        public static void WriteLine(Exception ex)
        {
        }
    }
    /// <summary>
    /// Runs InitializeWork and then DoWork on a dedicated thread. State moves NotStarted,
    /// Starting, Running, Exited, and the finally in ThreadRunner always ends it at Exited.
    /// </summary>
    public abstract class CoreThread : IDisposable
    {
        public enum ThreadState { NotStarted, Starting, Running, Aborting, Exiting, Exited }

        private ThreadState _state = ThreadState.NotStarted;
        protected readonly object ThreadLock = new object();

        public ThreadState State
        {
            get { return _state; }
            private set
            {
                // StateChanged is raised only on a real change, while ThreadLock is held, on
                // whichever thread made the change.
                lock (ThreadLock)
                {
                    if (_state != value)
                    {
                        _state = value;
                        OnStateChanged(EventArgs.Empty);
                    }
                }
            }
        }

        public event EventHandler StateChanged;

        protected Thread Thread { get; private set; }

        // Protected so derived classes can access such as subclass instances within the thread
        protected ManualResetEvent KillEvent
        {
            get
            {
                // Created on first use.
                if (_killEvent == null) { _killEvent = new ManualResetEvent(false); }
                return _killEvent;
            }
            private set { _killEvent = value; }
        }
        private ManualResetEvent _killEvent;

        public virtual bool Start()
        {
            lock (ThreadLock)
            {
                try
                {
                    if (Thread != null)
                    {
                        // A thread that is still alive makes Start a successful no-op.
                        if (Thread.IsAlive) { return true; }
                        // The previous thread has ended. This only signals it and does not join.
                        Stop(0);
                    }
                    // Cleared so the new thread does not see the previous stop request.
                    KillEvent.Reset();
                    // Names run "Unknown 0", "Unknown 1" and so on from a counter shared by every
                    // worker.
                    Thread = new Thread(ThreadProc)
                    {
                        Name = string.Format("Unknown {0}", _threadCount++)
                    };
                    Thread.Start(this);
                    // ThreadLock is still held here, so the new thread's own State writes wait
                    // until after this one. Running or Exited can therefore never be overwritten
                    // by Starting.
                    State = ThreadState.Starting;
                    return true;
                }
                catch (Exception ex)
                {
                    Logger.WriteLine(ex);
                    // A failed start is reported as Exited and returns false.
                    State = ThreadState.Exited;
                }
                return false;
            }
        }

        /// <summary>
        /// Stop only signals KillEvent, so DoWork has to watch it. A timeout of -1 waits
        /// indefinitely and a positive one waits that many milliseconds. 0 or any other negative
        /// value returns true without waiting.
        /// </summary>
        public virtual bool Stop(int timeout = -1)
        {
            if (Thread == null) { return true; }
            KillEvent.Set();
            return timeout > 0 || timeout == -1 ? Wait(timeout) : true;
        }

        public bool Wait(int timeout = -1)
        {
            // Join returns false if the timeout elapses first. A worker that was never started
            // counts as finished.
            return Thread == null ? true : Thread.Join(timeout);
        }

        private static void ThreadProc(object param)
        {
            ((CoreThread)param).ThreadRunner();
        }

        private static int _threadCount = 0;

        private void ThreadRunner()
        {
            try
            {
                // If InitializeWork returns false, DoWork is skipped and the state goes from
                // Starting straight to Exited.
                if (InitializeWork())
                {
                    State = ThreadState.Running;
                    DoWork();
                }
            }
            catch (Exception ex)
            {
                // Exceptions from the worker are logged and not rethrown.
                Logger.WriteLine(ex);
            }
            finally
            {
                State = ThreadState.Exited;
            }
        }

        protected virtual bool InitializeWork() { return true; }

        protected abstract void DoWork();

        protected virtual void OnStateChanged(EventArgs e)
        {
            if (StateChanged != null) { StateChanged(this, e); }
        }

        #region IDisposable Support

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private bool _disposed = false;

        protected virtual void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }

            if (disposing)
            {
                // Disposed from its own thread (a StateChanged handler), it only signals: joining itself never returns.
                Stop(System.Threading.Thread.CurrentThread == Thread ? 0 : -1);
                if (KillEvent != null)
                {
                    KillEvent.Dispose();
                    KillEvent = null;
                }
                Thread = null;
            }

            _disposed = true;
        }
        #endregion
    }
}
