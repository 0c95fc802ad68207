/*
 * Server-side end of one accepted connection, kept alive by a one-shot heartbeat timer. Start arms
 * the timer for 4000 ms and begins receiving; each packet or heartbeat received pushes the
 * deadline back another 4000 ms. If it lapses, the client is closed, which disposes the timer and
 * raises Disconnected.
 */
using System;
using System.Net.Sockets;
using System.Threading;

namespace RALBETO.Framework.Networking
{
    internal class ServerSideClient: BaseClient
    {
        private static int _nextID;

        public readonly int ID;
        private const int _heartbeatWait = 4000;
        private Timer _heartbeat;

        public int ReadBufferSize = 8192;

        public ServerSideClient(Socket socket, IPacketReconstructor reconstructor)
            : base(reconstructor)
        {
            Socket = socket;
            // IDs come from one static counter shared by all instances, starting at 0.
            ID = _nextID++;
        }

        public void Start()
        {
            // The timer exists before the first receive is posted, because the receive path calls
            // ResetHeartbeat on it.
            _heartbeat = new Timer(HeartbeatExpired, this, _heartbeatWait, 0);
            PostReceive(ReadBufferSize);
        }

        protected internal override void OnDisconnected(EventArgs e)
        {
            if (_heartbeat != null)
            {
                _heartbeat.Dispose();
                _heartbeat = null;
            }
            base.OnDisconnected(e);
        }

        protected internal override void OnPacketReceived(PacketReceivedEventArgs e)
        {
            ResetHeartbeat();
            base.OnPacketReceived(e);
        }

        protected internal override void OnHeartbeatReceived(PacketReceivedEventArgs e)
        {
            ResetHeartbeat();
            PostSend(e.Packet);
            base.OnHeartbeatReceived(e);
        }

        private void ResetHeartbeat()
        {
            _heartbeat.Change(_heartbeatWait, 0);
        }

        private static void HeartbeatExpired(object state)
        {
            ((ServerSideClient)state).Close();
        }
    }
}
