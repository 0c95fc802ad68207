/*
 * Gives a CoreThread worker two bounded queues: outside callers Write values of T for the worker
 * to Receive, and the worker Posts values of U for callers to Read. Each transfer runs under the
 * base ThreadLock, the same lock the State setter takes, so no state change can happen between a
 * State check and the queue operation that follows it.
 */
using System;
using System.Threading;
namespace RALBETO.Framework.Threading
{
    public abstract class MessageThread<T, U> : CoreThread
    {
        private WaitablePipe<T> _toThreadPipe = new WaitablePipe<T>();
        private WaitablePipe<U> _fromThreadPipe = new WaitablePipe<U>();

        /// <summary>
        /// Signaled while the outbound pipe holds at least one item; the pipe resets it when Read
        /// takes the last one.
        /// </summary>
        public WaitHandle WaitHandle { get { return _fromThreadPipe.CanConsumeWaitHandle; } }
        public bool DataAvailable { get { return _fromThreadPipe.DataAvailable; } }
        /// <summary>
        /// Handlers run on the thread that calls Post, normally the worker, while ThreadLock and
        /// the pipe's lock are held.
        /// </summary>
        public event EventHandler DataReceived
        {
            add { _fromThreadPipe.DataWritten += value; }
            remove { _fromThreadPipe.DataWritten -= value; }
        }

        protected WaitHandle PostedDataWaitHandle { get { return _toThreadPipe.CanConsumeWaitHandle; } }
        protected bool PostedDataAvailable { get { return _toThreadPipe.DataAvailable; } }
        /// <summary>
        /// Handlers run on the thread calling Write, not on the worker.
        /// </summary>
        protected event EventHandler DataPosted
        {
            add { _toThreadPipe.DataWritten += value; }
            remove { _toThreadPipe.DataWritten -= value; }
        }

        /// <summary>
        /// Reads the inbound limit but sets both pipes; with Capacity 10, the eleventh Write before
        /// any Receive returns false.
        /// </summary>
        public uint Capacity
        {
            get { return _toThreadPipe.Capacity; }
            set
            {
                _toThreadPipe.Capacity = value;
                _fromThreadPipe.Capacity = value;
            }
        }

        public bool Read(out U data)
        {
            lock (ThreadLock)
            {
                // Every transfer throws unless State is Running, except that Read still returns
                // output already posted by the worker. Writes return false when the pipe
                // is full, and reads return false when it is empty.
                if (State != ThreadState.Running && !_fromThreadPipe.DataAvailable)
                {
                    throw new InvalidOperationException();
                }
                return _fromThreadPipe.Read(out data);
            }
        }

        public bool Write(T data)
        {
            lock (ThreadLock)
            {
                if (State != ThreadState.Running)
                {
                    throw new InvalidOperationException();
                }
                return _toThreadPipe.Write(data);
            }
        }
        protected bool Post(U data)
        {
            lock (ThreadLock)
            {
                if (State != ThreadState.Running)
                {
                    throw new InvalidOperationException();
                }
                return _fromThreadPipe.Write(data);
            }
        }

        protected bool Receive(out T data)
        {
            lock (ThreadLock)
            {
                if (State != ThreadState.Running)
                {
                    throw new InvalidOperationException();
                }
                return _toThreadPipe.Read(out data);
            }
        }
    }

    /// <summary>
    /// Uses one type for both directions.
    /// </summary>
    public abstract class MessageThread<T> : MessageThread<T, T> { }
}
