using System;
using System.IO;
using System.Net.Sockets;

namespace RALBETO.Framework.Networking
{
    public abstract class BaseClient: BaseSocket
    {
        private readonly IPacketReconstructor _reconstructor;

        /// <summary>
        /// Invoked when the Client receives a Packet from the remote end-point.
        /// </summary>
        public event EventHandler<PacketReceivedEventArgs> PacketReceived;

        /// <summary>
        /// Invoked when the Client becomes disconnected from the remote end-point.
        /// </summary>
        public event EventHandler Disconnected;

        /// <summary>
        /// The address the Client is connected to. Empty if not connected.
        /// </summary>
        public string Address
        {
            get { return (IsConnected == false) ? String.Empty : RemoteEndPoint.Address.ToString(); }
        }

        /// <summary>
        /// The port the Client is connecting to. -1 if not connected.
        /// </summary>
        public int Port
        {
            get { return (IsConnected == false) ? -1 : RemoteEndPoint.Port; }
        }

        private int _bufferSize = -1; // kept for recursive sockets
        private bool _shouldRaiseDisconnect = true;

        /// <summary>
        /// Constructs a new BaseClient.
        /// </summary>
        /// <param name="reconstructor">The client will use this object to reconstruct custom packet objects.</param>
        internal BaseClient(IPacketReconstructor reconstructor)
        {
            _reconstructor = reconstructor;
        }

        /// <summary>
        /// Closes the client socket.
        /// </summary>
        public override void Close()
        {
            base.Close();
            OnDisconnected(EventArgs.Empty);
        }

        /// <summary>
        /// Invoked as one of the last actions that Close() does, or in instances where Close()
        /// is not called explicitly and a connection is terminated unexpectedly.
        /// </summary>
        /// <param name="e"></param>
        protected internal virtual void OnDisconnected(EventArgs e)
        {
            Logger.MethodInvoked();
            if (_shouldRaiseDisconnect == true)
            {
                _shouldRaiseDisconnect = false;
                Close();

                if (Disconnected != null)
                {
                    Disconnected(this, e);
                }
            }
            Logger.MethodFinished();
        }

        /// <summary>
        /// Gets this BaseClient a connection-ready state, when connecting from client end-point.
        /// </summary>
        protected void InitializeOpenedClient()
        {
            _shouldRaiseDisconnect = true;
        }

        /// <summary>
        /// Asynchronously waits for the BaseClient to receive a Packet from the remote end-point.
        /// </summary>
        /// <param name="bufferSize">The amount of bytes to buffer as received. Anything over this size is a new Packet buffered.</param>
        protected internal void PostReceive(int bufferSize)
        {
            if (IsConnected == true)
            {
                Logger.NetworkEventInvoked();
                _bufferSize = bufferSize;
                var context = new ReadRequestContext(this, bufferSize);
                try
                {
                    Socket.BeginReceive(context.Buffer, 0, context.Buffer.Length, SocketFlags.None, RecieveCallback, context);
                }
                catch (Exception ex)
                {
                    Logger.Write(ex);
                }
                Logger.NetworkEventFinished();
            }
        }

        private void PostReceive()
        {
            PostReceive(_bufferSize);
        }

        private static void RecieveCallback(IAsyncResult ar)
        {
            Logger.NetworkTrafficInvoked();
            var context = (ReadRequestContext)ar.AsyncState;
            context.Client.CompleteReceive(ar, context.Buffer);
            context.Client.PostReceive();
            Logger.NetworkTrafficFinished();
        }

        private void CompleteReceive(IAsyncResult ar, byte[] buffer)
        {
            try
            {
                if (IsConnected == true)
                {
                    var bytesRead = Socket.EndReceive(ar);
                    if (bytesRead > 0)
                    {
                        ProcessPacketReceived(buffer, bytesRead);
                        return;
                    }
                }
            }
            catch (SocketException ex)
            {
                if (ex.SocketErrorCode != SocketError.ConnectionReset)
                {
                    Logger.Write(ex);
                }
            }
            catch (Exception ex)
            {
                Logger.Write(ex);
            }
            Close(); // nothing was read or an exception occurred, close the socket
        }

        private byte[] _pending = new byte[0]; // bytes of a packet not yet complete

        /// <summary>
        /// A read may end inside a packet (a reply over the buffer size, or a header split by the
        /// stream); the bytes of an incomplete packet are kept and completed by the next read.
        /// </summary>
        private void ProcessPacketReceived(byte[] buffer, int bytesRead)
        {
            var data = new byte[_pending.Length + bytesRead];
            Array.Copy(_pending, data, _pending.Length);
            Array.Copy(buffer, 0, data, _pending.Length, bytesRead);
            var reader = new BinaryReader(new MemoryStream(data));
            while (reader.BaseStream.Length - reader.BaseStream.Position >= 12)
            {
                var start = reader.BaseStream.Position;
                var id = reader.ReadInt32();
                var type = (PacketType)reader.ReadInt32();
                var dataLength = reader.ReadInt32();
                if (dataLength > reader.BaseStream.Length - reader.BaseStream.Position)
                {
                    reader.BaseStream.Position = start;
                    break;
                }
                TallyTraffic((int)type, PacketDirection.Receive);

                Packet packet;
                switch (type)
                {
                    case PacketType.Heartbeat:
                        OnHeartbeatReceived(new PacketReceivedEventArgs(new HeartbeatPacket(id)));
                        continue;
                    case PacketType.RawData:
                        packet = new RawDataPacket(id, reader.ReadBytes(dataLength));
                        break;
                    case PacketType.Ack:
                        packet = new AckPacket(id);
                        break;
                    case PacketType.Nak:
                        packet = new NakPacket(id);
                        break;
                    default:
                        packet = _reconstructor.ReconstructPacket(id, type, reader.ReadBytes(dataLength));
                        break;
                }
                OnPacketReceived(new PacketReceivedEventArgs(packet));
            }
            _pending = reader.ReadBytes((int)(reader.BaseStream.Length - reader.BaseStream.Position));
        }

        protected internal virtual void OnHeartbeatReceived(PacketReceivedEventArgs e)
        {
            Logger.NetworkTrafficInvoked();
            Logger.NetworkTrafficFinished();
        }

        protected internal virtual void OnPacketReceived(PacketReceivedEventArgs e)
        {
            Logger.NetworkTrafficInvoked();
            if(IsConnected == true && PacketReceived != null)
            {
                PacketReceived(this, e);
            }
            Logger.NetworkTrafficFinished();
        }

        /// <summary>
        /// Asynchronously sends a Packet to the remote end-point.
        /// </summary>
        /// <param name="packet"></param>
        /// <returns></returns>
        public IAsyncResult PostSend(Packet packet)
        {
            IAsyncResult result = null;
            Logger.NetworkTrafficInvoked();
            if (IsConnected == true)
            {
                // technically the serialization type could be anything, but we use BinaryWriter here because it
                // already supports appending one byte array to another and can easily be converted to a byte[]
                var stream = new MemoryStream();
                var writer = new BinaryWriter(stream);
                writer.Write(packet.ID);
                writer.Write((int)packet.Type);
                writer.Write(packet.DataLength);
                if (packet.DataLength > 0)
                {
                    writer.Write(packet.Data);
                }
                var bytes = stream.ToArray();

                try
                {
                    Logger.NetworkTrafficInvoked();
                    TallyTraffic((int)packet.Type, PacketDirection.Send);
                    result = Socket.BeginSend(bytes, 0, bytes.Length, SocketFlags.None, SendCallback, this);
                    Logger.NetworkTrafficFinished();
                }
                catch (Exception ex)
                {
                    Logger.Write(ex);
                    Close();
                }
            }
            Logger.NetworkTrafficFinished();
            return result;
        }

        private void SendCallback(IAsyncResult ar)
        {
            var client = (BaseSocket)ar.AsyncState;
            if (client.IsConnected == true)
            {
                try
                {
                    client.Socket.EndSend(ar);
                }
                catch (Exception ex) // the connection dropped while the packet was on its way
                {
                    Logger.Write(ex);
                    client.Close();
                }
            }
        }

        /// <summary>
        /// Synchronously sends a packet to the remote end-point.
        /// </summary>
        /// <param name="packet"></param>
        /// <returns></returns>
        public bool Send(Packet packet)
        {
            var ar = PostSend(packet);
            if (ar == null)
            {
                return false;
            }
            if (ar.CompletedSynchronously == false)
            {
                ar.AsyncWaitHandle.WaitOne();
            }
            return IsConnected && ar.IsCompleted;
        }
    }
}
