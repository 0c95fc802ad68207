/*
 * Packet of type RawData; the data constructor copies its bytes through Packet.
 */
namespace RALBETO.Framework.Networking
{
    public class RawDataPacket: Packet
    {
        public RawDataPacket(int id)
            : base(id, PacketType.RawData)
        {
        }

        public RawDataPacket(int id, byte[] data)
            : base(id, PacketType.RawData, data)
        {
        }
    }
}
