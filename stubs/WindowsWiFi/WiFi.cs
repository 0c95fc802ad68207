// Stand-in for Windows.Devices.WiFi (UWP, not on Mono or any package registry): a Wi-Fi adapter whose
// radio sees the networks of WiFiNetworks.txt beside this library (one a line: name=password, no
// password for an open network). Without that file the machine has no Wi-Fi adapter.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Windows.Devices.Enumeration;
using Windows.Networking.Connectivity;
using Windows.Security.Credentials;

namespace Windows.Devices.WiFi
{
    public enum WiFiAccessStatus
    {
        Allowed,
        DeniedBySystem
    }

    public enum WiFiReconnectionKind
    {
        Manual
    }

    public enum WiFiConnectionStatus
    {
        UnspecifiedFailure,
        Success
    }

    public class WiFiConnectionResult
    {
        internal WiFiConnectionResult(WiFiConnectionStatus status)
        {
            ConnectionStatus = status;
        }

        public WiFiConnectionStatus ConnectionStatus { get; }
    }

    public class WiFiAvailableNetwork
    {
        public string Ssid { get; internal set; }
        public NetworkSecuritySettings SecuritySettings { get; internal set; }

        /// <summary>The key the network's access point takes.</summary>
        internal string Password { get; set; }
    }

    public class WiFiNetworkReport
    {
        public IReadOnlyList<WiFiAvailableNetwork> AvailableNetworks { get; internal set; } = new WiFiAvailableNetwork[0];
    }

    /// <summary>The networks in reach of the radio, read from WiFiNetworks.txt beside this library.</summary>
    internal static class Radio
    {
        // Beside the library where it was loaded from (a test host runs shadow copies).
        internal static string NetworksFile => Path.Combine(Path.GetDirectoryName(new Uri(typeof(Radio).Assembly.CodeBase).LocalPath), "WiFiNetworks.txt");

        internal static bool IsPresent => File.Exists(NetworksFile);

        internal static WiFiAvailableNetwork[] Scan()
        {
            if (!IsPresent)
                return new WiFiAvailableNetwork[0];
            return (from line in File.ReadAllLines(NetworksFile)
                    where line.Trim().Length > 0
                    let split = line.IndexOf('=')
                    let password = split < 0 ? "" : line.Substring(split + 1).Trim()
                    select new WiFiAvailableNetwork
                    {
                        Ssid = (split < 0 ? line : line.Substring(0, split)).Trim(),
                        Password = password,
                        SecuritySettings = password.Length == 0
                            ? new NetworkSecuritySettings { NetworkAuthenticationType = NetworkAuthenticationType.Open80211, NetworkEncryptionType = NetworkEncryptionType.None }
                            : new NetworkSecuritySettings { NetworkAuthenticationType = NetworkAuthenticationType.RsnaPsk, NetworkEncryptionType = NetworkEncryptionType.Ccmp }
                    }).ToArray();
        }
    }

    public class WiFiAdapter
    {
        internal const string Selector = "WiFiAdapter";

        private WiFiAdapter()
        {
            NetworkAdapter = new NetworkAdapter();
        }

        public NetworkAdapter NetworkAdapter { get; }
        public WiFiNetworkReport NetworkReport { get; private set; } = new WiFiNetworkReport();

        public static string GetDeviceSelector()
        {
            return Selector;
        }

        /// <summary>Access is granted where the system has a Wi-Fi adapter to give.</summary>
        public static async Task<WiFiAccessStatus> RequestAccessAsync()
        {
            var devices = await DeviceInformation.FindAllAsync(Selector);
            return devices.Count > 0 ? WiFiAccessStatus.Allowed : WiFiAccessStatus.DeniedBySystem;
        }

        /// <summary>The adapter of a listed device, else null.</summary>
        public static async Task<WiFiAdapter> FromIdAsync(string deviceId)
        {
            var devices = await DeviceInformation.FindAllAsync(Selector);
            return devices.Any(d => d.Id == deviceId) ? new WiFiAdapter() : null;
        }

        /// <summary>The report then holds the networks in reach.</summary>
        public Task ScanAsync()
        {
            NetworkReport = new WiFiNetworkReport { AvailableNetworks = Radio.Scan() };
            return Task.CompletedTask;
        }

        public Task<WiFiConnectionResult> ConnectAsync(WiFiAvailableNetwork availableNetwork, WiFiReconnectionKind reconnectionKind)
        {
            return ConnectAsync(availableNetwork, reconnectionKind, null);
        }

        /// <summary>Only networks of the last scan can be joined, an open one as it is, any other with its password.</summary>
        public Task<WiFiConnectionResult> ConnectAsync(WiFiAvailableNetwork availableNetwork, WiFiReconnectionKind reconnectionKind, PasswordCredential passwordCredential)
        {
            var joined = NetworkReport.AvailableNetworks.Contains(availableNetwork) &&
                         (availableNetwork.Password.Length == 0 || availableNetwork.Password == passwordCredential?.Password);
            if (joined)
                NetworkAdapter.ConnectedSsid = availableNetwork.Ssid;
            return Task.FromResult(new WiFiConnectionResult(joined ? WiFiConnectionStatus.Success : WiFiConnectionStatus.UnspecifiedFailure));
        }

        public void Disconnect()
        {
            NetworkAdapter.ConnectedSsid = null;
        }
    }
}
