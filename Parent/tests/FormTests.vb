Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

''' <summary>
''' Parent's windows as the program joins them, each test in a working folder of its own holding the
''' program's icons; modal dialogs are answered by a timer on the same thread.
''' </summary>
Public Class FormTests
    Implements IDisposable
    ''' <summary>
    ''' A fresh folder that becomes the current directory, so the dirftp.xsd and dirftp.xml files
    ''' that Form2 and Saved use by relative path are created and read here, apart from other tests.
    ''' </summary>
    Private ReadOnly dir As String = FtpServer.NewDir()
    ''' <summary>
    ''' Field initializers run before the constructor body, so this captures the directory from
    ''' before the switch, and Dispose restores it.
    ''' </summary>
    Private ReadOnly oldDir As String = Environment.CurrentDirectory
    ''' <summary>
    ''' The folder each saved row or child window watches; the tests drop their files here.
    ''' </summary>
    Private ReadOnly watched As String = FtpServer.NewDir()
    ''' <summary>
    ''' The after-send target; a file sent with the move option is expected under its sentok
    ''' subfolder.
    ''' </summary>
    Private ReadOnly moveDir As String = FtpServer.NewDir()
    ''' <summary>
    ''' Only the path is built here; the tests expect the folder log, named ftplog- plus the month
    ''' and day, to appear under it.
    ''' </summary>
    Private ReadOnly logDir As String = Path.Combine(FtpServer.NewDir(), "logs")

    Public Sub New()
        ' The icons are copied before the switch below so the windows find them in the new working
        ' folder.
        For Each ico As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.ico")
            File.Copy(ico, Path.Combine(dir, Path.GetFileName(ico)))
        Next
        Environment.CurrentDirectory = dir
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToArray takes a snapshot because closing or disposing a form removes it from OpenForms
        ' during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            ' Form2 is closed so its closing path runs; child is disposed instead, since closing
            ' child only hides it to the tray, as the hide-and-show test shows.
            If TypeOf f Is Form2 Then f.Close()
            If TypeOf f Is child Then f.Dispose()
        Next
        Environment.CurrentDirectory = oldDir
    End Sub

    ''' <summary>
    ''' It runs DoEvents on each poll so timers, invoked UI updates and modal loops keep working
    ''' while the test waits. With a condition that is never true, it is simply a wait that keeps
    ''' the UI alive for that many seconds.
    ''' </summary>
    Private Shared Function Pump(ByVal cond As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Return FtpServer.WaitFor(Function()
                                     Application.DoEvents()
                                     Return cond()
                                 End Function, seconds)
    End Function

    ''' <summary>Answers the next dialog other than Form2 that opens, on the UI thread.</summary>
    Private Shared Sub Answer(ByVal answerIt As Action(Of Form))
        ' A Forms timer ticks on this thread through the message loop, so it still fires inside a
        ' modal dialog's own loop. It must be started before the call that opens the dialog,
        ' because that call does not return until the dialog closes.
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    ' Form2 and hidden forms are skipped, so the first other
                                    ' visible form is taken as the dialog to answer.
                                    If Not TypeOf f Is Form2 AndAlso f.Visible Then
                                        ' The timer stops before answering so a tick arriving
                                        ' while answerIt runs cannot answer the same dialog twice.
                                        tm.Stop()
                                        answerIt(f)
                                        ' Answering usually closes the dialog and changes
                                        ' OpenForms, so the loop must not go on enumerating it.
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' Fills the setup dialog as a user would; delete picks DeleteFile or MoveFile, and exactly one
    ''' of the two is ever checked.
    ''' </summary>
    Private Sub Fill(ByVal sd As setup, ByVal port As Integer, ByVal delete As Boolean)
        sd.HostName.Text = "127.0.0.1"
        sd.Port.Text = port
        sd.usercode.Text = FtpServer.User
        sd.Password.Text = FtpServer.Password
        sd.Auth.Text = "0"
        sd.UsePasv.Checked = True
        sd.localDir.Text = watched
        sd.LogDir.Text = logDir
        sd.MoveDir.Text = moveDir
        sd.DeleteFile.Checked = delete
        sd.MoveFile.Checked = Not delete
        sd.AutoStart.Checked = True
    End Sub

    ''' <summary>Saves one folder as AddEntry does, for a later start of Form2 to read.</summary>
    Private Function SaveRow(ByVal port As Integer, ByVal autoStart As Boolean, ByVal afteropt As String, Optional ByVal cert As String = "", Optional ByVal localDir As String = Nothing) As DataTable
        Dim f As New Form2
        f.MakeConfig()
        f.LoadConfig()
        ' The values go in column order, nineteen of them, matching the column count the
        ' first-start test checks. afteropt "2" reads back as MoveFile, and If picks watched when
        ' localDir is Nothing.
        f.Config.Rows.Add("", FtpServer.User, FtpServer.Password, port, "127.0.0.1", "0", "0", True, False, False, False, cert,
                          If(localDir, watched), logDir, False, autoStart, moveDir, afteropt, "5")
        f.SaveConfig()
        f.Dispose()
        Return f.Config
    End Function

    ''' <summary>
    ''' The schema is read first so the columns and their types exist before the rows load; the
    ''' fresh table shows what reached disk, not Form2's in-memory copy.
    ''' </summary>
    Private Shared Function Saved() As DataTable
        Dim t As New DataTable()
        t.ReadXmlSchema("dirftp.xsd")
        t.ReadXml("dirftp.xml")
        Return t
    End Function

    ''' <summary>
    ''' Show runs the form's load, which lists the saved rows and starts the auto-start ones;
    ''' DoEvents then handles the messages that queued up before the test looks.
    ''' </summary>
    Private Function Open() As Form2
        Dim f As New Form2
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub FirstStartCreatesTheSchemaAndAnEmptyList()
        Dim f As Form2 = Open()
        Assert.True(File.Exists("dirftp.xsd"))
        Assert.Equal(0, f.lv1.Items.Count)
        Assert.Equal(19, f.Config.Columns.Count)
    End Sub

    <Fact>
    Public Sub SavedFoldersAreListedAndTheAutoStartOneSends()
        Using server As New FtpServer(False)
            SaveRow(server.Port, True, "2")
            SaveRow(server.Port + 1, False, "2")
            Dim f As Form2 = Open()
            Assert.Equal(2, f.lv1.Items.Count)
            ' The first item is the row saved with AutoStart True, and the second is the one left
            ' unstarted.
            Dim auto As FWFTPC.ftpfw = f.lv1.Items(0).Tag, manual As FWFTPC.ftpfw = f.lv1.Items(1).Tag
            Assert.Equal(ThreadState.Unstarted, manual.mythread.ThreadState)
            ' A file is dropped once the watcher, on a thread of its own, has scanned and watches.
            Pump(Function() False, 2)
            File.WriteAllText(Path.Combine(watched, "saved.txt"), "saved")
            Assert.True(Pump(Function() File.Exists(Path.Combine(moveDir, "sentok", "saved.txt")), 30))
            Assert.Equal("saved", File.ReadAllText(Path.Combine(server.Root, "saved.txt")))
            auto.shutdown = True
        End Using
    End Sub

    <Fact>
    Public Sub NewFtpDirectorySavesTheRowAndSendsADroppedFile()
        Using server As New FtpServer(False)
            Dim f As Form2 = Open()
            ' The answer is set up before the click because the menu item opens setup modally, and
            ' the click returns only after OK closes it.
            Answer(Sub(d)
                       Fill(d, server.Port, True)
                       CType(d, setup).OK_Button.PerformClick()
                   End Sub)
            f.NewFTPDirectoryToolStripMenuItem.PerformClick()
            Assert.Equal(1, f.lv1.Items.Count)
            Dim row As DataRow = Saved().Rows(0)
            Assert.Equal(watched, row("localdir"))
            ' Filling with delete True saves afteropt "1", while SaveRow's move rows use "2".
            Assert.Equal("1", row("afteropt"))
            Pump(Function() False, 2)
            File.WriteAllText(Path.Combine(watched, "new.txt"), "new")
            ' With delete chosen, the file must reach the server and leave watched, and no copy
            ' goes to sentok.
            Assert.True(Pump(Function() File.Exists(Path.Combine(server.Root, "new.txt")) AndAlso Not File.Exists(Path.Combine(watched, "new.txt")), 30))
            Assert.False(File.Exists(Path.Combine(moveDir, "sentok", "new.txt")))
            CType(f.lv1.Items(0).Tag, FWFTPC.ftpfw).shutdown = True
        End Using
    End Sub

    <Fact>
    Public Sub ModifyKeepsMoveAsMove()
        SaveRow(21, False, "2")
        Dim f As Form2 = Open()
        Assert.Equal(FWFTPC.FtpParms.AfterSendOption.MoveFile, CType(f.lv1.Items(0).Tag, FWFTPC.ftpfw).aftersend)
        f.lv1.Items(0).Selected = True
        Dim wasMove As Boolean, host As String = Nothing
        Answer(Sub(d)
                   Dim sd As setup = d
                   ' This checks that the dialog was filled from the saved row: afteropt "2" shows
                   ' as MoveFile checked and DeleteFile unchecked.
                   wasMove = sd.MoveFile.Checked AndAlso Not sd.DeleteFile.Checked
                   host = sd.HostName.Text
                   sd.IdleTime.Text = "9"
                   sd.OK_Button.PerformClick()
               End Sub)
        f.ToolStripButton3.PerformClick()
        Assert.True(wasMove)
        Assert.Equal("127.0.0.1", host)
        Dim fw As FWFTPC.ftpfw = f.lv1.Items(0).Tag
        fw.shutdown = True
        Assert.Equal(FWFTPC.FtpParms.AfterSendOption.MoveFile, fw.aftersend)
        Dim rows As DataRowCollection = Saved().Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal("2", rows(0)("afteropt"))
        ' Editing must update the one row in place, keeping afteropt "2" while saving the new
        ' IdleTime.
        Assert.Equal("9", rows(0)("IdleTime"))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRowFromTheSavedFile()
        SaveRow(21, False, "2")
        Dim f As Form2 = Open()
        f.lv1.Items(0).Selected = True
        ' The confirmation is answered by setting DialogResult, which closes a modal form without
        ' needing its buttons.
        Answer(Sub(d) d.DialogResult = DialogResult.OK)
        f.ToolStripButton2.PerformClick()
        Assert.Equal(0, f.lv1.Items.Count)
        Assert.Equal(0, Saved().Rows.Count)
    End Sub

    <Fact>
    Public Sub StopThenStartWatcherSendsEachNewFileOnce()
        Using server As New FtpServer(False)
            SaveRow(server.Port, False, "2")
            Dim f As Form2 = Open()
            f.lv1.Items(0).Selected = True
            f.StartWatcherToolStripMenuItem.PerformClick()
            Dim fw As FWFTPC.ftpfw = f.lv1.Items(0).Tag
            ' The same ftpfw and its thread are checked across the stop and the restart.
            Assert.True(Pump(Function() fw.mythread.IsAlive, 5))
            Pump(Function() False, 2)
            f.StopWatcherToolStripMenuItem.PerformClick()
            Assert.True(Pump(Function() Not fw.mythread.IsAlive, 10))
            f.StartWatcherToolStripMenuItem.PerformClick()
            Pump(Function() False, 3)
            File.WriteAllText(Path.Combine(watched, "one.txt"), "1")
            File.WriteAllText(Path.Combine(watched, "two.txt"), "2")
            ' Each file is sent exactly once after the restart; a second send would leave no
            ' source file to move into sentok.
            Assert.True(Pump(Function() File.Exists(Path.Combine(moveDir, "sentok", "one.txt")) AndAlso File.Exists(Path.Combine(moveDir, "sentok", "two.txt")), 30))
            Pump(Function() False, 3)
            Assert.True(fw.mythread.IsAlive)
            ' A restart that left the watcher in a bad state would have logged lines containing
            ' "Validation:".
            Assert.DoesNotContain(f.messages.Items.Cast(Of String), Function(m) m.Contains("Validation:"))
            f.StopWatcherToolStripMenuItem.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub AMissingLocalDirectoryIsLoggedAndTheOtherFolderStillSends()
        Using server As New FtpServer(False)
            Dim missing As String = Path.Combine(dir, "no-such-folder")
            ' Item 0 is the row with the missing folder and item 1 is the good row; both start on
            ' their own.
            SaveRow(server.Port, True, "2", localDir:=missing)
            SaveRow(server.Port, True, "2")
            Dim f As Form2 = Open()
            Assert.True(Pump(Function() f.messages.Items.Cast(Of String).Any(Function(m) m.Contains("no-such-folder")), 10))
            File.WriteAllText(Path.Combine(watched, "other.txt"), "other")
            Assert.True(Pump(Function() File.Exists(Path.Combine(moveDir, "sentok", "other.txt")), 30))
            CType(f.lv1.Items(1).Tag, FWFTPC.ftpfw).shutdown = True
            CType(f.lv1.Items(0).Tag, FWFTPC.ftpfw).shutdown = True
        End Using
    End Sub

    <Fact>
    Public Sub MessagesCapAt500AndReachTheFolderLogFile()
        SaveRow(21, False, "2")
        Dim f As Form2 = Open()
        ' 510 messages exceed the list's cap of 500, so the first ten are dropped: item 0 becomes
        ' message 11, and the selection sits on the last index, 499.
        For i As Integer = 1 To 510
            f.errmsg("message " & i)
        Next
        Assert.Equal(500, f.messages.Items.Count)
        Assert.EndsWith("message 11", f.messages.Items(0).ToString())
        Assert.Equal(499, f.messages.SelectedIndex)
        f.Close()
        ' The log is read after Close, which the test relies on to write it out. It must hold all
        ' 510 lines, because only the on-screen list is capped.
        Dim log As String() = File.ReadAllLines(Path.Combine(logDir, "ftplog-" & DateTime.Today.ToString("MM-dd") & ".txt"))
        Assert.Equal(510, log.Count(Function(l) l.Contains(" message ")))
        Assert.EndsWith("message 510", log.Last())
    End Sub

    ''' <summary>
    ''' The same values as Fill, but written into child's own fields, with sentdir as the move
    ''' target.
    ''' </summary>
    Private Sub FillChild(ByVal c As child, ByVal port As Integer)
        c.HostName.Text = "127.0.0.1"
        c.Port.Text = port
        c.usercode.Text = FtpServer.User
        c.Password.Text = FtpServer.Password
        c.Auth.Text = "0"
        c.Proto.Text = "0"
        c.UsePasv.Checked = True
        c.localDir.Text = watched
        c.LogDir.Text = logDir
        c.sentdir.Text = moveDir
        c.MoveFile.Checked = True
        c.IdleTime.Text = "5"
    End Sub

    <Fact>
    Public Sub ChildStartSendsAFile()
        Using server As New FtpServer(False)
            Dim c As New child
            c.Show()
            FillChild(c, server.Port)
            c.Button1.PerformClick()
            Pump(Function() False, 2)
            File.WriteAllText(Path.Combine(watched, "child.txt"), "child")
            Assert.True(Pump(Function() File.Exists(Path.Combine(moveDir, "sentok", "child.txt")), 30))
            Assert.Equal("child", File.ReadAllText(Path.Combine(server.Root, "child.txt")))
            c.fw.shutdown = True
            ' CloseLog lets the log file be read whole before the window is disposed.
            c.CloseLog()
            Assert.Contains("Sent OK", File.ReadAllText(Path.Combine(logDir, "ftplog-" & DateTime.Today.ToString("MM-dd") & ".txt")))
            c.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ChildFieldsSavedWithAutoStartComeBackAndSendByThemselves()
        ' This is the one shared settings object that child's fields are bound to; Finally resets
        ' and saves it so later tests and runs start from the defaults.
        Dim settings = Global.Parent.My.MySettings.Default
        Using server As New FtpServer(False)
            Try
                Dim first As New child
                first.Show()
                ' As a user does, each options tab is shown before its fields are changed.
                For i As Integer = 1 To 2
                    first.TabControl1.SelectedIndex = i
                    Application.DoEvents()
                Next
                FillChild(first, server.Port)
                first.AutoStart.Checked = True
                ' Save writes what the bound fields put into settings, and Reload reads it back
                ' from disk, so the second window sees the saved values rather than memory.
                settings.Save()
                first.Dispose()
                settings.Reload()
                ' The file is written before the second window exists, so sending it depends on
                ' AutoStart alone, with no button click.
                File.WriteAllText(Path.Combine(watched, "auto.txt"), "auto")
                Dim c As New child
                c.Show()
                Assert.Equal(server.Port.ToString(), c.Port.Text)
                Assert.True(c.AutoStart.Checked)
                Assert.True(Pump(Function() File.Exists(Path.Combine(moveDir, "sentok", "auto.txt")), 30))
                Assert.Equal("auto", File.ReadAllText(Path.Combine(server.Root, "auto.txt")))
                c.fw.shutdown = True
                c.Dispose()
            Finally
                settings.Reset()
                settings.Save()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ChildTimer1ShowsStopAndTheTrayMenuStopsTheWatcher()
        Dim c As New child
        c.Show()
        FillChild(c, 21)
        c.Button1.PerformClick()
        ' While watching, the button shows STOP and is disabled; after the tray item stops the
        ' thread, it goes back to START and is enabled again.
        Assert.True(Pump(Function() c.Button1.Text = "STOP" AndAlso Not c.Button1.Enabled, 10))
        Assert.Equal("Stop Directory Watching", c.NotifyMenu.Items(0).Text)
        c.NotifyMenu.Items(0).PerformClick()
        Assert.True(Pump(Function() Not c.t.IsAlive, 10))
        Assert.True(Pump(Function() c.Button1.Text = "START" AndAlso c.Button1.Enabled, 10))
        c.Dispose()
    End Sub

    <Fact>
    Public Sub ChildTrayHoverShowsTheStateBeforeAndWhileWatching()
        Dim c As New child
        c.Show()
        FillChild(c, 21)
        ' NotifyIcon has no public way to raise a hover, so its non-public OnMouseMove is called
        ' through reflection to run the window's handler.
        Dim hover As Reflection.MethodInfo = GetType(NotifyIcon).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim move As New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)
        hover.Invoke(c.NotifyIcon1, {move})
        Assert.Equal("dirFTPS stopped", c.NotifyIcon1.Text)
        c.Button1.PerformClick()
        Assert.True(Pump(Function() c.dirwatchState.StartsWith("Watching Directory"), 10))
        hover.Invoke(c.NotifyIcon1, {move})
        ' The expected tooltip is cut to 63 characters, the NotifyIcon text limit, since the
        ' watched path makes the full line longer.
        Assert.Equal(("Watching Directory: " & watched).Substring(0, 63), c.NotifyIcon1.Text)
        c.fw.shutdown = True
        c.Dispose()
    End Sub

    <Fact>
    Public Sub ChildHiddenToTheTrayAndShownAgainKeepsOneWatcherAndOneCertificateList()
        Dim settings = Global.Parent.My.MySettings.Default
        Try
            settings.localDir = watched
            settings.LogDir = logDir
            settings.Port = "21"
            settings.HostName = "127.0.0.1"
            settings.AutoStart = True
            Dim c As New child
            c.Show()
            ' The thread and the certificate count are recorded so that hiding and showing the
            ' window can be shown to neither restart the watcher nor fill the list twice.
            Dim watcher As Thread = c.t, certs As Integer = c.ClientCert.Items.Count
            Assert.True(watcher.IsAlive)
            ' Closing child hides it to the tray rather than closing it, so the same instance is
            ' shown again from the tray menu.
            c.Close()
            Application.DoEvents()
            Assert.False(c.Visible)
            c.ShowWindowToolStripMenuItem.PerformClick()
            Application.DoEvents()
            Assert.Same(watcher, c.t)
            Assert.Equal(certs, c.ClientCert.Items.Count)
            Assert.StartsWith("Watching Directory", c.dirwatchState)
            c.fw.shutdown = True
            c.Dispose()
        Finally
            settings.Reset()
        End Try
    End Sub

    <Fact>
    Public Sub ChosenClientCertificateLabelIsFoundAgainAfterRestartAndPrefilled()
        Dim store As X509Store = Nothing
        ' The certificate is added to a machine store returned through store; Finally removes it
        ' again so it does not linger after the test.
        Dim x509 As X509Certificate2 = FtpServer.AddMachineCertificate("Parent-Test-CA", store)
        Try
            ' This is the text the ClientCert list shows for a certificate: its serial number and
            ' issuer.
            Dim label As String = "SN=" & x509.SerialNumber & " - Issuer=Parent-Test-CA"
            Dim f As Form2 = Open()
            Answer(Sub(d)
                       Dim sd As setup = d
                       Fill(sd, 21, False)
                       sd.AutoStart.Checked = False
                       sd.ClientCert.SelectedItem = label
                       sd.OK_Button.PerformClick()
                   End Sub)
            ' AutoStart is off, so nothing tries port 21; the row is still saved, and the
            ' certificate is found from the label.
            f.CreateNewDir()
            ' Going through Object makes the SerialNumber read late-bound, whatever Certificate's
            ' declared type is.
            Assert.Equal(x509.SerialNumber, CType(CType(f.lv1.Items(0).Tag, FWFTPC.ftpfw).myftp.Certificate, Object).SerialNumber)
            f.Close()

            ' A fresh Form2 must find the same certificate again from the saved label alone.
            Dim again As Form2 = Open()
            Assert.Equal(x509.SerialNumber, CType(CType(again.lv1.Items(0).Tag, FWFTPC.ftpfw).myftp.Certificate, Object).SerialNumber)
            again.lv1.Items(0).Selected = True
            Dim shown As Object = Nothing
            Answer(Sub(d)
                       shown = CType(d, setup).ClientCert.SelectedItem
                       CType(d, setup).Cancel_Button.PerformClick()
                   End Sub)
            ' Cancel leaves the row unchanged; the test needs only the item the dialog
            ' preselected, which must equal the saved label.
            again.ModifyEntry()
            Assert.Equal(label, shown)
        Finally
            store.Remove(x509)
            store.Close()
        End Try
    End Sub
End Class
