/*
 * A packet of any caller-chosen type that carries no data bytes.
 */
namespace RALBETO.Framework.Networking
{
    public class EmptyPacket: Packet
    {
        public EmptyPacket(int id, PacketType type)
            : base(id, type)
        {
        }
    }
}
