using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Runtime.InteropServices;
using System.Threading.Tasks;
using RALBETO.Framework.Core;
using Windows.Devices.Enumeration;
using Windows.Devices.WiFi;
using Windows.Networking.Connectivity;
using Windows.Security.Credentials;

namespace RALBETO.Framework.WiFi
{
    public class WiFi : IwiFi
    {
        #region Windows API

        [Flags]
        private enum SetWindowPosFlags : uint
        {
            // ReSharper disable InconsistentNaming
            /// <summary>If the calling thread and the thread that owns the window are attached to different input queues, 
            /// the system posts the request to the thread that owns the window. This prevents the calling thread from 
            /// blocking its execution while other threads process the request.</summary>
            /// <remarks>SWP_ASYNCWINDOWPOS</remarks>
            AsynchronousWindowPosition = 0x4000,

            /// <summary>Prevents generation of the WM_SYNCPAINT message.</summary>
            /// <remarks>SWP_DEFERERASE</remarks>
            DeferErase = 0x2000,

            /// <summary>Draws a frame (defined in the window's class description) around the window.</summary>
            /// <remarks>SWP_DRAWFRAME</remarks>
            DrawFrame = 0x0020,

            /// <summary>Applies new frame styles set using the SetWindowLong function. Sends a WM_NCCALCSIZE message to 
            /// the window, even if the window's size is not being changed. If this flag is not specified, WM_NCCALCSIZE 
            /// is sent only when the window's size is being changed.</summary>
            /// <remarks>SWP_FRAMECHANGED</remarks>
            FrameChanged = 0x0020,

            /// <summary>Hides the window.</summary>
            /// <remarks>SWP_HIDEWINDOW</remarks>
            HideWindow = 0x0080,

            /// <summary>Does not activate the window. If this flag is not set, the window is activated and moved to the 
            /// top of either the topmost or non-topmost group (depending on the setting of the hWndInsertAfter 
            /// parameter).</summary>
            /// <remarks>SWP_NOACTIVATE</remarks>
            DoNotActivate = 0x0010,

            /// <summary>Discards the entire contents of the client area. If this flag is not specified, the valid 
            /// contents of the client area are saved and copied back into the client area after the window is sized or 
            /// repositioned.</summary>
            /// <remarks>SWP_NOCOPYBITS</remarks>
            DoNotCopyBits = 0x0100,

            /// <summary>Retains the current position (ignores X and Y parameters).</summary>
            /// <remarks>SWP_NOMOVE</remarks>
            IgnoreMove = 0x0002,

            /// <summary>Does not change the owner window's position in the Z order.</summary>
            /// <remarks>SWP_NOOWNERZORDER</remarks>
            DoNotChangeOwnerZOrder = 0x0200,

            /// <summary>Does not redraw changes. If this flag is set, no repainting of any kind occurs. This applies to 
            /// the client area, the nonclient area (including the title bar and scroll bars), and any part of the parent 
            /// window uncovered as a result of the window being moved. When this flag is set, the application must 
            /// explicitly invalidate or redraw any parts of the window and parent window that need redrawing.</summary>
            /// <remarks>SWP_NOREDRAW</remarks>
            DoNotRedraw = 0x0008,

            /// <summary>Same as the SWP_NOOWNERZORDER flag.</summary>
            /// <remarks>SWP_NOREPOSITION</remarks>
            DoNotReposition = 0x0200,

            /// <summary>Prevents the window from receiving the WM_WINDOWPOSCHANGING message.</summary>
            /// <remarks>SWP_NOSENDCHANGING</remarks>
            DoNotSendChangingEvent = 0x0400,

            /// <summary>Retains the current size (ignores the cx and cy parameters).</summary>
            /// <remarks>SWP_NOSIZE</remarks>
            IgnoreResize = 0x0001,

            /// <summary>Retains the current Z order (ignores the hWndInsertAfter parameter).</summary>
            /// <remarks>SWP_NOZORDER</remarks>
            IgnoreZOrder = 0x0004,

            /// <summary>Displays the window.</summary>
            /// <remarks>SWP_SHOWWINDOW</remarks>
            ShowWindow = 0x0040
            // ReSharper restore InconsistentNaming
        }

        [DllImport("user32.dll", SetLastError = true)]
        static extern bool SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, Int32 X, Int32 Y, Int32 cx, Int32 cy, SetWindowPosFlags uFlags);

        #endregion

        private IReadOnlyList<WiFiAdapter> _adapters;
        private Process _wiFiProcess;
        private bool _connectionStatus;
        private Process[] _remoteProcesses;
        public event IwiFi.ProcessExitedEventHandler ProcessExited;
        public event IwiFi.ConnectionChangedEventHandler ConnectionChanged;

        public async Task<string> GetFirstAdapterAsync()
        {
            if (_adapters == null || _adapters.Count() == 0)
                _adapters = await GetAdaptersAsync();
            if (_adapters == null || _adapters.Count() == 0)
                return string.Empty;
            return _adapters[0].NetworkAdapter.NetworkAdapterId.ToString();
        }

        public async Task<bool> SupportsWiFiAsync()
        {
            try
            {
                var access = await WiFiAdapter.RequestAccessAsync();
                if (access == WiFiAccessStatus.Allowed)
                {
                    return true;
                }
                return false;
            }
            catch (AggregateException ex)
            {
                ex.Handle((x) => { return true; });
                return false;
            }
        }

        public async Task<IReadOnlyList<WiFiAdapter>> GetAdaptersAsync()
        {
            try
            {
                var access = await WiFiAdapter.RequestAccessAsync();
                if (access != WiFiAccessStatus.Allowed)
                    return null;

                var result = await DeviceInformation.FindAllAsync(WiFiAdapter.GetDeviceSelector());

                var listOfAdapters = new List<WiFiAdapter>();
                foreach (var device in result)
                {
                    WiFiAdapter adapter = null;
                    try
                    {
                        adapter = await WiFiAdapter.FromIdAsync(device.Id);
                    }
                    catch
                    {
                        //ignore
                    }
                    if (adapter != null)
                    {
                        listOfAdapters.Add(adapter);
                        adapter = null;
                    }
                }
                _adapters = listOfAdapters.AsReadOnly();
                return _adapters;

            }
            catch (AggregateException ex)
            {
                ex.Handle((x) => { return true; });
                return null;
            }
        }

        public async Task<bool> IsSupportedAsync()
        {
            try
            {
                if (_adapters == null || _adapters.Count() == 0)
                    _adapters = await GetAdaptersAsync();
                return _adapters?.Count > 0;
            }
            catch (AggregateException ex)
            {
                ex.Handle((x) => { return true; });
                return false;
            }
        }

        public async Task<IEnumerable<string>> GetAdaptersNamesAsync()
        {
            if (_adapters == null || _adapters.Count() == 0)
                _adapters = await GetAdaptersAsync();
            var adapterNames = new List<string>();
            if (_adapters != null)
            {
                foreach (var a in _adapters)
                {
                    adapterNames.Add(string.Format("{0}", a.NetworkAdapter.NetworkAdapterId));
                }
            }
            return adapterNames;
        }

        public async Task ScanAsync()
        {
            if (_adapters == null || _adapters.Count() == 0)
                _adapters = await GetAdaptersAsync();
            if (_adapters != null && _adapters.Count() > 0)
                await _adapters[0].ScanAsync();
        }

        public async Task<ConnectionProfile> GetConnectionAsync(WiFiAdapter adapter)
        {
            return await adapter.NetworkAdapter.GetConnectedProfileAsync();
        }
        public bool IsConnected()
        {
            return _connectionStatus;
        }
        public bool IsConnected(ConnectionProfile profile, WiFiAvailableNetwork availableNetwork)
        {
            var connlevel = "Not Connected";
            string ssid = null;
            if (profile != null && profile.IsWlanConnectionProfile && profile.WlanConnectionProfileDetails != null)
            {
                ssid = profile.WlanConnectionProfileDetails.GetConnectedSsid();
            }
            _DebugWriteLine("Connection ssid='" + ssid + "'");
            if (!string.IsNullOrEmpty(ssid))
            {
                if (ssid.Equals(availableNetwork.Ssid))
                {
                    connlevel = profile.GetNetworkConnectivityLevel().ToString();
                }
            }
            _DebugWriteLine("Connection level='" + connlevel + "'");
            return connlevel != "Not Connected";
        }

        public IEnumerable<string> GetAvailableNetworkNames(string adapter)
        {
            return GetAvailableNetworkNames(_adapters.First((g) => g.NetworkAdapter.NetworkAdapterId.ToString() == adapter));
        }

        public IEnumerable<string> GetAvailableNetworkNames(WiFiAdapter adapter)
        {
            var report = adapter.NetworkReport;

            var networkGroups = from n in report.AvailableNetworks
                                where !string.IsNullOrEmpty(n.Ssid)
                                group n by n.Ssid
                into g
                                orderby g.Key
                                select g;
            foreach (var networkGroup in networkGroups)
            {
                yield return networkGroup.First().Ssid;
            }
        }
        public IEnumerable<WiFiAvailableNetwork> GetAvailableNetworks(WiFiAdapter adapter)
        {
            var report = adapter.NetworkReport;

            var networkGroups = from n in report.AvailableNetworks
                                where !string.IsNullOrEmpty(n.Ssid)
                                group n by n.Ssid
                into g
                                orderby g.Key
                                select g;
            foreach (var network in networkGroups.SelectMany(g => g.Select(s => s)))
            {
                yield return network;
            }
        }

        public async Task<string> TestAsync()
        {
            return await Task.Run(() =>
            {
                System.Threading.Thread.Sleep(3000);
                return "Robin";
            });
        }

        public async Task DisconnectAsync(string adapter)
        {
            if (!_connectionStatus)
                return;
            if (_adapters == null || _adapters.Count() == 0)
                _adapters = await GetAdaptersAsync();
            _adapters.First((g) => g.NetworkAdapter.NetworkAdapterId.ToString() == adapter).Disconnect();
            _DebugWriteLine("Disconnect");
            _connectionStatus = false;
            ConnectionChanged?.Invoke(IsConnected());
            _DebugWriteLine(string.Format("ConnectionChanged({0})", IsConnected()));
        }
        #region TEST
        public void Disconnect(WiFiAdapter adapter)
        {
            try
            {
                if (!_connectionStatus)
                    return;
                adapter.Disconnect();
                _connectionStatus = false;
                ConnectionChanged?.Invoke(IsConnected());
            }
            catch
            {
                //ignore
            }
        }
        #endregion

        public async Task<bool> ConnectAsync(string availableNetwork, string adapter, string password)
        {
            var firstAdapter = _adapters.First((g) => g.NetworkAdapter.NetworkAdapterId.ToString() == adapter);
            var network =
                firstAdapter.NetworkReport.AvailableNetworks.FirstOrDefault((g) => g.Ssid == availableNetwork);
            if (network == null)
                return false;

            return await ConnectAsync(network, firstAdapter, password);
        }

        public async Task<bool> ConnectAsync(WiFiAvailableNetwork availableNetwork, WiFiAdapter adapter, string password)
        {
            var reconnectionKind = WiFiReconnectionKind.Manual;
            WiFiConnectionResult result;
            if (availableNetwork.SecuritySettings.NetworkAuthenticationType == NetworkAuthenticationType.Open80211 && availableNetwork.SecuritySettings.NetworkEncryptionType == NetworkEncryptionType.None)
            {
                result = await adapter.ConnectAsync(availableNetwork, reconnectionKind);
            }
            else
            {
                PasswordCredential credential = new PasswordCredential();
                credential.Password = password;
                result = await adapter.ConnectAsync(availableNetwork, reconnectionKind, credential);
            }

            _connectionStatus = result.ConnectionStatus == WiFiConnectionStatus.Success;
            ConnectionChanged?.Invoke(IsConnected());
            return IsConnected();
        }

        public void ProcessStart(string processName, string monitorName = null)
        {
            if (_wiFiProcess != null)
                return;

            _wiFiProcess = Process.Start(processName);
            Task.Run(() =>
            {
                var found = false;
                while (true)
                {
                    _remoteProcesses = Process.GetProcessesByName(monitorName ?? System.IO.Path.GetFileNameWithoutExtension(processName));
                    int count = _remoteProcesses != null ? _remoteProcesses.Count() : 0;
                    if (!found)
                    {
                        if (count > 0)
                        {
                            found = true;
                            _DebugWriteLine(string.Format("Found {0} instances of {1}", count, monitorName));
                            var p = _remoteProcesses[0];
                            var handle = p.MainWindowHandle;
                            SetWindowPos(handle, ((IntPtr)(-1)), 0, 0, 0, 0, SetWindowPosFlags.ShowWindow | SetWindowPosFlags.IgnoreMove | SetWindowPosFlags.IgnoreResize);
                        }
                        }
                    else
                    {
                        if(count == 0)
                        {
                            _wiFiProcess = null;
                            ProcessExited?.Invoke(monitorName == null ? processName : monitorName);
                            break;
                        }
                    }
                    System.Threading.Thread.Sleep(100);
                }
            });

        }

        public void EndProcess()
        {
            ProcessExited?.Invoke("WiFi");
            if (_remoteProcesses == null || _remoteProcesses.Count() == 0)
                return;
            try
            {
                foreach (var p in _remoteProcesses)
                {
                    try
                    {
                        p.Kill();
                        p.Dispose();
                    }
                    catch
                    {
                        //ignore
                    }
                }
                _remoteProcesses = null;
            }
            catch (Exception ex)
            {
                _DebugWriteLine("Error! " + ex.Message);
            }
        }
        void _DebugWriteLine(string msg)
        {
#if MCEDEBUG
			System.Diagnostics.Debug.WriteLine("-=- " +  msg);
#endif
        }
    }
}
