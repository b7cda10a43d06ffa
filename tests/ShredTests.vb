Imports Microsoft.Win32

''' <summary>
''' The main window behind the licence check: shredding, the free-space wipe, its settings, the
''' tray menu, and the trial countdown.
''' </summary>
Public Class ShredTests
    Inherits ProgramTest

    ''' <summary>
    ''' A temp folder with a fresh GUID in its name (format "N": 32 hex digits, no hyphens), so each
    ''' test instance has a folder of its own and can assert that the folder ends up empty.
    ''' </summary>
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "shredder-test-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The folder must exist before NewFile writes into it and before the emptiness asserts list
    ''' it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(work)
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ' The Exists check keeps Dispose from throwing when the folder is already gone; the True
        ' flag also removes whatever a shred left behind.
        If Directory.Exists(work) Then Directory.Delete(work, True)
    End Sub

    Private Function NewFile(ByVal name As String, ByVal size As Integer) As String
        ' The name may hold subfolders ("picked/one.txt", "folder/sub/deeper/two.txt"), so the
        ' parent is created first.
        Dim p As String = Path.Combine(work, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        ' Every byte is 255, so a test can check that a wipe left none of them, or that a file
        ' left alone still holds all of them.
        File.WriteAllBytes(p, Enumerable.Repeat(CByte(255), size).ToArray())
        Return p
    End Function

    ''' <summary>
    ''' The main window, loaded as the program shows it. The test host's own arguments hold a
    ''' colon, so Load takes one as a path to shred: that confirmation is answered, and the (empty)
    ''' shred is let finish.
    ''' </summary>
    Private Function NewMain() As frmMain
        Dim f As New frmMain
        ' The closer is disposed only after the wait, so it stays ready for any dialog that Load
        ' raises while the window is pumped.
        Using closer As New DialogCloser(DialogResult.OK)
            AceFileShredder.globals.AppContext.MainForm = f
            f.Show()
            Pump(1500)
            ' Waits until ProgressDone is cleared and the bar is back at 0, so the test's own
            ' shreds start from a reset state.
            WaitFor(Function() Not TheClass.ProgressDone AndAlso f.pbBar.Value = 0)
        End Using
        Return f
    End Function

    Private Sub Setting(ByVal name As String, ByVal value As Object)
        ' Nothing removes the value rather than storing it, so a test can give the case where the
        ' setting is absent.
        If value Is Nothing Then myAppSettings.delValue(name) Else myAppSettings.setValue(name, value)
    End Sub

    ''' <summary>A file whose rename is blocked keeps what the wipe left in it (FileWiper renames
    ''' every file to this name first).</summary>
    Private Sub BlockRename()
        ' CreateDirectory makes both levels. The zeros folder stays in work, so tests that call
        ' this do not assert that work is empty.
        Directory.CreateDirectory(Path.Combine(work, New String("0"c, 87), "x"))
    End Sub

    <Fact>
    Public Sub DroppedFilesAreConfirmedOverwrittenRenamedAndDeleted()
        Dim f As frmMain = NewMain()
        ' Scramble is on, so the last status line names the step that randomizes properties, date
        ' and time.
        f.chkScramble.Checked = True
        Dim a As String = NewFile("a.txt", 4000)
        Dim b As String = NewFile("b.txt", 20)
        Dim maxPass As Integer
        Using closer As New DialogCloser(DialogResult.OK)
            ' Calls the DragDrop handler directly with the data of a two-file drop; the closer
            ' answers the confirmation with OK.
            CallPrivate(f, "lblDrop_DragDrop", f.lblDrop, DropOf(a, b))
            WaitFor(Function()
                        ' The pass count can only be seen while the shred runs, so the highest
                        ' value is kept on each poll.
                        maxPass = Math.Max(maxPass, TheClass.ProgressPass)
                        Return f.lblStatus3.Text.EndsWith("Done.")
                    End Function, 20)
        End Using
        Assert.False(File.Exists(a))
        Assert.False(File.Exists(b))
        Assert.Empty(Directory.GetFileSystemEntries(work))
        ' With DoD not chosen, each file gets a single pass; the DoD test expects 13 passes
        ' instead.
        Assert.Equal(1, maxPass)
        Assert.True(f.Enabled)
        ' The last status names b.txt, the second file dropped.
        Assert.Equal("Shredding File ""b.txt""... Done.", f.lblStatus3.Text)
        Assert.Equal("Randomizing File Properies, Date, and Time...", f.lblStatus4.Text)

        ' A file that is in use is left as it is; the files after it are still shredded.
        Dim locked As String = NewFile("locked.txt", 100)
        Dim after As String = NewFile("after.txt", 100)
        ' FileShare.None keeps the shredder from opening locked.txt until both the lock and the
        ' closer are disposed after the wait.
        Using lock As New FileStream(locked, FileMode.Open, FileAccess.Read, FileShare.None), closer As New DialogCloser(DialogResult.OK)
            CallPrivate(f, "lblDrop_DragDrop", f.lblDrop, DropOf(locked, after))
            ' imgChecked6 showing is what the other tests also wait on as the end of a shred.
            WaitFor(Function() f.imgChecked6.Visible, 20)
        End Using
        Assert.False(File.Exists(after))
        ' All 100 bytes are still 255: nothing was written into the locked file.
        Assert.Equal(Enumerable.Repeat(CByte(255), 100), File.ReadAllBytes(locked))
    End Sub

    <Fact>
    Public Sub ShredFilesAndShredFoldersTakeWhatTheirDialogsPick()
        Dim f As frmMain = NewMain()
        Dim a As String = NewFile("picked-a.txt", 50)
        Dim b As String = NewFile("picked-b.txt", 50)
        Dim pickFiles As Action(Of Form) = Sub(d)
                                               ' Reads the open dialog's non-public fields by name,
                                               ' since its name box and Open button are not public.
                                               Dim field As Func(Of String, Object) = Function(n) GetType(FileDialog).GetField(n, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f.OpenFileDialog1)
                                               ' Both paths, each quoted and separated by a space,
                                               ' as a multi-file pick enters them.
                                               CType(field("fileNameComboBox"), ComboBox).Text = """" & a & """ """ & b & """"
                                               CType(field("openSaveButton"), Button).PerformClick()
                                           End Sub
        Dim cancelShown As Boolean
        Using closer As New DialogCloser(pickFiles, DialogResult.OK)
            CallPrivate(f, "cmdShredFiles_Click", f.cmdShredFiles, EventArgs.Empty)
            WaitFor(Function()
                        ' Kept across polls because the buttons go back to normal once the shred
                        ' ends: it records that, while the shred ran, Shred Files offered Cancel
                        ' and Shred Folders was disabled.
                        cancelShown = cancelShown OrElse (f.cmdShredFiles.Text = "Cancel File Shred" AndAlso Not f.cmdShredFolders.Enabled)
                        Return Not File.Exists(a) AndAlso Not File.Exists(b) AndAlso f.imgChecked6.Visible
                    End Function, 20)
        End Using
        Assert.True(cancelShown)
        ' After the shred, the button's text and accelerator are restored.
        Assert.Equal("&Shred Files...", f.cmdShredFiles.Text)

        NewFile("picked/one.txt", 50)
        Dim folder As String = Path.Combine(work, "picked")
        Dim pickFolder As Action(Of Form) = Sub(d)
                                                ' Sets the browser's non-public selectedPath, then
                                                ' closes it with OK as if the user had picked the
                                                ' folder.
                                                GetType(FolderBrowserDialog).GetField("selectedPath", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f.FolderBrowserDialog1, folder)
                                                d.DialogResult = DialogResult.OK
                                            End Sub
        Using closer As New DialogCloser(pickFolder, DialogResult.OK)
            CallPrivate(f, "cmdShredFolders_Click", f.cmdShredFolders, EventArgs.Empty)
            ' The folder itself must be gone, not only its file.
            WaitFor(Function() Not Directory.Exists(folder) AndAlso f.imgChecked6.Visible, 20)
        End Using
        Assert.Empty(Directory.GetFileSystemEntries(work))
    End Sub

    <Fact>
    Public Sub CancelStopsADroppedShredPartWay()
        Dim f As frmMain = NewMain()
        ' DoD gives many passes, which leaves time to cancel part-way.
        f.rdoDoD.Checked = True
        ' 100,000 bytes, so the first file is still being worked on when the cancel comes.
        Dim a As String = NewFile("dropped.bin", 100000)
        Dim b As String = NewFile("dropped-next.bin", 100)
        Using closer As New DialogCloser(DialogResult.OK)
            CallPrivate(f, "lblDrop_DragDrop", f.lblDrop, DropOf(a, b))
            ' By pass 2 at least one pass has written over the file's start.
            WaitFor(Function() TheClass.ProgressPass >= 2)
            ' While a shred runs, the Shred Files button acts as Cancel; a Nothing sender is
            ' enough for this handler.
            CallPrivate(f, "cmdShredFiles_Click", Nothing, EventArgs.Empty)
            Pump(500)
        End Using
        Assert.Equal("File Shred Canceled", f.lblStatus4.Text)
        Assert.True(File.Exists(a))
        ' The file is kept but its first 8 bytes were overwritten: the cancel stopped the shred
        ' before the delete.
        Assert.DoesNotContain(CByte(255), File.ReadAllBytes(a).Take(8))
        ' Once the shred reports done, the second file must still be untouched, so the cancel also
        ' skipped it.
        WaitFor(Function() TheClass.ProgressDone)
        Assert.Equal(Enumerable.Repeat(CByte(255), 100), File.ReadAllBytes(b))
    End Sub

    <Fact>
    Public Sub DoDShredsInThirteenPassesAndScrambleMovesTheDatesBack()
        Dim f As frmMain = NewMain()
        f.rdoDoD.Checked = True
        f.chkScramble.Checked = True
        ' With the rename blocked, the file stays after the wipe and its dates can be read.
        BlockRename()
        Dim a As String = NewFile("kept.bin", 20000)
        ' One second before the start, so a date merely set during the run cannot pass; scramble
        ' must have moved it earlier.
        Dim started As DateTime = DateTime.Now.AddSeconds(-1)
        Dim maxPass As Integer
        Using closer As New DialogCloser(DialogResult.OK)
            CallPrivate(f, "lblDrop_DragDrop", f.lblDrop, DropOf(a))
            WaitFor(Function()
                        maxPass = Math.Max(maxPass, TheClass.ProgressPass)
                        Return f.imgChecked6.Visible
                    End Function)
        End Using
        Assert.Equal(13, maxPass)
        Assert.True(File.GetLastWriteTime(a) < started)
        Assert.True(File.GetCreationTime(a) < started)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(7)>
    <InlineData(8)>
    <InlineData(9)>
    <InlineData(16)>
    <InlineData(17)>
    Public Sub WipeOverwritesEveryByteAtSizesAroundItsChunk(ByVal size As Integer)
        ' The sizes 1, 7, 8, 9, 16 and 17 sit on and beside 8 and 16 bytes, so both exact and
        ' partial final pieces are tried.
        BlockRename()
        Dim a As String = NewFile("chunk.bin", size)
        Dim wiper As New FileWiper
        ' Every callback is given a handler before the wipe runs; only the finish one does
        ' anything.
        wiper.SetProgressCallback(Sub(p, file, pass)
                                  End Sub)
        wiper.SetSetupCallback(Sub(name)
                               End Sub)
        Dim finished As Boolean
        wiper.SetFinishCallback(Sub() finished = True)
        wiper.FileFolderWipe({a}, False, 1)
        WaitFor(Function() finished)
        ' The wipe leaves the shared ProgressDone flag set; it is cleared so that the next test's
        ' NewMain wait is not thrown off.
        TheClass.ProgressDone = False
        Dim bytes() As Byte = File.ReadAllBytes(a)
        ' The wipe keeps the length: it overwrites in place rather than truncating.
        Assert.Equal(size, bytes.Length)
        Assert.DoesNotContain(CByte(255), bytes)
    End Sub

    ''' <summary>
    ''' The program started in a child process with a full key, so that its own arguments are
    ''' the only ones (the test host's hold a colon, which the main window takes for a path).
    ''' </summary>
    Private Function StartLicensed(ByVal env As String, ByVal ParamArray args() As String) As String
        ' The key is written and flushed before the child starts, since the child reads the
        ' settings on its own.
        Registry.CurrentUser.CreateSubKey(SETTINGS).SetValue("key", "AAAA-BBBB-CCCC-DDDD-EEEE-FFFF")
        Registry.CurrentUser.OpenSubKey(SETTINGS).Flush()
        TestEnv.Answers.Clear()
        ' The server answer is STATUS 1 and DEMO 0, which StartTests shows leads to frmMain.
        TestEnv.Answer = "STATUS: 1" & vbLf & "DEMO: 0" & vbLf
        Dim code As Integer
        Dim out As String = RunChild(code, "OK", "CHILD_LINGER=4 " & env, args)
        ' The child prints the windows it reached; frmMain there means the licence check let the
        ' program through.
        Assert.True(out.Contains("frmMain:"), out)
        Return out
    End Function

    <Fact>
    Public Sub CommandLinePathsAreShredded()
        ' The name holds a colon and a space, like the arguments that Load takes as paths.
        Dim a As String = NewFile("from:command line.txt", 100)
        Dim out As String = StartLicensed("", a)
        Assert.False(File.Exists(a), out)
    End Sub

    <Fact>
    Public Sub DroppedFilesAskForConfirmUnlessTurnedOff()
        Dim a As String = NewFile("asked.txt", 100)
        ' With PromptConfirm 0, the child must show a DIALOG line before the dropped file goes.
        Setting("PromptConfirm", 0)
        Registry.CurrentUser.OpenSubKey(SETTINGS).Flush()
        Dim out As String = StartLicensed("CHILD_DROP=" & a)
        Assert.Contains("DIALOG ", out)
        Assert.False(File.Exists(a), out)

        Dim b As String = NewFile("not-asked.txt", 100)
        ' Checking the box on a frmConfirm made in this process stores the setting that the next
        ' child reads; the flush writes it out first.
        Dim confirm As New frmConfirm
        confirm.chkConfirm.Checked = True
        Registry.CurrentUser.OpenSubKey(SETTINGS).Flush()
        out = StartLicensed("CHILD_DROP=" & b)
        Assert.False(out.Contains("DIALOG "), out)
        Assert.False(File.Exists(b), out)
    End Sub

    <Fact>
    Public Sub ShredFolderWipesEverySubfolderAndTheFolder()
        Dim f As frmMain = NewMain()
        ' With PromptConfirm absent, a drop still goes ahead under the OK closer.
        Setting("PromptConfirm", Nothing)
        Dim folder As String = Path.Combine(work, "folder")
        NewFile("folder/top.txt", 30)
        NewFile("folder/sub/one.txt", 30)
        NewFile("folder/sub/deeper/two.txt", 30)
        Using closer As New DialogCloser(DialogResult.OK)
            CallPrivate(f, "lblDrop_DragDrop", f.lblDrop, DropOf(folder))
            WaitFor(Function() Not Directory.Exists(folder) AndAlso f.imgChecked6.Visible)
        End Using
        Assert.Empty(Directory.GetFileSystemEntries(work))
    End Sub

    ''' <summary>
    ''' Only ever on the small loop-mounted drive that .ci/run makes (WIPE_TEST_DRIVE).
    ''' </summary>
    <Fact>
    Public Sub WipeFreeSpaceFillsTheChosenDriveThenDeletesTheFillFiles()
        Dim drive As String = Environment.GetEnvironmentVariable("WIPE_TEST_DRIVE")
        ' Guards the free-space wipe: the variable must name a drive root of its own that is under
        ' 64,000,000 bytes, so the fill never reaches a real disk.
        Assert.True(drive IsNot Nothing AndAlso drive.Length > 1 AndAlso New DriveInfo(drive).Name.TrimEnd("/"c) = drive.TrimEnd("/"c) AndAlso New DriveInfo(drive).TotalSize < 64000000,
                    "WIPE_TEST_DRIVE must name a small loop-mounted drive of its own: see .ci/run")
        Dim f As frmMain = NewMain()
        Dim before As String = f.lblDrop.Text
        ' The dialog's wipe button is clicked with no drive chosen.
        Using closer As New DialogCloser(New Action(Of Form)(Sub(d) CType(d, frmWipe).btnWipeFreeSpace.PerformClick()))
            CallPrivate(f, "btnWipeFreeSpace_Click", Nothing, EventArgs.Empty)
        End Using
        ' With no drive chosen, nothing is wiped: the label keeps its text and the window is
        ' enabled again.
        Assert.Equal(before, f.lblDrop.Text)
        Assert.True(f.Enabled)
        Assert.Equal("Wipe Free Disk Space...", f.btnWipeFreeSpace.Text)

        Dim choose As Action(Of Form) = Sub(dialog)
                                            Dim w As frmWipe = CType(dialog, frmWipe)
                                            w.DriveCombo1.SelectedItem = drive
                                            w.btnWipeFreeSpace.PerformClick()
                                        End Sub
        Dim least As Long = Long.MaxValue
        Dim watching As Boolean = True
        ' Samples free space about every millisecond on its own thread and keeps the lowest value,
        ' to show how close the fill came to full.
        Dim watcher As New Threading.Thread(Sub()
                                                While watching
                                                    least = Math.Min(least, New DriveInfo(drive).AvailableFreeSpace)
                                                    Threading.Thread.Sleep(1)
                                                End While
                                            End Sub)
        watcher.Start()
        Using closer As New DialogCloser(choose)
            CallPrivate(f, "btnWipeFreeSpace_Click", Nothing, EventArgs.Empty)
        End Using
        ' The watcher is stopped and joined before least is read, so no sample lands after the
        ' check.
        watching = False
        watcher.Join()
        Assert.StartsWith("All Free Disk Space On Drive " & drive & " Has Been Successfully Wiped.", f.lblDrop.Text)
        Assert.True(f.Enabled)
        ' The mark is checked before each fill file: seen at most one 10,000-byte file above it.
        Assert.True(least < 110000, "least free: " & least)
        ' The fill files, named wipe*.dat, are all deleted at the end.
        Assert.Empty(Directory.GetFiles(drive, "wipe*.dat"))

        ' Stop part-way, once the first fill file is there: the fill files made so far are deleted.
        Dim stopper As New Threading.Thread(Sub()
                                                ' Waits for the first fill file, so the cancel comes
                                                ' part-way through the fill.
                                                While Directory.GetFiles(drive, "wipe*.dat").Length = 0
                                                    Threading.Thread.Sleep(5)
                                                End While
                                                ' BeginInvoke runs the second click on the window's
                                                ' thread; a click during a wipe cancels it.
                                                f.BeginInvoke(Sub() CallPrivate(f, "btnWipeFreeSpace_Click", Nothing, EventArgs.Empty))
                                            End Sub)
        Using closer As New DialogCloser(New Action(Of Form)(Sub(d)
                                                                 ' Started from inside the dialog action, so the
                                                                 ' watch only begins once the drive dialog is up.
                                                                 stopper.Start()
                                                                 choose(d)
                                                             End Sub))
            CallPrivate(f, "btnWipeFreeSpace_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.StartsWith("Disk Wipe Canceled On Drive " & drive, f.lblDrop.Text)
        Assert.Empty(Directory.GetFiles(drive, "wipe*.dat"))
        Assert.Equal("Wipe Free Disk Space...", f.btnWipeFreeSpace.Text)

        ' A fill file that can't be made (the drive has inodes for three more files only) ends the
        ' wipe: the error is shown and the fill files made so far are deleted.
        Dim filler As String = Path.Combine(drive, "filler")
        Directory.CreateDirectory(filler)
        Dim n As Integer
        Try
            Do
                ' Makes empty files until the drive has no inodes left and the create throws an
                ' IOException; n counts the files made.
                File.Create(Path.Combine(filler, CStr(n))).Dispose()
                n += 1
            Loop
        Catch ex As IOException
        End Try
        For i As Integer = 1 To 3
            ' Deletes the last three files made, freeing exactly three inodes.
            File.Delete(Path.Combine(filler, CStr(n - i)))
        Next
        Dim seen As String
        Using closer As New DialogCloser(choose, DialogResult.OK)
            CallPrivate(f, "btnWipeFreeSpace_Click", Nothing, EventArgs.Empty)
            ' All gives the dialogs the closer saw, as title|text, which holds the failure
            ' message.
            seen = closer.All()
        End Using
        ' The filler is removed before the asserts, so the drive gets its inodes back even if one
        ' assert fails.
        Directory.Delete(filler, True)
        Assert.Contains("Disk Wipe Failed|", seen)
        Assert.Empty(Directory.GetFiles(drive, "wipe*.dat"))
        ' After a failed wipe, the bar is reset to 0.
        Assert.Equal(0, f.pbBar.Value)
    End Sub

    <Fact>
    Public Sub ConfirmShredDialogAnswersWithItsButtons()
        For Each answer As DialogResult In {DialogResult.OK, DialogResult.Cancel}
            ' A button that does nothing is followed by Abort, so the dialog still ends.
            Using d As New Dialog1, closer As New DialogCloser(New Action(Of Form)(Sub(f) CallPrivate(If(answer = DialogResult.OK, CType(f, Dialog1).cmdConfirm, CType(f, Dialog1).cmdCancel), "OnClick", EventArgs.Empty)), DialogResult.Abort)
                Assert.Equal(answer, d.ShowDialog())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SettingsAreAppliedAtLoadAndKept()
        ' Settings written before Load: WipeMethod 1 is expected to pick DoD, and ScrambleNames 7
        ' to be read as on and stored back as 1.
        Setting("WipeMethod", 1)
        Setting("ScrambleNames", 7)
        Setting("RightClickSupport", 1)
        Dim run As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        ' A Run entry with any value is expected to leave the startup box checked at Load.
        run.SetValue("AceFileShredder", "x")
        Dim f As frmMain = NewMain()
        Assert.True(f.rdoDoD.Checked)
        Assert.True(f.chkScramble.Checked)
        Assert.Equal(1, myAppSettings.getValue("ScrambleNames"))
        Assert.True(f.chkRightClick.Checked)
        ' RightClickSupport 1 registers the context command, which passes the file as %L.
        Assert.Contains("%L", CStr(Registry.ClassesRoot.OpenSubKey("*\\shell\\WipeFile\\command").GetValue(Nothing)))
        Assert.True(f.chkStartup.Checked)

        f.rdoQuick.Checked = True
        ' Setting Checked does not store the method here; the Click handler is called directly,
        ' and it stores "0" as a string.
        CallPrivate(f, "rdoQuick_Click", Nothing, EventArgs.Empty)
        Assert.Equal("0", myAppSettings.getValue("WipeMethod"))
        f.chkScramble.Checked = False
        Assert.Equal(0, myAppSettings.getValue("ScrambleNames"))
        f.chkRightClick.Checked = False
        Assert.Equal(0, myAppSettings.getValue("RightClickSupport"))
        Assert.Null(Registry.ClassesRoot.OpenSubKey("*\shell\WipeFile"))
        f.chkStartup.Checked = False
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("AceFileShredder"))
        f.chkStartup.Checked = True
        ' Checking the box again writes the executable's own path into Run.
        Assert.Equal(Application.ExecutablePath, Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("AceFileShredder"))
        ' Left unchecked, so the Run entry does not outlast the test.
        f.chkStartup.Checked = False
    End Sub

    <Fact>
    Public Sub TrayMenuIsShownAndItsAboutShowsTheKeyAndVersion()
        ' The About box shows this key after a colon.
        myAPI.ProductKey = "AAAA-BBBB-CCCC-DDDD-EEEE-FFFF"
        Dim f As frmMain = NewMain()
        Assert.True(AceFileShredder.globals.AppContext.appIcon.Visible)
        Assert.Same(f.mnuTray, AceFileShredder.globals.AppContext.appIcon.ContextMenu)
        Dim about As String = ""
        Using closer As New DialogCloser(New Action(Of Form)(Sub(d)
                                                                 about = CType(d, frmAbout).lblLisc.Text & "|" & CType(d, frmAbout).lblVer.Text
                                                                 d.Close()
                                                             End Sub))
            f.mnuAbout.PerformClick()
        End Using
        ' The expected name and version are read from the program's assembly file.
        Dim version As FileVersionInfo = FileVersionInfo.GetVersionInfo(GetType(frmMain).Assembly.Location)
        Assert.EndsWith(": AAAA-BBBB-CCCC-DDDD-EEEE-FFFF|" & version.ProductName & " " & version.ProductVersion, about)
    End Sub

    <Fact>
    Public Sub TrialCountdownEndsTheProgramAtZero()
        Registry.CurrentUser.CreateSubKey(SETTINGS).SetValue("key", "TRIA-LKEY")
        Registry.CurrentUser.OpenSubKey(SETTINGS).Flush()
        TestEnv.Answers.Clear()
        ' A trial key with a ZTIME of 2, so the countdown reaches zero while the child lingers.
        TestEnv.Answer = "STATUS: 1" & vbLf & "DEMO: 1" & vbLf & "ZTIME: 2" & vbLf
        Dim code As Integer
        ' "No" answers the child's dialogs; the run must end with code 0 after showing the expiry
        ' message.
        Dim out As String = RunChild(code, "No", "CHILD_LINGER=8")
        Assert.True(code = 0, out)
        Assert.Contains("Trial Expired!|Your Trial Period Has Expired", out)
    End Sub
End Class
