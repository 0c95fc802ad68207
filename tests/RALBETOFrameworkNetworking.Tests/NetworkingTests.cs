/*
 * Exercises the framework's TCP Server and Client over loopback: a client packet reaching the
 * server, a raw byte stream framed into whole packets by the client, a bare heartbeat echoed back,
 * and a silent peer dropped while a heartbeating client stays. As written here, each frame is
 * three little-endian ints (ID, type, data length) followed by the data. The class serves as the
 * packet reconstructor for both ends, though its ReconstructPacket throws.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using RALBETO.Framework.Networking;
using Xunit;

namespace RALBETO.Framework.Networking.Tests
{
    public class NetworkingTests : IPacketReconstructor
    {
        public Packet ReconstructPacket(int id, PacketType type, byte[] data) { throw new NotSupportedException(); }

        [Fact]
        public void ClientPacketReachesTheServer()
        {
            var server = new Server(this);
            Packet received = null;
            var arrived = new ManualResetEvent(false);
            server.ClientPacketReceived += (s, e) => { received = e.Packet; arrived.Set(); };
            Assert.True(server.Start(0));
            Assert.Equal("127.0.0.1", server.Address);
            var client = new Client(this);
            Assert.True(client.Start(server.Port, 8192));
            Assert.True(client.Send(new RawDataPacket(7, new byte[] { 1, 2, 3 })));
            // The handler runs off the test thread, and waiting at most five seconds turns a lost
            // packet into a failure instead of a hang.
            Assert.True(arrived.WaitOne(5000));
            Assert.Equal(7, received.ID);
            Assert.Equal(new byte[] { 1, 2, 3 }, received.Data);
            client.Close();
            server.Close();
        }

        [Fact]
        public void PacketsAfterAHeartbeatAndOverTheBufferSizeArriveWhole()
        {
            // A bare TcpListener plays the server, so the test controls exactly which bytes the
            // client receives.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            var client = new Client(this);
            var received = new ManualResetEvent(false);
            Packet packet = null;
            client.PacketReceived += (s, e) => { packet = e.Packet; received.Set(); };
            Assert.True(client.Start(((IPEndPoint)listener.LocalEndpoint).Port, 8192));
            using (var peer = listener.AcceptSocket())
            {
                var stream = new MemoryStream();
                var writer = new BinaryWriter(stream);
                // One send of 20024 bytes carries two frames. The first is a 12-byte heartbeat
                // with no data. The second is a RawData header with ID 2, followed by 20000 data
                // bytes, more than the 8192 buffer size passed to Start. Expecting ID 2 from the
                // first event means the heartbeat must not surface through PacketReceived.
                writer.Write(1); writer.Write((int)PacketType.Heartbeat); writer.Write(0);
                writer.Write(2); writer.Write((int)PacketType.RawData); writer.Write(20000);
                writer.Write(new byte[20000]);
                peer.Send(stream.ToArray());
                Assert.True(received.WaitOne(5000));
                Assert.Equal(2, packet.ID);
                Assert.Equal(20000, packet.DataLength);
                client.Close();
            }
            listener.Stop();
        }

        [Fact]
        public void AHeartbeatSentRightOnConnectIsAnswered()
        {
            // It can arrive while the server still sets the connection up, so many peers try.
            var server = new Server(this);
            Assert.True(server.Start(0));
            for (var i = 0; i < 1000; i++)
            {
                using (var peer = new TcpClient())
                {
                    peer.Connect(IPAddress.Loopback, server.Port);
                    peer.Client.Send(new byte[12]);                         // ID 0, Heartbeat, no data
                    // With this timeout, an unanswered heartbeat fails the test with a
                    // SocketException after five seconds rather than blocking.
                    peer.Client.ReceiveTimeout = 5000;
                    Assert.Equal(12, peer.Client.Receive(new byte[12]));    // sent back
                }
            }
            server.Close();
        }

        [Fact]
        public void HeartbeatsKeepTheLinkAndASilentPeerIsDropped()
        {
            var server = new Server(this);
            var dropped = new ManualResetEvent(false);
            server.ClientDisconnected += (s, e) => dropped.Set();
            Assert.True(server.Start(0));
            var client = new Client(this);
            Assert.True(client.Start(server.Port, 8192));
            using (var silent = new TcpClient())
            {
                silent.Connect(IPAddress.Loopback, server.Port);
                // The silent peer sends nothing, so the server must drop it within eight seconds.
                // The extra second afterwards checks that the heartbeating client outlived the
                // same timeout and is the only client left.
                Assert.True(dropped.WaitOne(8000));
                Thread.Sleep(1000);
                Assert.True(client.IsConnected);
                Assert.Single(server.Clients);
            }
            client.Close();
            server.Close();
        }
    }
}
