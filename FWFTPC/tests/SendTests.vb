Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

Public Class SendTests
    ''' <summary>
    ''' Each test gets its own Logger, which gathers the messages and states that ftpfw reports
    ''' through it.
    ''' </summary>
    Private ReadOnly logger As New Logger

    ''' <summary>An ftpfw joined as Form2 joins it: logger, idle minutes, Init, dispatch on a thread.</summary>
    Private Function Start(ByVal server As FtpServer, ByVal watched As String, ByVal moveDir As String, ByVal after As FWFTPC.FtpParms.AfterSendOption,
                           ByVal auth As Integer, ByVal password As String, ByVal ignoreRoot As Boolean) As FWFTPC.ftpfw
        Dim parms As New FWFTPC.FtpParms
        parms.o.hostname = "127.0.0.1"
        parms.o.port = server.Port
        parms.o.username = FtpServer.User
        parms.o.password = password
        ' These tests pass auth 0 against a plain server and 5 against a TLS server.
        parms.o.auth = auth
        parms.o.pasv = True
        ' The TLS send test sets this True; the self-signed refusal test sets it False.
        parms.o.CertIgnoreUR = ignoreRoot
        parms.o.ClientCertSN = ""
        ' idletimeout is given in minutes, as Form2 gives it.
        Dim fw As New FWFTPC.ftpfw With {.logger = logger, .idletimeout = 5}
        fw.Init(watched, True, after, moveDir, parms)
        ' dispatch runs on its own thread and returns once shutdown is set or it gives up.
        fw.mythread = New Thread(AddressOf fw.dispatch)
        fw.mythread.Start()
        Return fw
    End Function

    Private Sub [Stop](ByVal fw As FWFTPC.ftpfw)
        fw.shutdown = True
        ' dispatch must notice shutdown and end within ten seconds.
        Assert.True(fw.mythread.Join(10000))
    End Sub

    <Fact>
    Public Sub DroppedFileArrivesOverTlsAndMovesToSentok()
        Using server As New FtpServer(True)
            Dim watched As String = FtpServer.NewDir(), moveDir As String = FtpServer.NewDir()
            Dim fw = Start(server, watched, moveDir, FWFTPC.FtpParms.AfterSendOption.MoveFile, 5, FtpServer.Password, True)
            Try
                ' The array's upper bound is 200000, so it holds 200001 bytes. Seed 7 makes the
                ' content repeatable.
                Dim data(200000) As Byte
                Call New Random(7).NextBytes(data)
                ' The pause lets the watcher start first, so the file arrives through a Created
                ' event rather than the startup scan.
                Thread.Sleep(1500)
                File.WriteAllBytes(Path.Combine(watched, "drop.bin"), data)
                ' With MoveFile, a sent file is moved into the sentok folder under moveDir.
                Dim sent As String = Path.Combine(moveDir, "sentok", "drop.bin")
                Assert.True(FtpServer.WaitFor(Function() File.Exists(sent), 30), String.Join(vbLf, logger.Messages))
                Assert.Equal(data, File.ReadAllBytes(Path.Combine(server.Root, "drop.bin")))
                Assert.False(File.Exists(Path.Combine(watched, "drop.bin")))
                ' Exactly one state, 1, is reported for this single transfer.
                Assert.Equal({1}, logger.States.ToArray())
            Finally
                [Stop](fw)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PlainSendWithDeleteFileRemovesTheFile()
        Using server As New FtpServer(False)
            Dim watched As String = FtpServer.NewDir(), moveDir As String = FtpServer.NewDir()
            ' This file is written before Start, so the startup scan of existing files picks it
            ' up.
            File.WriteAllText(Path.Combine(watched, "old.txt"), "already there")
            Dim fw = Start(server, watched, moveDir, FWFTPC.FtpParms.AfterSendOption.DeleteFile, 0, FtpServer.Password, False)
            Try
                ' DeleteFile removes the local copy once it is sent, so the wait ends only when
                ' the file is on the server and gone from the watched folder.
                Assert.True(FtpServer.WaitFor(Function() File.Exists(Path.Combine(server.Root, "old.txt")) AndAlso Not File.Exists(Path.Combine(watched, "old.txt")), 30), String.Join(vbLf, logger.Messages))
                Assert.Equal("already there", File.ReadAllText(Path.Combine(server.Root, "old.txt")))
                Assert.False(File.Exists(Path.Combine(moveDir, "sentok", "old.txt")))
            Finally
                [Stop](fw)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FileInAFolderCreatedWhileWatchingArrives()
        Using server As New FtpServer(False)
            Dim watched As String = FtpServer.NewDir(), moveDir As String = FtpServer.NewDir()
            Dim fw = Start(server, watched, moveDir, FWFTPC.FtpParms.AfterSendOption.MoveFile, 0, FtpServer.Password, False)
            Try
                Thread.Sleep(1500)
                ' The new folder itself is not queued. After 500 ms the file created inside it is
                ' queued, because subfolders are watched.
                Directory.CreateDirectory(Path.Combine(watched, "newsub"))
                Thread.Sleep(500)
                File.WriteAllText(Path.Combine(watched, "newsub", "inner.txt"), "inner")
                Assert.True(FtpServer.WaitFor(Function() File.Exists(Path.Combine(moveDir, "sentok", "inner.txt")), 30), String.Join(vbLf, logger.Messages))
                ' The file lands at the server root, not in a newsub folder there.
                Assert.Equal("inner", File.ReadAllText(Path.Combine(server.Root, "inner.txt")))
                Assert.True(fw.mythread.IsAlive)
            Finally
                [Stop](fw)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AFileRemovedBeforeItIsValidatedIsSkippedAndTheNextIsSent()
        Using server As New FtpServer(False)
            Dim watched As String = FtpServer.NewDir(), moveDir As String = FtpServer.NewDir()
            ' The scan queues a folder's own files before its subfolders': first, gone, kept.
            Directory.CreateDirectory(Path.Combine(watched, "sub", "z"))
            File.WriteAllText(Path.Combine(watched, "first.txt"), "1")
            File.WriteAllText(Path.Combine(watched, "sub", "gone.txt"), "2")
            File.WriteAllText(Path.Combine(watched, "sub", "z", "kept.txt"), "3")
            Dim fw = Start(server, watched, moveDir, FWFTPC.FtpParms.AfterSendOption.MoveFile, 0, FtpServer.Password, False)
            Try
                ' State 1 comes just before first.txt is validated, which takes two seconds.
                Assert.True(FtpServer.WaitFor(Function() logger.States.Contains(1), 10))
                ' The file is deleted while first.txt is still being validated, so gone.txt is
                ' missing when its turn comes.
                File.Delete(Path.Combine(watched, "sub", "gone.txt"))
                Assert.True(FtpServer.WaitFor(Function() File.Exists(Path.Combine(moveDir, "sentok", "kept.txt")), 30), String.Join(vbLf, logger.Messages))
                ' A missing file does not stop dispatch: kept.txt still goes, the thread lives on,
                ' and gone.txt never reaches the server.
                Assert.True(fw.mythread.IsAlive)
                Assert.False(File.Exists(Path.Combine(server.Root, "gone.txt")))
            Finally
                [Stop](fw)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ALockedFileIsWaitedOnAndSentOnceReleased()
        Using server As New FtpServer(False)
            Dim watched As String = FtpServer.NewDir(), moveDir As String = FtpServer.NewDir()
            Dim locked As String = Path.Combine(watched, "locked.txt")
            File.WriteAllText(locked, "in use")
            Dim fw As FWFTPC.ftpfw
            ' FileShare.None blocks every other opener while Start runs.
            Using hold As New FileStream(locked, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                fw = Start(server, watched, moveDir, FWFTPC.FtpParms.AfterSendOption.MoveFile, 0, FtpServer.Password, False)
                ' Join timing out after four seconds shows dispatch is still waiting on the locked
                ' file rather than having ended.
                Assert.False(fw.mythread.Join(4000))
            End Using
            Try
                ' The lock is released at End Using, and then the file goes through.
                Assert.True(FtpServer.WaitFor(Function() File.Exists(Path.Combine(moveDir, "sentok", "locked.txt")), 30), String.Join(vbLf, logger.Messages))
                Assert.Equal("in use", File.ReadAllText(Path.Combine(server.Root, "locked.txt")))
            Finally
                [Stop](fw)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordReportsStateZeroAndStops()
        Using server As New FtpServer(False)
            Dim watched As String = FtpServer.NewDir()
            File.WriteAllText(Path.Combine(watched, "a.txt"), "a")
            Dim fw = Start(server, watched, FtpServer.NewDir(), FWFTPC.FtpParms.AfterSendOption.MoveFile, 0, "wrong", False)
            ' dispatch must end by itself within 20 seconds after the login is refused.
            Assert.True(fw.mythread.Join(20000))
            Assert.Equal({0}, logger.States.ToArray())
            Assert.Contains(logger.Messages, Function(m) m.Contains("FtpLogin:"))
            ' The server's reply is logged exactly once, prefixed with the host in brackets.
            Assert.Single(logger.Messages, Function(m) m = "[127.0.0.1] 530 Authentication failed.")
            ' No transfer happens, so the file stays in the watched folder.
            Assert.True(File.Exists(Path.Combine(watched, "a.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub SelfSignedServerCertificateIsRefusedAndLogged()
        Using server As New FtpServer(True)
            Dim watched As String = FtpServer.NewDir()
            File.WriteAllText(Path.Combine(watched, "a.txt"), "a")
            ' Auth 5 with the root check on; the certificate made by FtpServer is self-signed, so
            ' it has no trusted root.
            Dim fw = Start(server, watched, FtpServer.NewDir(), FWFTPC.FtpParms.AfterSendOption.MoveFile, 5, FtpServer.Password, False)
            Assert.True(fw.mythread.Join(20000))
            Assert.Contains(logger.Messages, Function(m) m.EndsWith("The Server's Certificate has not been Validated by a Trusted Root Authority"))
            Assert.Equal({0}, logger.States.ToArray())
            Assert.False(File.Exists(Path.Combine(server.Root, "a.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub GetCertFindsTheStoreCertificateBySerialAndIssuer()
        Dim dir As String = FtpServer.NewDir()
        Dim store As X509Store = Nothing
        Dim x509 As X509Certificate2 = FtpServer.AddMachineCertificate("Test-Client-CA", store)
        Try
            Dim parms As New FWFTPC.FtpParms
            ' The serial and name are given in lower case, and the lookup still finds the
            ' certificate.
            parms.o.ClientCertSN = x509.SerialNumber.ToLower()
            parms.o.ClientCertName = "test-client-ca"
            Dim fw As New FWFTPC.ftpfw With {.logger = logger}
            fw.Init(dir, False, FWFTPC.FtpParms.AfterSendOption.MoveFile, dir, parms)
            ' Certificate is read through Object, so its X509 member is found late-bound. Equal
            ' thumbprints show it is the same certificate.
            Assert.Equal(x509.Thumbprint, CType(fw.myftp.Certificate, Object).X509.Thumbprint)

            ' This serial matches no certificate in the store.
            parms.o.ClientCertSN = "0BADC0DE"
            Dim other As New FWFTPC.ftpfw With {.logger = logger}
            other.Init(dir, False, FWFTPC.FtpParms.AfterSendOption.MoveFile, dir, parms)
            Assert.Equal(-1L, other.GetCert())
            Assert.Contains(logger.Messages, Function(m) m.EndsWith("Certificate Not Found in Store"))
        Finally
            ' The certificate is removed from the machine store even when an assertion fails.
            store.Remove(x509)
            store.Close()
        End Try
    End Sub
End Class
