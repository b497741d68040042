' Sends files from a watched folder to an FTP server one at a time, then deletes them or moves
' them under a sent folder. Init copies the settings and creates the FTP object. dispatch starts a
' FileWatcherC thread that fills a shared queue, then dequeues each path, logs on when needed,
' waits in Validate until the file stops growing, and calls FtpFile. FtpFile sets FtpFinish when
' done, and dispatch waits on it in three-second slices so that setting shutdown stops it
' promptly. Idle counts empty passes and logs off after idletimeout; progress, state and log lines
' go to the late-bound logger.
Imports System.IO

Partial Public Class ftpfw

    Public WithEvents myftp As ValriMex.SecureFtp
    Public myDir As String
    Dim myfwT As Threading.Thread
    Dim MyFw As FileWatcherC
    Dim IncludeSubs As Boolean
    Dim Opts As FtpParms.parms
    ''' <summary>
    ''' Shared with the watcher thread, which enqueues full paths while dispatch dequeues them.
    ''' </summary>
    Dim myqueue As New Queue
    Public shutdown As Boolean
    ''' <summary>
    ''' Called late-bound through errmsg, UpdateProgress and SetFTPState, so whatever is assigned
    ''' must expose those three methods.
    ''' </summary>
    Public logger As Object
    ''' <summary>
    ''' Set by Validate to the length the file settled at.
    ''' </summary>
    Public filesize As Int64
    Public sentdir As String
    ''' <summary>
    ''' Reset before each send and set by FtpFile once the file has been dealt with, or by Connect
    ''' when logon fails.
    ''' </summary>
    Public FtpFinish As System.Threading.ManualResetEvent
    ''' <summary>
    ''' Given in minutes before Init, which converts it to seconds; a second call to Init multiplies
    ''' it by 60 again.
    ''' </summary>
    Public idletimeout As Integer
    ''' <summary>
    ''' Counts idle passes or timer ticks since the last logon or send; every dequeued file sets it
    ''' back to zero.
    ''' </summary>
    Public idletimer As Integer
    Public debuglevel As Integer = 0
    Public ftpstate As String
    Public XferState As String
    Public lvi As System.Windows.Forms.ListViewItem
    Public aftersend As FtpParms.AfterSendOption
    Public WithEvents timeout_timer As System.Timers.Timer
    Public myrow As System.Data.DataRow
    ''' <summary>
    ''' Last state shown through ShowStateChange: 0 logon failed, 1 sending, 2 logged off after
    ''' idle. Keeping it stops state 1 from being shown again for every file.
    ''' </summary>
    Public laststate As Integer

    Private CurrentfileSize As Int64
    ''' <summary>
    ''' Last percentage passed to updateprogress, so that a repeated value is not sent again.
    ''' </summary>
    Private lastpercent As Integer

    Public mythread As System.Threading.Thread


    Private Delegate Sub LogOffDelegate()

    Sub DoLogOff()

    End Sub
    Sub LogOff()
        Try

        Catch ex As Exception

        End Try
    End Sub
    Sub Init(ByVal dir As String, ByVal IncSubs As Boolean, ByVal AfterSendOpt As FtpParms.AfterSendOption, _
                ByVal sent As String, ByVal FTPOpts As FtpParms)
        myDir = dir
        IncludeSubs = IncSubs
        Opts = Nothing
        ' Copy fills this instance's own parms, so later edits to the FtpParms object do not reach
        ' a running sender.
        FTPOpts.Copy(Opts)
        sentdir = sent
        aftersend = AfterSendOpt

        FtpFinish = New System.Threading.ManualResetEvent(False)
        ' The FTP component is created only once, so a second Init keeps the existing object and
        ' its event handlers.
        If myftp Is Nothing Then myftp = CreateObject("ValriMex.SecureFtp")
        ' A client certificate is looked up only when a serial number is configured, and any
        ' outcome of the lookup is reported only through the log.
        If Opts.ClientCertSN IsNot Nothing Then
            GetCert()
        End If
        idletimeout = idletimeout * 60 ' convert to seconds
    End Sub
    ''' <summary>
    ''' Starts the folder watcher on a thread of its own, feeding this instance's queue. A restart
    ''' first waits for the previous watcher to end and empties the queue, which its scan fills again.
    ''' </summary>
    Sub startfwThread()
        If myfwT IsNot Nothing Then myfwT.Join()
        myqueue.Clear()
        MyFw = New FileWatcherC
        MyFw.q = myqueue
        MyFw.watchDir = myDir
        MyFw.includeSubs = IncludeSubs
        MyFw.parent = Me
        myfwT = New Threading.Thread(AddressOf MyFw.idle)
        myfwT.IsBackground = True
        myfwT.Start()
    End Sub
    Public Sub dispatch()
        startfwThread()

        ' Starts at 0 so that the first file always shows state 1.
        laststate = 0
        Try
            Dim fn As String
            While Not shutdown
                While myqueue.Count > 0
                    idletimer = 0
                    ' Logs on again whenever the connection has dropped or was closed by the idle
                    ' logoff.
                    If Not (myftp.State = ValriMex.StateConstants.tcpConnected) Then
                        If Connect() = -1 Then
                            ShowStateChange(0)
                            shutdown = True
                        End If
                    End If
                    If shutdown Then
                        MyFw.shutdown = True
                        Exit Sub
                    End If
                    If Not laststate = 1 Then
                        ShowStateChange(1)
                        laststate = 1
                    End If

                    fn = myqueue.Dequeue()
                    Validate(fn)
                    ' A failed validation or a stop ends the dispatcher before the file is sent; a
                    ' file removed or renamed since it was queued is skipped.
                    If shutdown Then
                        MyFw.shutdown = True
                        Exit Sub
                    End If
                    If Not File.Exists(fn) Then Continue While
                    FtpFinish.Reset()
                    FtpFile(fn)
                    ' Waits in three-second slices rather than indefinitely, so that a shutdown
                    ' set from another thread ends the loop even while a transfer is still
                    ' running.
                    While True
                        If Not (FtpFinish.WaitOne(3000, False)) Then
                            If shutdown Then
                                MyFw.shutdown = True
                                Exit Sub
                            End If
                        Else
                            Exit While
                        End If
                    End While
                End While
                ' With the queue empty, each pass sleeps one second and calls Idle, so idletimer
                ' counts roughly seconds. With idletimeout given as 5 minutes (300 after Init),
                ' the logoff comes after about 300 empty passes.
                Threading.Thread.Sleep(1000)
                If myqueue.Count = 0 Then
                    If ftpstate = "CONNECTED" Then
                        Idle()
                    End If
                End If
            End While
        Catch ex As Exception
            ' Any exception, including one from creating the sent folders in FtpFile, ends
            ' dispatch here; the watcher is then told to stop so its thread can end.
            log(ex.Message)
        End Try
        MyFw.shutdown = True
    End Sub

    ''' <summary>
    ''' Returns once the file length stays the same across two consecutive one-second checks while
    ''' the file can be opened for reading. Example: the length is 100 at the start and 150 after
    ''' one second, which resets the count; 150 twice more gives cnt 2, and filesize becomes 150
    ''' after three seconds. A file that is gone returns at once; any other read error sets
    ''' shutdown, which dispatch checks before sending.
    ''' </summary>
    Public Sub Validate(ByVal name As String)
        ' make sure wer can read file
        Dim fi As System.IO.FileInfo = New FileInfo(name)
        If Not fi.Exists Then Exit Sub
        Dim s As Int64
        Dim n As Int64 = fi.Length
        Dim cnt As Integer = 0
        Dim errmsg As String
        While cnt < 2
            System.Threading.Thread.Sleep(1000)
            Try
                Dim fs As FileStream = File.OpenRead(name)
                fs.Close()
            Catch ex As IOException
                errmsg = ex.Message
                ' A sharing or lock violation (Win32 error 32 or 33, in any language) skips the pass
                ' without counting, so a file that stays locked is waited on until the watcher stops.
                If (ex.HResult And &HFFFF) = 32 Or (ex.HResult And &HFFFF) = 33 Then
                    If shutdown Then Exit Sub
                    GoTo skiPFILE
                ElseIf Not File.Exists(name) Then
                    Exit Sub
                Else
                    log("Validation:" + errmsg)
                    shutdown = True
                    Exit Sub
                End If
            End Try
            fi.Refresh()
            s = fi.Length
            If s = n Then
                cnt = cnt + 1
            Else
                n = s
                cnt = 0
            End If
skiPFILE:

        End While
        filesize = n
        log("File:" + name + " Validated.")

    End Sub

    ''' <summary>
    ''' Returns 0 when connected, even if changing directory fails. It returns -1 when logon fails,
    ''' and in that case it also sets shutdown and FtpFinish.
    ''' </summary>
    Private Function Connect() As Integer
        If Not (myftp.State = ValriMex.StateConstants.tcpConnected) Then
            ' Authentication, protocol and passive mode are applied before each logon, so changes
            ' to them take effect only on a new connection.
            myftp.Authentication = Opts.auth
            myftp.Protocol = Opts.proto
            myftp.Passive = Opts.pasv
            Try
                log("Logging on to:" + Opts.hostname)
                myftp.Login(Opts.hostname, Opts.username, Opts.password, "", Opts.port)
                idletimer = 0
            Catch ex As Exception
                log("FtpLogin:" + ex.Message)
                shutdown = True
                FtpFinish.Set()
                Return -1
            End Try
            log("FtpLogin:OK")
            ftpstate = "CONNECTED"
            idletimer = 0
        End If

        Try
            ' An empty or Nothing cdDir leaves the server's directory as it is, and CWD is sent
            ' only when the current directory differs.
            If Opts.cdDir <> "" Then
                If myftp.Directory <> Opts.cdDir Then
                    myftp.Directory = Opts.cdDir
                End If
            End If
        Catch ex As Exception
            log("FtpCWD:" + ex.Message)
        End Try
        Return 0
    End Function
    Public Sub FtpFile(ByVal name As String)
        ' grab the last part of the name and use it for the ftp file name.
        Dim sfn As String
        ' Splitting on both separators keeps just the last segment, so C:\out\a\b.txt is stored on
        ' the server as b.txt.
        Dim pa() As String = name.Split("\"c, "/"c)
        If pa.Length > 0 Then
            sfn = pa(pa.Length - 1)
        Else
            sfn = name
        End If

        log("Sending")
        idletimer = 0
        Dim fi As System.IO.FileInfo = New FileInfo(name)
        CurrentfileSize = fi.Length
        Dim OKOK As Boolean
        Try
            myftp.TimeOut = 5000
            ' Image type sends the bytes without line-ending conversion.
            myftp.Type = ValriMex.TypeConstants.ftpImage
            XferState = "SENDING"
            myftp.Store(sfn, name)
            OKOK = True
            XferState = "IDLE"
        Catch ex As Exception
            log("FtpStore:" + ex.Message)
            OKOK = False
        End Try


        Dim sent As String
        ' Move to the OK Dir...  or the err file
        sent = sentdir
        ' The sent folder and its sentok or senterr subfolder are created on demand outside any
        ' Try, so a failure here propagates to dispatch and ends it.
        Dim s As DirectoryInfo = New DirectoryInfo(sent)
        If Not s.Exists Then s.Create()
        If Not sentdir.EndsWith("\") Then sent = sent + "\"
        If OKOK Then
            log("Sent OK")
            sent = sent + "sentok\"
            Dim d As DirectoryInfo = New DirectoryInfo(sent)
            If Not d.Exists Then d.Create()
        Else
            log("Send err")
            sent = sent + "senterr\"
            Dim d As DirectoryInfo = New DirectoryInfo(sent)
            If Not d.Exists Then d.Create()
        End If

        ' Resets the progress display to zero whether or not the send worked.
        updateprogress(0)
        ' Move the file to the proper place...
        sent = sent + sfn
        Try
            ' An older file of the same name is removed first, because File.Move throws when the
            ' target already exists.
            If File.Exists(sent) Then
                File.Delete(sent)
            End If
            ' After xfer... if ok delete file if not then move to err dir
            If Not OKOK Then
                File.Move(name, sent)
            Else
                ' A successful send deletes the file only under DeleteFile; any other option,
                ' including MoveFile, moves it into sentok.
                If aftersend = FtpParms.AfterSendOption.DeleteFile Then
                    File.Delete(name)
                Else
                    File.Move(name, sent)
                End If
            End If
        Catch ex As Exception
            log("Error Removing/Moving file:" + sent)
        End Try
        ' Releases the wait in dispatch; this line is also reached after a failed delete or move,
        ' since that error is only logged.
        FtpFinish.Set()
    End Sub


    Private Sub myftp_Authenticate(ByVal RemoteCertificate As ValriMex.Certificate, _
    ByVal TrustedRoot As Boolean, ByVal ValidDate As Boolean, _
    ByVal ValidSignature As Boolean, ByRef Valid As Boolean) Handles myftp.Authenticate
        ' The checks run in order, and the first failing one that is not ignored rejects the
        ' server with its own log line. A certificate passes only when each failed check has its
        ' ignore flag set.
        If Not TrustedRoot And Not Opts.CertIgnoreUR Then
            log("The Server's Certificate has not been Validated by a Trusted Root Authority")
            Valid = False
        ElseIf Not ValidDate And Not Opts.CertIgnoreDT Then
            log("The Server's Certificate Is out of Date")
            Valid = False
        ElseIf Not ValidSignature And Not Opts.CertIgnoresig Then
            log("The Server's Certificate has not been Properly Signed")
            Valid = False
        Else
            Valid = True
        End If
    End Sub

    Private Sub myftp_Certificate() Handles myftp.Certificate

    End Sub

    Private Sub myftp_Error(ByVal Number As ValriMex.ErrorConstants, ByVal Description As String) Handles myftp.Error
        log(Description)
    End Sub

    Private Sub myftp_Progress(ByVal FtpCmd As ValriMex.CommandConstants, ByVal Status As ValriMex.StatusConstants, ByVal Reply As String, ByVal Count As Integer, ByVal Size As Integer) Handles myftp.Progress
        Dim size1 As Long = CurrentfileSize
        Dim cnt As Long = Count
        Dim c As Long
        Select Case FtpCmd
            Case ValriMex.CommandConstants.ftpStore
                Select Case Status
                    Case ValriMex.StatusConstants.ftpInProgress
                        ' Percent sent, rounded to a whole number: 512 of 2048 bytes gives 25.
                        ' Values of 1 or less and repeats of the last value are not shown.
                        c = (cnt / size1) * 100
                        If c > 1 And c <> lastpercent Then
                            updateprogress(c)
                            lastpercent = c
                        End If
                        ' Setting shutdown while a file is being stored aborts the transfer at its
                        ' next progress event.
                        If shutdown Then
                            myftp.AbortCommand()
                        End If
                End Select
        End Select
    End Sub
    Private Sub updateprogress(ByVal val As Integer)
        logger.UpdateProgress(val, lvi)


    End Sub

    Private Sub myftp_State() Handles myftp.State

    End Sub

    ''' <summary>
    ''' Each tick counts one idle unit, as Idle does, but logs off without updating the displayed
    ''' state and then disables the timer.
    ''' </summary>
    Private Sub timeout_timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles timeout_timer.Elapsed
        Try
            idletimer = idletimer + 1
            If idletimer >= idletimeout Then
                If ftpstate = "CONNECTED" Then
                    myftp.Logout()
                    log("Closing FTP Connections(Idle Timeout)")
                    ftpstate = "DISCONNECTED"
                End If
                timeout_timer.Enabled = False
            End If
        Catch ex As Exception
            log(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Called from dispatch once per empty pass. It logs off when idletimer reaches idletimeout and
    ''' shows state 2, after which the next queued file logs on again through Connect.
    ''' </summary>
    Sub Idle()
        Try
            idletimer = idletimer + 1
            If idletimer >= idletimeout Then
                If ftpstate = "CONNECTED" Then
                    myftp.Logout()
                    log("Closing FTP Connections(Idle Timeout)")
                    ftpstate = "DISCONNECTED"
                    ShowStateChange(2)
                    laststate = 2
                End If
            End If
        Catch ex As Exception
            log(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Searches the local machine's MY store for a certificate whose issuer and serial number match
    ''' the settings, ignoring case, and attaches the first match to the FTP object. Returns 0 when
    ''' attached and -1 when the store is empty, nothing matches or an error occurs; mismatches are
    ''' logged only at debuglevel 2.
    ''' </summary>
    Function GetCert() As Long
        Try

            Dim cer As LannoNix.Certificate
            Dim store As LannoNix.CertificateStore = CreateObject("LannoNix.CertificateStore")
            store.Name = "MY"
            log(String.Format(" Looking For Certificate Sn={0} Issuedby= {1}", Opts.ClientCertSN, Opts.ClientCertName))
            store.Location = LannoNix.StoreLocationConstants.locationLocalMachine
            store.Refresh()

            Dim cnt As Long = store.Certificates.Count
            log(String.Format("{0} Certificates in Store", cnt))
            If cnt = 0 Then
                log("No Certificates in Store")
                GetCert = -1
                Exit Function
            End If
            For Each cer In store.Certificates
                If UCase(cer.IssuedBy) = UCase(Opts.ClientCertName) Then
                    If UCase(cer.SerialNumber) = UCase(Opts.ClientCertSN) Then
                        myftp.Certificate = cer
                        Return 0
                    Else
                        If debuglevel = 2 Then
                            log(String.Format("Cert SN Mismatch {0} {1}", cer.SerialNumber, Opts.ClientCertSN))
                        End If
                    End If
                Else
                    If debuglevel = 2 Then
                        log(String.Format("Cert Issuedby Mismatch {0} {1}", cer.IssuedBy, Opts.ClientCertName))
                    End If
                End If

            Next
            log("Certificate Not Found in Store")
            Return -1
        Catch ex As Exception
            log("Error on Cert processing: " + ex.Message)
            Return -1
        End Try
    End Function
    Private Sub ShowStateChange(ByVal state As Integer)
        logger.SetFTPState(state, lvi)
    End Sub

    Sub log(ByVal msg As String)
        ' Every line is prefixed with the host in brackets, as in [host1] Sending.
        Dim m As String = "[" + Opts.hostname + "] " + msg
        logger.errmsg(m)
    End Sub

End Class
