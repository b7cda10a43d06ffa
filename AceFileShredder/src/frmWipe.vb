Option Strict On

Public Class frmWipe

    Private Sub frmWipe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The designer leaves ShowDrives off; drives are listed only once the form loads.
        Me.DriveCombo1.ShowDrives = True
    End Sub

    Private Sub btnWipeFreeSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWipeFreeSpace.Click

        ' With no drive selected, CStr gives Nothing and DriveLetter is set to Nothing.
        globals.DriveLetter = CStr(Me.DriveCombo1.SelectedItem)
        ' Set before Dispose, so ShowDialog ends the way that enables the window that opened it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub
End Class
