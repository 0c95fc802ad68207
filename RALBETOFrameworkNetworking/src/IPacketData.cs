/*
 * Payload contract; PacketFactory.Build<T, U> passes an implementation to a packet constructor.
 */
namespace RALBETO.Framework.Networking
{
    public interface IPacketData
    {
        void FromPacket(Packet packet);

        byte[] GetBytes();
    }
}
