/*
 * Accepts incoming connections on a listening socket, wraps each accepted socket in a
 * ServerSideClient and passes that client's connect, disconnect and packet events on through the
 * server's own events. Start binds and listens, then PostAccept begins one asynchronous accept at
 * a time. AcceptCallback completes it and posts the next accept for as long as _canAccept stays
 * true. One lock object guards the client dictionary, the accept flag and the raising of events.
 * Close clears the flag before shutting the clients down.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;

namespace RALBETO.Framework.Networking
{
    public class Server: BaseSocket
    {
        /// <summary>
        /// Invoked when a remote end-point connects to this server.
        /// </summary>
        public event EventHandler<ClientConnectionEventArgs> ClientConnected;

        /// <summary>
        /// Invoked when a remote end-point disconnects from this server.
        /// </summary>
        public event EventHandler<ClientConnectionEventArgs> ClientDisconnected;

        /// <summary>
        /// Invoked when a remote end-point sends this server a Packet.
        /// </summary>
        public event EventHandler<ClientPacketReceivedEventArgs> ClientPacketReceived;

        /// <summary>
        /// The address this server is listening on.
        /// </summary>
        public string Address
        {
            get { return LocalEndPoint.Address.ToString(); }
        }

        /// <summary>
        /// The port this server is listening on.
        /// </summary>
        public int Port
        {
            get { return LocalEndPoint.Port; }
        }

        /// <summary>
        /// Connected remote end-points.
        /// </summary>
        public BaseClient[] Clients
        {
            get
            {
                lock (_lock)
                {
                    // Copies the values into a new array while holding the lock, so callers get a
                    // snapshot they can iterate while clients connect or disconnect.
                    var array = new BaseClient[_clientLookup.Values.Count];
                    var index = 0;
                    foreach (var client in _clientLookup.Values)
                    {
                        array[index++] = client;
                    }
                    return array;
                }
            }
        }

        private readonly IPacketReconstructor _reconstructor;
        /// <summary>
        /// Keyed by each client's ID. Entries are added in CompleteAccept and removed either when
        /// that client disconnects or in Close. A repeated ID makes Add throw, and AcceptCallback
        /// logs that exception.
        /// </summary>
        private readonly Dictionary<int, ServerSideClient> _clientLookup = new Dictionary<int, ServerSideClient>();
        /// <summary>
        /// Gates PostAccept. It is set only after Listen succeeds and cleared at the start of
        /// Close.
        /// </summary>
        private bool _canAccept;

        private object _lock = new object();

        /// <summary>
        /// Constructs a new Server with the specified packet reconstructor.
        /// </summary>
        /// <param name="reconstructor">Reconstructs custom packets.</param>
        public Server(IPacketReconstructor reconstructor)
        {
            _reconstructor = reconstructor;
        }
        private delegate void CompleteAcceptDelegate(Socket clientSocket);

        /// <summary>
        /// Listens on the specified port for incoming connections.
        /// </summary>
        /// <param name="listenPort">The port to listen on.</param>
        public virtual bool Start(int listenPort)
        {
            lock (_lock)
            {
                Logger.MethodInvoked();
                var listenEP = new IPEndPoint(GetHostAddress(null), listenPort);
                CreateSocket();
                try
                {
                    Socket.Bind(listenEP);
                    // The backlog of 100 is how many pending connections may queue before they are
                    // accepted.
                    Socket.Listen(100);
                    _canAccept = true;
                    PostAccept();
                    return true;
                }
                catch(Exception ex)
                {
                    Logger.Write(ex);
                    return false;
                }
                finally
                {
                    Logger.MethodFinished();
                }
            }
        }

        private void PostAccept()
        {
            if (_canAccept == true)
            {
                // Passes the server as the async state because AcceptCallback is static and gets
                // the instance back from ar.AsyncState.
                Socket.BeginAccept(AcceptCallback, this);
            }
        }

        private static void AcceptCallback(IAsyncResult ar)
        {
            Logger.NetworkEventInvoked();
            var server = (Server)ar.AsyncState;
            lock (server._lock)
            {
                if (server.Socket == null)
                {
                    Logger.WriteLine("Socket is null");
                    // socket.BeginAccept could have been called in one thread, but actually not getting evaluated
                    // until there's a call to close the socket, and that close is in another thread.
                }
                else try
                {
                    // The inner catch only logs a failed EndAccept or a failed client setup, and
                    // then still posts the next accept, so one bad connection does not stop the
                    // server from listening.
                    try
                    {
                        server.CompleteAccept(server.Socket.EndAccept(ar));
                    }
                    catch (Exception ex)
                    {
                        Logger.Write(ex);
                    }
                    server.PostAccept();
                }
                catch
                {
                    // end of socket.BeginAccept/Close were called synchronously, socket throws object disposed
                }
            }
            Logger.NetworkEventFinished();
        }

        private void CompleteAccept(Socket clientSocket)
        {
            lock (_lock)
            {
                Logger.NetworkEventInvoked();
                var client = new ServerSideClient(clientSocket, _reconstructor);
                client.Disconnected += ServerSideClientDisconnected;
                client.PacketReceived += ServerSideClientPacketReceived;
                // The client is started before it is added to the lookup. The event handlers take
                // the same lock, so an event raised on another thread during Start waits until the
                // client is in the lookup.
                client.Start();
                _clientLookup.Add(client.ID, client);
                if (ClientConnected != null)
                {
                    ClientConnected(this, new ClientConnectionEventArgs(client));
                }
                Logger.NetworkEventFinished();
            }
        }

        private void ServerSideClientDisconnected(object sender, EventArgs e)
        {
            lock (_lock)
            {
                Logger.NetworkEventInvoked();
                var client = (ServerSideClient)sender;
                client.Disconnected -= ServerSideClientDisconnected;
                // Remove simply returns false when Close has already taken this entry out, which
                // happens when Close's call to the client raises Disconnected.
                _clientLookup.Remove(client.ID);
                if (ClientDisconnected != null)
                {
                    ClientDisconnected(this, new ClientConnectionEventArgs(client));
                }
                Logger.NetworkEventFinished();
            }
        }

        private void ServerSideClientPacketReceived(object sender, PacketReceivedEventArgs e)
        {
            lock (_lock)
            {
                Logger.NetworkTrafficInvoked();
                var client = (ServerSideClient)sender;
                // Each received packet is counted by its type in the traffic tally before
                // ClientPacketReceived is raised.
                TallyTraffic((int)e.Packet.Type, PacketDirection.Receive);
                if (ClientPacketReceived != null)
                {
                    ClientPacketReceived(this, new ClientPacketReceivedEventArgs(client, e.Packet));
                }
                Logger.NetworkTrafficFinished();
            }
        }

        public override void Close()
        {
            lock (_lock)
            {
                // Cleared first so that an accept finishing after this point does not post another
                // BeginAccept.
                _canAccept = false;
                // Each pass takes a new enumerator, because removing from the dictionary
                // invalidates any enumerator already in use. The entry is removed before its
                // client is closed, so a Disconnected event raised by that Close finds nothing
                // left to remove.
                while (_clientLookup.Count > 0)
                {
                    var pair = _clientLookup.GetEnumerator();
                    pair.MoveNext();
                    _clientLookup.Remove(pair.Current.Key);
                    pair.Current.Value.Close();
                    pair.Current.Value.Dispose();
                }
                base.Close();
            }
        }
    }
}
