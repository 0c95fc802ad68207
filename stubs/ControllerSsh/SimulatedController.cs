// Part of the controller stand-in (the real controller is a device): the controller behind the SSH
// endpoint is 002's own simulated controller, run in this process, plus the little process table
// and clock the shell commands read.
using System;
using System.Collections.Generic;
using System.Linq;
using obroRa.Networking;
using RALBETO.Framework.Networking;

namespace ControllerSsh
{
    public class SimulatedController
    {
        // The controller-side molding-machine simulation; while it does not run, the machine makes no cycle.
        public const string MachineSimulation = "synsim.out";
        // The controller program that the gpascii and gather commands reach.
        public const string ControllerProgram = "synfsave.out";
        // Where the controller's project keeps its PLC programs.
        public const string PlcPrograms = "/var/ftp/usrflash/Project/PMAC Script Language/PLC Programs";

        private readonly SimulatorServer _server;
        private readonly Client _gatherKey;
        private readonly object _lock = new object();
        private readonly Dictionary<int, string> _processes = new Dictionary<int, string>();
        private int _nextPid = 1000;
        private TimeSpan _clockOffset = TimeSpan.Zero;

        public SimulatedController(int simulatorPort, bool machineRunning)
        {
            _server = new SimulatorServer { Port = simulatorPort };
            _server.Start();
            // The simulator loads its machine and setup on its own thread, then attaches the machine.
            while (_server.State == RALBETO.Framework.Threading.CoreThread.ThreadState.Starting) System.Threading.Thread.Sleep(50);
            if (_server.State != RALBETO.Framework.Threading.CoreThread.ThreadState.Running)
                throw new InvalidOperationException("The simulated controller did not start (imm.xml and the setup must be beside the program).");
            System.Threading.Thread.Sleep(500);
            _gatherKey = new Client(_server);
            Start(ControllerProgram);
            _server.Imm.InjectionInhibit = true;
            if (machineRunning) Start(MachineSimulation);
        }

        public DateTime Now => DateTime.Now + _clockOffset;

        /// <summary>Raised by a restart: the controller goes down, so its connections end.</summary>
        public event Action Rebooted;

        public void SetClock(DateTime time)
        {
            _clockOffset = time - DateTime.Now;
        }

        /// <summary>One gpascii line; null when the controller rejects it.</summary>
        public string GpAscii(string line)
        {
            // The live controller's program keeps its EtherCAT data in Sys.Ddata[n]; the simulated
            // controller keeps the same data as ECAT[0].IO[n].Data.
            line = System.Text.RegularExpressions.Regex.Replace(line, @"\bsys\.ddata\[(\d+)\]", "ECAT[0].IO[$1].Data", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            lock (_lock) return _server.Controller.ProcessGpAsciiCommand(line);
        }

        /// <summary>The gathered samples, one space-separated line each.</summary>
        public IEnumerable<string> Gather()
        {
            lock (_lock)
            {
                var lines = new List<string>();
                var packet = _server.ProcessClientPacket(_gatherKey, new GatherPacket(0, GatherPacket.Command.Generate)) as GatherPacket;
                while (packet != null && !string.IsNullOrEmpty(packet.Line))
                {
                    lines.Add(packet.Line);
                    packet = _server.ProcessClientPacket(_gatherKey, new GatherPacket(0, GatherPacket.Command.GetNext)) as GatherPacket;
                }
                return lines;
            }
        }

        public IList<KeyValuePair<int, string>> Processes
        {
            get { lock (_lock) return _processes.ToList(); }
        }

        /// <summary>Starts a program the controller has; false for any other.</summary>
        public bool Start(string program)
        {
            lock (_lock)
            {
                if (program != MachineSimulation && program != ControllerProgram) return false;
                _processes.Add(_nextPid++, program);
                if (program == MachineSimulation) _server.Imm.InjectionInhibit = false;
                return true;
            }
        }

        /// <summary>Ends every process of the program; false when none ran.</summary>
        public bool Kill(string program)
        {
            lock (_lock)
            {
                var pids = _processes.Where(p => p.Value == program).Select(p => p.Key).ToList();
                pids.ForEach(pid => _processes.Remove(pid));
                if (pids.Count > 0 && program == MachineSimulation) _server.Imm.InjectionInhibit = true;
                return pids.Count > 0;
            }
        }

        /// <summary>A restart: the machine simulation ends, the clock goes back to this machine's, and the project loads.</summary>
        public void Reboot(string plcFolder)
        {
            Kill(MachineSimulation);
            _clockOffset = TimeSpan.Zero;
            LoadProject(plcFolder);
            Rebooted?.Invoke();
        }

        /// <summary>
        /// The controller's start: the installed project's PLC programs (in plcFolder) make their
        /// P-variable settings (p454, the firmware version an update brings); "$" marks a hexadecimal value.
        /// </summary>
        public void LoadProject(string plcFolder)
        {
            if (!System.IO.Directory.Exists(plcFolder)) return;
            foreach (var file in System.IO.Directory.GetFiles(plcFolder, "*.plc"))
                foreach (System.Text.RegularExpressions.Match m in System.Text.RegularExpressions.Regex.Matches(System.IO.File.ReadAllText(file), @"^\s*[pP](\d+)\s*=\s*(\$[0-9A-Fa-f]+|-?[\d.]+)\s*$", System.Text.RegularExpressions.RegexOptions.Multiline))
                {
                    var value = m.Groups[2].Value;
                    GpAscii($"p{m.Groups[1].Value}={(value.StartsWith("$") ? Convert.ToInt64(value.Substring(1), 16).ToString() : value)}");
                }
        }

        public void Stop()
        {
            _server.Stop();
        }
    }
}
