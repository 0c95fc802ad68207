// Stand-in for Windows.Networking.Connectivity (UWP, not on Mono or any package registry):
// the network adapter and connection profile views the Wi-Fi plug-in reads.
using System;
using System.Threading.Tasks;

namespace Windows.Networking.Connectivity
{
    public enum NetworkAuthenticationType
    {
        Open80211
    }

    public enum NetworkEncryptionType
    {
        None
    }

    public enum NetworkConnectivityLevel
    {
        None
    }

    public class NetworkSecuritySettings
    {
        public NetworkAuthenticationType NetworkAuthenticationType { get; internal set; }
        public NetworkEncryptionType NetworkEncryptionType { get; internal set; }
    }

    public class NetworkAdapter
    {
        internal NetworkAdapter()
        {
            NetworkAdapterId = Guid.NewGuid();
        }

        public Guid NetworkAdapterId { get; }

        /// <summary>The profile the adapter is connected through: none without a radio.</summary>
        public Task<ConnectionProfile> GetConnectedProfileAsync()
        {
            return Task.FromResult<ConnectionProfile>(null);
        }
    }

    public class ConnectionProfile
    {
        public bool IsWlanConnectionProfile { get; internal set; }
        public WlanConnectionProfileDetails WlanConnectionProfileDetails { get; internal set; }

        public NetworkConnectivityLevel GetNetworkConnectivityLevel()
        {
            return NetworkConnectivityLevel.None;
        }
    }

    public class WlanConnectionProfileDetails
    {
        internal string Ssid { get; set; }

        public string GetConnectedSsid()
        {
            return Ssid;
        }
    }
}
