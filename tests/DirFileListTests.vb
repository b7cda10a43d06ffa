Imports DirFileList

''' <summary>
''' Each test drives the controls directly, without showing a window, and uses CallPrivate from the
''' harness to reach private handlers.
''' </summary>
Public Class DirFileListTests

    <Fact>
    Public Sub DriveComboListsThisMachinesDrivesWhenShown()
        Dim combo As New DriveCombo
        Assert.Empty(combo.Items)
        combo.ShowDrives = True
        ' The expected roots are built with a forward slash, so /mnt/data becomes /mnt/data/ and /
        ' stays /; the list must match DriveInfo's own order.
        Dim expected As String() = DriveInfo.GetDrives().Select(Function(d) d.RootDirectory.FullName.TrimEnd("/"c) & "/").ToArray()
        Assert.Equal(expected, combo.Items.Cast(Of String)().ToArray())
        Assert.All(combo.Items.Cast(Of String)(), Sub(item) Assert.EndsWith(Path.DirectorySeparatorChar, item))
        combo.ShowDrives = False
        Assert.Empty(combo.Items)
    End Sub

    <Fact>
    Public Sub OverwriteDialogShowsItsTitleAndAnswers()
        Dim dialog As New OverwriteDialog
        dialog.Title = "Replace?"
        dialog.Message = "b.txt exists."
        Assert.Equal("Replace?", dialog.Text)
        Assert.Equal("Always replace", dialog.chkRemember.Text)
        Assert.False(dialog.Remember)
        dialog.chkRemember.Checked = True
        Assert.True(dialog.Remember)
        ' The dialog is never shown, so each private click handler is invoked directly and only
        ' has to leave its DialogResult behind.
        CallPrivate(dialog, "btnYes_Click", Nothing, EventArgs.Empty)
        Assert.Equal(DialogResult.Yes, dialog.DialogResult)
        CallPrivate(dialog, "btnNo_Click", Nothing, EventArgs.Empty)
        Assert.Equal(DialogResult.No, dialog.DialogResult)
    End Sub
End Class
