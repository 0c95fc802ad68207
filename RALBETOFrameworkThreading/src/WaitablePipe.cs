using System;
using System.Collections.Generic;
using System.Threading;
namespace RALBETO.Framework.Threading
{
    /// <summary>
    /// Implements a queue that is notified via a WaitHandle that the queue isn't empty
    /// </summary>
    /// <typeparam name="T">Type to store in the queue</typeparam>
    public class WaitablePipe<T> : IDisposable
    {
        /// <summary>
        /// Both events change only inside _lock. This one is set exactly while the queue is
        /// non-empty, and _emptyWaitHandle exactly while it is empty.
        /// </summary>
        private ManualResetEvent _canConsumeWaitHandle = new ManualResetEvent(false);
        private ManualResetEvent _emptyWaitHandle = new ManualResetEvent(true);
        public event EventHandler DataWritten;
        public event EventHandler PipeEmptied;
        /// <summary>
        /// Write refuses items once Count reaches this value. Lowering it below the current count
        /// drops nothing; it only blocks writes until the queue is read down. A value of 0 makes
        /// every Write fail.
        /// </summary>
        public uint Capacity = 200;

        /// <summary>
        /// Tells what's been Enqueue'd (but not yet Dequeue'd)
        /// </summary>
        public WaitHandle CanConsumeWaitHandle { get { return _canConsumeWaitHandle; } }

        /// <summary>
        /// Tells when the queue has been drained
        /// </summary>
        public WaitHandle EmptyWaitHandle { get { return _emptyWaitHandle; } }

        /// <summary>
        /// Returns true if the queue has data, using the wait handle.
        /// Hmm, there could be conditions under which the wait handle and queue lock don't agree
        /// which could lead to inconsistency.
        /// </summary>
        public bool DataAvailable { get { return CanConsumeWaitHandle.WaitOne(0); } }


        private Queue<T> _queue = new Queue<T>();
        private object _lock = new object();

        /// <summary>
        /// Serialized Dequeue operation
        /// </summary>
        public bool Read(out T data)
        {
            lock (_lock)
            {
                // Never blocks. An empty queue returns false with default(T), so wait on
                // CanConsumeWaitHandle first.
                if (_queue.Count == 0)
                {
                    data = default(T);
                    return false;
                }
                data = _queue.Dequeue();
                // The handles flip only when the last item leaves the queue.
                if (_queue.Count == 0)
                {
                    _canConsumeWaitHandle.Reset();
                    _emptyWaitHandle.Set();
                    // PipeEmptied and DataWritten handlers run on the calling thread while _lock
                    // is held.
                    if (PipeEmptied != null) { PipeEmptied(this, EventArgs.Empty); }
                }
                return true;
            }
        }

        /// <summary>
        /// Serialized Enqueue operation
        /// </summary>
        public bool Write(T data)
        {
            lock (_lock)
            {
                // When the queue is full, the item is not queued and no event fires.
                if (_queue.Count >= Capacity)
                {
                    return false;
                }
                _queue.Enqueue(data);
                _canConsumeWaitHandle.Set();
                _emptyWaitHandle.Reset();
                if (DataWritten != null) { DataWritten(this, EventArgs.Empty); }
                return true;
            }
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
                if (_canConsumeWaitHandle != null)
                {
                    _canConsumeWaitHandle.Dispose();
                    _canConsumeWaitHandle = null;
                }
                if (_emptyWaitHandle != null)
                {
                    _emptyWaitHandle.Dispose();
                    _emptyWaitHandle = null;
                }
            }

            _disposed = true;
        }
        #endregion
    }
}
