/*
 * Runs a simulated machine and controller on a worker thread and answers client packets against
 * them. InitializeWork finds and reads imm.xml, then builds the Controller from the Imm's noise
 * settings and the Recipe setup. It then starts a Server on Port, with this object rebuilding
 * incoming packets. Any failure tears down what was built and returns false. Each received packet
 * gets exactly one reply on the same client. GpAscii text goes to the controller's command
 * handler, and Gather requests page through sample lines, one per request. DoWork runs the machine
 * until KillEvent is set.
 */
using System;
using System.Collections.Generic;
using System.IO;
using RALBETO.Framework.Networking;
using RALBETO.Framework.Threading;
using obroRa.Networking.Models;

namespace obroRa.Networking
{
    public class SimulatorServer : CoreThread, IPacketReconstructor
    {
        public const int DefaultPort = 12280;

        public string Address
        {
            get
            {
                lock (ThreadLock)
                {
                    return Server == null ? string.Empty : Server.Address;
                }
            }
        }

        public int Port
        {
            get
            {
                return _port;
            }
            set
            {
                lock (ThreadLock)
                {
                    // The port is read only in InitializeWork, so changing it while the thread is
                    // Running or Starting throws InvalidOperationException.
                    if (State == ThreadState.Running || State == ThreadState.Starting)
                    {
                        throw new InvalidOperationException();
                    }
                    else
                    {
                        _port = value;
                    }
                }
            }
        }

        public Server Server { get; private set; }
        public Models.Imm Imm { get; private set; }
        public Models.Controller Controller { get; private set; }

        protected override bool InitializeWork()
        {
            lock (ThreadLock)
            {
                string filename = null;

                // Looks in the working directory first, then in a Simulator subfolder. The first
                // imm.xml found is used.
                foreach (string folder in new string[] { string.Empty, "Simulator" })
                {
                    string temp = Path.Combine(folder, "imm.xml");
                    
                    if (File.Exists(temp))
                    {
                        filename = temp;
                        break;
                    }
                }
                if (filename == null)
                {
                    Logger.WriteLine("Cannot find imm.xml");
                    return false;
                }
                Imm = new Models.Imm();
                if (!Imm.Read(filename))
                {
                    Teardown();
                    return false;
                }
                Imm.TemperatureSpReached = InitialTemperatureSpReached;
                Controller = new Models.Controller(Imm.PinNoise, Imm.ProfileNoise);
                if (!Controller.LoadFromSetup(Recipe))
                {
                    Teardown();
                    return false;
                }
                // The Server is created and started last, so no packet can reach a half-built
                // Controller. This instance rebuilds its incoming packets.
                Server = new Server(this);
                Server.ClientConnected += _server_ClientConnected;
                Server.ClientDisconnected += _server_ClientDisconnected;
                Server.ClientPacketReceived += _server_ClientPacketReceived;
                if (!Server.Start(Port))
                {
                    Teardown();
                    return false;
                }
                return base.InitializeWork();
            }
        }

        /// <summary>
        /// Loads another setup into the live controller. On failure the server, controller and Imm
        /// are all torn down, so no more client packets are answered.
        /// </summary>
        public bool ReloadRecipe(string recipePath)
        {
            if (Controller == null)
            {
                return false;
            }

            bool result = Controller.LoadFromSetup(recipePath);

            if (!result)
            {
                Teardown();
            }

            return result;
        }

        private void Teardown()
        {
            // The server is closed before the controller is dropped, because the packet handlers
            // dereference Controller.
            if (Server != null)
            {
                Server.Close();
                Server.Dispose();
                Server = null;
            }
            if (Controller != null)
            {
                Controller = null;
            }
            if (Imm != null)
            {
                Imm.Stop();
                Imm = null;
            }
        }

        private void _server_ClientConnected(object sender, ClientConnectionEventArgs e)
        {
            Logger.WriteLine(string.Format("Client {0}/{1} connected", e.Client.Address, e.Client.Port));
        }

        private void _server_ClientDisconnected(object sender, ClientConnectionEventArgs e)
        {
            Logger.WriteLine(string.Format("Client {0}/{1} disconnected", e.Client.Address, e.Client.Port));
        }

        /// <summary>
        /// Sends exactly one reply per received packet, whatever ProcessClientPacket returns.
        /// </summary>
        private void _server_ClientPacketReceived(object sender, ClientPacketReceivedEventArgs e)
        {
            e.Client.Send(ProcessClientPacket(e.Client, e.Packet));
        }

        public virtual Packet ProcessClientPacket(BaseClient client, Packet packet)
        {
            switch ((int)packet.Type)
            {
                case (int)PacketTypeValues.GpAscii:
                    return ProcessGpAsciiPacket(client, (GpAsciiPacket)packet);
                case (int)PacketTypeValues.Gather:
                    return ProcessGatherPacket(client, (GatherPacket)packet);
                default:
                    // Any other packet type gets a Disconnect packet that carries the request's
                    // ID.
                    return new EmptyPacket(packet.ID, PacketType.Disconnect);
            }
        }

        protected override void DoWork()
        {
            if (RunLogic)
            {
                Imm.Start(Controller);
            }
            // Blocks the worker thread until KillEvent is set.
            KillEvent.WaitOne();
            Imm?.Stop(); // a failed reload has already stopped and cleared it
        }

        protected override void OnStateChanged(EventArgs e)
        {
            // Closes the server once the thread has exited.
            if (State == ThreadState.Exited && Server != null)
            {
                Server.Close();
                Server = null;
            }
            base.OnStateChanged(e);
        }

        public Packet ReconstructPacket(int id, PacketType type, byte[] data)
        {
            return PacketReconstructor.ReconstructPacket(id, type, data);
        }

        private Packet ProcessGpAsciiPacket(BaseClient client, GpAsciiPacket packet)
        {
            // A null response from the controller gets a Nak that carries the request's ID.
            string response = Controller.ProcessGpAsciiCommand(packet.Text);
            if (response != null)
            {
                return new GpAsciiPacket(packet.ID, new GpAsciiPacketData(response));
            }
            else
            {
                return new NakPacket(packet.ID);
            }
        }

        private Packet ProcessGatherPacket(BaseClient client, GatherPacket packet)
        {
            switch (packet.Cmd)
            {
                case GatherPacket.Command.Generate:
                    // Generate collects a fresh sample set and replaces any unfinished one for
                    // this client. It then falls through to GetNext, so the reply already carries
                    // the first line.
                    GatherResponse response = new GatherResponse(Controller.Gather.CollectSamples());
                    if (_gatherResponses.ContainsKey(client))
                    {
                        _gatherResponses[client] = response;
                    }
                    else
                    {
                        _gatherResponses.Add(client, response);
                    }
                    goto case GatherPacket.Command.GetNext;
                case Networking.GatherPacket.Command.GetNext:
                    string line;

                    // A client that never generated, or has read past the end, gets an empty line.
                    // An empty line also ends the transfer and frees the client's cursor.
                    if (!_gatherResponses.ContainsKey(client))
                    {
                        line = string.Empty;
                    }
                    else
                    {
                        line = _gatherResponses[client].NextLine;
                        if (string.IsNullOrEmpty(line))
                        {
                            _gatherResponses.Remove(client);
                        }
                    }
                    return new GatherPacket(packet.ID, line);
                // Line and any other command get a Nak.
                default:
                    return new NakPacket(packet.ID);
            }
        }

        /// <summary>
        /// Cursor over one client's sample lines. After the last line, NextLine returns an empty
        /// string, which the caller reads as the end. A line that is itself empty therefore also
        /// ends the transfer.
        /// </summary>
        private class GatherResponse
        {
            private readonly string[] _lines;
            private int _nextLine;

            public GatherResponse(string[] lines)
            {
                _lines = lines;
            }

            public string NextLine
            {
                get
                {
                    if (_nextLine < _lines.Length)
                    {
                        return _lines[_nextLine++];
                    }
                    return string.Empty;
                }
            }
        }

        private int _port = DefaultPort;
        /// <summary>
        /// Name of the setup that InitializeWork loads, so set it before the thread starts.
        /// </summary>
        public string Recipe = "_DefaultSimulation";
        public bool RunLogic = true;
        /// <summary>
        /// Copied into the Imm only at initialization.
        /// </summary>
        public bool InitialTemperatureSpReached = true;
        /// <summary>
        /// Holds one gather cursor per client. Generate creates it, and it is removed when its
        /// lines run out.
        /// </summary>
        private Dictionary<BaseClient, GatherResponse> _gatherResponses = new Dictionary<BaseClient, GatherResponse>();
    }
}
