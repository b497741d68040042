<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.NewFTPDirectotyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewFTPDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SmallIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LargeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MinimizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mtt = New System.Windows.Forms.ToolStripMenuItem
        Me.mts = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ILsmall = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lv1 = New System.Windows.Forms.ListView
        Me.Status = New System.Windows.Forms.ColumnHeader
        Me.hostname = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.messages = New System.Windows.Forms.ListBox
        Me.pb1 = New System.Windows.Forms.ProgressBar
        Me.cms1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ModifySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StartWatcherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopWatcherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cms2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.nc1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.cms1.SuspendLayout()
        Me.cms2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFTPDirectotyToolStripMenuItem, Me.ViewToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(580, 21)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'NewFTPDirectotyToolStripMenuItem
        '
        Me.NewFTPDirectotyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFTPDirectoryToolStripMenuItem})
        Me.NewFTPDirectotyToolStripMenuItem.Name = "NewFTPDirectotyToolStripMenuItem"
        Me.NewFTPDirectotyToolStripMenuItem.Size = New System.Drawing.Size(35, 17)
        Me.NewFTPDirectotyToolStripMenuItem.Text = "File"
        '
        'NewFTPDirectoryToolStripMenuItem
        '
        Me.NewFTPDirectoryToolStripMenuItem.Name = "NewFTPDirectoryToolStripMenuItem"
        Me.NewFTPDirectoryToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.NewFTPDirectoryToolStripMenuItem.Text = "New FTP Directory"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetailsToolStripMenuItem, Me.SmallIconsToolStripMenuItem, Me.LargeIconsToolStripMenuItem, Me.MinimizeToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(41, 17)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'DetailsToolStripMenuItem
        '
        Me.DetailsToolStripMenuItem.Name = "DetailsToolStripMenuItem"
        Me.DetailsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.DetailsToolStripMenuItem.Text = "Details"
        '
        'SmallIconsToolStripMenuItem
        '
        Me.SmallIconsToolStripMenuItem.Name = "SmallIconsToolStripMenuItem"
        Me.SmallIconsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.SmallIconsToolStripMenuItem.Text = "Small Icons"
        '
        'LargeIconsToolStripMenuItem
        '
        Me.LargeIconsToolStripMenuItem.Name = "LargeIconsToolStripMenuItem"
        Me.LargeIconsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.LargeIconsToolStripMenuItem.Text = "Large Icons"
        '
        'MinimizeToolStripMenuItem
        '
        Me.MinimizeToolStripMenuItem.Name = "MinimizeToolStripMenuItem"
        Me.MinimizeToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.MinimizeToolStripMenuItem.Text = "Minimize"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mtt, Me.mts})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(56, 17)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'mtt
        '
        Me.mtt.Checked = True
        Me.mtt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mtt.Name = "mtt"
        Me.mtt.Size = New System.Drawing.Size(179, 22)
        Me.mtt.Text = "Minimize to TaskBar"
        '
        'mts
        '
        Me.mts.Name = "mts"
        Me.mts.Size = New System.Drawing.Size(179, 22)
        Me.mts.Text = "Minimize to SysTray"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 250)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(580, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ILsmall
        '
        Me.ILsmall.ImageStream = CType(resources.GetObject("ILsmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILsmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ILsmall.Images.SetKeyName(0, "error.ico")
        Me.ILsmall.Images.SetKeyName(1, "Check.ico")
        Me.ILsmall.Images.SetKeyName(2, "warning.ico")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Error.png")
        Me.ImageList1.Images.SetKeyName(1, "Up.png")
        Me.ImageList1.Images.SetKeyName(2, "Warning.png")
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 21)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(580, 229)
        Me.SplitContainer1.SplitterDistance = 41
        Me.SplitContainer1.TabIndex = 2
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator1, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(580, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Add new FTP Folder"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Delete FTP Folder"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Modify FTP Folder Options"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Views"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(580, 184)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lv1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(572, 158)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Directories"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lv1
        '
        Me.lv1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Status, Me.hostname, Me.ColumnHeader1})
        Me.lv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv1.HoverSelection = True
        Me.lv1.LargeImageList = Me.ImageList1
        Me.lv1.Location = New System.Drawing.Point(3, 3)
        Me.lv1.Name = "lv1"
        Me.lv1.Size = New System.Drawing.Size(566, 152)
        Me.lv1.SmallImageList = Me.ILsmall
        Me.lv1.TabIndex = 4
        Me.lv1.UseCompatibleStateImageBehavior = False
        Me.lv1.View = System.Windows.Forms.View.Details
        '
        'Status
        '
        Me.Status.Text = "Status/Folder"
        Me.Status.Width = 120
        '
        'hostname
        '
        Me.hostname.Text = "HostName"
        Me.hostname.Width = 80
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Progress"
        Me.ColumnHeader1.Width = 25
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.messages)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(572, 158)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Messages"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'messages
        '
        Me.messages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.messages.FormattingEnabled = True
        Me.messages.HorizontalScrollbar = True
        Me.messages.Location = New System.Drawing.Point(3, 3)
        Me.messages.Name = "messages"
        Me.messages.Size = New System.Drawing.Size(566, 147)
        Me.messages.TabIndex = 0
        '
        'pb1
        '
        Me.pb1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb1.Location = New System.Drawing.Point(253, 256)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(295, 13)
        Me.pb1.TabIndex = 3
        '
        'cms1
        '
        Me.cms1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifySettingsToolStripMenuItem, Me.StartWatcherToolStripMenuItem, Me.StopWatcherToolStripMenuItem})
        Me.cms1.Name = "ContextMenuStrip1"
        Me.cms1.Size = New System.Drawing.Size(160, 70)
        '
        'ModifySettingsToolStripMenuItem
        '
        Me.ModifySettingsToolStripMenuItem.Name = "ModifySettingsToolStripMenuItem"
        Me.ModifySettingsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ModifySettingsToolStripMenuItem.Text = "Modify Settings"
        '
        'StartWatcherToolStripMenuItem
        '
        Me.StartWatcherToolStripMenuItem.Name = "StartWatcherToolStripMenuItem"
        Me.StartWatcherToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.StartWatcherToolStripMenuItem.Text = "Start Watcher"
        '
        'StopWatcherToolStripMenuItem
        '
        Me.StopWatcherToolStripMenuItem.Name = "StopWatcherToolStripMenuItem"
        Me.StopWatcherToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.StopWatcherToolStripMenuItem.Text = "Stop Watcher"
        '
        'cms2
        '
        Me.cms2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.cms2.Name = "cms2"
        Me.cms2.Size = New System.Drawing.Size(142, 70)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem1.Text = "Details"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem2.Text = "Large Icons"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem3.Text = "Small Icons"
        '
        'nc1
        '
        Me.nc1.Icon = CType(resources.GetObject("nc1.Icon"), System.Drawing.Icon)
        Me.nc1.Text = "Directory FTP"
        Me.nc1.Visible = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 272)
        Me.Controls.Add(Me.pb1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form2"
        Me.Text = "Directory FTP"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.cms1.ResumeLayout(False)
        Me.cms2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents NewFTPDirectotyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ILsmall As System.Windows.Forms.ImageList
    Friend WithEvents NewFTPDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lv1 As System.Windows.Forms.ListView
    Friend WithEvents Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents hostname As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents messages As System.Windows.Forms.ListBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cms1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ModifySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents StartWatcherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopWatcherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cms2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nc1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents MinimizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
