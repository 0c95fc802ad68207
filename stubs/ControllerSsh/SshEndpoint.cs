// Part of the controller stand-in: the SSH endpoint (served Microsoft.DevTunnels.Ssh library) on
// 127.0.0.1. It admits one user with one password, runs commands and the interactive shell through
// ControllerShell, and the sftp subsystem through SftpSubsystem.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Security.Claims;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;
using Microsoft.DevTunnels.Ssh;
using Microsoft.DevTunnels.Ssh.Algorithms;
using Microsoft.DevTunnels.Ssh.Messages;
using Microsoft.DevTunnels.Ssh.Tcp;

namespace ControllerSsh
{
    public class SshEndpoint : IDisposable
    {
        private readonly SimulatedController _controller;
        private readonly ControllerFiles _files;
        private readonly string _user;
        private readonly string _password;
        private readonly SshServer _server;

        public SshEndpoint(SimulatedController controller, ControllerFiles files, string user, string password)
        {
            _controller = controller;
            _files = files;
            _user = user;
            _password = password;
            var configuration = new SshSessionConfiguration();
            var hostKey = new SshRsa();
            configuration.PublicKeyAlgorithms.Clear();
            configuration.PublicKeyAlgorithms.Add(hostKey);
            _server = new SshServer(configuration, new System.Diagnostics.TraceSource(nameof(ControllerSsh)));
            // A new host key is generated on each start, so its fingerprint changes between runs,
            // unlike an SSH server that keeps a stored host key.
            _server.Credentials = new SshServerCredentials(hostKey.GenerateKeyPair(2048));
            _server.SessionAuthenticating += (sender, e) =>
            {
                if (e.Username == _user && e.Password == _password)
                    e.AuthenticationTask = Task.FromResult(new ClaimsPrincipal(new ClaimsIdentity(new[] { new Claim(ClaimTypes.Name, e.Username) }, "password")));
            };
            _server.SessionOpened += (sender, session) => session.ChannelOpening += (s, opening) =>
            {
                var channel = opening.Channel;
                channel.Request += (c, request) =>
                {
                    // Every request type is granted, but only exec, shell and the sftp subsystem
                    // are acted on, so requests such as pty-req or env succeed with no effect,
                    // whereas an SSH server acts on them or refuses them.
                    request.IsAuthorized = true;
                    switch (request.RequestType)
                    {
                        case "exec":
                            var command = request.Request.ConvertTo<CommandRequestMessage>().Command;
                            request.ResponseContinuation = _ => Task.Run(() => Execute(channel, command));
                            break;
                        case "shell":
                            request.ResponseContinuation = _ => Task.Run(() => Serve(channel, stream => new ControllerShell(_controller, _files, _user).Interact(stream)));
                            break;
                        case "subsystem":
                            if (request.Request.ConvertTo<CommandRequestMessage>().Command == "sftp")
                                request.ResponseContinuation = _ => Task.Run(() => Serve(channel, stream => new SftpSubsystem(_files).Serve(stream)));
                            else
                                request.IsAuthorized = false;
                            break;
                    }
                };
            };
            _server.ExceptionRaised += (sender, ex) => Console.Error.WriteLine(ex.Message);
            // A reboot answers its command, then the controller goes down and every session ends.
            controller.Rebooted += () =>
            {
                var sessions = new List<SshServerSession>(_server.Sessions);
                Task.Delay(500).ContinueWith(_ => sessions.ForEach(session => session.Dispose()));
            };
        }

        public Task Listen(int port)
        {
            return _server.AcceptSessionsAsync(port, IPAddress.Loopback);
        }

        /// <summary>Stops listening and ends the sessions.</summary>
        public void Dispose()
        {
            _server.Dispose();
        }

        private async Task Execute(SshChannel channel, string command)
        {
            var output = new StringWriter { NewLine = "\n" };
            int status;
            try
            {
                status = new ControllerShell(_controller, _files, _user).Run(command, output);
            }
            catch (Exception ex)
            {
                output.WriteLine(ex.Message);
                status = 1;
            }
            var bytes = Encoding.UTF8.GetBytes(output.ToString());
            if (bytes.Length > 0) await channel.SendAsync(Microsoft.DevTunnels.Ssh.Buffer.From(bytes), default);
            await channel.CloseAsync(status == ControllerShell.Exit ? 0u : (uint)status, default);
        }

        private static async Task Serve(SshChannel channel, Action<Stream> serve)
        {
            try
            {
                serve(new SshStream(channel));
            }
            catch (Exception ex) when (ex is IOException || ex is ObjectDisposedException || ex is SshConnectionException)
            {
            }
            if (!channel.IsClosed) await channel.CloseAsync(0u, default);
        }

        /// <summary>
        /// The "ssh-rsa" host key (RSA signatures over SHA-1), which is what SSH.NET 2020 verifies;
        /// the library's own RSA algorithms sign with SHA-2 only.
        /// </summary>
        private class SshRsa : Rsa
        {
            public SshRsa() : base("ssh-rsa", "SHA512")
            {
            }

            public override ISigner CreateSigner(IKeyPair keyPair)
            {
                var rsa = RSA.Create();
                rsa.ImportParameters(((KeyPair)keyPair).ExportParameters(true));
                return new Sha1Signer(rsa);
            }

            private class Sha1Signer : ISigner
            {
                private readonly RSA _rsa;

                public Sha1Signer(RSA rsa) { _rsa = rsa; }

                public int DigestLength => _rsa.KeySize / 8;

                public void Sign(Microsoft.DevTunnels.Ssh.Buffer data, Microsoft.DevTunnels.Ssh.Buffer signature)
                {
                    Microsoft.DevTunnels.Ssh.Buffer.From(_rsa.SignData(data.Array, data.Offset, data.Count, System.Security.Cryptography.HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1)).CopyTo(signature, 0);
                }

                public void Dispose() { _rsa.Dispose(); }
            }
        }
    }
}
