/*
 * Converts AI descriptions and setup names to and from arrays of doubles. A description stores one
 * character code per value, in a block of 20 values per AI. A setup name packs two UTF-16
 * characters into each value. Both decoders stop at the first zero value, which the encoders write
 * as a terminator when there is room.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace obroRa.Networking
{
    public static class QVariables
    {
        public const int VersionNumberIndex = 2000;
        public const int SetupNameIndex = 2001;
        public const int LastSetupNameIndex = 2128;
        public const int MaxAiDescriptionLength = 20;
        public const int MaxSetupNameLength = 128;

        public static double[] FromAiDescription(string description)
        {
            if (string.IsNullOrWhiteSpace(description))
            {
                description = string.Empty;
            }
            // Reserves one slot per character plus a terminator, capped at 20. "ABC" gives [65,
            // 66, 67, 0], while a 25-character text keeps its first 20 codes and has no
            // terminator.
            int count = Math.Min(description.Length + 1, MaxAiDescriptionLength);
            double[] result = new double[count];
            int end = Math.Min(description.Length, count);

            for (int i = 0; i < end; ++i)
            {
                result[i] = description[i];
            }
            if (end != count)
            {
                result[end] = 0;
            }

            return result;
        }

        public static string ToAiDescription(double[] values, int start = 0)
        {
            string result = string.Empty;

            // Reads at most 20 values and never past the array. Each value is truncated to a char.
            for (int i = start, end = Math.Min(values.Length, start + MaxAiDescriptionLength); i < end; ++i)
            {
                if (values[i] == 0d)
                {
                    break;
                }
                else
                {
                    result += ((char)values[i]).ToString();
                }
            }

            return result;
        }

        public static int AiDescriptionIndex(int aiIndex)
        {
            return aiIndex * MaxAiDescriptionLength;
        }

        public static double[] FromSetupName(string name)
        {
            // A NUL is appended, the list is padded to an even count, then cut to 128 chars. A
            // name of 128 or more characters therefore loses its terminator and fills 64 values.
            List<char> chars = new List<char>(name.ToCharArray());

            chars.Add('\0');
            if ((chars.Count & 1) == 1)
            {
                chars.Add('\0');
            }
            if (chars.Count > MaxSetupNameLength)
            {
                chars.RemoveRange(MaxSetupNameLength, chars.Count - MaxSetupNameLength);
            }

            Queue<char> queue = new Queue<char>(chars);
            double[] result = new double[queue.Count / 2];
            byte[] packed = new byte[4];

            for (int i = 0; queue.Count > 0; ++i)
            {
                // BitConverter uses host byte order. On a little-endian host the first char lands
                // in the low 16 bits, so "AB" packs to 4325441 (0x00420041), followed by 0.
                byte[] charBytes = BitConverter.GetBytes(queue.Dequeue());

                packed[0] = charBytes[0];
                packed[1] = charBytes[1];
                charBytes = BitConverter.GetBytes(queue.Dequeue());
                packed[2] = charBytes[0];
                packed[3] = charBytes[1];
                result[i] = BitConverter.ToInt32(packed, 0);
            }

            return result;
        }

        public static string ToSetupName(double[] values, int start = 0)
        {
            string result = string.Empty;

            // Scans up to 128 values from start. A zero value, or a zero high half, ends the name.
            for (int i = start, end = Math.Min(values.Length, start + MaxSetupNameLength); i < end; ++i)
            {
                if (values[i] == 0)
                {
                    break;
                }
                else
                {
                    byte[] tmpBytes = BitConverter.GetBytes((int)values[i]);
                    char tmpChar = BitConverter.ToChar(tmpBytes, 0);

                    result += tmpChar.ToString();
                    tmpChar = BitConverter.ToChar(tmpBytes, 2);
                    if (tmpChar == 0)
                    {
                        break;
                    }
                    else
                    {
                        result += tmpChar.ToString();
                    }
                }
            }

            return result;
        }
    }
}
