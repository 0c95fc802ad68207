/*
 * Builds and reads gather packets. Each payload starts with one Command byte, and for Command.Line
 * the rest is the line's ASCII text. The server answers Generate and GetNext requests with Line
 * packets. Line reads the text back and gives an empty string for any other command. For example,
 * the line "AB" becomes the payload [2, 65, 66].
 */
using System;
using System.Text;
using RALBETO.Framework.Networking;

namespace obroRa.Networking
{
    public class GatherPacket : Packet
    {
        public enum Command
        {
            Generate,
            GetNext,
            Line,
        }

        public Command Cmd
        {
            get
            {
                // Throws if Data is empty; every constructor here writes at least the command
                // byte, and a rebuilt packet carries the one its sender wrote.
                return (Command)Data[0];
            }
        }

        public string Line
        {
            get
            {
                if (Cmd != Command.Line)
                {
                    return string.Empty;
                }
                else
                {
                    // Decoding starts at offset 1 to skip the command byte.
                    return Encoding.ASCII.GetString(Data, 1, Data.Length - 1);
                }
            }
        }

        public GatherPacket(int id, Command cmd) : base(id, (PacketType)PacketTypeValues.Gather, new byte[] { (byte)cmd })
        {
        }

        public GatherPacket(int id, string line) : base(id, (PacketType)PacketTypeValues.Gather, BuildLinePayload(line))
        {
        }

        internal GatherPacket(int id, byte[] data) : base(id, (PacketType)PacketTypeValues.Gather, data)
        {
        }

        static private byte[] BuildLinePayload(string line)
        {
            // Characters outside ASCII are encoded as '?', so such lines come back changed.
            byte[] bytes = Encoding.ASCII.GetBytes(line);
            byte[] payload = new byte[bytes.Length + 1];

            payload[0] = (byte)Command.Line;
            Buffer.BlockCopy(bytes, 0, payload, 1, bytes.Length);

            return payload;
        }
    }
}
