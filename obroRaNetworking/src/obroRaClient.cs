/*
 * Connects to a server as a client thread and exchanges packets through it. InitializeWork builds
 * the Client, with this object rebuilding incoming packets, and connects to Address and Port using
 * the chosen receive buffer size. If that fails, Client is left null and InitializeWork returns
 * false. A disconnect sets KillEvent, which ends the send loop in DoWork, and then raises
 * Disconnected.
 */
using RALBETO.Framework.Networking;
using RALBETO.Framework.Threading;
using System;
using System.Threading;

namespace obroRa.Networking
{
    /// <summary>
    /// Client thread. Packets given to Send are queued and sent on the worker thread. Received
    /// packets are posted to the thread's return queue, where Read takes them.
    /// </summary>
    public class obroRaClient : MessageThread<Packet>, IPacketReconstructor
    {
        public event EventHandler Disconnected;

        public uint ReceiveBufferSize { get; set; } = 1024 * 8;

        public int Port { get; set; } = 12280;

        public string Address { get; set; }

        public bool IsConnected
        {
            get
            {
                // True only while the thread runs and the underlying connection is up.
                return State == ThreadState.Running && Client != null && Client.IsConnected;
            }
        }

        public Client Client { get; private set; }

        public bool Send<T>(out T packet) where T : Packet
        {
            // Building needs Client, which exists only after InitializeWork has succeeded. The
            // built packet is handed back through out whatever Write returns.
            packet = Client.Build<T>();
            return Write(packet);
        }

        public bool Send<T>(out T packet, byte[] data) where T : Packet
        {
            packet = Client.Build<T>(data);
            return Write(packet);
        }

        public bool Send<T>(out T packet, byte[] buffer, int offset, int count) where T : Packet
        {
            packet = Client.Build<T>(buffer, offset, count);
            return Write(packet);
        }

        public bool Send<T, U>(out T packet, U data) where T : Packet where U : IPacketData
        {
            packet = Client.Build<T, U>(data);
            return Write(packet);
        }

        protected override bool InitializeWork()
        {
            lock (ThreadLock)
            {
                Client = new Client(this);
                Client.PacketReceived += _client_PacketReceived;
                if (!Client.Start(Address, Port, (int)ReceiveBufferSize))
                {
                    Client = null;
                    return false;
                }
                // Attached only after Start succeeds. A Client discarded by a failed start never
                // gets this handler.
                Client.Disconnected += Client_Disconnected;

                return base.InitializeWork();
            }
        }

        private void Client_Disconnected(object sender, EventArgs e)
        {
            KillEvent.Set();
            if (Disconnected != null)
            {
                Disconnected(this, e);
            }
        }

        private void _client_PacketReceived(object sender, PacketReceivedEventArgs e)
        {
            // The lock serializes posting with the send loop in DoWork, which holds the same lock.
            lock (ThreadLock)
            {
                Post(e.Packet);
            }
        }

        protected override void DoWork()
        {
            WaitHandle[] waitHandles = new WaitHandle[] { KillEvent, PostedDataWaitHandle };

            while (true)
            {
                // WaitAny returns the lowest signaled index, so a stop request wins over pending
                // outgoing packets, which are then left unsent.
                if ((WaitHandle.WaitAny(waitHandles) == 0))
                {
                    break;
                }
                lock (ThreadLock)
                {
                    Packet packet;

                    // Takes and sends one queued packet per wake-up.
                    if (Receive(out packet))
                    {
                        Client.Send(packet);
                    }
                }
            }
        }

        public Packet ReconstructPacket(int id, PacketType type, byte[] data)
        {
            return PacketReconstructor.ReconstructPacket(id, type, data);
        }
    }
}
