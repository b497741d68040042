Imports System.IO

Public Class FileWatcherC
    Public q As Queue
    Public WithEvents fw As FileSystemWatcher
    Public watchDir As String
    Public includeSubs As Boolean
    Public shutdown As Boolean
    Public parent As ftpfw

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Queues files already present before it starts watching, then blocks, checking shutdown once
    ''' a second. It must therefore run on a thread of its own. A folder that cannot be read ends it
    ''' before it watches; once stopped, it raises no more events.
    ''' </summary>
    Sub idle()
        shutdown = False
        CheckForOldFiles(watchDir)
        If shutdown Then Exit Sub
        fw = New FileSystemWatcher
        fw.IncludeSubdirectories = includeSubs
        fw.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.DirectoryName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
        fw.Path = watchDir
        fw.EnableRaisingEvents = True
        While Not shutdown
            System.Threading.Thread.Sleep(1000)
        End While
        fw.EnableRaisingEvents = False
    End Sub

    Private Sub fw_Changed(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles fw.Changed

    End Sub

    ''' <summary>
    ''' Only the creation of a file queues its path; a new folder is not sent. The file may still be
    ''' growing at this point, so whoever dequeues it has to wait for it to finish.
    ''' </summary>
    Private Sub fw_Created(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles fw.Created
        Dim n As String = e.FullPath
        If Not Directory.Exists(n) Then q.Enqueue(n)
    End Sub

    Public Sub CheckForOldFiles(ByVal path As String)
        Try
            Dim dd As New DirectoryInfo(path)
            Dim files() As FileInfo = dd.GetFiles
            For Each f As FileInfo In files
                q.Enqueue(f.FullName)
            Next
            ' Subfolders are scanned here whatever includeSubs is set to.
            dirsearch(dd)
        Catch ex As Exception
            shutdown = True
            parent.log(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Goes depth first: it queues each child folder's files before descending into that child. Any
    ''' exception propagates to the caller's handler.
    ''' </summary>
    Public Sub dirsearch(ByVal dir As DirectoryInfo)
        For Each d As DirectoryInfo In dir.GetDirectories
            Dim files() As FileInfo = d.GetFiles
            For Each f As FileInfo In files
                q.Enqueue(f.FullName)
            Next
            dirsearch(d)
        Next
    End Sub
End Class
