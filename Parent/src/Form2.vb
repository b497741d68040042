' Keeps a list of watched folders, each sent to an FTP host by an ftpfw worker that runs dispatch
' on its own thread, with the worker stored in its ListViewItem's Tag. Settings live in the Config
' DataTable: MakeConfig writes the schema to dirftp.xsd when that file is missing, LoadConfig
' reads the schema and then dirftp.xml, and SaveConfig rewrites dirftp.xml after every add, edit
' or delete. Each worker keeps its settings row in myrow, so editing or deleting a list item can
' remove the matching row. Workers are built either from the setup dialog or from a stored row
' through the two BuildObj overloads, which fill an FtpParms and call fw.Init. Workers report back
' through Updateprogress, errmsg and SetFTPState, which use Invoke to run the UI changes on the
' form's thread. Listmess writes each message to the on-screen list and to the shared log file
' while holding the lock mutex.
Imports FWFTPC

Public Class Form2
    ''' <summary>
    ''' Holds the most recent thread created by Form2_Load, ModifyEntry or StartWatcher.
    ''' CreateNewDir uses a local variable of the same name instead, and each worker's own thread is
    ''' kept in its mythread.
    ''' </summary>
    Dim th As System.Threading.Thread

    Private Sub NewFTPDirectoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFTPDirectoryToolStripMenuItem.Click
        CreateNewDir()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' On OK, creates the list item with the columns local dir, host and progress "0". It then
    ''' builds and configures the worker, stores and saves its row, and starts the thread at once,
    ''' ignoring AutoStart. Returns 0 on OK and -1 when the dialog is cancelled.
    ''' </summary>
    Public Function CreateNewDir() As Integer
        Dim sd As New setup
        If (sd.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim lvi As New ListViewItem(sd.localDir.Text)
            lvi.SubItems.Add(sd.HostName.Text)
            lvi.SubItems.Add("0")
            lvi.ImageIndex = 0

            Dim fw As New ftpfw

            lvi.Tag = fw
            ' This is the setup-dialog overload. It also calls SetLogDir, which points the single
            ' shared log at this entry's log directory.
            BuildObj(fw, sd)
            fw.logger = Me
            fw.lvi = lvi

            fw.myrow = AddEntry(sd)
            SaveConfig()

            ' The thread is created only after Init, so dispatch starts with a fully configured
            ' worker.
            Dim th As New System.Threading.Thread(AddressOf fw.dispatch)
            lv1.Items.Add(lvi)
            th.Start()
            fw.mythread = th
            Return 0
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Rewrites the whole table to dirftp.xml in the working directory, replacing the previous
    ''' file.
    ''' </summary>
    Public Sub SaveConfig()
        If (System.IO.File.Exists("dirftp.xml")) Then
            System.IO.File.Delete("dirftp.xml")
        End If
        Config.WriteXml("dirftp.xml")
    End Sub
    ''' <summary>
    ''' Defines 19 columns in a fixed order. AddEntry fills them by ordinal 0 to 18, and BuildObj
    ''' reads afteropt as index 17, so the column order must not change. Columns added without a
    ''' type are strings, so check boxes are stored as "True"/"False" text and turned back into
    ''' Booleans by implicit conversion when read.
    ''' </summary>
    Sub MakeConfig()
        Dim schematable As New System.Data.DataTable("RunTime")
        schematable.Columns.Add("Remdir")
        schematable.Columns.Add("usercode")
        schematable.Columns.Add("password")
        schematable.Columns.Add("port")
        schematable.Columns.Add("hostname")

        schematable.Columns.Add("auth")
        schematable.Columns.Add("proto")
        schematable.Columns.Add("usepasv")
        schematable.Columns.Add("IgnoreUntrustedRoot")
        schematable.Columns.Add("IgnoreInvalidsignature")

        schematable.Columns.Add("IgnoreInvaliddate")
        schematable.Columns.Add("ClientCert")
        schematable.Columns.Add("localdir")
        schematable.Columns.Add("Logdir")
        schematable.Columns.Add("Usesubs")

        schematable.Columns.Add("AutoStart")
        schematable.Columns.Add("movedir")
        schematable.Columns.Add("afteropt")
        schematable.Columns.Add("IdleTime")
        schematable.WriteXmlSchema("dirftp.xsd")
    End Sub
    ''' <summary>
    ''' The schema is read before the data so that ReadXml has columns to fill. Returns 0 when
    ''' dirftp.xml was loaded, and -1 when it is missing, which leaves an empty table with all
    ''' columns.
    ''' </summary>
    Public Function LoadConfig() As Integer
        Config = New DataTable()
        Config.ReadXmlSchema("dirftp.xsd")

        If (System.IO.File.Exists("dirftp.xml")) Then
            Config.ReadXml("dirftp.xml")
            Return 0
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Only marks the row as Deleted. The row stays in Config until AcceptChanges runs, as happens
    ''' in AddEntry.
    ''' </summary>
    Public Function DeleteEntry(ByVal r As DataRow)
        r.Delete()
        Return 0
    End Function
    ''' <summary>
    ''' Copies the dialog into a new row by column ordinal, in MakeConfig's order. It then commits
    ''' the row and returns it so the caller can store it as the worker's myrow.
    ''' </summary>
    Public Function AddEntry(ByVal sd As setup) As DataRow
        Dim rn As DataRow = Config.NewRow
        rn(0) = sd.remDir.Text
        rn(1) = sd.usercode.Text
        rn(2) = sd.Password.Text
        rn(3) = sd.Port.Text
        rn(4) = sd.HostName.Text

        rn(5) = sd.Auth.Text
        rn(6) = sd.Proto.Text
        rn(7) = sd.UsePasv.Checked
        rn(8) = sd.IgnoreUR.Checked
        rn(9) = sd.IgnoreIS.Checked

        rn(10) = sd.IgnoreID.Checked
        ' An empty string stands for "no client certificate", and setClientcert maps it back to an
        ' empty serial number and issuer.
        If sd.ClientCert.SelectedItem Is Nothing Then
            rn(11) = ""
        Else
            rn(11) = sd.ClientCert.SelectedItem.ToString
        End If
        rn(12) = sd.localDir.Text
        rn(13) = sd.LogDir.Text
        rn(14) = sd.UseSubs.Checked

        rn(15) = sd.AutoStart.Checked
        rn(16) = sd.MoveDir.Text
        ' Stores "1" for delete-after-send and "2" for move. BuildObj tests only for "1", so any
        ' other value means MoveFile.
        If sd.DeleteFile.Checked Then
            rn(17) = "1"
        Else
            rn(17) = "2"
        End If

        rn(18) = sd.IdleTime.Text

        Config.Rows.Add(rn)
        ' AcceptChanges also commits any earlier Delete, which is how ModifyEntry's r.Delete()
        ' actually removes the old row before SaveConfig.
        Config.AcceptChanges()
        Return rn
    End Function
    ''' <summary>
    ''' Rebuilds a worker from a stored row, with the same fields as the dialog overload. Columns
    ''' are named with casing that differs from the schema ("Auth" and "auth", "remDir" and
    ''' "Remdir"), which works because DataRow column lookup falls back to case-insensitive
    ''' matching.
    ''' </summary>
    Private Function BuildObj(ByVal fw As ftpfw, ByVal sd As DataRow)
        fw.logger = Me
        Dim parms As New FtpParms
        parms.o = New FtpParms.parms
        parms.o.auth = sd("Auth")
        parms.o.cdDir = sd("remDir")

        parms.o.username = sd("usercode")
        parms.o.password = sd("Password")
        parms.o.pasv = sd("UsePasv")

        parms.o.hostname = sd("HostName")
        parms.o.port = sd("Port")
        parms.o.proto = sd("Proto")
        parms.o.CertIgnoresig = sd("IgnoreInvalidsignature")
        parms.o.CertIgnoreDT = sd("IgnoreInvaliddate")
        parms.o.CertIgnoreUR = sd("IgnoreUntrustedRoot")
        Dim ClientSN As String = ""
        Dim CertIssuedBy As String = ""
        Dim s As String
        ' The stored text is the dialog's combo item as saved by AddEntry, so it must have the
        ' same "=" layout that setClientcert expects.
        s = sd("ClientCert")
        setClientcert(s, ClientSN, CertIssuedBy)


        parms.o.ClientCertSN = ClientSN
        parms.o.ClientCertName = CertIssuedBy

        fw.idletimeout = sd("IdleTime")
        ' Log-file state is shared by all entries, so after Form2_Load the log goes to the last
        ' row's log directory.
        SetLogDir(sd("Logdir"))


        ' Reads afteropt by ordinal. For example, "1" gives DeleteFile, while "2" or an empty
        ' value gives MoveFile.
        Dim delf As Boolean = (sd(17) = "1")
        Dim afteropt As FtpParms.AfterSendOption
        If (delf) Then
            afteropt = FtpParms.AfterSendOption.DeleteFile
        Else
            afteropt = FtpParms.AfterSendOption.MoveFile
        End If

        Dim LocalDir As String = sd("localDir")

        Dim moveDir As String
        moveDir = sd("moveDir")
        Dim UseSubs As Boolean = sd("UseSubs")

        fw.Init(LocalDir, UseSubs, afteropt, moveDir, parms)

        Return 0
    End Function
    ''' <summary>
    ''' Mirrors the DataRow overload but reads the live dialog controls. It is used when a row does
    ''' not exist yet or is being replaced.
    ''' </summary>
    Private Function BuildObj(ByVal fw As ftpfw, ByVal sd As setup)
        fw.logger = Me
        Dim parms As New FtpParms
        parms.o = New FtpParms.parms
        parms.o.auth = sd.Auth.Text
        parms.o.cdDir = sd.remDir.Text

        parms.o.username = sd.usercode.Text
        parms.o.password = sd.Password.Text
        parms.o.pasv = sd.UsePasv.Checked

        parms.o.hostname = sd.HostName.Text
        parms.o.port = sd.Port.Text
        parms.o.proto = sd.Proto.Text
        parms.o.CertIgnoresig = sd.IgnoreIS.Checked
        parms.o.CertIgnoreDT = sd.IgnoreID.Checked
        parms.o.CertIgnoreUR = sd.IgnoreUR.Checked

        Dim ClientSN As String = ""
        Dim CertIssuedBy As String = ""
        ' When no certificate is selected, GetClientcert returns early and both strings stay
        ' empty.
        GetClientcert(ClientSN, CertIssuedBy, sd)
        parms.o.ClientCertSN = ClientSN
        parms.o.ClientCertName = CertIssuedBy
        fw.idletimeout = sd.IdleTime.Text
        SetLogDir(sd.LogDir.Text)

        Dim afteropt As FtpParms.AfterSendOption
        If (sd.DeleteFile.Checked) Then afteropt = FtpParms.AfterSendOption.DeleteFile Else afteropt = FtpParms.AfterSendOption.MoveFile

        fw.Init(sd.localDir.Text, sd.UseSubs.Checked, afteropt, sd.MoveDir.Text, parms)
        Return 0
    End Function
    ''' <summary>
    ''' Parsing splits on "=": the serial number is the first space-separated token after the first
    ''' "=", and the issuer is the piece after the second "=". For example, "A=111 B=ccc" gives px =
    ''' {"A","111 B","ccc"}, serial "111" and issuer "ccc". Non-empty text needs at least two "="
    ''' signs.
    ''' </summary>
    Private Sub setClientcert(ByRef s As String, ByRef clientsn As String, ByRef clientissuedby As String)
        If (s = "") Then
            clientsn = ""
            clientissuedby = ""
        Else
            Dim px() As String = s.Split("=")
            Dim py() As String = px(1).Split(" ")
            clientsn = py(0)
            clientissuedby = px(2)
        End If

    End Sub
    ''' <summary>
    ''' Applies the same "=" parsing as setClientcert to the combo's selected item. The ByRef
    ''' outputs are left unchanged when nothing is selected.
    ''' </summary>
    Private Sub GetClientcert(ByRef clientsn As String, ByRef clientissuedby As String, ByVal sd As setup)
        Dim s As String = sd.ClientCert.SelectedItem
        If (s Is Nothing) Then
            Return
        End If
        Dim px() As String = s.Split("=")
        Dim py() As String = px(1).Split(" ")
        clientsn = py(0)
        clientissuedby = px(2)
    End Sub
    Private Sub lv1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Form2_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub

    ''' <summary>
    ''' Only raises the shutdown flag on each active watcher, then flushes the log. Closing does not
    ''' wait for the threads to end.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim x As ListViewItem
        For Each x In lv1.Items
            Dim f As ftpfw
            f = x.Tag
            If Not f.mythread Is Nothing Then
                If (f.mythread.ThreadState = Threading.ThreadState.Background Or f.mythread.ThreadState = Threading.ThreadState.Running Or f.mythread.ThreadState = Threading.ThreadState.WaitSleepJoin) Then
                    f.shutdown = True
                End If
            End If
        Next
        CloseLog()

    End Sub


    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        nc1.Icon = Nothing
        ' The mutex must exist before any worker calls errmsg, because Listmess uses it as its
        ' SyncLock object.
        lock = New System.Threading.Mutex(False)
        ' The schema has to exist before LoadConfig reads it, so a first run creates dirftp.xsd
        ' here.
        If Not System.IO.File.Exists("dirftp.xsd") Then MakeConfig()
        Me.LoadConfig()

        Dim r As DataRow

        ' Each stored row gets a list item, a worker and a thread, but the thread is started only
        ' when AutoStart is true.
        For Each r In Config.Rows

            Dim localdir As String
            Dim AutoStart As Boolean
            Dim hostname As String
            Dim thstate As String
            localdir = r("localDir")
            hostname = r("HostName")
            thstate = "0"
            ' AutoStart is "True"/"False" text in a string column and is converted here by
            ' implicit conversion.
            AutoStart = r("AutoStart")

            Dim lvi As New ListViewItem(localdir)
            lvi.SubItems.Add(hostname)
            lvi.SubItems.Add(thstate)
            lvi.ImageIndex = 0
            Dim fw As New ftpfw
            lvi.Tag = fw

            BuildObj(fw, r)
            fw.logger = Me
            fw.lvi = lvi
            fw.myrow = r
            Dim th As New System.Threading.Thread(AddressOf fw.dispatch)
            Me.th = th
            lv1.Items.Add(lvi)
            fw.mythread = th

            If AutoStart Then
                th.Start()
            End If
        Next
    End Sub


    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click

        lv1.View = View.Details
    End Sub

    Private Sub SmallIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallIconsToolStripMenuItem.Click
        lv1.View = View.SmallIcon
    End Sub

    Private Sub LargeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargeIconsToolStripMenuItem.Click
        lv1.View = View.LargeIcon
    End Sub
    ''' <summary>
    ''' The two delegate types share a signature and are used by Updateprogress and SetFTPState for
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub ProgressDelegate(ByVal state As Integer, ByVal lvi As ListViewItem)
    Private Delegate Sub lviDelegate(ByVal state As Integer, ByVal lvi As ListViewItem)
    ''' <summary>
    ''' Called from worker threads. Invoke runs progUpdate on the UI thread and blocks the caller
    ''' until it finishes. Any exception, including one thrown inside progUpdate or by a form that
    ''' is closing, is swallowed here.
    ''' </summary>
    Public Sub Updateprogress(ByVal val As Integer, ByVal lvi As ListViewItem)
        Dim o(1) As Object
        Try

            o(0) = val
            o(1) = lvi

            Dim pd As New ProgressDelegate(AddressOf progUpdate)
            Me.Invoke(pd, o)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Column 2 holds the percent as text, read back by lv1_SelectedIndexChanged1. pb1 shows the
    ''' latest update from any worker, not only the selected one, and a value outside the bar's
    ''' range throws back into Updateprogress's Catch.
    ''' </summary>
    Sub progUpdate(ByVal val As Integer, ByVal lv As ListViewItem)

        lv.SubItems(2).Text = val
        pb1.Value = val
    End Sub
    Private Delegate Sub ListmessDelegate(ByVal msg As String)
    ''' <summary>
    ''' Same Invoke pattern as Updateprogress, so Listmess always runs on the UI thread.
    ''' </summary>
    Public Sub errmsg(ByVal msg As String)
        Try

            Dim d As New ListmessDelegate(AddressOf Listmess)
            Dim o(0) As String
            o(0) = msg
            Me.Invoke(d, o)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The state number is used directly as the item's ImageIndex by ChangeState.
    ''' </summary>
    Public Sub SetFTPState(ByVal state As Integer, ByVal lvi As ListViewItem)
        Try
            Dim o(1) As Object
            Dim d As New lviDelegate(AddressOf ChangeState)
            o(0) = state
            o(1) = lvi
            Me.Invoke(d, o)
        Catch ex As Exception

        End Try
    End Sub

    Sub ChangeState(ByVal state As Integer, ByVal lvi As ListViewItem)
        lvi.ImageIndex = state

    End Sub

    ''' <summary>
    ''' currentlogname is set by SetLogDir. w is opened lazily by Log and released by CloseLog. The
    ''' lock mutex serializes message-list and log writes.
    ''' </summary>
    Public currentlogname As String
    Public w As System.IO.StreamWriter
    Public [lock] As System.Threading.Mutex
    Public Config As DataTable
    ''' <summary>
    ''' Keeps at most 500 messages by dropping the oldest before adding, and follows new messages
    ''' only when the last one was selected. For example, with 500 items and index 499 selected,
    ''' RemoveAt(0) shifts the selection to 498 and cnt becomes 499, so x = cnt - 1 and the new item
    ''' at 499 is selected.
    ''' </summary>
    Sub Listmess(ByVal msg As String)
        Try

            Dim m As String
            Try
                SyncLock [lock]

                    Dim cnt As Long
                    Dim x As Long

                    cnt = messages.Items.Count
                    If (cnt >= 500) Then
                        messages.Items.RemoveAt(0)
                        cnt -= 1
                    End If

                    m = TimeOfDay + " " + msg
                    messages.Items.Add(m)

                    x = messages.SelectedIndex
                    If (x = cnt - 1) Then
                        messages.SetSelected(cnt, True)
                    End If
                    ' Writing the file inside the same lock keeps lines from different workers
                    ' from interleaving.
                    Log(m)
                End SyncLock

            Catch ex As Exception


            End Try

            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Messages are cut to 120 characters. The writer is not flushed per line, so text reaches disk
    ''' when CloseLog flushes it.
    ''' </summary>
    Private Function Log(ByVal msg As String) As Long
        ' Write to log file automatically.

        If (w Is Nothing) Then
            ' AppendText creates the file when it is missing. If SetLogDir has never run,
            ' currentlogname is Nothing and the exception lands in Listmess's Catch, so the
            ' message shows on screen but is not logged.
            w = System.IO.File.AppendText(currentlogname)
        End If

        If (msg.Length > 120) Then
            msg = msg.Substring(0, 120)
        End If


        w.WriteLine(msg)

    End Function
    Public toprow As Integer = 0

    ''' <summary>
    ''' Points the log at ftplog-MM-DD.txt in a folder's Log Directory, as child.BuildLogName names
    ''' it. The writer reopens under the new name at the next message.
    ''' </summary>
    Sub SetLogDir(ByVal logdir As String)
        CloseLog()
        ' With an empty log dir, Path.Combine returns just the file name, so the log is created in
        ' the working directory.
        If logdir <> "" Then System.IO.Directory.CreateDirectory(logdir)
        currentlogname = System.IO.Path.Combine(logdir, "ftplog-" & DateTime.Today.ToString("MM-dd") & ".txt")
    End Sub

    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        CreateNewDir()
    End Sub
    ''' <summary>
    ''' Clearing w makes the next Log call reopen the writer under whatever currentlogname is
    ''' current.
    ''' </summary>
    Public Sub CloseLog()
        If Not w Is Nothing Then
            w.Flush()
            w.Close()
            w = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Edits only the first selected item, with the dialog prefilled from its stored row. Cancel
    ''' changes nothing. On OK the old worker is only signalled to stop, so it may still be running
    ''' while the replacement starts. The item's Tag, the row and the thread are all replaced.
    ''' </summary>
    Public Sub ModifyEntry()
        Dim sd As New setup
        Dim lvi As ListViewItem = Nothing
        Dim fw As ftpfw = Nothing
        Dim x As ListViewItem
        For Each x In lv1.SelectedItems
            lvi = x
            fw = x.Tag
            Exit For
        Next
        If fw Is Nothing Then
            Return
        End If
        Dim r As DataRow
        r = fw.myrow
        sd.prefill(r)
        If sd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            fw.shutdown = True
            lvi.SubItems(0).Text = sd.localDir.Text
            lvi.SubItems(1).Text = sd.HostName.Text
            lvi.ImageIndex = 0
            Dim fw2 As New ftpfw
            lvi.Tag = fw2
            BuildObj(fw2, sd)
            fw2.logger = Me
            fw2.lvi = lvi
            ' The Delete is committed by AcceptChanges inside AddEntry, so SaveConfig writes only
            ' the new row.
            r.Delete()
            fw2.myrow = AddEntry(sd)
            SaveConfig()
            Dim th As New System.Threading.Thread(AddressOf fw2.dispatch)
            Me.th = th
            fw2.mythread = th
            th.Start()
        End If

    End Sub
    Private Sub ModifySettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifySettingsToolStripMenuItem.Click

        ModifyEntry()
    End Sub

    ''' <summary>
    ''' On a right click, the first selected item's thread state decides which menu entry is
    ''' enabled: item 2 when the thread is active, item 1 otherwise. The menu opens at the cursor
    ''' even with nothing selected.
    ''' </summary>
    Private Sub lv1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lv1.MouseClick
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            Dim mp As Point
            mp = Control.MousePosition
            Dim x As ListViewItem
            For Each x In lv1.SelectedItems
                Dim f As ftpfw
                f = x.Tag
                If Not f Is Nothing Then
                    If (f.mythread.ThreadState = Threading.ThreadState.Running Or f.mythread.ThreadState = Threading.ThreadState.Background Or f.mythread.ThreadState = Threading.ThreadState.WaitSleepJoin) Then
                        cms1.Items(2).Enabled = True
                        cms1.Items(1).Enabled = False
                    Else
                        cms1.Items(2).Enabled = False
                        cms1.Items(1).Enabled = True
                    End If
                    Exit For
                End If
            Next

            cms1.Show(mp)
        ElseIf (e.Button = Windows.Forms.MouseButtons.Left) Then

        End If
    End Sub

    ''' <summary>
    ''' Shows the selected item's stored percent. With no selection, SelectedItems(0) throws and the
    ''' bar keeps its value.
    ''' </summary>
    Private Sub lv1_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv1.SelectedIndexChanged
        Try
            Dim percent As Integer
            percent = Convert.ToInt32(lv1.SelectedItems(0).SubItems(2).Text)
            pb1.Value = percent
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, each selected item's active thread is aborted rather than signalled. Its
    ''' row is marked deleted and the item is removed, and a single SaveConfig then writes the
    ''' remaining rows.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If (MsgBox("Are you sure you want to DELETE these FTP Sites/Folders?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok) Then
            Dim x As ListViewItem
            For Each x In lv1.SelectedItems
                Dim d As DataRow
                Dim fw As ftpfw = x.Tag
                Dim th As Threading.Thread
                th = fw.mythread
                If (th.ThreadState = Threading.ThreadState.Background Or th.ThreadState = Threading.ThreadState.Running Or th.ThreadState = Threading.ThreadState.WaitSleepJoin) Then
                    th.Abort()
                End If

                d = fw.myrow
                d.Delete()
                x.Remove()
            Next
            SaveConfig()
        End If
    End Sub

    Private Sub cms1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cms1.Opening

    End Sub

    ''' <summary>
    ''' The loop runs at most once and acts on the first selected item. A new Thread is made each
    ''' time because a finished thread cannot be restarted. shutdown is cleared before Start so
    ''' dispatch does not stop straight away after an earlier Stop.
    ''' </summary>
    Private Sub StartWatcherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartWatcherToolStripMenuItem.Click
        Dim lvi As ListViewItem
        For Each lvi In lv1.SelectedItems
            Dim ftp As ftpfw
            ftp = lv1.SelectedItems(0).Tag
            If Not ftp Is Nothing Then
                Dim th As New System.Threading.Thread(AddressOf ftp.dispatch)
                Me.th = th
                ftp.shutdown = False
                ftp.mythread = th
                th.Start()
            End If
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Only raises the flag on the first selected worker. The thread ends whenever dispatch next
    ''' checks shutdown.
    ''' </summary>
    Private Sub StopWatcherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopWatcherToolStripMenuItem.Click

        Dim lvi As ListViewItem
        For Each lvi In lv1.SelectedItems
            Dim ftp As ftpfw
            ftp = lv1.SelectedItems(0).Tag
            If Not ftp Is Nothing Then

                ftp.shutdown = True
            End If
            Exit For
        Next
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        ModifyEntry()
    End Sub

    ''' <summary>
    ''' Opens the view menu cms2 at the cursor, mirroring the View menu items below.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim p As Drawing.Point
        p = Control.MousePosition
        cms2.Show(p)
    End Sub

    Private Sub cms2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cms2.Opening

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        lv1.View = View.Details

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        lv1.View = View.LargeIcon

    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        lv1.View = View.SmallIcon
    End Sub

    Private Sub Form2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

    End Sub

    Private Sub Form2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

    End Sub

    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    ''' <summary>
    ''' Brings the form back from the tray at the size recorded in savesize by SizeChanged or the
    ''' Minimize menu.
    ''' </summary>
    Private Sub nc1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nc1.MouseDoubleClick
        Me.WindowState = FormWindowState.Normal
        Me.Size = savesize
        Me.Update()
        Me.Show()

    End Sub

    ''' <summary>
    ''' Last normal-state size, used to restore the window from the tray.
    ''' </summary>
    Public savesize As Size

    ''' <summary>
    ''' mts and mtt are kept mutually exclusive: mts means minimize to the tray, which needs the
    ''' icon file in the working directory, and mtt means minimize to the taskbar.
    ''' </summary>
    Private Sub mts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mts.Click
        mts.Checked = True
        mtt.Checked = False
        nc1.Icon = New Icon("open_document_24_h.ico")

    End Sub

    Private Sub mtt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtt.Click
        mts.Checked = False
        mtt.Checked = True
        nc1.Icon = Nothing
    End Sub

    ''' <summary>
    ''' In tray mode a minimize is turned back into Normal before the form is hidden, so
    ''' double-clicking the tray icon shows a normal window. Normal state records the size for that
    ''' restore.
    ''' </summary>
    Private Sub Form2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        Select Case WindowState
            Case FormWindowState.Minimized
                If (mts.Checked) Then
                    WindowState = FormWindowState.Normal
                    nc1.Visible = True
                    Me.Hide()
                End If

            Case FormWindowState.Normal
                savesize = Size
            Case FormWindowState.Maximized

            Case Else

        End Select
    End Sub

    Private Sub Form2_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.StyleChanged

    End Sub

    Private Sub Form2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub

    ''' <summary>
    ''' Records the current size, then either minimizes to the taskbar or hides the form to the
    ''' tray, depending on which mode is checked.
    ''' </summary>
    Private Sub MinimizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeToolStripMenuItem.Click
        savesize = Size
        If (mtt.Checked) Then
            nc1.Visible = False
            Me.WindowState = FormWindowState.Minimized
        ElseIf (mts.Checked) Then
            nc1.Visible = True
            Me.Hide()
        End If

    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub
End Class
