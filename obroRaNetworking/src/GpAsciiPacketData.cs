/*
 * Holds a text payload that is trimmed at construction, so leading and trailing whitespace,
 * including CR or LF, is never sent. GetBytes encodes it as ASCII.
 */
using System;
using System.Text;
using RALBETO.Framework.Networking;

namespace obroRa.Networking
{
    public class GpAsciiPacketData : IPacketData
    {
        public string Text { get; private set; }

        public GpAsciiPacketData(string text)
        {
            Text = text.Trim();
        }

        public void FromPacket(Packet packet)
        {
            throw new NotImplementedException();
        }

        public byte[] GetBytes()
        {
            return Encoding.ASCII.GetBytes(Text);
        }
    }
}
