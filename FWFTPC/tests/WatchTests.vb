Imports System.Threading

''' <summary>
''' Records what ftpfw reports. Messages are added under a lock because several threads may log;
''' states are kept in call order; progress updates are ignored.
''' </summary>
Public Class Logger
    Public Messages As New List(Of String)
    Public States As New List(Of Integer)
    Public Sub errmsg(ByVal m As String)
        SyncLock Messages
            Messages.Add(m)
        End SyncLock
    End Sub
    Public Sub UpdateProgress(ByVal val As Integer, ByVal lvi As Object)
    End Sub
    Public Sub SetFTPState(ByVal state As Integer, ByVal lvi As Object)
        States.Add(state)
    End Sub
End Class

Public Class WatchTests
    <Fact>
    Public Sub WatcherQueuesOldFilesInSubfoldersAndNewFiles()
        Dim d As String = FtpServer.NewDir()
        Directory.CreateDirectory(Path.Combine(d, "a", "b"))
        File.WriteAllText(Path.Combine(d, "top.txt"), "1")
        File.WriteAllText(Path.Combine(d, "a", "first.txt"), "2")
        File.WriteAllText(Path.Combine(d, "a", "b", "deep.txt"), "2")
        Dim w As New FWFTPC.FileWatcherC
        ' The queue is synchronized because the watcher thread enqueues while the test thread
        ' reads.
        w.q = Queue.Synchronized(New Queue)
        w.watchDir = d
        w.includeSubs = True
        ' CheckForOldFiles logs its errors through parent.
        w.parent = New FWFTPC.ftpfw With {.logger = New Logger}
        Dim t As New Thread(AddressOf w.idle)
        t.Start()
        Try
            ' Events are enabled only after the startup scan, so the count is final once this
            ' holds.
            Assert.True(FtpServer.WaitFor(Function() w.fw IsNot Nothing AndAlso w.fw.EnableRaisingEvents, 5))
            Assert.Equal(3, w.q.Count)
            File.WriteAllText(Path.Combine(d, "new.txt"), "3")
            Assert.True(FtpServer.WaitFor(Function() w.q.Count = 4, 10))
            Dim names As New List(Of String)
            For Each n As String In w.q.ToArray()
                names.Add(Path.GetFileName(n))
            Next
            ' Top-level files come first, then subfolders depth first, and the new file last.
            Assert.Equal({"top.txt", "first.txt", "deep.txt", "new.txt"}, names.ToArray())
        Finally
            w.shutdown = True
            t.Join()
        End Try
    End Sub

    <Fact>
    Public Sub ValidateWaitsUntilAGrowingFileHoldsItsSize()
        Dim f As String = Path.Combine(FtpServer.NewDir(), "grow.bin")
        File.WriteAllBytes(f, New Byte(99) {})
        ' Three appends of 100 bytes, 700 ms apart, grow the file from 100 to 400 bytes.
        Dim grower As New Thread(Sub()
                                     For i As Integer = 1 To 3
                                         Thread.Sleep(700)
                                         Using s As New FileStream(f, FileMode.Append)
                                             s.Write(New Byte(99) {}, 0, 100)
                                         End Using
                                     Next
                                 End Sub)
        Dim fw As New FWFTPC.ftpfw With {.logger = New Logger}
        grower.Start()
        fw.Validate(f)
        ' 100 + 3 × 100 = 400: Validate returns only after the last append.
        Assert.Equal(400L, fw.filesize)
        Assert.False(grower.IsAlive)
    End Sub
End Class
