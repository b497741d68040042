// Stand-in for the secure-FTP COM component (ProgId "ValriMex.SecureFtp"): there is no COM here, so
// this class is a small FTP/FTPS client of its own over TcpClient and SslStream.
namespace Stubs
{
    using System;
    using System.IO;
    using System.Net;
    using System.Net.Security;
    using System.Net.Sockets;
    using System.Runtime.InteropServices;
    using System.Security.Cryptography.X509Certificates;
    using System.Text;
    using System.Text.RegularExpressions;
    using ValriMex;

    [ComVisible(true), ProgId("ValriMex.SecureFtp")]
    public class SecureFtp : ValriMex.SecureFtp
    {
        private TcpClient control;
        private Stream stream;
        private string host;
        private bool aborting;
        private _ISecureFtpEvents_StateEventHandler stateEvent;
        private _ISecureFtpEvents_CertificateEventHandler certificateEvent;

        public event _ISecureFtpEvents_ErrorEventHandler Error;
        public event _ISecureFtpEvents_ProgressEventHandler Progress;
        public event _ISecureFtpEvents_AuthenticateEventHandler Authenticate;
        event _ISecureFtpEvents_StateEventHandler _ISecureFtpEvents_Event.State { add { stateEvent += value; } remove { stateEvent -= value; } }
        event _ISecureFtpEvents_CertificateEventHandler _ISecureFtpEvents_Event.Certificate { add { certificateEvent += value; } remove { certificateEvent -= value; } }

        public StateConstants State { get; set; }
        public AuthenticationTypeConstants Authentication { get; set; }
        public ProtocolConstants Protocol { get; set; }
        public bool Passive { get; set; } = true;
        public int TimeOut { get; set; } = 30000;
        public TypeConstants Type { get; set; }
        public ValriMex.Certificate Certificate { get; set; }

        public string Directory
        {
            get
            {
                var reply = Command("PWD", 257);
                var m = Regex.Match(reply, "\"(.*)\"");
                return m.Success ? m.Groups[1].Value.Replace("\"\"", "\"") : reply.Substring(4);
            }
            set
            {
                Command("CWD " + value, 250);
            }
        }

        public void Login(string RemoteName, string User, string Password, string Account, int RemotePort)
        {
            var auth = (int)Authentication;
            var implicitTls = (auth & (int)AuthenticationTypeConstants.atImplicitControl) != 0;
            var explicitTls = (auth & ((int)AuthenticationTypeConstants.atExplicitControl | (int)AuthenticationTypeConstants.atExplicitAutoControl)) != 0;
            try
            {
                host = RemoteName;
                SetState(StateConstants.tcpConnecting);
                control = new TcpClient();
                var connecting = control.ConnectAsync(RemoteName, RemotePort == 0 ? (implicitTls ? 990 : 21) : RemotePort);
                if (!connecting.Wait(TimeOut))
                    throw new TimeoutException("Connection to " + RemoteName + " timed out");
                stream = control.GetStream();
                stream.ReadTimeout = stream.WriteTimeout = TimeOut;
                if (implicitTls)
                    stream = Secure(stream);
                Expect(ReadReply(), 220);
                if (explicitTls)
                {
                    Command("AUTH TLS", 234);
                    stream = Secure(stream);
                }
                if (implicitTls || explicitTls)
                {
                    Command("PBSZ 0", 200);
                    Command((auth & (int)AuthenticationTypeConstants.atSecureData) != 0 ? "PROT P" : "PROT C", 200);
                }
                var reply = Command("USER " + User, 230, 331);
                if (reply.StartsWith("331"))
                    reply = Command("PASS " + Password, 230, 332);
                if (reply.StartsWith("332"))
                    Command("ACCT " + Account, 230);
                SetState(StateConstants.tcpConnected);
            }
            catch (Exception ex)
            {
                Close();
                throw Fail(ex);
            }
        }

        public void Logout()
        {
            try
            {
                if (State == StateConstants.tcpConnected)
                    Command("QUIT", 221);
            }
            finally
            {
                Close();
            }
        }

        public void Store(string RemoteFileName, object Data, int Marker)
        {
            var local = (string)Data;
            Command(Type == TypeConstants.ftpImage ? "TYPE I" : "TYPE A", 200);
            aborting = false;
            using (var file = File.OpenRead(local))
            {
                var data = OpenData("STOR " + RemoteFileName);
                var reply = "";
                long sent = 0, size = file.Length;
                try
                {
                    var buffer = new byte[32768];
                    int n;
                    while (!aborting && (n = file.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        data.Write(buffer, 0, n);
                        sent += n;
                        Progress?.Invoke(CommandConstants.ftpStore, StatusConstants.ftpInProgress, reply, (int)sent, (int)size);
                    }
                }
                finally
                {
                    data.Close();
                }
                if (aborting)
                {
                    ReadReply();
                    throw Fail(new IOException("Store of " + RemoteFileName + " aborted"));
                }
                reply = Expect(ReadReply(), 226, 250);
                Progress?.Invoke(CommandConstants.ftpStore, StatusConstants.ftpOk, reply, (int)sent, (int)size);
            }
        }

        public void AbortCommand()
        {
            aborting = true;
        }

        private void SetState(StateConstants state)
        {
            State = state;
            stateEvent?.Invoke();
        }

        private void Close()
        {
            stream?.Dispose();
            control?.Close();
            stream = null;
            control = null;
            if (State != StateConstants.tcpClosed)
                SetState(StateConstants.tcpClosed);
        }

        /// <summary>Raises Error once for a failure, however many callers pass it on.</summary>
        private Exception Fail(Exception ex)
        {
            if (!ex.Data.Contains("ErrorRaised"))
            {
                ex.Data["ErrorRaised"] = true;
                Error?.Invoke(ErrorConstants.ptProtocol, ex.Message);
            }
            return ex;
        }

        private SslStream Secure(Stream inner)
        {
            var ssl = new SslStream(inner, false, CheckServer, (s, t, local, remote, issuers) => local.Count > 0 ? local[0] : null);
            var clientCerts = new X509CertificateCollection();
            if (Certificate is Certificate c)
            {
                clientCerts.Add(c.X509);
                certificateEvent?.Invoke();
            }
            ssl.AuthenticateAsClient(host, clientCerts, System.Security.Authentication.SslProtocols.Tls12, false);
            return ssl;
        }

        private bool CheckServer(object sender, X509Certificate cert, X509Chain chain, SslPolicyErrors errors)
        {
            if (cert == null)
                return false;
            var x509 = new X509Certificate2(cert);
            bool trusted = (errors & SslPolicyErrors.RemoteCertificateChainErrors) == 0, validDate = true, validSignature = true;
            foreach (var status in chain.ChainStatus)
            {
                if ((status.Status & (X509ChainStatusFlags.UntrustedRoot | X509ChainStatusFlags.PartialChain)) != 0)
                    trusted = false;
                if ((status.Status & X509ChainStatusFlags.NotTimeValid) != 0)
                    validDate = false;
                if ((status.Status & X509ChainStatusFlags.NotSignatureValid) != 0)
                    validSignature = false;
            }
            validDate &= DateTime.Now >= x509.NotBefore && DateTime.Now <= x509.NotAfter;
            var valid = trusted && validDate && validSignature;
            Authenticate?.Invoke(new Certificate(x509), trusted, validDate, validSignature, ref valid);
            return valid;
        }

        private Stream OpenData(string command)
        {
            TcpClient client;
            if (Passive)
            {
                var reply = Command("PASV", 227);
                var m = Regex.Match(reply, @"(\d+),(\d+),(\d+),(\d+),(\d+),(\d+)");
                var address = string.Join(".", m.Groups[1].Value, m.Groups[2].Value, m.Groups[3].Value, m.Groups[4].Value);
                if (address == "0.0.0.0")
                    address = host;
                client = new TcpClient(address, int.Parse(m.Groups[5].Value) * 256 + int.Parse(m.Groups[6].Value));
                Command(command, 125, 150);
            }
            else
            {
                var local = ((IPEndPoint)control.Client.LocalEndPoint).Address;
                var listener = new TcpListener(local, 0);
                listener.Start();
                try
                {
                    var port = ((IPEndPoint)listener.LocalEndpoint).Port;
                    Command("PORT " + local.ToString().Replace('.', ',') + "," + (port / 256) + "," + (port % 256), 200);
                    Command(command, 125, 150);
                    var accepting = listener.AcceptTcpClientAsync();
                    if (!accepting.Wait(TimeOut))
                        throw Fail(new TimeoutException("The server opened no data connection"));
                    client = accepting.Result;
                }
                finally
                {
                    listener.Stop();
                }
            }
            Stream data = client.GetStream();
            data.WriteTimeout = TimeOut;
            if (stream is SslStream && (Authentication & AuthenticationTypeConstants.atSecureData) != 0)
                data = Secure(data);
            return data;
        }

        private string Command(string command, params int[] expected)
        {
            if (stream == null)
                throw Fail(new InvalidOperationException("Not connected"));
            var bytes = Encoding.UTF8.GetBytes(command + "\r\n");
            stream.Write(bytes, 0, bytes.Length);
            return Expect(ReadReply(), expected);
        }

        private string Expect(string reply, params int[] expected)
        {
            if (Array.IndexOf(expected, int.Parse(reply.Substring(0, 3))) < 0)
                throw Fail(new IOException(reply));
            return reply;
        }

        /// <summary>Reads one reply, the last line of a multi-line one.</summary>
        private string ReadReply()
        {
            string line;
            do
            {
                line = ReadLine();
            } while (line.Length < 4 || line[3] == '-' || !char.IsDigit(line[0]));
            return line;
        }

        private string ReadLine()
        {
            var line = new StringBuilder();
            int b;
            while ((b = stream.ReadByte()) != '\n')
            {
                if (b < 0)
                {
                    Close();
                    throw Fail(new IOException("Connection closed by the server"));
                }
                if (b != '\r')
                    line.Append((char)b);
            }
            return line.ToString();
        }

        public void About() => throw new NotSupportedException();
        public void Abort() => throw new NotSupportedException();
        public void ChangeDirectoryUp() => throw new NotSupportedException();
        public void Command(string FtpCommand, ref object Result) => throw new NotSupportedException();
        public void Trace(ref object Result, bool Send, bool Receive, string SendPrompt, string ReceivePrompt) => throw new NotSupportedException();
        public void Delete(string PathName) => throw new NotSupportedException();
        public void Help(ref object Result, string Command) => throw new NotSupportedException();
        public void List(string PathName) => throw new NotSupportedException();
        public void MakeDirectory(string PathName) => throw new NotSupportedException();
        public void NameList(string PathName) => throw new NotSupportedException();
        public void NoOperation() => throw new NotSupportedException();
        public void RemoveDirectory(string PathName) => throw new NotSupportedException();
        public void Rename(string FromFileName, string ToFileName) => throw new NotSupportedException();
        public void Retrieve(string RemoteFileName, ref object Result, int Marker) => throw new NotSupportedException();
        public void Site(string Modifier, ref object Result) => throw new NotSupportedException();
        public void Status(ref object Result, string PathName) => throw new NotSupportedException();
        public void StructureMount(string PathName) => throw new NotSupportedException();
        public void Get(string Url, ref object Result, int Marker) => throw new NotSupportedException();
        public void Put(string Url, object Source, int Marker) => throw new NotSupportedException();
        public void ClearCertificate() => throw new NotSupportedException();
    }
}
