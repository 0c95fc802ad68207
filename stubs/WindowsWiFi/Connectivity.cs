// Stand-in for Windows.Networking.Connectivity (UWP, not on Mono or any package registry):
// the network adapter and connection profile views the Wi-Fi plug-in reads.
using System;
using System.Threading.Tasks;

namespace Windows.Networking.Connectivity
{
    public enum NetworkAuthenticationType
    {
        Open80211,
        RsnaPsk
    }

    public enum NetworkEncryptionType
    {
        None,
        Ccmp
    }

    public enum NetworkConnectivityLevel
    {
        None,
        LocalAccess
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

        /// <summary>The network the adapter has joined, else null.</summary>
        internal string ConnectedSsid { get; set; }

        /// <summary>The profile of the joined network, else null.</summary>
        public Task<ConnectionProfile> GetConnectedProfileAsync()
        {
            var ssid = ConnectedSsid;
            return Task.FromResult(ssid == null ? null : new ConnectionProfile
            {
                IsWlanConnectionProfile = true,
                WlanConnectionProfileDetails = new WlanConnectionProfileDetails { Ssid = ssid }
            });
        }
    }

    public class ConnectionProfile
    {
        public bool IsWlanConnectionProfile { get; internal set; }
        public WlanConnectionProfileDetails WlanConnectionProfileDetails { get; internal set; }

        /// <summary>A joined network of the stand-in reaches its own hosts only.</summary>
        public NetworkConnectivityLevel GetNetworkConnectivityLevel()
        {
            return NetworkConnectivityLevel.LocalAccess;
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
