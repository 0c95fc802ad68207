// Stand-in for Windows.Devices.WiFi (UWP, not on Mono or any package registry): Wi-Fi adapters are
// only those the device list holds, and on this machine it holds none.
using System;
using System.Collections.Generic;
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
    }

    public class WiFiNetworkReport
    {
        public IReadOnlyList<WiFiAvailableNetwork> AvailableNetworks { get; internal set; } = new WiFiAvailableNetwork[0];
    }

    public class WiFiAdapter
    {
        private const string Selector = "WiFiAdapter";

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

        /// <summary>No radio is behind the stand-in, so a scan finds no networks.</summary>
        public Task ScanAsync()
        {
            NetworkReport = new WiFiNetworkReport();
            return Task.CompletedTask;
        }

        public Task<WiFiConnectionResult> ConnectAsync(WiFiAvailableNetwork availableNetwork, WiFiReconnectionKind reconnectionKind)
        {
            return ConnectAsync(availableNetwork, reconnectionKind, null);
        }

        /// <summary>Only networks of the last scan can be joined; with no radio there are none.</summary>
        public Task<WiFiConnectionResult> ConnectAsync(WiFiAvailableNetwork availableNetwork, WiFiReconnectionKind reconnectionKind, PasswordCredential passwordCredential)
        {
            var found = NetworkReport.AvailableNetworks.Contains(availableNetwork);
            return Task.FromResult(new WiFiConnectionResult(found ? WiFiConnectionStatus.Success : WiFiConnectionStatus.UnspecifiedFailure));
        }

        public void Disconnect()
        {
        }
    }
}
