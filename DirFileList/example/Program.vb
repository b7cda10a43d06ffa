' Shows a form with a DriveCombo listing this machine's drives, and the drive chosen in it.
Module Program
    Sub Main()
        Dim form As New Form With {.Text = "DriveCombo example", .Width = 320, .Height = 120}
        Dim drives As New DirFileList.DriveCombo With {.Left = 10, .Top = 10, .Width = 280, .DropDownStyle = ComboBoxStyle.DropDownList, .DrawMode = DrawMode.OwnerDrawFixed}
        Dim chosen As New Label With {.Left = 10, .Top = 45, .Width = 280, .Text = "Choose a drive."}
        drives.ShowDrives = True
        AddHandler drives.SelectedIndexChanged, Sub() chosen.Text = "Chosen: " & CStr(drives.SelectedItem)
        form.Controls.Add(drives)
        form.Controls.Add(chosen)
        Application.Run(form)
    End Sub
End Module
