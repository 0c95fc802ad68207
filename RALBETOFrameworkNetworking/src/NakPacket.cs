/*
 * A data-less packet of type Nak; BaseClient rebuilds it from the ID alone.
 */
namespace RALBETO.Framework.Networking
{
    public class NakPacket: Packet
    {
        public NakPacket(int id)
            : base(id, PacketType.Nak)
        {
        }
    }
}
