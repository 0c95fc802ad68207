/*
 * Carries a plain ASCII text payload with no command byte. Text decodes the whole payload, and the
 * data constructor takes its bytes from a GpAsciiPacketData.
 */
using System.Text;
using RALBETO.Framework.Networking;

namespace obroRa.Networking
{
    public class GpAsciiPacket : Packet
    {
        public const string CRLF = "\r\n";
        
        public string Text
        {
            get
            {
                return Encoding.ASCII.GetString(Data);
            }
        }

        internal GpAsciiPacket(int id, GpAsciiPacketData data) : base(id, (PacketType)PacketTypeValues.GpAscii, data.GetBytes())
        {
        }

        internal GpAsciiPacket(int id, byte[] data) : base(id, (PacketType)PacketTypeValues.GpAscii, data)
        {
        }
    }
}
