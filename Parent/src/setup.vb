' Settings dialog for one transfer entry, covering connection, certificate and folder options.
' prefill copies a 19-column DataRow into the controls by position. OK and Cancel set the
' DialogResult that the caller reads once the dialog closes. The constructor builds the controls
' and then fills the certificate list, so prefill has to run after construction for column 11 to
' find a matching item. Three browse buttons share one folder browser to fill the local, log and
' move folders.
Imports LannoNix

Public Class setup

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Reads columns 0 to 18 purely by position, so the row's column order must match these
  ''' assignments exactly.
  ''' </summary>
  Sub prefill(ByVal r As DataRow)
    remDir.Text = r.Item(0)
    usercode.Text = r.Item(1)
    Password.Text = r.Item(2)
    Port.Text = r.Item(3)
    HostName.Text = r.Item(4)
    Auth.Text = r.Item(5)
    Proto.Text = r.Item(6)
    UsePasv.Checked = r.Item(7)
    IgnoreUR.Checked = r.Item(8)
    IgnoreIS.Checked = r.Item(9)
    IgnoreID.Checked = r.Item(10)

    Dim comp As String = r.Item(11)
    ' Selects the first item whose text equals column 11 exactly. Items are built as "SN=... -
    ' Issuer=...", so a stored value in any other form leaves the selection unchanged.
    For i As Integer = 0 To ClientCert.Items.Count - 1
      If ClientCert.Items(i) = comp Then ClientCert.SelectedIndex = i : Exit For
    Next


    localDir.Text = r.Item(12)
    LogDir.Text = r.Item(13)
    UseSubs.Checked = r.Item(14)
    AutoStart.Checked = r.Item(15)
    MoveDir.Text = r.Item(16)
    ' Column 17 "1" checks Delete, any other value checks Move.
    If r.Item(17) = "1" Then DeleteFile.Checked = True Else MoveFile.Checked = True
    IdleTime.Text = r.Item(18)

  End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    ' Rooting at MyComputer lets the user start from any drive, and the last chosen path is only
    ' written back on OK.
    fb1.RootFolder = Environment.SpecialFolder.MyComputer
    fb1.ShowNewFolderButton = True
    If fb1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      Dim dir As String = fb1.SelectedPath
      localDir.Text = dir
    End If

  End Sub

  Private Sub LogSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogSearch.Click
    fb1.RootFolder = Environment.SpecialFolder.MyComputer
    fb1.ShowNewFolderButton = True
    If fb1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      Dim dir As String = fb1.SelectedPath
      LogDir.Text = dir
    End If

  End Sub

  Private Sub SentSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SentSearch.Click
    fb1.RootFolder = Environment.SpecialFolder.MyComputer
    fb1.ShowNewFolderButton = True
    If fb1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      Dim dir As String = fb1.SelectedPath
      MoveDir.Text = dir
    End If

  End Sub


  Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    LoadCert()
    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Sub LoadCert()
    ' Passes this form's own combo box to the shared overload.
    LoadCert(ClientCert)
  End Sub

  ''' <summary>
  ''' Fills a list with the local machine's "MY" certificates; child fills its own list here too.
  ''' </summary>
  Shared Sub LoadCert(ByVal ClientCert As ComboBox)
    Try
      Dim certList As CertificateList
      Dim oCert As Certificate
      ' The store is created late-bound by its COM ProgID. Any failure here or in the loop is
      ' caught and swallowed, leaving the list filled only as far as it got.
      Dim MyStore As LannoNix.CertificateStore = CreateObject("LannoNix.CertificateStore")
      MyStore.Name = "MY"
      MyStore.Location = LannoNix.StoreLocationConstants.locationLocalMachine
      MyStore.Refresh()

      Dim certCount As Long = MyStore.Certificates.Count

      ' An empty store adds a single placeholder item instead of certificates.
      If certCount = 0 Then
        ClientCert.Items.Add("No Certificates in Store")
        Exit Sub
      End If
      Dim I As Integer = 0
      For Each oCert In MyStore.Certificates
        Dim s As String = "SN=" & oCert.SerialNumber & " - " & "Issuer=" & oCert.IssuedBy
        ClientCert.Items.Add(s)
      Next
    Catch ex As Exception
    End Try
  End Sub

End Class
