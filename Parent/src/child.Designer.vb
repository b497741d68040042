<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class child
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(child))
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.messages = New System.Windows.Forms.ListBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ClientCert = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.IgnoreIS = New System.Windows.Forms.CheckBox
        Me.IgnoreID = New System.Windows.Forms.CheckBox
        Me.IgnoreUR = New System.Windows.Forms.CheckBox
        Me.HostName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Port = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Password = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.usercode = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Proto = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.UsePasv = New System.Windows.Forms.CheckBox
        Me.Auth = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.remDir = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.AutoStart = New System.Windows.Forms.CheckBox
        Me.LogSearch = New System.Windows.Forms.Button
        Me.LogDir = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.IdleTime = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.UseSubs = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.localDir = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.fb1 = New System.Windows.Forms.FolderBrowserDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StartDirectoryWaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pb1 = New System.Windows.Forms.ProgressBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.DeleteFile = New System.Windows.Forms.RadioButton
        Me.MoveFile = New System.Windows.Forms.RadioButton
        Me.SentSearch = New System.Windows.Forms.Button
        Me.sentdir = New System.Windows.Forms.TextBox
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.NotifyMenu.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(23, 42)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(546, 245)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.messages)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(538, 219)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Messages"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'messages
        '
        Me.messages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.messages.FormattingEnabled = True
        Me.messages.Location = New System.Drawing.Point(3, 3)
        Me.messages.Name = "messages"
        Me.messages.Size = New System.Drawing.Size(532, 212)
        Me.messages.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.HostName)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Port)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Password)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.usercode)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Proto)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.UsePasv)
        Me.TabPage2.Controls.Add(Me.Auth)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.remDir)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(538, 219)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ftp Options"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ClientCert)
        Me.GroupBox2.Location = New System.Drawing.Point(209, 152)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(274, 61)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Client Certificate(If Required)"
        '
        'ClientCert
        '
        Me.ClientCert.FormattingEnabled = True
        Me.ClientCert.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "ClientCert", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ClientCert.Location = New System.Drawing.Point(6, 19)
        Me.ClientCert.Name = "ClientCert"
        Me.ClientCert.Size = New System.Drawing.Size(257, 21)
        Me.ClientCert.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.IgnoreIS)
        Me.GroupBox1.Controls.Add(Me.IgnoreID)
        Me.GroupBox1.Controls.Add(Me.IgnoreUR)
        Me.GroupBox1.Location = New System.Drawing.Point(209, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(274, 100)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Server Certificate"
        '
        'IgnoreIS
        '
        Me.IgnoreIS.AutoSize = True
        Me.IgnoreIS.Checked = Global.Parent.My.MySettings.Default.IgnoreIS
        Me.IgnoreIS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.Parent.My.MySettings.Default, "IgnoreIS", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.IgnoreIS.Location = New System.Drawing.Point(31, 47)
        Me.IgnoreIS.Name = "IgnoreIS"
        Me.IgnoreIS.Size = New System.Drawing.Size(138, 17)
        Me.IgnoreIS.TabIndex = 16
        Me.IgnoreIS.Text = "Ignore Invalid Signature"
        Me.IgnoreIS.UseVisualStyleBackColor = True
        '
        'IgnoreID
        '
        Me.IgnoreID.AutoSize = True
        Me.IgnoreID.Checked = Global.Parent.My.MySettings.Default.IgnoreID
        Me.IgnoreID.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.Parent.My.MySettings.Default, "IgnoreID", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.IgnoreID.Location = New System.Drawing.Point(31, 70)
        Me.IgnoreID.Name = "IgnoreID"
        Me.IgnoreID.Size = New System.Drawing.Size(116, 17)
        Me.IgnoreID.TabIndex = 17
        Me.IgnoreID.Text = "Ignore Invalid Date"
        Me.IgnoreID.UseVisualStyleBackColor = True
        '
        'IgnoreUR
        '
        Me.IgnoreUR.AutoSize = True
        Me.IgnoreUR.Checked = Global.Parent.My.MySettings.Default.IgnoreUR
        Me.IgnoreUR.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.Parent.My.MySettings.Default, "IgnoreUR", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.IgnoreUR.Location = New System.Drawing.Point(31, 24)
        Me.IgnoreUR.Name = "IgnoreUR"
        Me.IgnoreUR.Size = New System.Drawing.Size(131, 17)
        Me.IgnoreUR.TabIndex = 15
        Me.IgnoreUR.Text = "Ignore Untrusted Root"
        Me.IgnoreUR.UseVisualStyleBackColor = True
        '
        'HostName
        '
        Me.HostName.Location = New System.Drawing.Point(101, 125)
        Me.HostName.Name = "HostName"
        Me.HostName.Size = New System.Drawing.Size(99, 20)
        Me.HostName.TabIndex = 14
        Me.HostName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "HostName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.HostName.Text = Global.Parent.My.MySettings.Default.HostName
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Host Name"
        '
        'Port
        '
        Me.Port.Location = New System.Drawing.Point(101, 90)
        Me.Port.Name = "Port"
        Me.Port.Size = New System.Drawing.Size(51, 20)
        Me.Port.TabIndex = 12
        Me.Port.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "Port", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Port.Text = Global.Parent.My.MySettings.Default.Port
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Port"
        '
        'Password
        '
        Me.Password.Location = New System.Drawing.Point(101, 64)
        Me.Password.Name = "Password"
        Me.Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Password.Size = New System.Drawing.Size(99, 20)
        Me.Password.TabIndex = 10
        Me.Password.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "Password", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Password.Text = Global.Parent.My.MySettings.Default.Password
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Password"
        '
        'usercode
        '
        Me.usercode.Location = New System.Drawing.Point(101, 38)
        Me.usercode.Name = "usercode"
        Me.usercode.Size = New System.Drawing.Size(99, 20)
        Me.usercode.TabIndex = 8
        Me.usercode.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "usercode", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.usercode.Text = Global.Parent.My.MySettings.Default.usercode
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "UserCode"
        '
        'Proto
        '
        Me.Proto.Location = New System.Drawing.Point(334, 13)
        Me.Proto.Name = "Proto"
        Me.Proto.Size = New System.Drawing.Size(37, 20)
        Me.Proto.TabIndex = 6
        Me.Proto.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "Proto", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Proto.Text = Global.Parent.My.MySettings.Default.Proto
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(299, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Proto"
        '
        'UsePasv
        '
        Me.UsePasv.AutoSize = True
        Me.UsePasv.Checked = Global.Parent.My.MySettings.Default.UsePasv
        Me.UsePasv.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.Parent.My.MySettings.Default, "UsePasv", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UsePasv.Location = New System.Drawing.Point(396, 15)
        Me.UsePasv.Name = "UsePasv"
        Me.UsePasv.Size = New System.Drawing.Size(76, 17)
        Me.UsePasv.TabIndex = 4
        Me.UsePasv.Text = "Use PASV"
        Me.UsePasv.UseVisualStyleBackColor = True
        '
        'Auth
        '
        Me.Auth.Location = New System.Drawing.Point(241, 12)
        Me.Auth.Name = "Auth"
        Me.Auth.Size = New System.Drawing.Size(37, 20)
        Me.Auth.TabIndex = 3
        Me.Auth.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "Auth", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Auth.Text = Global.Parent.My.MySettings.Default.Auth
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(206, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Auth"
        '
        'remDir
        '
        Me.remDir.Location = New System.Drawing.Point(101, 12)
        Me.remDir.Name = "remDir"
        Me.remDir.Size = New System.Drawing.Size(99, 20)
        Me.remDir.TabIndex = 1
        Me.remDir.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "remDir", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.remDir.Text = Global.Parent.My.MySettings.Default.remDir
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Remote Directory"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.AutoStart)
        Me.TabPage3.Controls.Add(Me.LogSearch)
        Me.TabPage3.Controls.Add(Me.LogDir)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.IdleTime)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.UseSubs)
        Me.TabPage3.Controls.Add(Me.Button2)
        Me.TabPage3.Controls.Add(Me.localDir)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(538, 219)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "LocalOptions"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'AutoStart
        '
        Me.AutoStart.AutoSize = True
        Me.AutoStart.Checked = Global.Parent.My.MySettings.Default.AutoStart
        Me.AutoStart.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.Parent.My.MySettings.Default, "AutoStart", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.AutoStart.Location = New System.Drawing.Point(280, 50)
        Me.AutoStart.Name = "AutoStart"
        Me.AutoStart.Size = New System.Drawing.Size(167, 17)
        Me.AutoStart.TabIndex = 12
        Me.AutoStart.Text = "Auto Start at Beginning of Job"
        Me.AutoStart.UseVisualStyleBackColor = True
        '
        'LogSearch
        '
        Me.LogSearch.Location = New System.Drawing.Point(223, 51)
        Me.LogSearch.Name = "LogSearch"
        Me.LogSearch.Size = New System.Drawing.Size(26, 23)
        Me.LogSearch.TabIndex = 11
        Me.LogSearch.Text = ">"
        Me.LogSearch.UseVisualStyleBackColor = True
        '
        'LogDir
        '
        Me.LogDir.Location = New System.Drawing.Point(117, 51)
        Me.LogDir.Name = "LogDir"
        Me.LogDir.Size = New System.Drawing.Size(100, 20)
        Me.LogDir.TabIndex = 10
        Me.LogDir.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "LogDir", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.LogDir.Text = Global.Parent.My.MySettings.Default.LogDir
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Log Directory "
        '
        'IdleTime
        '
        Me.IdleTime.Location = New System.Drawing.Point(117, 125)
        Me.IdleTime.Name = "IdleTime"
        Me.IdleTime.Size = New System.Drawing.Size(33, 20)
        Me.IdleTime.TabIndex = 8
        Me.IdleTime.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "IdleTime", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.IdleTime.Text = Global.Parent.My.MySettings.Default.IdleTime
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(162, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Keep Connection Open for (Min.)"
        '
        'UseSubs
        '
        Me.UseSubs.AutoSize = True
        Me.UseSubs.Checked = Global.Parent.My.MySettings.Default.UseSubs
        Me.UseSubs.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.Parent.My.MySettings.Default, "UseSubs", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UseSubs.Location = New System.Drawing.Point(280, 21)
        Me.UseSubs.Name = "UseSubs"
        Me.UseSubs.Size = New System.Drawing.Size(131, 17)
        Me.UseSubs.TabIndex = 3
        Me.UseSubs.Text = "Monitor Subdirectories"
        Me.UseSubs.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(223, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(26, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = ">"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'localDir
        '
        Me.localDir.Location = New System.Drawing.Point(117, 19)
        Me.localDir.Name = "localDir"
        Me.localDir.Size = New System.Drawing.Size(100, 20)
        Me.localDir.TabIndex = 1
        Me.localDir.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "localDir", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.localDir.Text = Global.Parent.My.MySettings.Default.localDir
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Local Directory "
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.NotifyMenu
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'NotifyMenu
        '
        Me.NotifyMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartDirectoryWaToolStripMenuItem, Me.ShowWindowToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.NotifyMenu.Name = "NotifyMenu"
        Me.NotifyMenu.Size = New System.Drawing.Size(205, 70)
        '
        'StartDirectoryWaToolStripMenuItem
        '
        Me.StartDirectoryWaToolStripMenuItem.Name = "StartDirectoryWaToolStripMenuItem"
        Me.StartDirectoryWaToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.StartDirectoryWaToolStripMenuItem.Text = "Start Directory Watching"
        '
        'ShowWindowToolStripMenuItem
        '
        Me.ShowWindowToolStripMenuItem.Name = "ShowWindowToolStripMenuItem"
        Me.ShowWindowToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ShowWindowToolStripMenuItem.Text = "Show Window"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'pb1
        '
        Me.pb1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb1.Location = New System.Drawing.Point(23, 293)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(546, 23)
        Me.pb1.TabIndex = 3
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(23, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Start"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "folderlockandmove.jpg")
        '
        'Timer3
        '
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.SentSearch)
        Me.GroupBox3.Controls.Add(Me.sentdir)
        Me.GroupBox3.Controls.Add(Me.MoveFile)
        Me.GroupBox3.Controls.Add(Me.DeleteFile)
        Me.GroupBox3.Location = New System.Drawing.Point(271, 76)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(241, 131)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "After File has been Sent"
        '
        'DeleteFile
        '
        Me.DeleteFile.AutoSize = True
        Me.DeleteFile.Checked = Global.Parent.My.MySettings.Default.DeleteFile
        Me.DeleteFile.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.Parent.My.MySettings.Default, "DeleteFile", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DeleteFile.Location = New System.Drawing.Point(27, 24)
        Me.DeleteFile.Name = "DeleteFile"
        Me.DeleteFile.Size = New System.Drawing.Size(75, 17)
        Me.DeleteFile.TabIndex = 0
        Me.DeleteFile.TabStop = True
        Me.DeleteFile.Text = "Delete File"
        Me.DeleteFile.UseVisualStyleBackColor = True
        '
        'MoveFile
        '
        Me.MoveFile.AutoSize = True
        Me.MoveFile.Location = New System.Drawing.Point(27, 48)
        Me.MoveFile.Name = "MoveFile"
        Me.MoveFile.Size = New System.Drawing.Size(67, 17)
        Me.MoveFile.TabIndex = 1
        Me.MoveFile.TabStop = True
        Me.MoveFile.Text = "Move to "
        Me.MoveFile.UseVisualStyleBackColor = True
        '
        'SentSearch
        '
        Me.SentSearch.Location = New System.Drawing.Point(196, 43)
        Me.SentSearch.Name = "SentSearch"
        Me.SentSearch.Size = New System.Drawing.Size(26, 23)
        Me.SentSearch.TabIndex = 9
        Me.SentSearch.Text = ">"
        Me.SentSearch.UseVisualStyleBackColor = True
        '
        'sentdir
        '
        Me.sentdir.Location = New System.Drawing.Point(90, 45)
        Me.sentdir.Name = "sentdir"
        Me.sentdir.Size = New System.Drawing.Size(100, 20)
        Me.sentdir.TabIndex = 8
        Me.sentdir.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.Parent.My.MySettings.Default, "sentdir", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.sentdir.Text = Global.Parent.My.MySettings.Default.sentdir
        '
        'child
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 328)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pb1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "child"
        Me.Text = "Directory FTP"
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.NotifyMenu.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents messages As System.Windows.Forms.ListBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Proto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UsePasv As System.Windows.Forms.CheckBox
    Friend WithEvents Auth As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents remDir As System.Windows.Forms.TextBox
    Friend WithEvents Port As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Password As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents usercode As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents HostName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UseSubs As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents localDir As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents IgnoreIS As System.Windows.Forms.CheckBox
    Friend WithEvents IgnoreID As System.Windows.Forms.CheckBox
    Friend WithEvents IgnoreUR As System.Windows.Forms.CheckBox
    Friend WithEvents IdleTime As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents fb1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StartDirectoryWaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LogSearch As System.Windows.Forms.Button
    Friend WithEvents LogDir As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents AutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ClientCert As System.Windows.Forms.ComboBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SentSearch As System.Windows.Forms.Button
    Friend WithEvents sentdir As System.Windows.Forms.TextBox
    Friend WithEvents MoveFile As System.Windows.Forms.RadioButton
    Friend WithEvents DeleteFile As System.Windows.Forms.RadioButton

End Class
