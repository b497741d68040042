Imports System.Collections.ObjectModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The wizard and Licensor as the program joins them, against the licence issuer stand-in
''' (stubs/licenseissuer.py) that the wizard's .exe.config names; message boxes are read and answered
''' by a timer.
''' </summary>
Public Class WizardTests
    Implements IDisposable
    ''' <summary>
    ''' This is shared, so the issuer process is started by the first test instance and reused by
    ''' every later one.
    ''' </summary>
    Private Shared issuer As Process
    Private ReadOnly shown As New List(Of String)
    ''' <summary>
    ''' This is a Windows Forms timer, so it ticks on the UI thread only while messages are pumped:
    ''' by DoEvents, by Pump, or by a modal box's own loop.
    ''' </summary>
    Private ReadOnly tm As New Timer With {.Interval = 200}

    Public Sub New()
        If issuer Is Nothing Then
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            ' This walks up from the test output folder one parent at a time until it reaches the
            ' folder that holds stubs/licenseissuer.py. Trimming "/" assumes Unix path separators.
            While Not File.Exists(Path.Combine(dir, "stubs", "licenseissuer.py"))
                dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
            End While
            ' The script is given port 8731, the same port polled below.
            issuer = Process.Start(New ProcessStartInfo("/usr/bin/python3", Path.Combine(dir, "stubs", "licenseissuer.py") & " 8731") With {.UseShellExecute = False})
            ' No test disposes the issuer, so it is killed when the test AppDomain unloads.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() issuer.Kill()
            ' Mono reads application settings from the running exe's config, here the test runner's.
            Dim wizard As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(GetType(Form1).Assembly.Location)
            ' This reads the issuer URL from the Licensor settings section of Form1's own
            ' .exe.config and copies it into MySettings.Default. Licensor's web service calls then
            ' go to that address instead of the built-in default.
            Dim url As String = CType(wizard.GetSectionGroup("applicationSettings").Sections("Licensor.remloc.My.MySettings"), System.Configuration.ClientSettingsSection).Settings.Get("Licensor_com_garvavio_www2_LicenseIssuer").Value.ValueXml.InnerText
            Global.Licensor.remloc.My.MySettings.Default("Licensor_com_garvavio_www2_LicenseIssuer") = url
            ' This waits up to ten seconds for the issuer to accept TCP connections, retrying
            ' every 100 ms. Once the deadline passes the filter is false, so the SocketException
            ' escapes and the constructor fails.
            Dim until As DateTime = DateTime.Now.AddSeconds(10)
            Do
                Try
                    Using c As New TcpClient("127.0.0.1", 8731)
                    End Using
                    Exit Do
                Catch ex As SocketException When DateTime.Now < until
                    Threading.Thread.Sleep(100)
                End Try
            Loop
        End If
        ' On each tick this takes the first visible form that is not the wizard, records its
        ' non-public string fields, and answers it with OK. At most one box is handled per tick.
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If Not TypeOf f Is Form1 AndAlso f.Visible Then
                                        For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                                            ' Skipping the field equal to f.Text drops the
                                            ' caption, so the box's message is what reaches shown.
                                            If fi.FieldType Is GetType(String) AndAlso fi.GetValue(f) IsNot Nothing AndAlso fi.GetValue(f).ToString() <> f.Text Then shown.Add(fi.GetValue(f))
                                        Next
                                        ' Setting DialogResult ends the modal loop, and the code
                                        ' that showed the box gets OK back.
                                        f.DialogResult = DialogResult.OK
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped first so that it cannot answer forms while they are being closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        tm.Dispose()
        ' ToArray takes a snapshot, because closing a form changes OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Close()
        Next
    End Sub

    ''' <summary>Starts the wizard as `ActivationWizard.exe args` starts it.</summary>
    Private Shared Function Start(ByVal ParamArray args() As String) As Form1
        ' This sets the application object's non-public InternalCommandLine, so
        ' My.Application.CommandLineArgs inside Form1 reports args.
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Global.ActivationWizard.My.MyProject.Application, New ReadOnlyCollection(Of String)(args))
        Dim f As New Form1
        f.Show()
        ' One DoEvents pass lets the form process its queued startup messages before the test
        ' touches its controls.
        Application.DoEvents()
        Return f
    End Function

    Private Sub Click(ByVal b As Button)
        ' PerformClick runs the handler at once. The five DoEvents passes then let any messages it
        ' queued be handled before the test checks state.
        b.PerformClick()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' This answers No on the first screen, then Yes or No to internet access, and types the order
    ''' number and date. It does not press Next after that.
    ''' </summary>
    Private Sub ToOrderScreen(ByVal f As Form1, ByVal online As Boolean, ByVal order As String, ByVal orderDate As String)
        f.NoButton.Checked = True
        Click(f.nextB)
        If online Then f.YesButton.Checked = True Else f.NoButton.Checked = True
        Click(f.nextB)
        ' On the trial-or-purchase screen Yes reads "Trial", so checking No asks for a purchase.
        If online Then f.NoButton.Checked = True
        f.LicenseText.Text = order
        f.DateText.Text = orderDate
    End Sub

    <Fact>
    Public Sub WithoutAProductCodeTheWizardSaysSoAndCloses()
        Dim f As Form1 = Start()
        ' Pump keeps messages flowing, so the timer can answer the box and Form1 can close itself.
        Assert.True(Pump(Function() Not f.Visible))
        Assert.Contains("Product Code Not Specified", shown)
    End Sub

    <Fact>
    Public Sub OnlineTrialIsRefusedByTheIssuer()
        Dim f As Form1 = Start("PRODUCT42")
        f.NoButton.Checked = True
        Click(f.nextB)
        ' Yes to internet access.
        f.YesButton.Checked = True
        Click(f.nextB)
        ' Yes here is Trial.
        f.YesButton.Checked = True
        Click(f.nextB)
        ' Exactly one box appears; the wizard stays open so the user can try again.
        Assert.Single(shown)
        ' Licensor returns "ERROR: " plus the exception message when the web service call throws.
        ' The box shows that text after the failure heading and a line break.
        Assert.StartsWith("Online Activation Failed." & vbCrLf & "ERROR", shown(0))
        Assert.Contains("IssueTrialKey refused", shown(0))
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub OnlinePurchaseChecksTheDateThenIsRefusedByTheIssuer()
        Dim f As Form1 = Start("PRODUCT42")
        ToOrderScreen(f, True, "12345", "2024-3-1")
        Click(f.nextB)
        ' "2024-3-1" is rejected before the issuer is asked; "03/15/24" passes the check and
        ' reaches the issuer.
        Assert.Equal({"Invalid Date Format"}, shown.ToArray())
        f.DateText.Text = "03/15/24"
        Click(f.nextB)
        Assert.StartsWith("Online Activation Failed." & vbCrLf & "ERROR", shown(1))
        Assert.Contains("IssuePurchaseKey refused", shown(1))
    End Sub

    <Fact>
    Public Sub OfflineRequestCarriesProductMacAndOrder()
        Dim f As Form1 = Start("PRODUCT42")
        ToOrderScreen(f, False, "77001", "03/15/24")
        Click(f.nextB)
        Assert.Equal(Form1.wizstate.screen4, f.currentState)
        ' The twelve hex digits are the PhysicalAddress text. The order number and date are joined
        ' with nothing between them: 77001 and 03/15/24 give 7700103/15/24.
        Assert.Matches("^MAC:[0-9A-F]{12}:PRODUCT42:7700103/15/24$", f.LicenseText.Text)
        ' Going back from screen4 returns to screen2 and empties the text box.
        Click(f.prevB)
        Assert.Equal(Form1.wizstate.screen2, f.currentState)
        Assert.Equal("", f.LicenseText.Text)
    End Sub

    <Fact>
    Public Sub PastedTextThatIsNoKeyIsInvalidKeyData()
        Dim f As Form1 = Start("PRODUCT42")
        ' With the first screen's default choice, Next leads to screen5, where a key is pasted.
        Click(f.nextB)
        Assert.Equal(Form1.wizstate.screen5, f.currentState)
        Assert.False(f.nextB.Enabled)
        f.LicenseText.Text = "not-a-key"
        Click(f.nextB)
        ' "not-a-key" contains no ".", so ActivateProduct returns -2 and the wizard reports
        ' Invalid Key Data, then closes.
        Assert.Equal({"Invalid Key Data"}, shown.ToArray())
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub ActivateProductRefusesNoKeyAndKeysTheIssuerDidNotSign()
        Dim lic As New Licensor.Licensor
        ' Empty input gives -6. "AAAA" is valid Base64 but splits into only one part, so it gives
        ' -2.
        Assert.Equal(-6, lic.ActivateProduct(""))
        Assert.Equal(-2, lic.ActivateProduct("AAAA"))
        ' With an empty order the request ends in ":", so element 0 is the bare MAC address. This
        ' call also sets productCode to PRODUCT42.
        Dim mac As String = lic.GetMachineSpecific("PRODUCT42", "").Split(":"c)(0)
        ' This is a well-formed purchase payload for this machine and product, so the signature is
        ' the only thing wrong with it.
        Dim payload() As Byte = Encoding.UTF8.GetBytes("PRODUCT42|" & mac & "|P")
        ' A newly generated key signs the payload, so VerifyData against the embedded issuer key
        ' fails and -4 comes back before any field is read.
        Using other As New RSACryptoServiceProvider(2048)
            Dim key As String = Convert.ToBase64String(payload) & "." & Convert.ToBase64String(other.SignData(payload, CryptoConfig.MapNameToOID("SHA256")))
            Assert.Equal(-4, lic.ActivateProduct(key))
        End Using
    End Sub

    <Fact>
    Public Sub NextAndPreviousMoveThroughTheScreens()
        Dim f As Form1 = Start("PRODUCT42")
        Assert.False(f.prevB.Visible)
        f.NoButton.Checked = True
        Click(f.nextB)
        Assert.Equal("Does This Machine have Internet Access?", f.Label1.Text)
        Assert.True(f.prevB.Visible)
        f.YesButton.Checked = True
        Click(f.nextB)
        Assert.Equal("Are You Requesting A Trial or Purchase Key?", f.Label1.Text)
        Assert.Equal("Trial", f.YesButton.Text)
        ' Two Previous clicks undo the two Next clicks.
        Click(f.prevB)
        Click(f.prevB)
        Assert.Equal(Form1.wizstate.screen1, f.currentState)
        Assert.False(f.prevB.Visible)
        Click(f.QuitB)
        Assert.False(f.Visible)
    End Sub

    ''' <summary>
    ''' This polls every 50 ms while pumping messages, for up to ten seconds. The last cond() call
    ''' means a condition met right at the deadline still counts.
    ''' </summary>
    Private Shared Function Pump(ByVal cond As Func(Of Boolean)) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(10)
        While DateTime.Now < until AndAlso Not cond()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return cond()
    End Function
End Class
