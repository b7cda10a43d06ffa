<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog1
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
        Me.cmdCancel = New fsButton.fsButton
        Me.chkSetting = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdConfirm = New fsButton.fsButton
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.ButtonTheme = fsButton.fsButton.Themes.Custom
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(314, 69)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(118, 28)
        Me.cmdCancel.TabIndex = 62
        Me.cmdCancel.Text = "&No, Cancel Shred"
        Me.cmdCancel.ThemeColor = System.Drawing.Color.Empty
        '
        'chkSetting
        '
        Me.chkSetting.AutoSize = True
        Me.chkSetting.BackColor = System.Drawing.Color.Transparent
        Me.chkSetting.Location = New System.Drawing.Point(7, 80)
        Me.chkSetting.Name = "chkSetting"
        Me.chkSetting.Size = New System.Drawing.Size(176, 17)
        Me.chkSetting.TabIndex = 61
        Me.chkSetting.Text = "Do not show this window again."
        Me.chkSetting.UseVisualStyleBackColor = False
        Me.chkSetting.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(64, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(368, 23)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Are you sure you want to delete the selected items? "
        '
        'cmdConfirm
        '
        Me.cmdConfirm.ButtonTheme = fsButton.fsButton.Themes.Custom
        Me.cmdConfirm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirm.Location = New System.Drawing.Point(189, 69)
        Me.cmdConfirm.Name = "cmdConfirm"
        Me.cmdConfirm.Size = New System.Drawing.Size(118, 28)
        Me.cmdConfirm.TabIndex = 59
        Me.cmdConfirm.Text = "&Yes, Confirm Shred"
        Me.cmdConfirm.ThemeColor = System.Drawing.Color.Empty
        '
        'Dialog1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 112)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkSetting)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmdConfirm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Confirm Shred Action"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As fsButton.fsButton
    Friend WithEvents chkSetting As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdConfirm As fsButton.fsButton

End Class
