// Part of the controller stand-in: the "sftp" subsystem (protocol version 3, the requests SSH.NET's
// SftpClient sends to read, write, list, rename and remove files) over the controller's file tree.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace ControllerSsh
{
    public class SftpSubsystem
    {
        private const byte Init = 1, Version = 2, Open = 3, Close = 4, Read = 5, WriteFile = 6, Lstat = 7, Fstat = 8,
            Setstat = 9, Fsetstat = 10, Opendir = 11, Readdir = 12, Remove = 13, Mkdir = 14, Rmdir = 15, Realpath = 16,
            Stat = 17, Rename = 18, Status = 101, Handle = 102, Data = 103, Name = 104, Attrs = 105;
        private const uint Ok = 0, Eof = 1, NoSuchFile = 2, Failure = 4, Unsupported = 8;
        private const uint ReadFlag = 1, WriteFlag = 2, AppendFlag = 4, CreateFlag = 8, TruncateFlag = 0x10, ExclusiveFlag = 0x20;

        private readonly ControllerFiles _files;
        private readonly Dictionary<string, object> _handles = new Dictionary<string, object>();
        private int _nextHandle;

        public SftpSubsystem(ControllerFiles files)
        {
            _files = files;
        }

        /// <summary>Answers requests until the client closes the channel.</summary>
        public void Serve(Stream channel)
        {
            try
            {
                while (true)
                {
                    var length = ReadUInt32(channel);
                    var packet = new Reader(ReadExactly(channel, (int)length));
                    var reply = Answer(packet);
                    channel.Write(reply, 0, reply.Length);
                    channel.Flush();
                }
            }
            catch (EndOfStreamException)
            {
            }
            finally
            {
                foreach (var open in _handles.Values.OfType<FileStream>()) open.Dispose();
            }
        }

        private byte[] Answer(Reader packet)
        {
            var type = packet.Byte();
            if (type == Init) return new Writer(Version).UInt32(3).Packet();
            var id = packet.UInt32();
            try
            {
                switch (type)
                {
                    case Realpath:
                        var path = ControllerFiles.Canonical(packet.String());
                        return new Writer(Name).UInt32(id).UInt32(1).String(path).String(path).Attributes(null).Packet();
                    case Stat:
                    case Lstat:
                        var local = _files.Local(packet.String());
                        if (!File.Exists(local) && !Directory.Exists(local)) return StatusReply(id, NoSuchFile, "No such file");
                        return new Writer(Attrs).UInt32(id).Attributes(local).Packet();
                    case Fstat:
                        return new Writer(Attrs).UInt32(id).Attributes(((FileStream)_handles[packet.String()]).Name).Packet();
                    case Open:
                        return OpenFile(id, packet.String(), packet.UInt32());
                    case Opendir:
                        var dir = _files.Local(packet.String());
                        if (!Directory.Exists(dir)) return StatusReply(id, NoSuchFile, "No such directory");
                        return NewHandle(id, new Queue<string>(Directory.EnumerateFileSystemEntries(dir)));
                    case Readdir:
                        var entries = (Queue<string>)_handles[packet.String()];
                        if (entries.Count == 0) return StatusReply(id, Eof, "End of directory");
                        var names = new Writer(Name).UInt32(id).UInt32((uint)entries.Count);
                        while (entries.Count > 0)
                        {
                            var entry = entries.Dequeue();
                            // The long name here is only the bare file name, whereas SFTP version
                            // 3 recommends an ls -l style line in that field.
                            names.String(Path.GetFileName(entry)).String(Path.GetFileName(entry)).Attributes(entry);
                        }
                        return names.Packet();
                    case Read:
                        var stream = (FileStream)_handles[packet.String()];
                        stream.Position = (long)packet.UInt64();
                        var buffer = new byte[Math.Min(packet.UInt32(), 64 * 1024)];
                        var count = stream.Read(buffer, 0, buffer.Length);
                        if (count == 0) return StatusReply(id, Eof, "End of file");
                        return new Writer(Data).UInt32(id).Bytes(buffer, count).Packet();
                    case WriteFile:
                        var target = (FileStream)_handles[packet.String()];
                        target.Position = (long)packet.UInt64();
                        var data = packet.Bytes();
                        target.Write(data, 0, data.Length);
                        return StatusReply(id, Ok, "Success");
                    case Close:
                        var handle = packet.String();
                        (_handles[handle] as IDisposable)?.Dispose();
                        _handles.Remove(handle);
                        return StatusReply(id, Ok, "Success");
                    case Remove:
                        return _files.Delete(packet.String()) ? StatusReply(id, Ok, "Success") : StatusReply(id, NoSuchFile, "No such file");
                    case Mkdir:
                        Directory.CreateDirectory(_files.Local(packet.String()));
                        return StatusReply(id, Ok, "Success");
                    case Rmdir:
                        Directory.Delete(_files.Local(packet.String()));
                        return StatusReply(id, Ok, "Success");
                    case Rename:
                        var from = _files.Local(packet.String());
                        var to = _files.Local(packet.String());
                        if (Directory.Exists(from)) Directory.Move(from, to); else File.Move(from, to);
                        return StatusReply(id, Ok, "Success");
                    // This stub answers attribute changes with success but changes nothing,
                    // whereas an SFTP version 3 server applies the requested size, permissions and
                    // times.
                    case Setstat:
                    case Fsetstat:
                        return StatusReply(id, Ok, "Success");
                    default:
                        return StatusReply(id, Unsupported, "Operation unsupported");
                }
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is KeyNotFoundException)
            {
                return StatusReply(id, ex is FileNotFoundException || ex is DirectoryNotFoundException ? NoSuchFile : Failure, ex.Message);
            }
        }

        private byte[] OpenFile(uint id, string path, uint flags)
        {
            var local = _files.Local(path);
            FileMode mode;
            if ((flags & CreateFlag) == 0) mode = FileMode.Open;
            else if ((flags & ExclusiveFlag) != 0) mode = FileMode.CreateNew;
            else if ((flags & TruncateFlag) != 0) mode = FileMode.Create;
            else mode = FileMode.OpenOrCreate;
            if (mode != FileMode.Open) Directory.CreateDirectory(Path.GetDirectoryName(local));
            // The append flag only selects write access in this stub, and each write still goes to
            // the offset its request gives, whereas in SFTP version 3 the append flag forces every
            // write to the end of the file.
            var access = (flags & (WriteFlag | AppendFlag)) == 0 ? FileAccess.Read : (flags & ReadFlag) != 0 ? FileAccess.ReadWrite : FileAccess.Write;
            return NewHandle(id, new FileStream(local, mode, access, FileShare.ReadWrite));
        }

        private byte[] NewHandle(uint id, object open)
        {
            var handle = (_nextHandle++).ToString();
            _handles.Add(handle, open);
            return new Writer(Handle).UInt32(id).String(handle).Packet();
        }

        private static byte[] StatusReply(uint id, uint code, string message)
        {
            return new Writer(Status).UInt32(id).UInt32(code).String(message).String("en").Packet();
        }

        private static uint ReadUInt32(Stream s)
        {
            var b = ReadExactly(s, 4);
            return (uint)(b[0] << 24 | b[1] << 16 | b[2] << 8 | b[3]);
        }

        private static byte[] ReadExactly(Stream s, int count)
        {
            var buffer = new byte[count];
            for (int read = 0, n; read < count; read += n)
                if ((n = s.Read(buffer, read, count - read)) == 0) throw new EndOfStreamException();
            return buffer;
        }

        private class Reader
        {
            private readonly byte[] _data;
            private int _at;

            public Reader(byte[] data) { _data = data; }

            public byte Byte() => _data[_at++];
            public uint UInt32() { var v = (uint)(_data[_at] << 24 | _data[_at + 1] << 16 | _data[_at + 2] << 8 | _data[_at + 3]); _at += 4; return v; }
            public ulong UInt64() => (ulong)UInt32() << 32 | UInt32();
            public byte[] Bytes() { var n = (int)UInt32(); var b = new byte[n]; Array.Copy(_data, _at, b, 0, n); _at += n; return b; }
            public string String() => Encoding.UTF8.GetString(Bytes());
        }

        private class Writer
        {
            private readonly MemoryStream _data = new MemoryStream();

            public Writer(byte type) { _data.WriteByte(type); }

            public Writer UInt32(uint v) { _data.Write(new[] { (byte)(v >> 24), (byte)(v >> 16), (byte)(v >> 8), (byte)v }, 0, 4); return this; }
            public Writer UInt64(ulong v) => UInt32((uint)(v >> 32)).UInt32((uint)v);
            public Writer Bytes(byte[] b, int count) { UInt32((uint)count); _data.Write(b, 0, count); return this; }
            public Writer String(string s) { var b = Encoding.UTF8.GetBytes(s); return Bytes(b, b.Length); }

            /// <summary>Size, permissions and times of a local file or folder; none for null or a missing one.</summary>
            public Writer Attributes(string local)
            {
                if (local == null || !(File.Exists(local) || Directory.Exists(local))) return UInt32(0);
                var isFile = File.Exists(local);
                var info = isFile ? (FileSystemInfo)new FileInfo(local) : new DirectoryInfo(local);
                var seconds = (uint)(info.LastWriteTimeUtc - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
                UInt32(1 | 4 | 8);
                UInt64(isFile ? (ulong)((FileInfo)info).Length : 0);
                // Modes are fixed at 0644 for files and 0755 for folders, and no owner or group is
                // sent, whereas an SFTP server reports each entry's real mode and, when it sets
                // that flag, its owner.
                UInt32(isFile ? 0x81A4u : 0x41EDu);
                return UInt32(seconds).UInt32(seconds);
            }

            public byte[] Packet()
            {
                var body = _data.ToArray();
                var packet = new byte[body.Length + 4];
                packet[0] = (byte)(body.Length >> 24); packet[1] = (byte)(body.Length >> 16); packet[2] = (byte)(body.Length >> 8); packet[3] = (byte)body.Length;
                Array.Copy(body, 0, packet, 4, body.Length);
                return packet;
            }
        }
    }
}
