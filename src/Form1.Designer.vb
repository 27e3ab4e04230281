<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
                ' Mono's NotifyIcon does not join the container; left to its finalizer, it stops
                ' the program from ending.
                niBmpZip2013.Dispose()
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.WPTimer = New System.Windows.Forms.Timer(Me.components)
        Me.niBmpZip2013 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ChangeWallpaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HotKeyTimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnSelectDirectory = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnRemoveFolder = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvWP = New System.Windows.Forms.ListView()
        Me.lboxWP = New System.Windows.Forms.ListBox()
        Me.chkWPSubs = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.chkAutoChange = New System.Windows.Forms.CheckBox()
        Me.chkDisplayFilename = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSetWallpaper = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkStartup = New System.Windows.Forms.CheckBox()
        Me.chkMinimized = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbPick = New System.Windows.Forms.RadioButton()
        Me.rbAverage = New System.Windows.Forms.RadioButton()
        Me.chkHotkey = New System.Windows.Forms.CheckBox()
        Me.lblCurrentWP = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnScreenSaver = New System.Windows.Forms.Button()
        Me.btnMinimize = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.chkCalendar = New System.Windows.Forms.CheckBox()
        Me.chkStretch = New System.Windows.Forms.CheckBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.FolderBrowserDialog1.SelectedPath = "C:\Pictures"
        '
        'WPTimer
        '
        '
        'niBmpZip2013
        '
        Me.niBmpZip2013.ContextMenuStrip = Me.ContextMenuStrip1
        Me.niBmpZip2013.Icon = CType(resources.GetObject("niBmpZip2013.Icon"), System.Drawing.Icon)
        Me.niBmpZip2013.Text = "NORSAREL Wallpaper"
        Me.niBmpZip2013.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangeWallpaperToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(172, 70)
        '
        'ChangeWallpaperToolStripMenuItem
        '
        Me.ChangeWallpaperToolStripMenuItem.Name = "ChangeWallpaperToolStripMenuItem"
        Me.ChangeWallpaperToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ChangeWallpaperToolStripMenuItem.Text = "Change Wallpaper"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HotKeyTimer
        '
        Me.HotKeyTimer.Interval = 10
        '
        'btnSelectDirectory
        '
        Me.btnSelectDirectory.Location = New System.Drawing.Point(20, 28)
        Me.btnSelectDirectory.Name = "btnSelectDirectory"
        Me.btnSelectDirectory.Size = New System.Drawing.Size(107, 23)
        Me.btnSelectDirectory.TabIndex = 5
        Me.btnSelectDirectory.Text = "&Add Folder"
        Me.btnSelectDirectory.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Total Files: 0"
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(504, 207)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 23)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(284, 28)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(204, 178)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'btnRemoveFolder
        '
        Me.btnRemoveFolder.Location = New System.Drawing.Point(133, 28)
        Me.btnRemoveFolder.Name = "btnRemoveFolder"
        Me.btnRemoveFolder.Size = New System.Drawing.Size(107, 23)
        Me.btnRemoveFolder.TabIndex = 9
        Me.btnRemoveFolder.Text = "&Remove Folder"
        Me.btnRemoveFolder.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(8, 26)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvWP)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lboxWP)
        Me.SplitContainer1.Size = New System.Drawing.Size(571, 350)
        Me.SplitContainer1.SplitterDistance = 174
        Me.SplitContainer1.TabIndex = 10
        '
        'lvWP
        '
        Me.lvWP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvWP.Location = New System.Drawing.Point(0, 0)
        Me.lvWP.Name = "lvWP"
        Me.lvWP.Size = New System.Drawing.Size(571, 174)
        Me.lvWP.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvWP.TabIndex = 16
        Me.lvWP.UseCompatibleStateImageBehavior = False
        Me.lvWP.View = System.Windows.Forms.View.Details
        '
        'lboxWP
        '
        Me.lboxWP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lboxWP.FormattingEnabled = True
        Me.lboxWP.Location = New System.Drawing.Point(0, 0)
        Me.lboxWP.Name = "lboxWP"
        Me.lboxWP.Size = New System.Drawing.Size(571, 160)
        Me.lboxWP.Sorted = True
        Me.lboxWP.TabIndex = 2
        '
        'chkWPSubs
        '
        Me.chkWPSubs.AutoSize = True
        Me.chkWPSubs.Checked = True
        Me.chkWPSubs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWPSubs.Location = New System.Drawing.Point(20, 57)
        Me.chkWPSubs.Name = "chkWPSubs"
        Me.chkWPSubs.Size = New System.Drawing.Size(163, 17)
        Me.chkWPSubs.TabIndex = 11
        Me.chkWPSubs.Text = "Include Subfolders by default"
        Me.chkWPSubs.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(204, 79)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(45, 20)
        Me.NumericUpDown1.TabIndex = 12
        Me.NumericUpDown1.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'chkAutoChange
        '
        Me.chkAutoChange.AutoSize = True
        Me.chkAutoChange.Location = New System.Drawing.Point(20, 80)
        Me.chkAutoChange.Name = "chkAutoChange"
        Me.chkAutoChange.Size = New System.Drawing.Size(188, 17)
        Me.chkAutoChange.TabIndex = 13
        Me.chkAutoChange.Text = "Change wallpaper every n minutes"
        Me.chkAutoChange.UseVisualStyleBackColor = True
        '
        'chkDisplayFilename
        '
        Me.chkDisplayFilename.AutoSize = True
        Me.chkDisplayFilename.Location = New System.Drawing.Point(20, 126)
        Me.chkDisplayFilename.Name = "chkDisplayFilename"
        Me.chkDisplayFilename.Size = New System.Drawing.Size(110, 17)
        Me.chkDisplayFilename.TabIndex = 14
        Me.chkDisplayFilename.Text = "Display File Name"
        Me.ToolTip1.SetToolTip(Me.chkDisplayFilename, "Display name of file on wallpaper")
        Me.chkDisplayFilename.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(504, 147)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "&Save "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSetWallpaper
        '
        Me.btnSetWallpaper.Location = New System.Drawing.Point(313, 212)
        Me.btnSetWallpaper.Name = "btnSetWallpaper"
        Me.btnSetWallpaper.Size = New System.Drawing.Size(146, 23)
        Me.btnSetWallpaper.TabIndex = 16
        Me.btnSetWallpaper.Text = "Set as &Wallpaper"
        Me.btnSetWallpaper.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(241, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Folders to use.  Check means include sub-folders."
        '
        'chkStartup
        '
        Me.chkStartup.AutoSize = True
        Me.chkStartup.Location = New System.Drawing.Point(20, 149)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.Size = New System.Drawing.Size(95, 17)
        Me.chkStartup.TabIndex = 18
        Me.chkStartup.Text = "Run at Startup"
        Me.ToolTip1.SetToolTip(Me.chkStartup, "Start program with Windows")
        Me.chkStartup.UseVisualStyleBackColor = True
        '
        'chkMinimized
        '
        Me.chkMinimized.AutoSize = True
        Me.chkMinimized.Location = New System.Drawing.Point(20, 172)
        Me.chkMinimized.Name = "chkMinimized"
        Me.chkMinimized.Size = New System.Drawing.Size(78, 17)
        Me.chkMinimized.TabIndex = 20
        Me.chkMinimized.Text = "Minimized?"
        Me.ToolTip1.SetToolTip(Me.chkMinimized, "Start program minimized")
        Me.chkMinimized.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.chkHotkey)
        Me.Panel1.Controls.Add(Me.lblCurrentWP)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.btnScreenSaver)
        Me.Panel1.Controls.Add(Me.btnMinimize)
        Me.Panel1.Controls.Add(Me.btnFont)
        Me.Panel1.Controls.Add(Me.chkCalendar)
        Me.Panel1.Controls.Add(Me.chkStretch)
        Me.Panel1.Controls.Add(Me.chkMinimized)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.chkAutoChange)
        Me.Panel1.Controls.Add(Me.chkWPSubs)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnRemoveFolder)
        Me.Panel1.Controls.Add(Me.chkDisplayFilename)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnSelectDirectory)
        Me.Panel1.Controls.Add(Me.btnSetWallpaper)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.chkStartup)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 374)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(586, 242)
        Me.Panel1.TabIndex = 22
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbPick)
        Me.GroupBox1.Controls.Add(Me.rbAverage)
        Me.GroupBox1.Location = New System.Drawing.Point(148, 177)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(130, 59)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Border Color"
        '
        'rbPick
        '
        Me.rbPick.AutoSize = True
        Me.rbPick.Location = New System.Drawing.Point(7, 40)
        Me.rbPick.Name = "rbPick"
        Me.rbPick.Size = New System.Drawing.Size(102, 17)
        Me.rbPick.TabIndex = 1
        Me.rbPick.Text = "My Color Choice"
        Me.rbPick.UseVisualStyleBackColor = True
        '
        'rbAverage
        '
        Me.rbAverage.AutoSize = True
        Me.rbAverage.Checked = True
        Me.rbAverage.Location = New System.Drawing.Point(7, 16)
        Me.rbAverage.Name = "rbAverage"
        Me.rbAverage.Size = New System.Drawing.Size(65, 17)
        Me.rbAverage.TabIndex = 0
        Me.rbAverage.TabStop = True
        Me.rbAverage.Text = "Average"
        Me.ToolTip1.SetToolTip(Me.rbAverage, "Calculates Average color of picture")
        Me.rbAverage.UseVisualStyleBackColor = True
        '
        'chkHotkey
        '
        Me.chkHotkey.AutoSize = True
        Me.chkHotkey.Location = New System.Drawing.Point(20, 218)
        Me.chkHotkey.Name = "chkHotkey"
        Me.chkHotkey.Size = New System.Drawing.Size(96, 17)
        Me.chkHotkey.TabIndex = 28
        Me.chkHotkey.Text = "Enable Hotkey"
        Me.ToolTip1.SetToolTip(Me.chkHotkey, "Control-Shift-W")
        Me.chkHotkey.UseVisualStyleBackColor = True
        '
        'lblCurrentWP
        '
        Me.lblCurrentWP.AutoSize = True
        Me.lblCurrentWP.Location = New System.Drawing.Point(118, 5)
        Me.lblCurrentWP.Name = "lblCurrentWP"
        Me.lblCurrentWP.Size = New System.Drawing.Size(98, 13)
        Me.lblCurrentWP.TabIndex = 27
        Me.lblCurrentWP.Text = "Current Wallpaper: "
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(504, 118)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 23)
        Me.btnHelp.TabIndex = 26
        Me.btnHelp.Text = "&Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnScreenSaver
        '
        Me.btnScreenSaver.Location = New System.Drawing.Point(504, 89)
        Me.btnScreenSaver.Name = "btnScreenSaver"
        Me.btnScreenSaver.Size = New System.Drawing.Size(75, 23)
        Me.btnScreenSaver.TabIndex = 30
        Me.btnScreenSaver.Text = "S&creen Saver"
        Me.btnScreenSaver.UseVisualStyleBackColor = True
        '
        'btnMinimize
        '
        Me.btnMinimize.Location = New System.Drawing.Point(504, 177)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.Size = New System.Drawing.Size(75, 23)
        Me.btnMinimize.TabIndex = 25
        Me.btnMinimize.Text = "&Minimize"
        Me.btnMinimize.UseVisualStyleBackColor = True
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(94, 100)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(155, 23)
        Me.btnFont.TabIndex = 24
        Me.btnFont.Text = "Calendar &Font"
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'chkCalendar
        '
        Me.chkCalendar.AutoSize = True
        Me.chkCalendar.Location = New System.Drawing.Point(20, 103)
        Me.chkCalendar.Name = "chkCalendar"
        Me.chkCalendar.Size = New System.Drawing.Size(68, 17)
        Me.chkCalendar.TabIndex = 23
        Me.chkCalendar.Text = "Calendar"
        Me.ToolTip1.SetToolTip(Me.chkCalendar, "Show calendar on wallpaper")
        Me.chkCalendar.UseVisualStyleBackColor = True
        '
        'chkStretch
        '
        Me.chkStretch.AutoSize = True
        Me.chkStretch.Location = New System.Drawing.Point(20, 195)
        Me.chkStretch.Name = "chkStretch"
        Me.chkStretch.Size = New System.Drawing.Size(86, 17)
        Me.chkStretch.TabIndex = 21
        Me.chkStretch.Text = "Stretch to Fit"
        Me.ToolTip1.SetToolTip(Me.chkStretch, "Stretch small images to best fit screen")
        Me.chkStretch.UseVisualStyleBackColor = True
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(535, 7)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(39, 13)
        Me.lblVersion.TabIndex = 23
        Me.lblVersion.Text = "Label3"
        '
        'Form1
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(586, 616)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "NORSAREL Background Wallpaper Manager"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents WPTimer As System.Windows.Forms.Timer
    Friend WithEvents niBmpZip2013 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HotKeyTimer As System.Windows.Forms.Timer
    Friend WithEvents btnSelectDirectory As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnRemoveFolder As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lboxWP As System.Windows.Forms.ListBox
    Friend WithEvents chkWPSubs As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkAutoChange As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayFilename As System.Windows.Forms.CheckBox
    Friend WithEvents ChangeWallpaperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvWP As System.Windows.Forms.ListView
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSetWallpaper As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkStartup As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinimized As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkStretch As System.Windows.Forms.CheckBox
    Friend WithEvents chkCalendar As System.Windows.Forms.CheckBox
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnMinimize As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnScreenSaver As System.Windows.Forms.Button
    Friend WithEvents lblCurrentWP As System.Windows.Forms.Label
    Friend WithEvents chkHotkey As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbPick As System.Windows.Forms.RadioButton
    Friend WithEvents rbAverage As System.Windows.Forms.RadioButton
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

End Class
