<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfirm
#Region "Windows Form Designer generated code "
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.mnuTray = New System.Windows.Forms.ContextMenu
		Me.mnuOpen = New System.Windows.Forms.MenuItem
		Me.MenuItem2 = New System.Windows.Forms.MenuItem
		Me.mnuBuy = New System.Windows.Forms.MenuItem
		Me.mnuUnlock = New System.Windows.Forms.MenuItem
		Me.mnuSepDemo = New System.Windows.Forms.MenuItem
		Me.mnuAbout = New System.Windows.Forms.MenuItem
		Me.mnuExit = New System.Windows.Forms.MenuItem
		Me.tmrChange = New System.Windows.Forms.Timer(components)
		Me.lblCap = New System.Windows.Forms.Label
		Me.ttMain = New System.Windows.Forms.ToolTip(components)
		Me.tmrRenew = New System.Windows.Forms.Timer(components)
		Me.cmdConfirm = New fsButton.fsButton
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.tmrProgress = New System.Windows.Forms.Timer(components)
		Me.Label7 = New System.Windows.Forms.Label
		Me.chkConfirm = New System.Windows.Forms.CheckBox
		Me.cmdCancel = New fsButton.fsButton
		Me.picClose = New System.Windows.Forms.PictureBox
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'mnuTray
		'
		Dim trayItems(6) As System.Windows.Forms.MenuItem
		trayItems(0) = Me.mnuOpen
		trayItems(1) = Me.MenuItem2
		trayItems(2) = Me.mnuBuy
		trayItems(3) = Me.mnuUnlock
		trayItems(4) = Me.mnuSepDemo
		trayItems(5) = Me.mnuAbout
		trayItems(6) = Me.mnuExit
		Me.mnuTray.MenuItems.AddRange(trayItems)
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
		'tmrChange
		'
		Me.tmrChange.Interval = 60000
		'
		'lblCap
		'
		Me.lblCap.BackColor = System.Drawing.Color.Black
		Me.lblCap.Location = New System.Drawing.Point(0, 0)
		Me.lblCap.Name = "lblCap"
		Me.lblCap.Size = New System.Drawing.Size(451, 24)
		Me.lblCap.TabIndex = 33
		'
		'ttMain
		'
		Me.ttMain.AutoPopDelay = 10000
		Me.ttMain.InitialDelay = 500
		Me.ttMain.ReshowDelay = 100
		'
		'tmrRenew
		'
		Me.tmrRenew.Enabled = True
		Me.tmrRenew.Interval = 10000
		'
		'cmdConfirm
		'
		Me.cmdConfirm.ButtonTheme = fsButton.fsButton.Themes.win2k
		Me.cmdConfirm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdConfirm.Location = New System.Drawing.Point(194, 98)
		Me.cmdConfirm.Name = "cmdConfirm"
		Me.cmdConfirm.Size = New System.Drawing.Size(118, 28)
		Me.cmdConfirm.TabIndex = 18
		Me.cmdConfirm.Text = "&Yes, Confirm Shred"
		Me.cmdConfirm.ThemeColor = System.Drawing.Color.Empty
		'
		'PictureBox1
		'
		Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
		Me.PictureBox1.Image = My.Resources.Resources.appicon48
		Me.PictureBox1.Location = New System.Drawing.Point(12, 31)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(56, 74)
		Me.PictureBox1.TabIndex = 37
		Me.PictureBox1.TabStop = False
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		'
		'tmrProgress
		'
		Me.tmrProgress.Interval = 250
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(69, 54)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(368, 23)
		Me.Label7.TabIndex = 56
		Me.Label7.Text = "Are you sure you want to delete the selected items? "
		'
		'chkConfirm
		'
		Me.chkConfirm.AutoSize = True
		Me.chkConfirm.BackColor = System.Drawing.Color.Transparent
		Me.chkConfirm.Location = New System.Drawing.Point(12, 105)
		Me.chkConfirm.Name = "chkConfirm"
		Me.chkConfirm.Size = New System.Drawing.Size(146, 17)
		Me.chkConfirm.TabIndex = 57
		Me.chkConfirm.Text = "Do not ask me this again."
		Me.chkConfirm.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.ButtonTheme = fsButton.fsButton.Themes.win2k
		Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.Location = New System.Drawing.Point(319, 98)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(118, 28)
		Me.cmdCancel.TabIndex = 58
		Me.cmdCancel.Text = "&No, Cancel Shred"
		Me.cmdCancel.ThemeColor = System.Drawing.Color.Empty
		'
		'picClose
		'
		Me.picClose.BackColor = System.Drawing.Color.Transparent
		Me.picClose.Image = My.Resources.Resources.close
		Me.picClose.Location = New System.Drawing.Point(429, 3)
		Me.picClose.Name = "picClose"
		Me.picClose.Size = New System.Drawing.Size(15, 15)
		Me.picClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picClose.TabIndex = 59
		Me.picClose.TabStop = False
		Me.picClose.Visible = False
		'
		'frmConfirm
		'
		Me.ClientSize = New System.Drawing.Size(452, 134)
		Me.ControlBox = False
		Me.Controls.Add(Me.picClose)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.chkConfirm)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.cmdConfirm)
		Me.Controls.Add(Me.lblCap)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmConfirm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents mnuTray As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
	Friend WithEvents tmrChange As System.Windows.Forms.Timer
	Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
	Friend WithEvents lblCap As System.Windows.Forms.Label
	Friend WithEvents mnuBuy As System.Windows.Forms.MenuItem
	Friend WithEvents mnuUnlock As System.Windows.Forms.MenuItem
	Friend WithEvents mnuSepDemo As System.Windows.Forms.MenuItem
	Friend WithEvents ttMain As System.Windows.Forms.ToolTip
	Public WithEvents tmrRenew As System.Windows.Forms.Timer
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents tmrProgress As System.Windows.Forms.Timer
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents chkConfirm As System.Windows.Forms.CheckBox
	Friend WithEvents cmdCancel As fsButton.fsButton
	Friend WithEvents picClose As System.Windows.Forms.PictureBox
	Friend WithEvents cmdConfirm As fsButton.fsButton
#End Region
End Class
