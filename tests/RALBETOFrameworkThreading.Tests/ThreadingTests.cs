/*
 * Tests for the threading library: a CoreThread start, run and stop cycle, a start whose
 * initialization fails, a MessageThread that doubles each number it is sent, and a bounded
 * WaitablePipe. Each CoreThread subclass here ends its DoWork only through KillEvent, so Stop and
 * Wait can bring it to Exited. The tests wait on events or StateChanged before they check State,
 * so no assertion races the worker thread's startup.
 */
using System.Threading;
using RALBETO.Framework.Threading;
using Xunit;

namespace RALBETO.Framework.Threading.Tests
{
    public class ThreadingTests
    {
        /// <summary>
        /// Loops until KillEvent is signalled and sets Worked on the third pass, so the test can
        /// tell that DoWork is really running.
        /// </summary>
        private class CountingWorker : CoreThread
        {
            public int Count;
            public readonly ManualResetEvent Worked = new ManualResetEvent(false);

            protected override void DoWork()
            {
                // WaitOne(1) paces each pass at about a millisecond and returns true once
                // KillEvent is set; this is the only way the loop ends.
                while (!KillEvent.WaitOne(1))
                {
                    // Worked is set only when Count becomes exactly 3; later passes go past 3 and
                    // leave the event as it is, still set.
                    if (++Count == 3) Worked.Set();
                }
            }
        }

        /// <summary>
        /// InitializeWork returns false, and the test expects Start to still return true and the
        /// thread to reach Exited without DoWork running.
        /// </summary>
        private class FailingStart : CoreThread
        {
            protected override bool InitializeWork() { return false; }
            protected override void DoWork() { }
        }

        /// <summary>Hands each written number back doubled.</summary>
        private class Doubler : MessageThread<int>
        {
            protected override void DoWork()
            {
                var handles = new WaitHandle[] { KillEvent, PostedDataWaitHandle };
                // WaitAny returns the index of the signalled handle, so 0 means KillEvent and ends
                // the loop; if both are set, the lower index wins and a kill takes priority over
                // pending data.
                while (WaitHandle.WaitAny(handles) == 1)
                {
                    int n;
                    if (Receive(out n)) Post(2 * n);
                }
            }
        }

        [Fact]
        public void CoreThreadStartsWorksAndStops()
        {
            var worker = new CountingWorker();
            Assert.Equal(CoreThread.ThreadState.NotStarted, worker.State);
            Assert.True(worker.Start());
            // Waiting for the third count before checking Running keeps the assertion from seeing
            // the Starting state.
            Assert.True(worker.Worked.WaitOne(5000));
            Assert.Equal(CoreThread.ThreadState.Running, worker.State);
            Assert.True(worker.Stop(5000));
            Assert.Equal(CoreThread.ThreadState.Exited, worker.State);
            worker.Dispose();
        }

        [Fact]
        public void FailedInitializationSkipsTheWorkAndExits()
        {
            var worker = new FailingStart();
            Assert.True(worker.Start());
            Assert.True(worker.Wait(5000));
            Assert.Equal(CoreThread.ThreadState.Exited, worker.State);
        }

        [Fact]
        public void MessageThreadRoundTrip()
        {
            var doubler = new Doubler();
            // Write is refused with an exception before the thread is started.
            Assert.Throws<System.InvalidOperationException>(() => doubler.Write(1));
            var running = new ManualResetEvent(false);
            // The handler is attached before Start so that the Running transition cannot be
            // missed.
            doubler.StateChanged += (s, e) => { if (doubler.State == CoreThread.ThreadState.Running) running.Set(); };
            doubler.Start();
            Assert.True(running.WaitOne(5000));
            Assert.True(doubler.Write(21));
            Assert.True(doubler.WaitHandle.WaitOne(5000));
            int reply;
            Assert.True(doubler.Read(out reply));
            Assert.Equal(42, reply);
            Assert.False(doubler.DataAvailable);
            doubler.Stop(5000);
        }

        [Fact]
        public void WaitablePipeKeepsOrderAndRefusesPastCapacity()
        {
            // With Capacity 2 the third Write returns false; the two Reads that follow show that
            // "a" and "b" were kept in order and "c" was not added.
            var pipe = new WaitablePipe<string> { Capacity = 2 };
            Assert.True(pipe.EmptyWaitHandle.WaitOne(0));
            Assert.True(pipe.Write("a"));
            Assert.True(pipe.Write("b"));
            Assert.False(pipe.Write("c"));
            Assert.True(pipe.CanConsumeWaitHandle.WaitOne(0));
            string item;
            Assert.True(pipe.Read(out item));
            Assert.Equal("a", item);
            Assert.True(pipe.Read(out item));
            Assert.Equal("b", item);
            Assert.False(pipe.Read(out item));
            Assert.False(pipe.DataAvailable);
            Assert.True(pipe.EmptyWaitHandle.WaitOne(0));
        }
    }
}
