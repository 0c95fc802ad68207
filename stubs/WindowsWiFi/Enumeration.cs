// Stand-in for Windows.Devices.Enumeration (UWP, not on Mono or any package registry):
// the device list of this machine: a Wi-Fi adapter while its networks file is there (see WiFi.cs), nothing else.
using System.Collections.Generic;
using System.Threading.Tasks;
using Windows.Devices.WiFi;

namespace Windows.Devices.Enumeration
{
    public class DeviceInformation
    {
        internal DeviceInformation(string id)
        {
            Id = id;
        }

        public string Id { get; }

        /// <summary>The devices that match selector: the Wi-Fi adapter, where there is one.</summary>
        public static Task<IReadOnlyList<DeviceInformation>> FindAllAsync(string selector)
        {
            var adapter = selector == WiFiAdapter.Selector && Radio.IsPresent;
            return Task.FromResult<IReadOnlyList<DeviceInformation>>(adapter ? new[] { new DeviceInformation(@"\\?\PCI#WLAN#0") } : new DeviceInformation[0]);
        }
    }
}
