Partial Class badkey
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label
        Me.cmdReact = New fsButton.fsButton
        Me.cmdChange = New fsButton.fsButton
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(80, 8)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(365, 96)
        Me.lblMessage.TabIndex = 1
        '
        'cmdReact
        '
        Me.cmdReact.ButtonTheme = fsButton.fsButton.Themes.Vista
        Me.cmdReact.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReact.Location = New System.Drawing.Point(456, 16)
        Me.cmdReact.Name = "cmdReact"
        Me.cmdReact.Size = New System.Drawing.Size(104, 28)
        Me.cmdReact.TabIndex = 19
        Me.cmdReact.Text = "&Re-Activate"
        Me.cmdReact.ThemeColor = System.Drawing.Color.Empty
        '
        'cmdChange
        '
        Me.cmdChange.ButtonTheme = fsButton.fsButton.Themes.Vista
        Me.cmdChange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChange.Location = New System.Drawing.Point(456, 64)
        Me.cmdChange.Name = "cmdChange"
        Me.cmdChange.Size = New System.Drawing.Size(104, 28)
        Me.cmdChange.TabIndex = 20
        Me.cmdChange.Text = "&Change Key"
        Me.cmdChange.ThemeColor = System.Drawing.Color.Empty
        '
        'badkey
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(570, 110)
        Me.Controls.Add(Me.cmdChange)
        Me.Controls.Add(Me.cmdReact)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "badkey"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invalid Key"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmdReact As fsButton.fsButton
    Friend WithEvents cmdChange As fsButton.fsButton

End Class
