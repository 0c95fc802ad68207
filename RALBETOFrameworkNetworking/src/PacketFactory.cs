/*
 * Builds packets of a generic type through reflection, looking up constructors by parameter list.
 * The ID-only overload falls back to the (int, byte[]) form with an empty array, which in turn
 * falls back to (int, byte[], int, int) over the whole array; that last form throws
 * ArgumentException when no constructor matches. For example Build<AckPacket>(5) finds
 * AckPacket(int), while Build<EmptyPacket>(5) matches none of the three and throws.
 */
using System;
using System.Reflection;

namespace RALBETO.Framework.Networking
{
    public static class PacketFactory
    {
        /// <summary>
        /// Builds a packet constructed with 0 byte data.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="packetID"></param>
        /// <returns></returns>
        internal static T Build<T>(int packetID) where T : Packet
        {
            var ctor = GetPacketConstructor(typeof(T), new[] { typeof(int) });
            if (ctor != null)
            {
                return (T)ctor.Invoke(new object[] { packetID });
            }
            // Passes a new empty array rather than null, so the next fallback can read
            // data.Length.
            return Build<T>(packetID, new byte[0]);
        }

        /// <summary>
        /// Builds a packet constructed with data.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="data"></param>
        /// <returns></returns>
        internal static T Build<T>(int packetID, byte[] data) where T : Packet
        {
            var ctor = GetPacketConstructor(typeof(T), new[] { typeof(int), typeof(byte[]) });
            if (ctor != null)
            {
                return (T)ctor.Invoke(new object[] { packetID, data });
            }
            // Last fallback: the whole array as buffer, with offset 0 and count data.Length.
            return Build<T>(packetID, data, 0, data.Length);
        }

        /// <summary>
        /// Builds a packet with specifications.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="buffer"></param>
        /// <param name="offset"></param>
        /// <param name="count"></param>
        /// <returns></returns>
        internal static T Build<T>(int packetID, byte[] buffer, int offset, int count) where T : Packet
        {
            var ctor = GetPacketConstructor(typeof(T), new[] { typeof(int), typeof(byte[]), typeof(int), typeof(int) });
            if (ctor == null)
            {
                throw new ArgumentException(String.Format("No constructor of packet type {0} takes the supplied arguments.", typeof(T)));
            }
            return (T)ctor.Invoke(new object[] { packetID, buffer, offset, count });
        }

        internal static T Build<T, U>(int packetID, U data) where T : Packet where U : IPacketData
        {
            // Unlike the other overloads, this one has no fallback; the type must declare an (int,
            // U) constructor.
            return (T)GetPacketConstructor(typeof(T), new Type[] { typeof(int), typeof(U) }).Invoke(new object[] { packetID, data });
        }

        private static ConstructorInfo GetPacketConstructor(Type packetType, Type[] parameters)
        {
            // NonPublic is included, so internal or private constructors qualify too.
            return packetType.GetConstructor(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public, null, parameters, null);
        }
    }
}
