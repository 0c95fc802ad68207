/*
 * Base of every packet: an ID, a PacketType and an optional payload, which BaseClient sends as
 * three Int32 headers followed by the bytes.
 */
using System;

namespace RALBETO.Framework.Networking
{
    public enum PacketType
    {
        /// <summary>
        /// Heartbeat is 0, RawData 1, Ack 2, Nak 3, Disconnect 4; ApplicationStart is 1000.
        /// </summary>
        Heartbeat,
        RawData,
        Ack,
        Nak,
        Disconnect,
        ApplicationStart = 1000
    }

    public abstract class Packet
    {
        public readonly int ID;
        public readonly PacketType Type;
        public readonly byte[] Data;
        public int DataLength
        {
            get { return (Data == null) ? 0 : Data.Length; }
        }

        public Packet(int id, PacketType type)
        {
            ID = id;
            Type = type;
            Data = null;
        }

        public Packet(int id, PacketType type, byte[] data)
        {
            ID = id;
            Type = type;
            // Copies the array, so later changes to the caller's buffer don't alter the packet.
            Data = new byte[data.Length];
            Array.Copy(data, Data, data.Length);
        }

        public Packet(int id, PacketType type, byte[] buffer, int offset, int count)
        {
            ID = id;
            Type = type;
            Data = new byte[count];
            Array.Copy(buffer, offset, Data, 0, count);
        }
    }
}
