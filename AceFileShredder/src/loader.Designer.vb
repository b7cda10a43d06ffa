<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class loader
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picClose = New System.Windows.Forms.PictureBox
        Me.lblCap = New System.Windows.Forms.Label
        Me.lblIntro = New System.Windows.Forms.Label
        Me.lblTimeCap = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.cmdReg = New fsButton.fsButton
        Me.cmdBuy = New fsButton.fsButton
        Me.cmdTrial = New fsButton.fsButton
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picClose
        '
        Me.picClose.BackColor = System.Drawing.Color.Transparent
        Me.picClose.Location = New System.Drawing.Point(429, 3)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(15, 15)
        Me.picClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picClose.TabIndex = 7
        Me.picClose.TabStop = False
        '
        'lblCap
        '
        Me.lblCap.BackColor = System.Drawing.Color.Black
        Me.lblCap.Location = New System.Drawing.Point(0, 0)
        Me.lblCap.Name = "lblCap"
        Me.lblCap.Size = New System.Drawing.Size(451, 24)
        Me.lblCap.TabIndex = 34
        '
        'lblIntro
        '
        Me.lblIntro.BackColor = System.Drawing.Color.Transparent
        Me.lblIntro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntro.Location = New System.Drawing.Point(96, 32)
        Me.lblIntro.Name = "lblIntro"
        Me.lblIntro.Size = New System.Drawing.Size(344, 64)
        Me.lblIntro.TabIndex = 35
        '
        'lblTimeCap
        '
        Me.lblTimeCap.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeCap.Location = New System.Drawing.Point(95, 96)
        Me.lblTimeCap.Name = "lblTimeCap"
        Me.lblTimeCap.Size = New System.Drawing.Size(259, 21)
        Me.lblTimeCap.TabIndex = 36
        Me.lblTimeCap.Text = "Time Remaining on Free Trial: "
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(88, 136)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(318, 17)
        Me.lblTime.TabIndex = 37
        '
        'cmdReg
        '
        Me.cmdReg.ButtonTheme = fsButton.fsButton.Themes.Vista
        Me.cmdReg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReg.Location = New System.Drawing.Point(96, 168)
        Me.cmdReg.Name = "cmdReg"
        Me.cmdReg.Size = New System.Drawing.Size(96, 28)
        Me.cmdReg.TabIndex = 38
        Me.cmdReg.Text = "&Unlock"
        Me.cmdReg.ThemeColor = System.Drawing.Color.Empty
        '
        'cmdBuy
        '
        Me.cmdBuy.ButtonTheme = fsButton.fsButton.Themes.Vista
        Me.cmdBuy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuy.Location = New System.Drawing.Point(216, 168)
        Me.cmdBuy.Name = "cmdBuy"
        Me.cmdBuy.Size = New System.Drawing.Size(96, 28)
        Me.cmdBuy.TabIndex = 39
        Me.cmdBuy.Text = "&Buy Now"
        Me.cmdBuy.ThemeColor = System.Drawing.Color.Empty
        '
        'cmdTrial
        '
        Me.cmdTrial.ButtonTheme = fsButton.fsButton.Themes.Vista
        Me.cmdTrial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTrial.Location = New System.Drawing.Point(336, 168)
        Me.cmdTrial.Name = "cmdTrial"
        Me.cmdTrial.Size = New System.Drawing.Size(96, 28)
        Me.cmdTrial.TabIndex = 40
        Me.cmdTrial.Text = "&Continue Trial"
        Me.cmdTrial.ThemeColor = System.Drawing.Color.Empty
        '
        'loader
        '
        Me.ClientSize = New System.Drawing.Size(449, 206)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdTrial)
        Me.Controls.Add(Me.cmdBuy)
        Me.Controls.Add(Me.cmdReg)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblTimeCap)
        Me.Controls.Add(Me.lblIntro)
        Me.Controls.Add(Me.picClose)
        Me.Controls.Add(Me.lblCap)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "loader"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picClose As System.Windows.Forms.PictureBox
    Friend WithEvents lblCap As System.Windows.Forms.Label
    Friend WithEvents lblIntro As System.Windows.Forms.Label
    Friend WithEvents lblTimeCap As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents cmdReg As fsButton.fsButton
    Friend WithEvents cmdBuy As fsButton.fsButton
    Friend WithEvents cmdTrial As fsButton.fsButton
End Class
