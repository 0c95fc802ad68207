// The controller stand-in (the real motion controller is a device): an SSH endpoint on 127.0.0.1
// in front of 002's simulated controller. Usage:
//   mono ControllerSsh.exe --user root --password PASSWORD [--port 22] [--root folder] [--simulator-port 0] [--synsim]
using System;
using System.Collections.Generic;

namespace ControllerSsh
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            var options = new Dictionary<string, string>();
            for (int i = 0; i < args.Length; i++)
                options[args[i]] = i + 1 < args.Length && !args[i + 1].StartsWith("--") ? args[++i] : "true";
            if (!options.ContainsKey("--user") || !options.ContainsKey("--password"))
            {
                Console.Error.WriteLine("usage: ControllerSsh --user NAME --password PASSWORD [--port 22] [--root folder] [--simulator-port 0] [--synsim]");
                return 2;
            }
            string Option(string name, string value) => options.TryGetValue(name, out var given) ? given : value;

            var files = new ControllerFiles(Option("--root", "controller"));
            // The simulated controller reads its machine (Simulator/imm.xml) and setup beside the program.
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory;
            var controller = new SimulatedController(int.Parse(Option("--simulator-port", "0")), options.ContainsKey("--synsim"));
            controller.LoadProject(files.Local(SimulatedController.PlcPrograms));
            var endpoint = new SshEndpoint(controller, files, options["--user"], options["--password"]);
            var port = int.Parse(Option("--port", "22"));
            var listening = endpoint.Listen(port);
            Console.WriteLine($"Controller stand-in listening on 127.0.0.1:{port}, files in {files.Root}");
            listening.Wait();
            controller.Stop();
            return 0;
        }
    }
}
