Imports FWFTPC
Partial Class newclass
    Inherits System.Windows.Forms.TabPage


    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents messages As System.Windows.Forms.ListBox
    Friend WithEvents panelX As System.Windows.Forms.Panel
    Private Sub InitializeComponent()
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
        Me.Button3 = New System.Windows.Forms.Button
        Me.SentDir = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.UseSubs = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.localDir = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.panelX = New System.Windows.Forms.Panel
        Me.pb1 = New System.Windows.Forms.ProgressBar
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelX
        '
        Me.panelX.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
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
        Me.HostName.Text = "ftp.example"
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
        Me.Port.Text = "990"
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
        Me.Password.Text = "OMED"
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
        Me.usercode.Text = "DEMO"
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
        Me.Proto.Text = "0"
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
        Me.Auth.Text = "5"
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
        Me.remDir.Text = "/"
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
        Me.TabPage3.Controls.Add(Me.AutoStart)
        Me.TabPage3.Controls.Add(Me.LogSearch)
        Me.TabPage3.Controls.Add(Me.LogDir)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.IdleTime)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.SentDir)
        Me.TabPage3.Controls.Add(Me.Label9)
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
        Me.AutoStart.Location = New System.Drawing.Point(309, 49)
        Me.AutoStart.Name = "AutoStart"
        Me.AutoStart.Size = New System.Drawing.Size(167, 17)
        Me.AutoStart.TabIndex = 12
        Me.AutoStart.Text = "Auto Start at Beginning of Job"
        Me.AutoStart.UseVisualStyleBackColor = True
        '
        'LogSearch
        '
        Me.LogSearch.Location = New System.Drawing.Point(223, 71)
        Me.LogSearch.Name = "LogSearch"
        Me.LogSearch.Size = New System.Drawing.Size(26, 23)
        Me.LogSearch.TabIndex = 11
        Me.LogSearch.Text = ">"
        Me.LogSearch.UseVisualStyleBackColor = True
        '
        'LogDir
        '
        Me.LogDir.Location = New System.Drawing.Point(117, 73)
        Me.LogDir.Name = "LogDir"
        Me.LogDir.Size = New System.Drawing.Size(100, 20)
        Me.LogDir.TabIndex = 10
        Me.LogDir.Text = "c:\logs"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 76)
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
        Me.IdleTime.Text = "3"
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
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(223, 44)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(26, 23)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = ">"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'SentDir
        '
        Me.SentDir.Location = New System.Drawing.Point(117, 46)
        Me.SentDir.Name = "SentDir"
        Me.SentDir.Size = New System.Drawing.Size(100, 20)
        Me.SentDir.TabIndex = 5
        Me.SentDir.Text = "c:\sent"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Sent Directory "
        '
        'UseSubs
        '
        Me.UseSubs.AutoSize = True
        Me.UseSubs.Location = New System.Drawing.Point(309, 23)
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
        Me.localDir.Text = "c:\autoftp"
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
        'pb1
        '
        Me.pb1.Location = New System.Drawing.Point(0, 250)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(546, 23)
        Me.pb1.TabIndex = 3
        '
        'panelX
        '
        Me.panelX.Controls.Add(Me.TabControl1)
        Me.panelX.Controls.Add(Me.pb1)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        '
        'newclass
        '
        Me.Controls.Add(Me.panelX)
        Me.ResumeLayout(True)

    End Sub

    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents localDir As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents UseSubs As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SentDir As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents IdleTime As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LogDir As System.Windows.Forms.TextBox
    Friend WithEvents LogSearch As System.Windows.Forms.Button
    Friend WithEvents AutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents remDir As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Auth As System.Windows.Forms.TextBox
    Friend WithEvents UsePasv As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Proto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents usercode As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Password As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Port As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents HostName As System.Windows.Forms.TextBox
    Friend WithEvents IgnoreUR As System.Windows.Forms.CheckBox
    Friend WithEvents IgnoreID As System.Windows.Forms.CheckBox
    Friend WithEvents IgnoreIS As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ClientCert As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

End Class
