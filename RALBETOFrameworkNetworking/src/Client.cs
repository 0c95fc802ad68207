using System;
using System.Net;
using System.Net.Sockets;
using System.Timers;

namespace RALBETO.Framework.Networking
{
    public class Client: BaseClient
    {
        private const int _heartbeatWait = 4000;
        private const int _heartbeatPeriod = 1000;

        private Timer _heartbeatExpiration;
        private Timer _heartbeatTransmit;
        private int _packetID;

        /// <summary>
        /// The connection message. Null if connected.
        /// </summary>
        public string ConnectionMessage
        {
            get { return (ConnectionException == null) ? null : ConnectionException.Message; }
        }

        /// <summary>
        /// The connection exception. Null if connected.
        /// </summary>
        public Exception ConnectionException { get; private set; }

        private object _lock = new object();

        /// <summary>
        /// Constructs a new Client with the specified packet reconstructor.
        /// </summary>
        /// <param name="reconstructor">Reconstructs custom packets.</param>
        public Client(IPacketReconstructor reconstructor)
            : base(reconstructor)
        {
        }

        /// <summary>
        /// Connects to the remote end-point and starts operation.
        /// </summary>
        /// <param name="port">The port of the remote end-point.</param>
        /// <param name="bufferSize">The amount of bytes to buffer as received. Anything over this size is a new Packet buffered.</param>
        /// <returns>True if the client was successfully connected, or false if there was a connect exception.</returns>
        public bool Start(int port, int bufferSize)
        {
            return Start(HostName, port, bufferSize);
        }

        /// <summary>
        /// Connects to the remote end-point and starts operation.
        /// </summary>
        /// <param name="ipAddress">The network address of the remote end-point.</param>
        /// <param name="port">The port of the remote end-point.</param>
        /// <param name="bufferSize">The amount of bytes to buffer as received. Anything over this size is a new Packet buffered.</param>
        /// <returns>True if the client was successfully connected, or false if there was a connect exception.</returns>
        public bool Start(string ipAddress, int port, int bufferSize)
        {
            if (String.IsNullOrEmpty(ipAddress) == true)
            {
                return Start(port, bufferSize);
            }
            try
            {
                return Start(GetHostAddress(ipAddress), port, bufferSize);
            }
            catch (Exception ex)
            {
                ConnectionException = ex;
                return false;
            }
        }

        /// <summary>
        /// Connects to the remote end-point and starts operation.
        /// </summary>
        /// <param name="ipAddress">The network address of the remote end-point.</param>
        /// <param name="port">The port of the remote end-point.</param>
        /// <param name="bufferSize">The amount of bytes to buffer as received. Anything over this size is a new Packet buffered.</param>
        /// <returns>True if the client was successfully connected, or false if there was a connect exception.</returns>
        public bool Start(byte[] ipAddress, int port, int bufferSize)
        {
            if (ipAddress.Length == 4 || ipAddress.Length == 16)
            {
                return Start(new IPAddress(ipAddress), port, bufferSize);
            }
            ConnectionException = new ArgumentException("ipAddress must have either 4 or 16 bytes");
            return false;
        }

        /// <summary>
        /// Connects to the remote end-point and starts operation.
        /// </summary>
        /// <param name="ipAddress">The network address of the remote end-point.</param>
        /// <param name="port">The port of the remote end-point.</param>
        /// <param name="bufferSize">The amount of bytes to buffer as received. Anything over this size is a new Packet buffered.</param>
        /// <returns>True if the client was successfully connected, or false if there was a connect exception.</returns>
        public bool Start(IPAddress ipAddress, int port, int bufferSize) // sets exception if one occurs
        {
            Logger.MethodInvoked();
            var ep = new IPEndPoint(ipAddress, port);
            CreateSocket();
            try
            {
                InitializeOpenedClient();
                Socket.Connect(ep);
                ConnectionException = null;

                _heartbeatTransmit = new Timer(_heartbeatPeriod);
                _heartbeatTransmit.AutoReset = true;
                _heartbeatTransmit.Elapsed += HeartbeatTransmit;
                _heartbeatTransmit.Start();

                _heartbeatExpiration = new Timer(_heartbeatWait);
                _heartbeatExpiration.AutoReset = false;
                _heartbeatExpiration.Elapsed += HeartbeatExpired;
                _heartbeatExpiration.Start();

                PostReceive(bufferSize);
                return true;
            }
            catch (Exception ex)
            {
                ConnectionException = ex; // let caller know what the deal was
                return false;
            }
            finally
            {
                Logger.MethodFinished();
            }
        }

        protected internal override void OnDisconnected(EventArgs e)
        {
            Logger.MethodInvoked();
            KillTimer(ref _heartbeatTransmit);
            KillTimer(ref _heartbeatExpiration);
            base.OnDisconnected(e);
            Logger.MethodFinished();
        }

        private void KillTimer(ref Timer timer)
        {
            if (timer != null)
            {
                timer.Close();
                timer = null;
            }
        }

        public T Build<T>() where T : Packet
        {
            lock (_lock)
            {
                return PacketFactory.Build<T>(_packetID++);
            }
        }

        public T Build<T>(byte[] data) where T : Packet
        {
            lock (_lock)
            {
                return PacketFactory.Build<T>(_packetID++, data);
            }
        }

        public T Build<T>(byte[] buffer, int offset, int count) where T : Packet
        {
            lock (_lock)
            {
                return PacketFactory.Build<T>(_packetID++, buffer, offset, count);
            }
        }

        public T Build<T, U>(U data) where T : Packet where U : IPacketData
        {
            lock (_lock)
            {
                return PacketFactory.Build<T, U>(_packetID++, data);
            }
        }

        public bool Send<T>(out T packet) where T : Packet
        {
            packet = Build<T>();
            return Send(packet);
        }

        public bool Send<T>(out T packet, byte[] data) where T : Packet
        {
            packet = Build<T>(data);
            return Send(packet);
        }

        public bool Send<T>(out T packet, byte[] buffer, int offset, int count) where T : Packet
        {
            packet = Build<T>(buffer, offset, count);
            return Send(packet);
        }

        public bool Send<T, U>(out T packet, U data) where T : Packet where U : IPacketData
        {
            packet = Build<T, U>(data);
            return Send(packet);
        }

        public IAsyncResult PostSend<T>(out T packet) where T : Packet
        {
            packet = Build<T>();
            return PostSend(packet);
        }

        public IAsyncResult PostSend<T>(out T packet, byte[] data) where T : Packet
        {
            packet = Build<T>(data);
            return PostSend(packet);
        }

        public IAsyncResult PostSend<T>(out T packet, byte[] buffer, int offset, int count) where T : Packet
        {
            packet = Build<T>(buffer, offset, count);
            return PostSend(packet);
        }

        public IAsyncResult PostSend<T, U>(out T packet, U data) where T : Packet where U : IPacketData
        {
            packet = Build<T, U>(data);
            return PostSend(packet);
        }

        private void HeartbeatTransmit(object sender, EventArgs e)
        {
            PostSend(new HeartbeatPacket(_packetID++));
        }

        protected internal override void OnPacketReceived(PacketReceivedEventArgs e)
        {
            ResetTimer(_heartbeatExpiration);
            ResetTimer(_heartbeatTransmit);
            base.OnPacketReceived(e);
        }

        protected internal override void OnHeartbeatReceived(PacketReceivedEventArgs e)
        {
            ResetTimer(_heartbeatExpiration);
            base.OnHeartbeatReceived(e);
        }

        private void ResetTimer(Timer timer)
        {
            if (timer != null)
            {
                timer.Stop();
                timer.Start();
            }
        }

        private void HeartbeatExpired(object sender, EventArgs e)
        {
            Logger.MethodInvoked();
            Close();
            Logger.MethodFinished();
        }
    }
}
