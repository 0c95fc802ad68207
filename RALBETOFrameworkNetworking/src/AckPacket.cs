/*
 * A data-less packet of type Ack, sent as a bare 12-byte header.
 */
namespace RALBETO.Framework.Networking
{
    public class AckPacket: Packet
    {
        public AckPacket(int id)
            : base(id, PacketType.Ack)
        {
        }
    }
}
