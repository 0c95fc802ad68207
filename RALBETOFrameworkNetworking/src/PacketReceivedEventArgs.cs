/*
 * Event data carrying one received packet, fixed at construction.
 */
using System;

namespace RALBETO.Framework.Networking
{
    public class PacketReceivedEventArgs: EventArgs
    {
        public readonly Packet Packet;

        internal PacketReceivedEventArgs(Packet packet)
        {
            Packet = packet;
        }
    }
}
