/*
 * Event data naming the BaseClient a connection event concerns, fixed at construction.
 */
using System;

namespace RALBETO.Framework.Networking
{
    public class ClientConnectionEventArgs: EventArgs
    {
        public readonly BaseClient Client;

        internal ClientConnectionEventArgs(BaseClient client)
        {
            Client = client;
        }
    }
}
