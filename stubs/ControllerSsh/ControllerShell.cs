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
    /// <summary>
    /// Answers command lines as the controller's shell would for the program that drives it. Run
    /// splits a line on &amp;&amp; and ||, treats a two-stage pipe into grep specially, and sends
    /// each command to the simulated controller or to the file tree. Interact adds echo and
    /// prompts, and after gpascii -2 it hands each line to the controller until Ctrl-C.
    /// </summary>
    public class ControllerShell
    {
        public const int Exit = -1;

        private readonly SimulatedController _controller;
        private readonly ControllerFiles _files;
        private readonly string _user;
        private string _cwd = ControllerFiles.Home;
        private int? _exit;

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
            return RunList(line, output, new string[0]);
        }

        /// <summary>A line of commands joined by &amp;&amp; and ||; args are a script's $1, $2, ….</summary>
        private int RunList(string line, TextWriter output, IList<string> args)
        {
            line = line.Trim();
            if (line.StartsWith("(") && line.EndsWith(")")) line = line.Substring(1, line.Length - 2).Trim();
            if (line.Length == 0 || line.StartsWith("#")) return 0;
            line = Regex.Replace(line, @"\$\(pgrep (\S+)\)", m => string.Join(" ", Pids(m.Groups[1].Value)));
            line = Regex.Replace(line, @"\$(\d|@)", m => m.Groups[1].Value == "@" ? string.Join(" ", args) :
                int.Parse(m.Groups[1].Value) - 1 < args.Count && m.Groups[1].Value != "0" ? args[int.Parse(m.Groups[1].Value) - 1] : string.Empty);

            // Only && and || separate commands here, so a line joined by ; stays one command,
            // where a real shell would run it as several.
            var parts = Regex.Split(line, @"(&&|\|\|)(?=(?:[^'""]*['""][^'""]*['""])*[^'""]*$)");
            var status = RunPipeline(parts[0], output);
            for (int i = 1; i + 1 < parts.Length && status != Exit && _exit == null; i += 2)
                if ((parts[i] == "&&") == (status == 0)) status = RunPipeline(parts[i + 1], output);
            return status;
        }

        private int RunPipeline(string line, TextWriter output)
        {
            var pipeline = line.Split('|').Select(p => p.Trim()).ToArray();
            // Only a two-stage pipeline ending in grep is run this way. Its pattern is a .NET
            // regular expression, and the status is 0 even when no line matches, where grep
            // returns 1.
            if (pipeline.Length == 2 && pipeline[1].StartsWith("grep "))
            {
                var pattern = new Regex(Words(pipeline[1])[1]);
                var captured = new StringWriter();
                Run(pipeline[0], captured, pipeline);
                foreach (var l in captured.ToString().Split('\n').Where(l => l.Length > 0 && pattern.IsMatch(l)))
                    output.WriteLine(l);
                return 0;
            }
            return Run(line.Trim(), output, pipeline);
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
                    // Options such as -n are printed as words, unlike echo, which takes -n to drop
                    // the trailing newline.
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
                    // Flags are ignored, so rm -f on a missing file prints the error and returns
                    // 1, where rm -f stays silent and returns 0.
                    if (_files.Delete(Absolute(words.Last()))) return 0;
                    output.WriteLine($"rm: cannot remove '{words.Last()}': No such file or directory");
                    return 1;
                case "exit":
                    _exit = words.Count > 1 ? int.Parse(words[1]) : 0;
                    return _exit.Value;
                case "reboot":
                    _controller.Reboot(_files.Local(SimulatedController.PlcPrograms));
                    return Exit;
                case "cd":
                    var dir = Absolute(words.Count > 1 ? words[1] : ControllerFiles.Home);
                    if (!Directory.Exists(_files.Local(dir)))
                    {
                        output.WriteLine($"-sh: cd: {words[1]}: No such file or directory");
                        return 1;
                    }
                    _cwd = dir;
                    return 0;
                case "tar":
                    if (words.Count < 3 || !words[1].Contains("x") || !words[1].EndsWith("f"))
                    {
                        output.WriteLine("tar: only -xf FILE is supported");
                        return 2;
                    }
                    var archive = _files.Local(Absolute(words[2]));
                    if (!File.Exists(archive))
                    {
                        output.WriteLine($"tar: {words[2]}: Cannot open: No such file or directory");
                        return 2;
                    }
                    using (var stream = File.OpenRead(archive))
                    using (var tar = ICSharpCode.SharpZipLib.Tar.TarArchive.CreateInputTarArchive(stream, Encoding.UTF8))
                        tar.ExtractContents(_files.Local(_cwd));
                    return 0;
                case "sh":
                    return RunScript(words, output);
                case "md5sum":
                    return CheckSums(words, output);
            }
            if (program.EndsWith("gather_csv"))
            {
                var file = words.SkipWhile(w => w != "-u").Skip(1).FirstOrDefault();
                if (file == null)
                {
                    output.WriteLine("gather_csv: -u file expected");
                    return 1;
                }
                _files.Write(Absolute(file), string.Concat(_controller.Gather().Select(l => l + "\n")));
                return 0;
            }
            output.WriteLine($"-sh: {program}: command not found");
            return 127;
        }

        /// <summary>A script's lines in order; its status is that of the last command or of exit.</summary>
        private int RunScript(List<string> words, TextWriter output)
        {
            var script = _files.Local(Absolute(words[1]));
            if (!File.Exists(script))
            {
                output.WriteLine($"sh: 0: cannot open {words[1]}: No such file");
                return 2;
            }
            var status = 0;
            foreach (var line in File.ReadAllLines(script))
            {
                status = RunList(line, output, words.Skip(2).ToList());
                // The controller goes down after a reboot; the script ends there.
                if (status == Exit) return 0;
                if (_exit != null) break;
            }
            status = _exit ?? status;
            _exit = null;
            return status;
        }

        /// <summary>md5sum -c FILE: each "hash  path" line checked against the file's MD5.</summary>
        private int CheckSums(List<string> words, TextWriter output)
        {
            var list = _files.Local(Absolute(words.Last()));
            if (words.Count < 3 || words[1] != "-c" || !File.Exists(list))
            {
                output.WriteLine($"md5sum: {words.Last()}: No such file or directory");
                return 1;
            }
            var failed = 0;
            using (var md5 = System.Security.Cryptography.MD5.Create())
            {
                foreach (var entry in File.ReadAllLines(list).Where(l => l.Length > 34))
                {
                    var path = entry.Substring(34);
                    var local = _files.Local(Absolute(path));
                    var ok = File.Exists(local) && BitConverter.ToString(md5.ComputeHash(File.ReadAllBytes(local))).Replace("-", "").ToLowerInvariant() == entry.Substring(0, 32);
                    output.WriteLine($"{path}: {(ok ? "OK" : "FAILED")}");
                    if (!ok) failed++;
                }
            }
            return failed == 0 ? 0 : 1;
        }

        private string Absolute(string path)
        {
            return ControllerFiles.Canonical(path, _cwd);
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
                            // gpascii is a program of its own: its first line follows the echo once
                            // it has started (the program reads the two lines as two replies).
                            System.Threading.Thread.Sleep(200);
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
