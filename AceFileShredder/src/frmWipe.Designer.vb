<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWipe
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWipe))
        Me.Label1 = New System.Windows.Forms.Label
        Me.DriveCombo1 = New DirFileList.DriveCombo
        Me.btnWipeFreeSpace = New fsButton.fsButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select Drive to Wipe Free Space On:"
        '
        'DriveCombo1
        '
        Me.DriveCombo1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DriveCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DriveCombo1.Flat = False
        Me.DriveCombo1.FormattingEnabled = True
        Me.DriveCombo1.ItemHeight = 16
        Me.DriveCombo1.Location = New System.Drawing.Point(75, 46)
        Me.DriveCombo1.Name = "DriveCombo1"
        Me.DriveCombo1.ShowDrives = False
        Me.DriveCombo1.Size = New System.Drawing.Size(83, 22)
        Me.DriveCombo1.TabIndex = 0
        '
        'btnWipeFreeSpace
        '
        Me.btnWipeFreeSpace.ButtonTheme = fsButton.fsButton.Themes.Vista
        Me.btnWipeFreeSpace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWipeFreeSpace.Location = New System.Drawing.Point(40, 74)
        Me.btnWipeFreeSpace.Name = "btnWipeFreeSpace"
        Me.btnWipeFreeSpace.Size = New System.Drawing.Size(146, 22)
        Me.btnWipeFreeSpace.TabIndex = 62
        Me.btnWipeFreeSpace.Text = "Wipe Free Disk Space"
        Me.btnWipeFreeSpace.ThemeColor = System.Drawing.Color.Empty
        '
        'frmWipe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(228, 113)
        Me.Controls.Add(Me.btnWipeFreeSpace)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DriveCombo1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWipe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wipe Free Disk Space"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DriveCombo1 As DirFileList.DriveCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnWipeFreeSpace As fsButton.fsButton
End Class
