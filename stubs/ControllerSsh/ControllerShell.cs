// Part of the controller stand-in: the controller's shell as the program drives it (logger, date,
// ps | grep, gpascii -2, gather_csv, rm, nohup/killall/pgrep of the machine simulation), answered
// from the simulated controller and the served file tree.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace ControllerSsh
{
    public class ControllerShell
    {
        public const int Exit = -1;

        private readonly SimulatedController _controller;
        private readonly ControllerFiles _files;
        private readonly string _user;

        public ControllerShell(SimulatedController controller, ControllerFiles files, string user)
        {
            _controller = controller;
            _files = files;
            _user = user;
        }

        public string Prompt => $"{_user}@controller:~# ";

        /// <summary>Runs one command line; returns its exit status, or Exit when the session is to end.</summary>
        public int Run(string line, TextWriter output)
        {
            line = line.Trim();
            if (line.StartsWith("(") && line.EndsWith(")")) line = line.Substring(1, line.Length - 2).Trim();
            if (line.Length == 0) return 0;
            line = Regex.Replace(line, @"\$\(pgrep (\S+)\)", m => string.Join(" ", Pids(m.Groups[1].Value)));

            var pipeline = line.Split('|').Select(p => p.Trim()).ToArray();
            if (pipeline.Length == 2 && pipeline[1].StartsWith("grep "))
            {
                var pattern = new Regex(Words(pipeline[1])[1]);
                var captured = new StringWriter();
                Run(pipeline[0], captured, pipeline);
                foreach (var l in captured.ToString().Split('\n').Where(l => l.Length > 0 && pattern.IsMatch(l)))
                    output.WriteLine(l);
                return 0;
            }
            return Run(line, output, pipeline);
        }

        private int Run(string line, TextWriter output, string[] pipeline)
        {
            var words = Words(line);
            var program = words[0];
            switch (program)
            {
                case "logger":
                    var message = new List<string>();
                    for (int i = 1; i < words.Count; i++)
                    {
                        if (words[i] == "-p" || words[i] == "-t") i++;
                        else if (!words[i].StartsWith("-")) message.Add(words[i]);
                    }
                    _files.Append("/var/log/messages", $"{_controller.Now.ToString("MMM dd HH:mm:ss", CultureInfo.InvariantCulture)} controller {_user}: {string.Join(" ", message)}\n");
                    return 0;
                case "date":
                    var set = words.Skip(1).FirstOrDefault(w => w.StartsWith("--set=") || w.StartsWith("-s"));
                    if (set != null)
                    {
                        var text = set.StartsWith("--set=") ? set.Substring(6) : words.Last();
                        if (!DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, out var time))
                        {
                            output.WriteLine($"date: invalid date '{text}'");
                            return 1;
                        }
                        _controller.SetClock(time);
                    }
                    output.WriteLine(_controller.Now.ToString("ddd MMM d HH:mm:ss yyyy", CultureInfo.InvariantCulture));
                    return 0;
                case "ps":
                    output.WriteLine("USER       PID COMMAND");
                    foreach (var p in _controller.Processes)
                        output.WriteLine($"{_user,-8} {p.Key,5} {p.Value}");
                    foreach (var p in pipeline)
                        output.WriteLine($"{_user,-8} {"",5} {p}");
                    return 0;
                case "pgrep":
                    var pids = Pids(words[1]).ToList();
                    pids.ForEach(pid => output.WriteLine(pid));
                    return pids.Count > 0 ? 0 : 1;
                case "echo":
                    output.WriteLine(string.Join(" ", words.Skip(1)));
                    return 0;
                case "nohup":
                    var started = words[1];
                    if (_controller.Start(started.Split('/').Last())) return 0;
                    output.WriteLine($"nohup: failed to run command '{started}': No such file or directory");
                    return 127;
                case "killall":
                    if (_controller.Kill(words[1])) return 0;
                    output.WriteLine($"{words[1]}: no process found");
                    return 1;
                case "rm":
                    if (_files.Delete(words.Last())) return 0;
                    output.WriteLine($"rm: cannot remove '{words.Last()}': No such file or directory");
                    return 1;
                case "reboot":
                case "exit":
                    return Exit;
            }
            if (program.EndsWith("gather_csv"))
            {
                var file = words.SkipWhile(w => w != "-u").Skip(1).FirstOrDefault();
                if (file == null)
                {
                    output.WriteLine("gather_csv: -u file expected");
                    return 1;
                }
                _files.Write(file, string.Concat(_controller.Gather().Select(l => l + "\n")));
                return 0;
            }
            output.WriteLine($"-sh: {program}: command not found");
            return 127;
        }

        private IEnumerable<int> Pids(string program)
        {
            return _controller.Processes.Where(p => p.Value == program).Select(p => p.Key);
        }

        /// <summary>The words of a command line; quotes group, and redirections and a trailing &amp; are dropped.</summary>
        private static List<string> Words(string line)
        {
            var words = new List<string>();
            var skipTarget = false;
            foreach (Match m in Regex.Matches(line, @"(?:'[^']*'|""[^""]*""|[^\s'""])+"))
            {
                var w = Regex.Replace(m.Value, @"'([^']*)'|""([^""]*)""", x => x.Groups[1].Value + x.Groups[2].Value);
                if (skipTarget) { skipTarget = false; continue; }
                if (w == "&") continue;
                if (w == ">" || w == ">>" || w == "&>" || w == "2>") { skipTarget = true; continue; }
                if (w.StartsWith(">") || w.StartsWith("&>") || w.StartsWith("2>")) continue;
                words.Add(w);
            }
            return words;
        }

        /// <summary>
        /// The interactive shell on a terminal: echoes what is typed, answers each line, and after
        /// "gpascii -2" hands each line to the controller (echo, reply, then ACK) until Ctrl-C.
        /// </summary>
        public void Interact(Stream terminal)
        {
            var output = new StreamWriter(terminal, Encoding.ASCII) { AutoFlush = true, NewLine = "\r\n" };
            output.Write(Prompt);
            var gpascii = false;
            var line = new StringBuilder();
            var buffer = new byte[1024];
            var lastWasCr = false;
            int count;
            while ((count = terminal.Read(buffer, 0, buffer.Length)) > 0)
            {
                for (int i = 0; i < count; i++)
                {
                    var c = (char)buffer[i];
                    if (c == '\n' && lastWasCr) { lastWasCr = false; continue; }
                    lastWasCr = c == '\r';
                    if (c == '\x03' && gpascii)
                    {
                        gpascii = false;
                        line.Clear();
                        output.Write("^C\r\n" + Prompt);
                    }
                    else if (c != '\r' && c != '\n')
                    {
                        line.Append(c);
                    }
                    else
                    {
                        var text = line.ToString();
                        line.Clear();
                        output.Write(text + "\r\n");
                        if (gpascii)
                        {
                            output.Write((_controller.GpAscii(text) ?? string.Empty) + "\x06");
                        }
                        else if (text.Trim() == "gpascii -2")
                        {
                            gpascii = true;
                            output.Write("gpascii: controller ready\r\n");
                        }
                        else
                        {
                            var result = new StringWriter { NewLine = "\r\n" };
                            if (Run(text, result) == Exit) return;
                            output.Write(result.ToString() + Prompt);
                        }
                    }
                }
            }
        }
    }
}
