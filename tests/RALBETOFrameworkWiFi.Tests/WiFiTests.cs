using System.IO;
using System.Reflection;
using RALBETO.Framework.Core;
using Xunit;

namespace RALBETO.Framework.WiFi.Tests
{
    public class WiFiTests
    {
        // The plug-in, loaded the way the main program loads it, reports no Wi-Fi on a machine without an adapter.
        [Fact]
        public void PluginLoadedByNameReportsNoWiFiWithoutAdapter()
        {
            var path = Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "RALBETO.Framework.WiFi.dll");
            var wiFi = Assembly.LoadFrom(path).CreateInstance("RALBETO.Framework.WiFi.WiFi") as IwiFi;

            Assert.NotNull(wiFi);
            Assert.False(wiFi.SupportsWiFiAsync().Result);
            Assert.Equal(string.Empty, wiFi.GetFirstAdapterAsync().Result);
            Assert.False(wiFi.IsConnected());
        }
    }
}
