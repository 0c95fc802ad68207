/*
 * Bit operations on flag words stored as long or as double. The double overloads truncate to long,
 * change the integer bits and store the result back, so any fraction is lost. For example, setting
 * bit 1 of 5.0 gives 7.0.
 */
namespace obroRa.Networking.Models
{
    static class BitField
    {
        static public void SetTo(ref double bitfield, int bit, bool value)
        {
            long temp = (long)bitfield;

            SetTo(ref temp, bit, value);
            bitfield = temp;
        }

        static public void Set(ref double bitfield, int bit)
        {
            SetTo(ref bitfield, bit, true);
        }

        static public void Clear(ref double bitfield, int bit)
        {
            SetTo(ref bitfield, bit, false);
        }

        static public void Toggle(ref double bitfield, int bit)
        {
            long temp = (long)bitfield;

            temp ^= get_mask(bit);
            bitfield = temp;
        }

        static public bool Test(double bitfield, int bit)
        {
            return Test((long)bitfield, bit);
        }

        static public bool XorTest(double bitfield1, double bitfield2, int bit)
        {
            return (((long)bitfield1 ^ (long)bitfield2) & get_mask(bit)) != 0L;
        }

        static public void SetTo(ref long bitfield, int bit, bool value)
        {
            long mask = get_mask(bit);

            if (value)
            {
                bitfield |= mask;
            }
            else
            {
                bitfield &= ~mask;
            }
        }

        /// <summary>
        /// Returns the changed value. The compound assignment alters only the parameter's copy, so
        /// the caller's variable stays unchanged.
        /// </summary>
        static public long SetTo(long bitfield, int bit, bool value)
        {
            long mask = get_mask(bit);

            if (value)
            {
                return bitfield |= mask;
            }
            else
            {
                return bitfield &= ~mask;
            }
        }

        static public bool Test(long bitfield, int bit)
        {
            return (bitfield & get_mask(bit)) != 0L;
        }

        static public bool XorTest(long bitfield1, long bitfield2, int bit)
        {
            long mask = get_mask(bit);

            // The mask has a single bit, so comparing with mask here gives the same answer as
            // comparing with zero in the double overload. Both are true when the two words differ
            // at that bit.
            return ((bitfield1 ^ bitfield2) & mask) == mask;
        }

        static private long get_mask(int bit)
        {
            // C# takes a long's shift count modulo 64, so bit 64 addresses bit 0.
            return 1L << bit;
        }
    }
}
