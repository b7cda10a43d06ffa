Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuTray As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents lblCap As System.Windows.Forms.Label
    Friend WithEvents picClose As System.Windows.Forms.PictureBox
    Friend WithEvents mnuBuy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUnlock As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSepDemo As System.Windows.Forms.MenuItem

    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Public WithEvents tmrRenew As System.Windows.Forms.Timer
    Friend WithEvents chkStartup As System.Windows.Forms.CheckBox

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lnkKey As System.Windows.Forms.LinkLabel
    Friend WithEvents pbBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDrop As System.Windows.Forms.Label
    Friend WithEvents rdoDoD As System.Windows.Forms.RadioButton
    Friend WithEvents rdoQuick As System.Windows.Forms.RadioButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents tmrProgress As System.Windows.Forms.Timer
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents lblStatus3 As System.Windows.Forms.Label
    Friend WithEvents lblStatus6 As System.Windows.Forms.Label
    Friend WithEvents lblStatus4 As System.Windows.Forms.Label
    Friend WithEvents lblStatus5 As System.Windows.Forms.Label
    Friend WithEvents imgChecked1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgChecked2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgChecked3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgChecked4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgChecked5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgChecked6 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdShredFolders As fsButton.fsButton
    Friend WithEvents btnWipeFreeSpace As fsButton.fsButton
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkRightClick As System.Windows.Forms.CheckBox
    Friend WithEvents chkScramble As System.Windows.Forms.CheckBox
    Friend WithEvents cmdShredFiles As fsButton.fsButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuTray = New System.Windows.Forms.ContextMenu
        Me.mnuOpen = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuBuy = New System.Windows.Forms.MenuItem
        Me.mnuUnlock = New System.Windows.Forms.MenuItem
        Me.mnuSepDemo = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.lblCap = New System.Windows.Forms.Label
        Me.picClose = New System.Windows.Forms.PictureBox
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdShredFiles = New fsButton.fsButton
        Me.cmdShredFolders = New fsButton.fsButton
        Me.btnWipeFreeSpace = New fsButton.fsButton
        Me.rdoDoD = New System.Windows.Forms.RadioButton
        Me.rdoQuick = New System.Windows.Forms.RadioButton
        Me.chkRightClick = New System.Windows.Forms.CheckBox
        Me.chkScramble = New System.Windows.Forms.CheckBox
        Me.tmrRenew = New System.Windows.Forms.Timer(Me.components)
        Me.chkStartup = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lnkKey = New System.Windows.Forms.LinkLabel
        Me.pbBar = New System.Windows.Forms.ProgressBar
        Me.lblDrop = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lblStatus1 = New System.Windows.Forms.Label
        Me.tmrProgress = New System.Windows.Forms.Timer(Me.components)
        Me.lblStatus2 = New System.Windows.Forms.Label
        Me.lblStatus3 = New System.Windows.Forms.Label
        Me.lblStatus6 = New System.Windows.Forms.Label
        Me.lblStatus4 = New System.Windows.Forms.Label
        Me.lblStatus5 = New System.Windows.Forms.Label
        Me.imgChecked1 = New System.Windows.Forms.PictureBox
        Me.imgChecked2 = New System.Windows.Forms.PictureBox
        Me.imgChecked3 = New System.Windows.Forms.PictureBox
        Me.imgChecked4 = New System.Windows.Forms.PictureBox
        Me.imgChecked5 = New System.Windows.Forms.PictureBox
        Me.imgChecked6 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imgChecked1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgChecked2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgChecked3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgChecked4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgChecked5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgChecked6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuTray
        '
        Me.mnuTray.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpen, Me.MenuItem2, Me.mnuBuy, Me.mnuUnlock, Me.mnuSepDemo, Me.mnuAbout, Me.mnuExit})
        '
        'mnuOpen
        '
        Me.mnuOpen.DefaultItem = True
        Me.mnuOpen.Index = 0
        Me.mnuOpen.Text = "Open..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuBuy
        '
        Me.mnuBuy.Index = 2
        Me.mnuBuy.Text = "&Buy Now!"
        '
        'mnuUnlock
        '
        Me.mnuUnlock.Index = 3
        Me.mnuUnlock.Text = "Unlock"
        '
        'mnuSepDemo
        '
        Me.mnuSepDemo.Index = 4
        Me.mnuSepDemo.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 5
        Me.mnuAbout.Text = "About..."
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "E&xit"
        '
        'lblCap
        '
        Me.lblCap.BackColor = System.Drawing.Color.Black
        Me.lblCap.Location = New System.Drawing.Point(0, 0)
        Me.lblCap.Name = "lblCap"
        Me.lblCap.Size = New System.Drawing.Size(451, 24)
        Me.lblCap.TabIndex = 33
        '
        'picClose
        '
        Me.picClose.BackColor = System.Drawing.Color.Transparent
        Me.picClose.Image = My.Resources.Resources.close
        Me.picClose.Location = New System.Drawing.Point(429, 3)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(15, 15)
        Me.picClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picClose.TabIndex = 34
        Me.picClose.TabStop = False
        '
        'ttMain
        '
        Me.ttMain.AutoPopDelay = 10000
        Me.ttMain.InitialDelay = 500
        Me.ttMain.ReshowDelay = 100
        '
        'cmdShredFiles
        '
        Me.cmdShredFiles.ButtonTheme = fsButton.fsButton.Themes.Office2007
        Me.cmdShredFiles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShredFiles.Location = New System.Drawing.Point(12, 85)
        Me.cmdShredFiles.Name = "cmdShredFiles"
        Me.cmdShredFiles.Size = New System.Drawing.Size(123, 22)
        Me.cmdShredFiles.TabIndex = 18
        Me.cmdShredFiles.Text = "&Shred Files..."
        Me.cmdShredFiles.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.cmdShredFiles, "Browse for files to shred.")
        '
        'cmdShredFolders
        '
        Me.cmdShredFolders.ButtonTheme = fsButton.fsButton.Themes.Office2007
        Me.cmdShredFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShredFolders.Location = New System.Drawing.Point(149, 85)
        Me.cmdShredFolders.Name = "cmdShredFolders"
        Me.cmdShredFolders.Size = New System.Drawing.Size(123, 22)
        Me.cmdShredFolders.TabIndex = 59
        Me.cmdShredFolders.Text = "&Shred Folders..."
        Me.cmdShredFolders.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.cmdShredFolders, "Select a folder to shred.")
        '
        'btnWipeFreeSpace
        '
        Me.btnWipeFreeSpace.ButtonTheme = fsButton.fsButton.Themes.Office2007
        Me.btnWipeFreeSpace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWipeFreeSpace.Location = New System.Drawing.Point(285, 85)
        Me.btnWipeFreeSpace.Name = "btnWipeFreeSpace"
        Me.btnWipeFreeSpace.Size = New System.Drawing.Size(152, 22)
        Me.btnWipeFreeSpace.TabIndex = 61
        Me.btnWipeFreeSpace.Text = "Wipe Free Disk Space..."
        Me.btnWipeFreeSpace.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.btnWipeFreeSpace, "Wipe previously deleted files on the unused free space of your drives(s).")
        '
        'rdoDoD
        '
        Me.rdoDoD.AutoSize = True
        Me.rdoDoD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoDoD.ForeColor = System.Drawing.Color.Black
        Me.rdoDoD.Location = New System.Drawing.Point(216, 19)
        Me.rdoDoD.Name = "rdoDoD"
        Me.rdoDoD.Size = New System.Drawing.Size(196, 17)
        Me.rdoDoD.TabIndex = 38
        Me.rdoDoD.TabStop = True
        Me.rdoDoD.Text = "DoD Level Secure Scamble && Erase"
        Me.ttMain.SetToolTip(Me.rdoDoD, "Shreds files and folders based on 256-bit Encryption key and then random data. Co" & _
                "mplies with Department of Defense file shredding standard of 13 passes.")
        Me.rdoDoD.UseVisualStyleBackColor = True
        '
        'rdoQuick
        '
        Me.rdoQuick.AutoSize = True
        Me.rdoQuick.Checked = True
        Me.rdoQuick.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoQuick.ForeColor = System.Drawing.Color.Black
        Me.rdoQuick.Location = New System.Drawing.Point(16, 19)
        Me.rdoQuick.Name = "rdoQuick"
        Me.rdoQuick.Size = New System.Drawing.Size(163, 17)
        Me.rdoQuick.TabIndex = 37
        Me.rdoQuick.TabStop = True
        Me.rdoQuick.Text = "Quick Shred && Erase (fastest)"
        Me.ttMain.SetToolTip(Me.rdoQuick, "Shreds files and folders with random data (one pass).")
        Me.rdoQuick.UseVisualStyleBackColor = True
        '
        'chkRightClick
        '
        Me.chkRightClick.AutoSize = True
        Me.chkRightClick.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRightClick.ForeColor = System.Drawing.Color.Black
        Me.chkRightClick.Location = New System.Drawing.Point(216, 41)
        Me.chkRightClick.Name = "chkRightClick"
        Me.chkRightClick.Size = New System.Drawing.Size(175, 17)
        Me.chkRightClick.TabIndex = 40
        Me.chkRightClick.Text = "Allow Right-Click File Shredding"
        Me.ttMain.SetToolTip(Me.chkRightClick, "Check this box to enable Right-Click Shredding support to files and folders.")
        Me.chkRightClick.UseVisualStyleBackColor = True
        '
        'chkScramble
        '
        Me.chkScramble.AutoSize = True
        Me.chkScramble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScramble.ForeColor = System.Drawing.Color.Black
        Me.chkScramble.Location = New System.Drawing.Point(16, 41)
        Me.chkScramble.Name = "chkScramble"
        Me.chkScramble.Size = New System.Drawing.Size(177, 17)
        Me.chkScramble.TabIndex = 39
        Me.chkScramble.Text = "Scramble File Names and Dates"
        Me.ttMain.SetToolTip(Me.chkScramble, "Randomize file names and dates/times before they are wiped and deleted.")
        Me.chkScramble.UseVisualStyleBackColor = True
        '
        'tmrRenew
        '
        Me.tmrRenew.Enabled = True
        Me.tmrRenew.Interval = 10000
        '
        'chkStartup
        '
        Me.chkStartup.AutoSize = True
        Me.chkStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkStartup.Location = New System.Drawing.Point(347, 19)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.Size = New System.Drawing.Size(67, 17)
        Me.chkStartup.TabIndex = 36
        Me.chkStartup.Text = "Startup"
        Me.chkStartup.UseVisualStyleBackColor = False
        Me.chkStartup.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Image = My.Resources.Resources.appicon48
        Me.PictureBox1.Location = New System.Drawing.Point(12, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 52)
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkRightClick)
        Me.GroupBox1.Controls.Add(Me.chkScramble)
        Me.GroupBox1.Controls.Add(Me.rdoDoD)
        Me.GroupBox1.Controls.Add(Me.rdoQuick)
        Me.GroupBox1.Controls.Add(Me.chkStartup)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(12, 291)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(425, 64)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Advanced Wipe Settings"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.Color.Gray
        Me.lblCopyright.Location = New System.Drawing.Point(10, 359)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.lblCopyright.Size = New System.Drawing.Size(259, 15)
        Me.lblCopyright.TabIndex = 39
        Me.lblCopyright.Text = "Copyright © 2007 Northwind Utilities, Inc. All Rights Reserved."
        '
        'lnkKey
        '
        Me.lnkKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkKey.AutoSize = True
        Me.lnkKey.BackColor = System.Drawing.Color.Transparent
        Me.lnkKey.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lnkKey.Location = New System.Drawing.Point(344, 358)
        Me.lnkKey.Name = "lnkKey"
        Me.lnkKey.Size = New System.Drawing.Size(93, 13)
        Me.lnkKey.TabIndex = 40
        Me.lnkKey.TabStop = True
        Me.lnkKey.Text = "Enter License Key"
        Me.lnkKey.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'pbBar
        '
        Me.pbBar.Location = New System.Drawing.Point(12, 270)
        Me.pbBar.Name = "pbBar"
        Me.pbBar.Size = New System.Drawing.Size(425, 15)
        Me.pbBar.TabIndex = 41
        '
        'lblDrop
        '
        Me.lblDrop.AllowDrop = True
        Me.lblDrop.BackColor = System.Drawing.Color.White
        Me.lblDrop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDrop.ForeColor = System.Drawing.Color.Gray
        Me.lblDrop.Location = New System.Drawing.Point(12, 108)
        Me.lblDrop.Name = "lblDrop"
        Me.lblDrop.Size = New System.Drawing.Size(425, 159)
        Me.lblDrop.TabIndex = 42
        Me.lblDrop.Text = "Drag Files or Folders Here to Shred"
        Me.lblDrop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblStatus1
        '
        Me.lblStatus1.AutoSize = True
        Me.lblStatus1.BackColor = System.Drawing.Color.White
        Me.lblStatus1.Location = New System.Drawing.Point(50, 123)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(216, 13)
        Me.lblStatus1.TabIndex = 43
        Me.lblStatus1.Text = "Beginning Quick Shred && Erase Procedure..."
        Me.lblStatus1.Visible = False
        '
        'tmrProgress
        '
        Me.tmrProgress.Interval = 250
        '
        'lblStatus2
        '
        Me.lblStatus2.AutoSize = True
        Me.lblStatus2.BackColor = System.Drawing.Color.White
        Me.lblStatus2.Location = New System.Drawing.Point(50, 144)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(205, 13)
        Me.lblStatus2.TabIndex = 44
        Me.lblStatus2.Text = "Generating 256-bit Encryption Wipe Key..."
        Me.lblStatus2.Visible = False
        '
        'lblStatus3
        '
        Me.lblStatus3.AutoSize = True
        Me.lblStatus3.BackColor = System.Drawing.Color.White
        Me.lblStatus3.Location = New System.Drawing.Point(50, 167)
        Me.lblStatus3.Name = "lblStatus3"
        Me.lblStatus3.Size = New System.Drawing.Size(143, 13)
        Me.lblStatus3.TabIndex = 45
        Me.lblStatus3.Text = "Shredding File ...., Pass #1..."
        Me.lblStatus3.Visible = False
        '
        'lblStatus6
        '
        Me.lblStatus6.AutoSize = True
        Me.lblStatus6.BackColor = System.Drawing.Color.White
        Me.lblStatus6.Location = New System.Drawing.Point(50, 236)
        Me.lblStatus6.Name = "lblStatus6"
        Me.lblStatus6.Size = New System.Drawing.Size(85, 13)
        Me.lblStatus6.TabIndex = 46
        Me.lblStatus6.Text = "Shred Complete!"
        Me.lblStatus6.Visible = False
        '
        'lblStatus4
        '
        Me.lblStatus4.AutoSize = True
        Me.lblStatus4.BackColor = System.Drawing.Color.White
        Me.lblStatus4.Location = New System.Drawing.Point(50, 190)
        Me.lblStatus4.Name = "lblStatus4"
        Me.lblStatus4.Size = New System.Drawing.Size(222, 13)
        Me.lblStatus4.TabIndex = 47
        Me.lblStatus4.Text = "Randomizing File Properies, Date, and Time..."
        Me.lblStatus4.Visible = False
        '
        'lblStatus5
        '
        Me.lblStatus5.AutoSize = True
        Me.lblStatus5.BackColor = System.Drawing.Color.White
        Me.lblStatus5.Location = New System.Drawing.Point(50, 212)
        Me.lblStatus5.Name = "lblStatus5"
        Me.lblStatus5.Size = New System.Drawing.Size(184, 13)
        Me.lblStatus5.TabIndex = 48
        Me.lblStatus5.Text = "Removing File Remnants From Disk..."
        Me.lblStatus5.Visible = False
        '
        'imgChecked1
        '
        Me.imgChecked1.BackColor = System.Drawing.Color.White
        Me.imgChecked1.Image = My.Resources.Resources.Check24
        Me.imgChecked1.Location = New System.Drawing.Point(29, 113)
        Me.imgChecked1.Name = "imgChecked1"
        Me.imgChecked1.Size = New System.Drawing.Size(24, 25)
        Me.imgChecked1.TabIndex = 49
        Me.imgChecked1.TabStop = False
        Me.imgChecked1.Visible = False
        '
        'imgChecked2
        '
        Me.imgChecked2.BackColor = System.Drawing.Color.White
        Me.imgChecked2.Image = My.Resources.Resources.Check24
        Me.imgChecked2.Location = New System.Drawing.Point(29, 139)
        Me.imgChecked2.Name = "imgChecked2"
        Me.imgChecked2.Size = New System.Drawing.Size(24, 25)
        Me.imgChecked2.TabIndex = 50
        Me.imgChecked2.TabStop = False
        Me.imgChecked2.Visible = False
        '
        'imgChecked3
        '
        Me.imgChecked3.BackColor = System.Drawing.Color.White
        Me.imgChecked3.Image = My.Resources.Resources.Check24
        Me.imgChecked3.Location = New System.Drawing.Point(29, 162)
        Me.imgChecked3.Name = "imgChecked3"
        Me.imgChecked3.Size = New System.Drawing.Size(24, 25)
        Me.imgChecked3.TabIndex = 51
        Me.imgChecked3.TabStop = False
        Me.imgChecked3.Visible = False
        '
        'imgChecked4
        '
        Me.imgChecked4.BackColor = System.Drawing.Color.White
        Me.imgChecked4.Image = My.Resources.Resources.Check24
        Me.imgChecked4.Location = New System.Drawing.Point(29, 184)
        Me.imgChecked4.Name = "imgChecked4"
        Me.imgChecked4.Size = New System.Drawing.Size(24, 25)
        Me.imgChecked4.TabIndex = 52
        Me.imgChecked4.TabStop = False
        Me.imgChecked4.Visible = False
        '
        'imgChecked5
        '
        Me.imgChecked5.BackColor = System.Drawing.Color.White
        Me.imgChecked5.Image = My.Resources.Resources.Check24
        Me.imgChecked5.Location = New System.Drawing.Point(29, 208)
        Me.imgChecked5.Name = "imgChecked5"
        Me.imgChecked5.Size = New System.Drawing.Size(24, 25)
        Me.imgChecked5.TabIndex = 53
        Me.imgChecked5.TabStop = False
        Me.imgChecked5.Visible = False
        '
        'imgChecked6
        '
        Me.imgChecked6.BackColor = System.Drawing.Color.White
        Me.imgChecked6.Image = My.Resources.Resources.Lock24
        Me.imgChecked6.Location = New System.Drawing.Point(29, 235)
        Me.imgChecked6.Name = "imgChecked6"
        Me.imgChecked6.Size = New System.Drawing.Size(24, 25)
        Me.imgChecked6.TabIndex = 54
        Me.imgChecked6.TabStop = False
        Me.imgChecked6.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(68, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(369, 35)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Drag and Drop files into the box below or click the Select Files to Shred button " & _
            "to securely shred and erase files."
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(449, 377)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnWipeFreeSpace)
        Me.Controls.Add(Me.cmdShredFolders)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.imgChecked6)
        Me.Controls.Add(Me.imgChecked5)
        Me.Controls.Add(Me.imgChecked4)
        Me.Controls.Add(Me.imgChecked3)
        Me.Controls.Add(Me.imgChecked2)
        Me.Controls.Add(Me.imgChecked1)
        Me.Controls.Add(Me.lblStatus5)
        Me.Controls.Add(Me.lblStatus4)
        Me.Controls.Add(Me.lblStatus6)
        Me.Controls.Add(Me.lblStatus3)
        Me.Controls.Add(Me.lblStatus2)
        Me.Controls.Add(Me.lblStatus1)
        Me.Controls.Add(Me.lblDrop)
        Me.Controls.Add(Me.pbBar)
        Me.Controls.Add(Me.lnkKey)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdShredFiles)
        Me.Controls.Add(Me.picClose)
        Me.Controls.Add(Me.lblCap)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imgChecked1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgChecked2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgChecked3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgChecked4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgChecked5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgChecked6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
