Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

''' <summary>
''' The real local FTP server of tools/ftpserver.py on 127.0.0.1, with a self-signed certificate made
''' here when TLS is asked for.
''' </summary>
Public Class FtpServer
    Implements IDisposable
    Public Const User As String = "ftpuser"
    Public Const Password As String = "ftppass"
    ''' <summary>
    ''' Each server gets a new empty temp folder as its FTP root; tests read it to see what arrived.
    ''' </summary>
    Public Root As String = NewDir()
    Public Port As Integer
    Private proc As Process

    Public Sub New(ByVal tls As Boolean)
        ' Binding to port 0 makes the OS choose a free port. The listener is stopped again so the
        ' Python server can bind that port.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' This walks up parent folders until tools/ftpserver.py is found, as the wizard tests do
        ' for their stub.
        While Not File.Exists(Path.Combine(dir, "tools", "ftpserver.py"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        Dim args As String = String.Format("{0} --port {1} --root {2} --user {3} --password {4}", Path.Combine(dir, "tools", "ftpserver.py"), Port, Root, User, Password)
        If tls Then
            Dim pem As String = Path.Combine(NewDir(), "server")
            ' openssl writes an unencrypted RSA key and a self-signed localhost certificate valid
            ' for two days. pem is the shared stem of the .key and .crt files.
            Run("openssl", String.Format("req -x509 -newkey rsa:2048 -nodes -keyout {0}.key -out {0}.crt -subj /CN=localhost -days 2", pem))
            args &= String.Format(" --cert {0}.crt --key {0}.key", pem)
        End If
        proc = Process.Start(New ProcessStartInfo("/usr/bin/python3", args) With {.UseShellExecute = False})
        ' Polls for a TCP connect for up to 15 seconds; the constructor fails the test if none
        ' succeeds.
        Assert.True(WaitFor(Function() Listening(), 15), "FTP server did not start")
    End Sub

    Public Shared Function NewDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "fwftpc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>
    ''' Checks every 100 ms, plus once more after the deadline.
    ''' </summary>
    Public Shared Function WaitFor(ByVal cond As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        While DateTime.Now < until
            If cond() Then Return True
            Thread.Sleep(100)
        End While
        Return cond()
    End Function

    Private Function Listening() As Boolean
        Try
            Using c As New TcpClient("127.0.0.1", Port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ''' <summary>A self-signed certificate of that common name, put into the local machine's MY store.</summary>
    Public Shared Function AddMachineCertificate(ByVal cn As String, ByRef store As X509Store) As X509Certificate2
        Dim dir As String = NewDir()
        ' This uses the same openssl call as the server certificate, but with the caller's common
        ' name.
        Run("openssl", String.Format("req -x509 -newkey rsa:2048 -nodes -keyout {0}/c.key -out {0}/c.crt -subj /CN={1} -days 2", dir, cn))
        ' The store is handed back still open, so the caller can remove the certificate and close
        ' the store afterwards.
        store = New X509Store("MY", StoreLocation.LocalMachine)
        store.Open(OpenFlags.ReadWrite)
        AddMachineCertificate = New X509Certificate2(Path.Combine(dir, "c.crt"))
        store.Add(AddMachineCertificate)
    End Function

    Public Shared Sub Run(ByVal cmd As String, ByVal args As String)
        Using p As Process = Process.Start(New ProcessStartInfo(cmd, args) With {.UseShellExecute = False, .RedirectStandardError = True})
            ' Reading stderr to the end before WaitForExit keeps openssl from blocking on a full
            ' pipe; the text is discarded.
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Waiting after Kill means the server has exited before Dispose returns.
        proc.Kill()
        proc.WaitForExit()
    End Sub
End Class
