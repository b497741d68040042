' A Windows Forms window that sets up a directory-watching FTP transfer and runs it on a
' background thread. It shows a rolling message list, copies each message to a daily log file, and
' hides to the system tray when the user closes it. startwatch copies the form's fields into an
' FtpParms, builds an ftpfw with this form as its logger, and starts fw.dispatch on thread t.
' errmsg and Updateprogress go through Invoke, so another thread can call them. Timers poll shared
' state: Timer1 follows t's ThreadState, Timer2 rolls the log name, and Timer3 picks the tray
' icon; stopping only sets fw.shutdown.
Imports System.Threading
Imports System.IO

Public Class child
    ''' <summary>
    ''' Used only as a SyncLock object in Listmess, where SyncLock takes its monitor; the Mutex is
    ''' never waited on or released as a mutex. Being non-Nothing also marks that Load has already
    ''' run.
    ''' </summary>
    Public [lock] As Mutex
    Public fw As FWFTPC.ftpfw
    Public parmc As FWFTPC.FtpParms
    Public t As Thread
    Public running As Boolean
    ''' <summary>
    ''' The ThreadState that Timer1 last acted on. Its default is ThreadState.Running (0), so a
    ''' first observation of Running does not count as a change.
    ''' </summary>
    Public LastState As ThreadState
    ''' <summary>
    ''' Opened lazily by Log and closed by CloseLog. Nothing means the next Log call opens
    ''' currentlogname again.
    ''' </summary>
    Public w As StreamWriter
    Public currentlogname As String
    ''' <summary>
    ''' Day of month without padding, set by BuildLogName and compared by Timer2.
    ''' </summary>
    Public lastday As String
    ''' <summary>
    ''' Timer3 and the tray logic compare this against the exact literal "dirFTPS stopped", so every
    ''' stop path must set that same string.
    ''' </summary>
    Public dirwatchState As String
    Public alternate As Boolean
    Private Delegate Sub ListmessDelegate(ByVal msg As String)
    Private Delegate Sub progressDelegate(ByVal val As Int32)

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        startwatch()

    End Sub
    Private Sub lb1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' lvi is ignored. Invoke blocks the caller until progUpdate has run on the UI thread, and any
    ''' exception is swallowed, such as a disposed form or a value outside pb1's range.
    ''' </summary>
    Public Sub Updateprogress(ByVal val As Int32, Optional ByVal lvi As Object = Nothing)
        Try
            Dim d As New progressDelegate(AddressOf progUpdate)
            Me.Invoke(d, val)
        Catch err As Exception

        End Try
    End Sub

    Public Sub progUpdate(ByVal val As Int32)
        pb1.Value = val
    End Sub


    Private Sub child_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a user close is cancelled and turned into hiding to the tray. Other reasons,
        ' including Application.Exit from the tray menu, close the form normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.ShowInTaskbar = False
            Me.Hide()
            NotifyIcon1.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Parses the selected item text around '='. For example "X=ABC Y=Corp" splits into {"X","ABC
    ''' Y","Corp"}, giving serial "ABC" and issuer "Corp". With no selection both ByRef arguments
    ''' are left unchanged; an item with fewer than two '=' signs throws on the indexing.
    ''' </summary>
    Private Sub GetClientcert(ByRef clientsn As String, ByRef clientissuedby As String)
        Dim sel As String
        sel = ClientCert.SelectedItem
        If sel Is Nothing Then
        Else
            Dim sp() As String
            sp = sel.Split("=")
            Dim sp2() As String
            sp2 = sp(1).Split(" ")
            clientsn = sp2(0)
            clientissuedby = sp(2)
        End If
    End Sub

    Private Sub child_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

    End Sub

    Private Sub child_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Under Mono a change of ShowInTaskbar recreates the window and raises Load again; [lock] is
        ' set by the first Load only, so the rest runs once.
        If [lock] IsNot Nothing Then Exit Sub
        [lock] = New Mutex(False)
        dirwatchState = "dirFTPS stopped"
        components = New System.ComponentModel.Container

        ' One minute. Timer2 drives the daily log rollover; Timer1 and Timer3 the button, tray menu
        ' and tray icon.
        Timer2.Interval = 60000
        Timer2.Enabled = True
        Timer1.Enabled = True
        Timer3.Enabled = True
        LoadDefaults()

        ' After starting, it waits one second so the new thread has left Unstarted before its
        ' state is read.
        If AutoStart.Checked Then
            startwatch()
            fw.shutdown = False
            errmsg("Auto Started Directory FTP")
            Thread.Sleep(1000)
            ' Running or WaitSleepJoin counts as alive; any other state leaves the tray showing
            ' stopped.
            If t.ThreadState = ThreadState.Running Or t.ThreadState = ThreadState.WaitSleepJoin Then
                NotifyMenu.Items(0).Text = "Stop Directory Watching"
                NotifyIcon1.Icon = New System.Drawing.Icon("check.ico")
                If UseSubs.Checked Then
                    dirwatchState = "Watching Directories: " & localDir.Text
                Else
                    dirwatchState = "Watching Directory: " & localDir.Text
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' The option fields are bound to My.Settings; the chosen certificate is selected again once the
    ''' list is filled.
    ''' </summary>
    Public Sub LoadDefaults()

        ' The certificate list is filled first, so that setting Text can match an existing item.
        LoadCert()
        ClientCert.Text = My.Settings.ClientCert

    End Sub

    ''' <summary>
    ''' Can be called from any thread. Invoke waits for Listmess to finish on the UI thread, and
    ''' failures are swallowed, so a message is dropped if the form's handle does not exist.
    ''' </summary>
    Public Sub errmsg(ByVal msg As String)
        Try
            Dim d As New ListmessDelegate(AddressOf Listmess)
            Me.Invoke(d, New Object() {msg})
        Catch err As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Keeps at most 500 entries by dropping the oldest one. The view follows new messages only
    ''' while the last item is selected: with 10 items and index 9 selected, the new item 10 gets
    ''' selected. An empty list has SelectedIndex -1, which equals 0 - 1, so the first message
    ''' starts follow mode. After RemoveAt(0) a selection of 499 shifts to 498, which still equals
    ''' current - 1.
    ''' </summary>
    Public Sub Listmess(ByVal msg As String)
        Try
            Dim newmsg As String
            Dim current As Long
            Dim lastidx As Long
            SyncLock [lock]
                current = messages.Items.Count
                If current >= 500 Then
                    messages.Items.RemoveAt(0)
                    current = current - 1
                End If

                newmsg = CStr(TimeOfDay) & " " & msg
                messages.Items.Add(newmsg)
                lastidx = messages.SelectedIndex
                If lastidx = current - 1 Then
                    messages.SetSelected(current, True)
                End If
                ' Writing inside the same lock keeps the file lines in the same order as the list.
                Log(newmsg)
            End SyncLock
        Catch err As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Opens the file in append mode on first use, so after CloseLog the next message opens
    ''' whatever file BuildLogName last named. Lines are cut to 120 characters, and they reach disk
    ''' when the writer's buffer fills or CloseLog flushes it.
    ''' </summary>
    Private Function Log(ByVal msg As String) As Long


        If w Is Nothing Then
            w = File.AppendText(currentlogname)
        End If
        Dim lmsg As String
        If msg.Length > 120 Then
            lmsg = msg.Substring(0, 120)
        Else
            lmsg = msg
        End If
        w.WriteLine(lmsg)

    End Function

    ''' <summary>
    ''' Calling it again does nothing. Resetting w to Nothing is what makes Log reopen the file.
    ''' </summary>
    Public Sub CloseLog()
        If Not w Is Nothing Then
            w.Flush()
            w.Close()
            w = Nothing
        End If
    End Sub


    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim fileName As String
        ' A MyComputer root lets the dialog browse every drive. The chosen folder becomes the
        ' watched directory.
        fb1.RootFolder = Environment.SpecialFolder.MyComputer
        fb1.ShowNewFolderButton = True
        If fb1.ShowDialog = Windows.Forms.DialogResult.OK Then
            fileName = fb1.SelectedPath
            localDir.Text = fileName
        End If
    End Sub

    Private Sub fb1_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles fb1.HelpRequest

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fileName As String
        fb1.RootFolder = Environment.SpecialFolder.MyComputer
        fb1.ShowNewFolderButton = True
        If fb1.ShowDialog = Windows.Forms.DialogResult.OK Then
            fileName = fb1.SelectedPath
            sentdir.Text = fileName
        End If
    End Sub


    Private Sub NotifyMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NotifyMenu.Opening

    End Sub

    ''' <summary>
    ''' A toggle with three paths. With no thread yet, it starts one. With a live thread, it
    ''' requests a stop. With a finished thread, it starts again. The stop path updates the tray
    ''' right away instead of waiting for Timer1.
    ''' </summary>
    Private Sub StartDirectoryWaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartDirectoryWaToolStripMenuItem.Click
        If t Is Nothing Then
            startwatch()
            fw.shutdown = False
            errmsg("Operator Started Directory FTP")
            Thread.Sleep(1000)
            If t.ThreadState = ThreadState.Running Or t.ThreadState = ThreadState.WaitSleepJoin Then
                NotifyMenu.Items(0).Text = "Stop Directory Watching"
                NotifyIcon1.Icon = New System.Drawing.Icon("check.ico")
                If UseSubs.Checked Then
                    dirwatchState = "Watching Directories: " & localDir.Text
                Else
                    dirwatchState = "Watching Directory: " & localDir.Text
                End If
            End If
        Else
            If t.ThreadState = ThreadState.Running Or t.ThreadState = ThreadState.WaitSleepJoin Then
                ' Only raises the flag; the thread is neither joined nor aborted here, and Timer1
                ' sees it end later.
                fw.shutdown = True
                errmsg("Operator Stopped Directory FTP")
                NotifyMenu.Items(0).Text = "Start Directory Watching"
                NotifyIcon1.Icon = New System.Drawing.Icon("error.ico")
                dirwatchState = "dirFTPS stopped"
                running = False
            Else
                ' A finished Thread cannot be restarted, so startwatch builds a new thread and a
                ' new watcher.
                startwatch()
                fw.shutdown = False
                errmsg("Operator Started Directory FTP")
                Thread.Sleep(1000)
                If t.ThreadState = ThreadState.Running Or t.ThreadState = ThreadState.WaitSleepJoin Then
                    NotifyMenu.Items(0).Text = "Stop Directory Watching"
                    NotifyIcon1.Icon = New System.Drawing.Icon("check.ico")
                    If UseSubs.Checked Then
                        dirwatchState = "Watching Directories: " & localDir.Text
                    Else
                        dirwatchState = "Watching Directory: " & localDir.Text
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub ShowWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowWindowToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        Me.ShowInTaskbar = True
        Me.Show()
    End Sub

    ''' <summary>
    ''' Order: signal the watcher, save settings, flush the log, and dispose the tray icon so it
    ''' leaves the tray. Only then does Application.Exit close the form, which FormClosing does not
    ''' cancel.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        If Not t Is Nothing Then
            If t.ThreadState = ThreadState.Running Or t.ThreadState = ThreadState.WaitSleepJoin Then
                fw.shutdown = True
            End If
        End If
        My.Settings.Save()
        CloseLog()
        NotifyIcon1.Dispose()
        Application.Exit()


    End Sub

    ''' <summary>
    ''' Updates the UI only when the thread state changes. Button1 is disabled while the watcher
    ''' runs, so it can only start; stopping goes through the tray menu.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim currentstate As ThreadState

        If Not t Is Nothing Then
            currentstate = t.ThreadState
            If Not currentstate = LastState Then
                If currentstate = ThreadState.Running Or currentstate = ThreadState.WaitSleepJoin Then
                    NotifyMenu.Items(0).Text = "Stop Directory Watching"
                    Button1.Text = "STOP"
                    Button1.Enabled = False
                    NotifyIcon1.Icon = New System.Drawing.Icon("check.ico")
                    If UseSubs.Checked Then
                        dirwatchState = "Watching Directories: " & localDir.Text
                    Else
                        dirwatchState = "Watching Directory: " & localDir.Text
                    End If
                    LastState = currentstate
                Else
                    NotifyMenu.Items(0).Text = "Start Directory Watching"
                    NotifyIcon1.Icon = New System.Drawing.Icon("error.ico")
                    dirwatchState = "dirFTPS stopped"
                    Button1.Text = "START"
                    Button1.Enabled = True
                    LastState = currentstate
                End If
            End If
        End If


    End Sub


    Private Sub LogSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogSearch.Click
        Dim logFile As String
        fb1.RootFolder = Environment.SpecialFolder.MyComputer
        fb1.ShowNewFolderButton = True
        If fb1.ShowDialog = Windows.Forms.DialogResult.OK Then
            logFile = fb1.SelectedPath
            LogDir.Text = logFile
        End If
    End Sub

    ''' <summary>
    ''' Checks once a minute whether the day of month differs from lastday. At midnight it closes
    ''' the writer and builds the new name, and the next Log call opens the new file.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If Not DateTime.Today.Day.ToString = lastday Then
            CloseLog()
            BuildLogName()
        End If
    End Sub
    ''' <summary>
    ''' Creates the log directory when it is missing; an empty LogDir makes DirectoryInfo throw. For
    ''' LogDir "C:\logs" on March 7 the result is "C:\logs\ftplog-03-07.txt". There is no year in
    ''' the name, so the same date a year later appends to that file. lastday is stored unpadded, to
    ''' match Timer2's comparison.
    ''' </summary>
    Public Sub BuildLogName()
        Dim filename As String
        currentlogname = LogDir.Text
        Dim d As New DirectoryInfo(currentlogname)
        If Not d.Exists Then
            d.Create()
        End If
        If Not currentlogname.EndsWith("\") Then
            currentlogname = currentlogname + "\"
        End If
        filename = "ftplog-" & DateTime.Today.Month.ToString("D2") & "-" & DateTime.Today.Day.ToString("D2") & ".txt"
        currentlogname = currentlogname & filename
        lastday = DateTime.Today.Day.ToString


    End Sub


    Public Sub LoadCert()
        setup.LoadCert(ClientCert)
    End Sub

    ''' <summary>
    ''' ftpfw reports its login state here; the tray icon and button follow the watcher thread and
    ''' XferState through Timer1 and Timer3 instead.
    ''' </summary>
    Public Sub SetFTPState(ByVal state As Integer, ByVal lvi As Object)
    End Sub

    ''' <summary>
    ''' Builds a watcher from the form's fields, as Form2.BuildObj does from setup's, and runs it on t.
    ''' </summary>
    Public Sub startwatch()
        ' A fresh FtpParms on every start, so option changes made on the form take effect at the
        ' next start.
        parmc = New FWFTPC.FtpParms
        parmc.o.auth = Auth.Text
        parmc.o.cdDir = remDir.Text
        parmc.o.username = usercode.Text
        parmc.o.password = Password.Text
        parmc.o.pasv = UsePasv.Checked
        parmc.o.hostname = HostName.Text
        parmc.o.port = Port.Text
        parmc.o.proto = Proto.Text
        parmc.o.CertIgnoresig = IgnoreIS.Checked
        parmc.o.CertIgnoreDT = IgnoreID.Checked
        parmc.o.CertIgnoreUR = IgnoreUR.Checked
        ' The certificate fields keep their defaults when no certificate is selected.
        GetClientcert(parmc.o.ClientCertSN, parmc.o.ClientCertName)
        ' The log is reopened under the current LogDir before the watcher exists, so its first
        ' messages go to the new file.
        CloseLog()
        BuildLogName()
        fw = New FWFTPC.ftpfw
        ' The logger is set before Init, so messages sent during Init can reach this form.
        fw.logger = Me
        fw.idletimeout = IdleTime.Text
        Dim afteropt As FWFTPC.FtpParms.AfterSendOption
        If DeleteFile.Checked Then afteropt = FWFTPC.FtpParms.AfterSendOption.DeleteFile Else afteropt = FWFTPC.FtpParms.AfterSendOption.MoveFile
        fw.Init(localDir.Text, UseSubs.Checked, afteropt, sentdir.Text, parmc)
        ' The thread is not marked as background.
        t = New Thread(AddressOf fw.dispatch)
        t.Start()
    End Sub


    Private Sub NotifyIcon1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseMove
        ' Before the first start there is no fw. NotifyIcon.Text takes at most 63 characters, and
        ' longer text throws, so the text is cut to that length.
        If fw Is Nothing Then
            NotifyIcon1.Text = dirwatchState
        Else
            NotifyIcon1.Text = Strings.Left(dirwatchState & vbCr & fw.ftpstate, 63)
        End If

    End Sub


    ''' <summary>
    ''' Icon files are relative names, resolved against the current working directory. Each tick
    ''' loads a new icon and releases the one it replaces.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim old As System.Drawing.Icon = NotifyIcon1.Icon
        ' fw is only read when the state is something other than stopped. A watching state is set
        ' only after startwatch or through Timer1 with t present, and fw exists in both cases.
        If dirwatchState = "dirFTPS stopped" Then
            NotifyIcon1.Icon = New System.Drawing.Icon("error.ico")
        Else
            If fw.XferState = "IDLE" Then
                NotifyIcon1.Icon = New System.Drawing.Icon("check.ico")
            Else
                NotifyIcon1.Icon = New System.Drawing.Icon("web-options.ico")
            End If

        End If
        ' The replaced icon is disposed only after the new one is assigned, so the tray never
        ' points at a disposed icon.
        If old IsNot Nothing Then old.Dispose()


    End Sub

    Private Sub sentdir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sentdir.TextChanged

    End Sub

    ''' <summary>
    ''' Picks the folder that receives files after sending when the move option is chosen.
    ''' </summary>
    Private Sub SentSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SentSearch.Click
        Dim fileName As String
        fb1.RootFolder = Environment.SpecialFolder.MyComputer
        fb1.ShowNewFolderButton = True
        If fb1.ShowDialog = Windows.Forms.DialogResult.OK Then
            fileName = fb1.SelectedPath
            sentdir.Text = fileName
        End If
    End Sub

    Private Sub DeleteFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFile.CheckedChanged

    End Sub

    Private Sub MoveFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveFile.CheckedChanged

    End Sub
End Class
