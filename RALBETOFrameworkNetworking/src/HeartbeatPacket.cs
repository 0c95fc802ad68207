/*
 * Internal data-less Heartbeat packet; ServerSideClient echoes each one back unchanged.
 */
namespace RALBETO.Framework.Networking
{
    class HeartbeatPacket: Packet
    {
        public HeartbeatPacket(int id)
            : base(id, PacketType.Heartbeat)
        {
        }
    }
}
