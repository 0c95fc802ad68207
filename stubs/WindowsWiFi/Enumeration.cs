// Stand-in for Windows.Devices.Enumeration (UWP, not on Mono or any package registry):
// the device list of this machine, which has no Wi-Fi adapter.
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Windows.Devices.Enumeration
{
    public class DeviceInformation
    {
        internal DeviceInformation(string id)
        {
            Id = id;
        }

        public string Id { get; }

        /// <summary>The devices that match selector: none here.</summary>
        public static Task<IReadOnlyList<DeviceInformation>> FindAllAsync(string selector)
        {
            return Task.FromResult<IReadOnlyList<DeviceInformation>>(new DeviceInformation[0]);
        }
    }
}
