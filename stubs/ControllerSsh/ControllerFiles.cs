// Part of the controller stand-in: the controller's file system, kept in a folder of this machine.
// Controller paths ("/var/ftp/...") map below that folder; relative ones start at the login's home.
using System;
using System.IO;

namespace ControllerSsh
{
    public class ControllerFiles
    {
        public const string Home = "/root";

        public ControllerFiles(string root)
        {
            Root = Path.GetFullPath(root);
            Directory.CreateDirectory(Local(Home));
            // The controller's starting files, where the root does not hold them yet.
            var start = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Controller");
            if (Directory.Exists(start))
                foreach (var file in Directory.GetFiles(start, "*", SearchOption.AllDirectories))
                {
                    var local = Path.Combine(Root, file.Substring(start.Length + 1));
                    Directory.CreateDirectory(Path.GetDirectoryName(local));
                    if (!File.Exists(local)) File.Copy(file, local);
                }
        }

        public string Root { get; }

        /// <summary>The controller path in canonical form: absolute, no "." or ".."; relative ones start at cwd.</summary>
        public static string Canonical(string path, string cwd = Home)
        {
            if (string.IsNullOrEmpty(path)) path = ".";
            if (!path.StartsWith("/")) path = cwd + "/" + path;
            var parts = new System.Collections.Generic.List<string>();
            foreach (var part in path.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries))
            {
                if (part == ".") continue;
                if (part == "..") { if (parts.Count > 0) parts.RemoveAt(parts.Count - 1); continue; }
                parts.Add(part);
            }
            return "/" + string.Join("/", parts);
        }

        /// <summary>Where a controller path lies on this machine; never outside Root.</summary>
        public string Local(string path)
        {
            return Path.Combine(Root, Canonical(path).Substring(1).Replace('/', Path.DirectorySeparatorChar));
        }

        public void Write(string path, string text)
        {
            var local = Local(path);
            Directory.CreateDirectory(Path.GetDirectoryName(local));
            File.WriteAllText(local, text);
        }

        public void Append(string path, string text)
        {
            var local = Local(path);
            Directory.CreateDirectory(Path.GetDirectoryName(local));
            File.AppendAllText(local, text);
        }

        public bool Delete(string path)
        {
            var local = Local(path);
            if (!File.Exists(local)) return false;
            File.Delete(local);
            return true;
        }
    }
}
