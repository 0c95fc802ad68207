namespace obroRa.Networking
{
    /// <summary>
    /// Packet type codes used on the wire; the hex values are fixed by the protocol and must not be
    /// renumbered.
    /// </summary>
    public enum PacketTypeValues
    {
        GpAscii = 0x3E8,            // 1000 IS Qt Ascii Response Packet
        Gather = 0x3E9              // 1001 IS Qt Gather Response Packet
    }
}
