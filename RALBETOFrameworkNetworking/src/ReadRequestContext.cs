/*
 * Couples a client with a fresh receive buffer, passed as async state to the receive callback.
 */
using System;

namespace RALBETO.Framework.Networking
{
    internal class ReadRequestContext
    {
        public BaseClient Client;
        public byte[] Buffer;

        public ReadRequestContext(BaseClient client, int bufferSize)
        {
            Client = client;
            Buffer = new byte[bufferSize];
        }
    }
}
