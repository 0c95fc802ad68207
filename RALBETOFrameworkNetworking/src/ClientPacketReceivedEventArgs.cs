/*
 * Pairs a received packet with its sender; the constructor accepts only a ServerSideClient, stored
 * as BaseClient.
 */
using System;

namespace RALBETO.Framework.Networking
{
    public class ClientPacketReceivedEventArgs: EventArgs
    {
        public readonly BaseClient Client;
        public readonly Packet Packet;

        internal ClientPacketReceivedEventArgs(ServerSideClient client, Packet packet)
        {
            Client = client;
            Packet = packet;
        }
    }
}
