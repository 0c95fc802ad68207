/*
 * BaseClient calls this for received packet types it doesn't build itself.
 */
namespace RALBETO.Framework.Networking
{
    public interface IPacketReconstructor
    {
        Packet ReconstructPacket(int id, PacketType type, byte[] data);
    }
}
