using System;
using RALBETO.Framework.Networking;

namespace obroRa.Networking
{
    /// <summary>
    /// Only GpAscii and Gather packets can be rebuilt; any other type is logged and throws.
    /// </summary>
    public static class PacketReconstructor
    {
        public static Packet ReconstructPacket(int id, PacketType type, byte[] data)
        {
            switch ((PacketTypeValues)type)
            {
                case PacketTypeValues.GpAscii:
                    return new GpAsciiPacket(id, data);
                case PacketTypeValues.Gather:
                    return new GatherPacket(id, data);
                default:
                    Logger.WriteLine(string.Format("Unknown packet type {0}", type));
                    throw new NotImplementedException();
            }
        }
    }
}
