using System;
using System.Collections.Generic;
using System.Configuration;
using System.Net;
using System.Net.Sockets;

namespace RALBETO.Framework.Networking
{
    public abstract class BaseSocket: IDisposable
    {
        protected internal Socket Socket;
        private readonly Dictionary<int, Traffic> _traffic = new Dictionary<int, Traffic>();

        private bool _disposed;

        /// <summary>
        /// Is this socket connected to a remote end-point.
        /// </summary>
        public bool IsConnected
        {
            get
            {
                lock (_lock)
                {
                    return Socket != null && Socket.Connected;
                }
            }
        }

        /// <summary>
        /// The connection information representing the local connect point.
        /// </summary>
        protected internal IPEndPoint LocalEndPoint
        {
            get
            {
                lock (_lock)
                {
                    return (Socket != null) ? (IPEndPoint)Socket.LocalEndPoint : null;
                }
            }
        }

        /// <summary>
        /// The connection information representing the remote connect point.
        /// </summary>
        protected internal IPEndPoint RemoteEndPoint
        {
            get
            {
                lock (_lock)
                {
                    return (Socket != null) ? (IPEndPoint)Socket.RemoteEndPoint : null;
                }
            }
        }

        /// <summary>
        /// Initializes the internal socket.
        /// </summary>
        protected internal void CreateSocket()
        {
            lock (_lock)
            {
                Socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
            }
        }

        /// <summary>
        /// Closes the internal socket.
        /// </summary>
        public virtual void Close()
        {
            Logger.MethodInvoked();
            lock (_lock)
            {
                if (Socket != null)
                {
                    if (Socket.Connected == true)
                    {
                        Socket.Close();
                    }
                    Socket.Dispose();
                    Socket = null;
                }
            }
            Logger.MethodFinished();
        }

        /// <summary>
        /// The "HostAddress" application setting, or this machine's name when it is not set.
        /// </summary>
        protected static string HostName
        {
            get { return ConfigurationManager.AppSettings["HostAddress"] ?? Dns.GetHostName(); }
        }

        protected static IPAddress GetHostAddress(string address = null)
        {
            if (address == null)
            {
                address = HostName;
            }
            foreach (var ipAddress in Dns.GetHostEntry(address).AddressList)
            {
                if (ipAddress.AddressFamily == AddressFamily.InterNetwork)
                {
                    return ipAddress;
                }
            }
            return null;
        }

        /// <summary>
        /// Gets the total number of packets sent and received by packet type.
        /// </summary>
        /// <param name="type">The user-defined packet type identifier.</param>
        /// <param name="received">The number of packets received.</param>
        /// <param name="sent">The number of packets sent.</param>
        public void GetPacketTraffic(PacketType type, out int received, out int sent)
        {
            GetPacketTraffic((int)type, out received, out sent);
        }

        /// <summary>
        /// Gets the total number of packets sent and received by packet type.
        /// </summary>
        /// <param name="type">The user-defined packet type identifier.</param>
        /// <param name="received">The number of packets received.</param>
        /// <param name="sent">The number of packets sent.</param>
        public void GetPacketTraffic(int type, out int received, out int sent)
        {
            lock (_lock)
            {
                if (_traffic.ContainsKey(type))
                {
                    var traffic = _traffic[type];
                    received = traffic.Received;
                    sent = traffic.Sent;
                }
                else
                {
                    received = 0;
                    sent = 0;
                }
            }
        }

        /// <summary>
        /// Increments the number of packets sent or received of the user-defined packet type.
        /// </summary>
        /// <param name="type"></param>
        /// <param name="direction"></param>
        protected internal void TallyTraffic(int type, PacketDirection direction)
        {
            lock (_lock)
            {
                if (_traffic.ContainsKey(type) == false)
                {
                    _traffic.Add(type, new Traffic());
                }
                var traffic = _traffic[type];
                if (direction == PacketDirection.Receive)
                {
                    traffic.Received++;
                }
                else
                {
                    traffic.Sent++;
                }
            }
        }

        #region IDisposable members

        /// <summary>
        /// Closes and disposes of the socket.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Closes and disposes of the socket.
        /// </summary>
        /// <param name="disposing">Is this being called from Dispose().</param>
        protected virtual void Dispose(bool disposing)
        {
            lock (_lock)
            {
                if (_disposed == true)
                {
                    return;
                }
                if (disposing == true)
                {
                    if (Socket != null)
                    {
                        Socket.Dispose();
                        Socket = null;
                    }
                }
                _disposed = true;
            }
        }
        #endregion

        protected internal enum PacketDirection
        {
            Receive,
            Send
        }

        private class Traffic
        {
            public int Received;
            public int Sent;
        }

        private object _lock = new object();
    }
}
