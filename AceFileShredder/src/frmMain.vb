' Main window of a file shredder. It shreds files and folders given on the command line, dropped
' on the drop label or picked in a dialog, and it can fill a drive's free space with random data
' and then delete that fill. DoWipe hands the list to a FileWiper, and ProgressCallback stores
' progress in shared TheClass fields that tmrProgress polls to drive the status labels and the
' bar. Button captions double as the busy state: the drag handlers, the free-space loop and the
' shred button all test them, so changing a caption changes behaviour. Settings and the tray icon
' go through myAppSettings and AppContext, and appState makes the startup check box and tray
' double-click ignore events until Load has finished.
Option Explicit On 

Imports System.ComponentModel

''' <summary>
''' Shredding runs in FileWiper, and its progress reaches this form only through TheClass. The
''' free-space wipe runs inline in its click handler on the UI thread, which DoEvents keeps
''' responsive.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' The state moves from STARTING_UP to DOING_SOMETHING once, at the end of frmMain_Load, and
    ''' never back.
    ''' </summary>
    Private Enum ApplicationState
        STARTING_UP = -1
        DOING_SOMETHING = 0
    End Enum

    Dim appState As ApplicationState = ApplicationState.STARTING_UP

    ''' <summary>
    ''' Win32 call that sets the window's title text by handle; Load uses it to title the window
    ''' with the assembly name.
    ''' </summary>
    Private Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As IntPtr, ByVal lpString As String) As Long

    ''' <summary>
    ''' A message whose id equals MessageId is handled here instead of by the default procedure: a
    ''' hidden or minimized window is restored and brought to the front. Every other message goes to
    ''' the base procedure.
    ''' </summary>
    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = MessageId Then
            If Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
                Visible = True
            End If
            TopMost = True
            TopMost = False
        Else
            MyBase.DefWndProc(m)
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Double buffering, painting everything in WM_PAINT and user painting keep the custom
        ' background from flickering; ResizeRedraw repaints the whole form on every resize.
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.UserPaint, True)
        ' The form starts hidden, and Load makes it visible after settings, the tray icon and any
        ' command-line shred are handled.
        Visible = False
    End Sub

    ''' <summary>
    ''' Restores saved options, runs any command-line shred, then sets up the caption, tray icon and
    ''' title before showing the window.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A stored WipeMethod of 1 selects DoD; any other value, including a missing one, selects
        ' Quick.
        If myAppSettings.getValue("WipeMethod") = 1 Then
            rdoDoD.Checked = True
        Else
            rdoQuick.Checked = True
        End If
        ' Only 0 and 1 count as stored choices; anything else is written back as 1 and the box is
        ' checked. Setting Checked fires chkScramble_CheckedChanged, which has no appState guard
        ' and saves the value again.
        If myAppSettings.getValue("ScrambleNames") = 0 Then
            chkScramble.Checked = False
        ElseIf myAppSettings.getValue("ScrambleNames") = 1 Then
            chkScramble.Checked = True
        Else
            myAppSettings.setValue("ScrambleNames", 1)
            chkScramble.Checked = True
        End If
        ' Any nonzero RightClickSupport value checks the box and registers the context-menu entry.
        If myAppSettings.getValue("RightClickSupport") = 0 Then
            chkRightClick.Checked = False
        Else
            chkRightClick.Checked = True
            FileWiper.RegisterContextMenu()
        End If

        ' Element 0 is the program path, so only elements 1 and up are scanned. Only arguments
        ' containing a colon, such as a full path like C:\a.txt, are kept.
        Dim args() As String = System.Environment.GetCommandLineArgs
        If args.Length > 1 Then
            ' fl has args.Length slots, one more than the number of arguments scanned. Kept paths
            ' fill it from index 0 and the remaining slots stay Nothing: for args {program,
            ' "C:\a.txt", "/q"}, fl is {"C:\a.txt", Nothing, Nothing}.
            Dim fl(args.Length - 1) As String
            Dim cnt As Integer = 0
            For i As Integer = 1 To args.Length - 1
                If InStr(args(i), ":") > 0 Then
                    fl(cnt) = args(i)
                    cnt += 1
                End If
            Next
            ' This shred starts before the window is shown. DoWipe asks for confirmation on any
            ' command-line launch and ends the program if the answer is no.
            DoWipe(fl)
        End If
        gui.adjustforDPI(Me, 451, 379)
        ' Parenting the close picture to the caption label places it over the custom-drawn caption
        ' bar.
        picClose.Parent = lblCap
        picClose.Image = globals.Resources.GetImage("close")

        SetWindowText(Me.Handle, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name)
        ' Checked is set while appState is still STARTING_UP, so chkStartup_CheckedChanged returns
        ' early and the startup entry is not rewritten from its own value.
        chkStartup.Checked = myAppSettings.isInStartup
        AppContext.appIcon.ContextMenu = mnuTray
        AddHandler AppContext.DoubleClick, AddressOf iconDblClick
        AppContext.showIcon()
        appState = ApplicationState.DOING_SOMETHING ' AFTER loading all form settings
        Me.Visible = True ' Continue to show app
        ' Setting TopMost and clearing it again raises the window above others once without
        ' leaving it always on top; the same pair follows each restore in this class.
        TopMost = True
        TopMost = False

        WindowState = FormWindowState.Normal
        Me.Visible = True

        TopMost = True
        TopMost = False
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

    ''' <summary>
    ''' The background bitmap is rebuilt for the new size on every resize.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.BackgroundImage = gui.frmBackground(Me.Width, Me.Height)
    End Sub


    Private Sub frmMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
    End Sub

    Private Sub iconDblClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Double-clicks are ignored until Load sets appState, which happens right after this
        ' handler is attached.
        If appState = ApplicationState.STARTING_UP Then Exit Sub
        WindowState = FormWindowState.Normal
        Me.Visible = True
        TopMost = True
        TopMost = False
    End Sub

    Private Sub chkStartup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStartup.CheckedChanged
        ' Skips the change made while Load fills the box, so only user changes reach setStartup.
        If appState = ApplicationState.STARTING_UP Then Exit Sub
        myAppSettings.setStartup(chkStartup.Checked)
    End Sub


    ''' <summary>
    ''' The key form is shown modeless and the main window is only hidden, so the application keeps
    ''' running behind it; mnuUnlock does the same.
    ''' </summary>
    Private Sub lnkKey_LinkClicked(ByVal sender As Object, ByVal eg As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKey.LinkClicked
        Dim fKey As New key
        Me.Hide()
        fKey.Show()
    End Sub

    Private Sub picClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClose.Click
        Me.Visible = False
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The close picture switches among the close, closehot and closedown images for the rest,
    ''' hover and pressed states.
    ''' </summary>
    Private Sub picClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClose.MouseEnter
        picClose.Image = globals.Resources.GetImage("closehot")
    End Sub

    Private Sub picClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClose.MouseLeave
        picClose.Image = globals.Resources.GetImage("close")
    End Sub

    Private Sub picClose_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picClose.MouseDown
        picClose.Image = globals.Resources.GetImage("closedown")
    End Sub

    Private Sub picClose_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picClose.MouseUp
        picClose.Image = globals.Resources.GetImage("close")
    End Sub

    Private Sub lblCap_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblCap.Paint
        ' The caption bar image is drawn the full width of the form, not the width of the label.
        e.Graphics.DrawImage(gui.captionBar(Me.Width, lblCap.Height), New RectangleF(0, 0, Me.Width, lblCap.Height))
    End Sub

    Private Sub lblCap_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCap.MouseDown
        If e.Button = MouseButtons.Left Then
            ' Capture is released first so the label stops holding the mouse. The message built
            ' next goes through the DefWndProc override above, which forwards anything other than
            ' MessageId to the base procedure.
            lblCap.Capture = False
            Dim msg As Message = Message.Create(Me.Handle, &HA1, New IntPtr(2), IntPtr.Zero)
            Me.DefWndProc(msg)
        End If
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        WindowState = FormWindowState.Normal
        Me.Visible = True
        TopMost = True
        TopMost = False
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim fAbout As New frmAbout
        fAbout.ShowDialog()
    End Sub

    Private Sub mnuBuy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuy.Click
        Dim url As String = "http://www.shredder-shop.example/order.shtml"
        Try
            ' Opens the order page with the system's default handler; any failure to start it is
            ' ignored.
            Process.Start(url)
        Catch
        End Try
    End Sub

    Private Sub mnuUnlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUnlock.Click
        Dim fKey As New key
        Me.Hide()
        fKey.Show()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Try
            ' ExitThread ends the message loop on this thread; if it throws, End terminates the
            ' process at once.
            Application.ExitThread()
        Catch
            End
        End Try
    End Sub

    Private Sub lblDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDrop.Click

    End Sub

    Private Sub lblDrop_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblDrop.DragDrop
        ' A drop is ignored while anything runs: a button caption other than its idle text, or a
        ' bar not at 0, means a shred or disk wipe is in progress. Drops are also ignored while
        ' the confirm dialog is open.
        If cmdShredFiles.Text <> "&Shred Files..." Or cmdShredFolders.Text <> "&Shred Folders..." Or btnWipeFreeSpace.Text <> "Wipe Free Disk Space..." Or pbBar.Value <> 0 Then Exit Sub
        If frmConfirm.Visible = True Then Exit Sub

        ClearLabels()
        ' These steps match the start of cmdShredFiles_Click, so the shred button offers cancel
        ' for dropped files too.
        btnWipeFreeSpace.Enabled = False
        cmdShredFolders.Enabled = False
        cmdShredFiles.Text = "Cancel File Shred"
        Dim FileNames() As String ' An Array to store the file names.
        ' FileDrop data is the array of full paths of the dropped files and folders.
        FileNames = CType(e.Data.GetData(DataFormats.FileDrop), String())
        DoWipe(FileNames)


    End Sub

    Private Sub lblDrop_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblDrop.DragEnter
        If frmConfirm.Visible = True Then Exit Sub
        ' Only file drops get the Copy effect. Other data keeps the default no-drop effect, so
        ' DragDrop is not raised for it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub SetupCallback(ByVal name As String)
    End Sub


    ''' <summary>
    ''' The wiper's progress is only stored in TheClass here. tmrProgress reads it every 250 ms and
    ''' updates the labels and the bar. This runs on the wiper's thread, so it leaves the window's
    ''' timer alone: DoWipe starts it, and a Cancel that stops it is not undone from here.
    ''' </summary>
    Private Sub ProgressCallback(ByVal percent As Double, ByVal file As String, ByVal pass As Integer)
        ' The value is rounded to the nearest whole percent, so 42.6 is stored as 43;
        ' Convert.ToInt32 rounds halves to even, so 2.5 becomes 2.
        TheClass.ProgressPercent = Convert.ToInt32(percent)
        TheClass.ProgressFile = file
        TheClass.ProgressPass = pass
    End Sub

    Private Sub FinishCallback()
    End Sub

    ''' <summary>
    ''' Shared by every shred entry point: the command line, drops, and the file and folder buttons.
    ''' The timer is enabled first so progress shows as soon as it is reported. The method then
    ''' resets the status display, asks for confirmation when required, lowers the process priority,
    ''' wires the three callbacks into a new FileWiper and calls FileFolderWipe with 13 for DoD or 1
    ''' for Quick as the third argument.
    ''' </summary>
    Private Sub DoWipe(ByVal FilesToWipe() As String)
        Dim args() As String
        Dim _DoD As Boolean
        tmrProgress.Enabled = True
        lblStatus1.Visible = False
        lblStatus2.Visible = False
        lblStatus3.Visible = False
        lblStatus4.Visible = False
        lblStatus5.Visible = False
        lblStatus6.Visible = False
        imgChecked1.Visible = False
        imgChecked2.Visible = False
        imgChecked3.Visible = False
        imgChecked4.Visible = False
        imgChecked5.Visible = False
        imgChecked6.Visible = False
        If rdoQuick.Checked = True Then
            _DoD = False
        Else
            _DoD = True
        End If

        args = System.Environment.GetCommandLineArgs
        ' Confirmation is asked for any command-line launch, and otherwise when PromptConfirm is
        ' stored as 0 or equals Nothing. Any other stored value shreds without asking.
        If args.Length >= 2 Or myAppSettings.getValue("PromptConfirm") = 0 Or myAppSettings.getValue("PromptConfirm") = Nothing Then
            frmConfirm.ShowDialog()

            If ConfirmResponse = "no" Then
                ' A refused command-line shred ends the whole program with End. A refused shred
                ' started from the window instead resets the labels and returns.
                If args.Length >= 2 Then End
                lblStatus1.Visible = False
                imgChecked1.Visible = False
                ClearLabels()
                Exit Sub
            End If
        End If

        ' HOW LOW CAN WE GO??

        Dim CurrentProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess

        ' Idle priority applies to the whole process, window included, and this class never sets
        ' it back.
        CurrentProcess.PriorityClass = Diagnostics.ProcessPriorityClass.Idle


        Dim FileShredder As New FileWiper

        Dim pct As New FileWiper.ProgressCallBack(AddressOf ProgressCallback)
        Dim sct As New FileWiper.SetupCallBack(AddressOf SetupCallback)
        Dim fct As New FileWiper.FinishCallBack(AddressOf FinishCallback)
        Dim scramble As Boolean

        ' The callbacks are set before the wipe starts so the first progress report is caught;
        ' only ProgressCallback does anything here.
        FileShredder.SetProgressCallback(pct)
        FileShredder.SetSetupCallback(sct)
        FileShredder.SetFinishCallback(fct)


        lblStatus1.Visible = True
        imgChecked1.Visible = True
        lblStatus2.Visible = True
        imgChecked2.Visible = True


        scramble = chkScramble.Checked

        lblDrop.Text = ""
        If _DoD = True Then
            ' ProgressPercent is zeroed before the wipe starts so the first tick does not show a
            ' value left from the previous run.
            TheClass.ProgressPercent = 0
            FileShredder.FileFolderWipe(FilesToWipe, scramble, 13)
        Else
            TheClass.ProgressPercent = 0
            FileShredder.FileFolderWipe(FilesToWipe, scramble, 1)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and reads only TheClass fields. A finished run is reported once,
    ''' because ProgressDone is cleared in the same tick. Otherwise the file line appears once
    ''' progress passes 1 percent, and the bar follows ProgressPercent.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrProgress.Tick

        Dim ProgFile As String

        ProgFile = System.IO.Path.GetFileName(TheClass.ProgressFile)

        If TheClass.ProgressDone = True Then
            lblStatus6.Visible = True
            imgChecked6.Visible = True
            btnWipeFreeSpace.Enabled = True
            cmdShredFolders.Enabled = True
            cmdShredFiles.Enabled = True
            cmdShredFiles.Text = "&Shred Files..."

            imgChecked3.Image = globals.Resources.GetImage("Check24")
            ' Names longer than 40 characters are cut to 40 plus an ellipsis, so a 50-character
            ' name shows as 43 characters.
            If Len(ProgFile) > 40 Then
                ProgFile = Mid(ProgFile, 1, 40) & "..."
            End If

            lblStatus3.Text = "Shredding File """ & ProgFile & """... Done."

            ' An empty ProgressFile gives an empty name, which replaces the message with a generic
            ' finished line.
            If ProgFile = "" Then lblStatus3.Text = "Shredding File Finished."

            lblStatus5.Visible = True
            imgChecked5.Visible = True

            ' The step 4 text is swapped when scrambling was off; ClearLabels restores the normal
            ' text for the next run.
            If chkScramble.Checked = False Then
                lblStatus4.Text = "Skipping ""Scramble File Names and Dates""..."
            End If

            lblStatus4.Visible = True
            imgChecked4.Visible = True

            ' Clearing ProgressDone here keeps this block from running again on the next tick.
            TheClass.ProgressDone = False : TheClass.ProgressPercent = 0 : pbBar.Value = 0
            ' Label 3 is still hidden only if progress never went above 1 percent during the run,
            ' and that case is reported as a skipped file. The already shortened name is cut again
            ' to 32 characters, so a 50-character name ends up as 32 characters plus an ellipsis.
            If lblStatus3.Visible = False Then
                imgChecked3.Visible = True
                imgChecked3.Image = globals.Resources.GetImage("Hand")

                If Len(ProgFile) > 32 Then
                    ProgFile = Mid(ProgFile, 1, 32) & "..."
                End If

                lblStatus3.Text = "File """ & ProgFile & """ not found or in use, skipping."
                lblStatus3.Visible = True
            End If
            Exit Sub
        End If

        ' Values of 0 and 1 leave the file line hidden, and the done branch later tests for
        ' exactly that.
        If TheClass.ProgressPercent > 1 Then
            lblStatus3.Visible = True
            imgChecked3.Visible = True

            If Len(ProgFile) > 40 Then ProgFile = Mid(ProgFile, 1, 40) & "..."

            ' Quick mode cuts the name further to 30 characters; DoD keeps up to 40 and adds the
            ' pass number from ProgressPass.
            If rdoQuick.Checked = True Then
                If Len(ProgFile) > 30 Then
                    ProgFile = Mid(ProgFile, 1, 30) & "..."
                End If
                lblStatus3.Text = "Shredding File """ & ProgFile & """ (Quick Shred) ..."
            Else
                lblStatus3.Text = "Shredding File """ & ProgFile & """, Pass #" & CStr(TheClass.ProgressPass) & "..."
            End If

            imgChecked3.Image = globals.Resources.GetImage("Progress24")
        End If

        ' A value of 100 or more is reset to 0 both in TheClass and on the bar, so a completed
        ' file shows as an empty bar until the next report.
        If TheClass.ProgressPercent >= 100 Then
            TheClass.ProgressPercent = 0
        End If

        pbBar.Value = TheClass.ProgressPercent

    End Sub

    ''' <summary>
    ''' Changing the mode clears the status lines and renames step 1 for the new mode. The saved
    ''' setting is written by the Click handlers below.
    ''' </summary>
    Private Sub rdoDoD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDoD.CheckedChanged
        ClearLabels()
        lblStatus1.Text = "Opening File For DoD Level Secure Scamble && Erase ..."
    End Sub

    Private Sub rdoQuick_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoQuick.CheckedChanged
        ClearLabels()
        lblStatus1.Text = "Opening File For Quick Shred && Erase..."
    End Sub

    ''' <summary>
    ''' The same button starts and stops the wipe, and its caption tells which. Starting runs the
    ''' whole fill loop inside this handler. A second click, handled during DoEvents, only changes
    ''' the caption back, and the loop checks for that after each chunk.
    ''' </summary>
    Private Sub btnWipeFreeSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWipeFreeSpace.Click
        If btnWipeFreeSpace.Text = "Wipe Free Disk Space..." Then
            ' DriveLetter is cleared before frmWipe, so an unchanged empty string counts as no
            ' drive chosen: in Visual Basic an empty string compares equal to Nothing.
            DriveLetter = ""
            frmWipe.ShowDialog()
            If DriveLetter = Nothing Then Exit Sub
            ClearLabels()
            cmdShredFiles.Enabled = False
            cmdShredFolders.Enabled = False
            rdoQuick.Enabled = False : rdoDoD.Enabled = False
            btnWipeFreeSpace.Text = "Stop Disk Wipe"
        Else
            btnWipeFreeSpace.Text = "Wipe Free Disk Space..."
            rdoQuick.Enabled = True : rdoDoD.Enabled = True
            ' The running wipe sees the idle caption after its current chunk and stops there.
            Exit Sub
        End If

        ' Drive free space comes from the Scripting runtime's FileSystemObject, and the drive is
        ' looked up again by letter on each refresh.
        Dim fs As Scripting.FileSystemObject
        Dim lastPerc As Integer
        Dim freeD As Double
        Dim lastFreeD As Double
        Dim ad As Scripting.Drive
        fs = New Scripting.FileSystemObject

        Dim maxChunkSize As Integer
        Dim pDrive As String
        Dim percDone As Double
        ' files holds the fill file names at indices 0 to 10000, one per pass of the outer loop,
        ' indexed by Count.
        Dim files(10000) As String

        maxChunkSize = 10000
        pDrive = DriveLetter
        If pDrive Is Nothing Then
            MsgBox("Please select a drive to wipe the free space of.")
            Exit Sub
        End If
        Try
            ad = fs.Drives(pDrive)

            ' A drive that is not ready leaves freeD at 0, so the fill loop does not run.
            If ad.IsReady = True Then
                freeD = ad.FreeSpace
                lastFreeD = freeD
            End If

            Dim rnd As New Random
            Dim Count As Double = 0

            ' Filling stops once free space falls below 100,000 bytes. Each pass creates one new
            ' fill file at DriveLetter followed by a name with a random number in it.
            Do While freeD >= 100000
                ad = fs.Drives(pDrive)
                freeD = ad.FreeSpace
                ' The delete loops search for the fixed text in this name, and only entries in
                ' files that contain it are deleted.
                files(Count) = "wipe908172091872389872368927364" & rnd.Next(100000000) & ".dat"
                Using fStream As New System.IO.FileStream(DriveLetter & files(Count), IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)

                fStream.Seek(0, IO.SeekOrigin.Begin)

                ' Each file receives about one hundredth of the free space measured when it was
                ' opened. With 50,000,000 bytes free, percDone runs 0, 10000, and so on up to
                ' 500000: that is 51 chunks of 10,000 bytes, 510,000 bytes in all.
                For percDone = 0 To (freeD / 100) Step maxChunkSize
                    ' percDone only takes multiples of 10000, so this test holds on every chunk.
                    ' DoEvents lets the stop click and repaints run between chunks.
                    If percDone Mod 10 = 0 Then System.Windows.Forms.Application.DoEvents()

                    Dim bytes(maxChunkSize) As Byte

                    For i As Integer = 0 To maxChunkSize
                        ' Random.Next excludes its upper bound, so each byte is 0 to 254.
                        bytes(i) = Convert.ToByte(rnd.Next(0, 255))
                    Next

                    ' Writes 10,000 of the buffer's 10,001 bytes.
                    fStream.Write(bytes, 0, maxChunkSize)

                    ' freeD is refreshed in here only if it has risen above the starting figure,
                    ' and then both values are reset together.
                    If lastFreeD < freeD Then
                        ad = fs.Drives(pDrive)
                        If ad.IsReady = True Then
                            freeD = ad.FreeSpace
                            lastFreeD = freeD
                        End If
                    End If

                    ' Percent done is the share of the starting free space now used. With
                    ' lastFreeD at 1,000,000,000 and freeD at 750,000,000 it gives 100 - 75 = 25.
                    ' A rise in free space would make it negative, so it is clamped to 0.
                    lastPerc = CInt(Int(100 - ((freeD / lastFreeD) * 100)))
                    If lastPerc < 0 Then lastPerc = 0
                    pbBar.Value = lastPerc

                    lblDrop.Text = "Wiping Free Space On Drive " & DriveLetter & ControlChars.NewLine & lastPerc & "% complete"

                    ' A caption back at its idle text means the user clicked stop. The stream is
                    ' closed and the loop waits a second, then deletes every fill file, including
                    ' the one just closed.
                    If btnWipeFreeSpace.Text = "Wipe Free Disk Space..." Then
                        fStream.Close()
                        System.Threading.Thread.Sleep(1000)
                        cmdShredFiles.Enabled = True
                        cmdShredFolders.Enabled = True
                        For Count = 0 To UBound(files)

                            If InStr(files(Count), "wipe9081720918") <> 0 Then
                                SafeKill(pDrive & files(Count))
                            End If
                        Next
                        lblDrop.Text = "Disk Wipe Canceled"

                        If DriveLetter <> "" Then
                            lblDrop.Text = lblDrop.Text & " On Drive " & DriveLetter
                        End If

                        pbBar.Value = 0
                        Exit Sub
                    End If
                Next

                fStream.Close()
                End Using
                Count += 1
            Loop

            Count = 0

            ' After a full fill, all fill files are deleted together, which gives the space back.
            For Count = 0 To UBound(files)
                If InStr(files(Count), "wipe9081720918") <> 0 Then
                    SafeKill(pDrive & files(Count))
                End If
            Next

            ad = fs.Drives(pDrive)
            freeD = ad.TotalSize
            ' Reports lastFreeD, the free space measured at the start or at the last rise, as the
            ' bytes wiped, next to the drive's total size.
            lblDrop.Text = "All Free Disk Space On Drive " & DriveLetter & " Has Been Successfully Wiped." & ControlChars.NewLine & lastFreeD & " bytes wiped, total disk size " & freeD & " bytes"
            pbBar.Value = 0
        Catch ex As Exception
            ' A failed create or write ends the wipe: the fill files made so far are deleted, and
            ' the error is shown.
            For Each fillFile As String In files
                If InStr(fillFile, "wipe9081720918") <> 0 Then SafeKill(pDrive & fillFile)
            Next
            pbBar.Value = 0
            lblDrop.Text = "Disk Wipe Failed On Drive " & DriveLetter
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Disk Wipe Failed")
        End Try
        ' This is reached after a finished wipe or after a failed one. Either way the shred
        ' controls are re-enabled and the idle caption is restored.
        cmdShredFiles.Enabled = True
        cmdShredFolders.Enabled = True
        rdoQuick.Enabled = True : rdoDoD.Enabled = True
        btnWipeFreeSpace.Text = "Wipe Free Disk Space..."
    End Sub

    ''' <summary>
    ''' The chosen folder path alone is passed to DoWipe as a one-element list. A cancelled dialog
    ''' only leaves the labels cleared.
    ''' </summary>
    Private Sub cmdShredFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShredFolders.Click
        Dim res As System.Windows.Forms.DialogResult
        Dim SelectedFiles() As String

        ClearLabels()

        FolderBrowserDialog1.Description = "Select A Folder To Shred"
        FolderBrowserDialog1.ShowNewFolderButton = False
        FolderBrowserDialog1.SelectedPath = CStr(FolderBrowserDialog1.RootFolder)
        res = FolderBrowserDialog1.ShowDialog
        ReDim SelectedFiles(0)

        If res = Windows.Forms.DialogResult.OK Then
            SelectedFiles(0) = FolderBrowserDialog1.SelectedPath
            DoWipe(SelectedFiles)
        End If
    End Sub

    ''' <summary>
    ''' Puts the window back into its idle state: status lines and check images hidden, buttons
    ''' enabled with idle captions, and the step 4 text restored after a skip or cancel changed it.
    ''' </summary>
    Private Sub ClearLabels()
        lblStatus1.Visible = False
        lblStatus2.Visible = False
        lblStatus3.Visible = False
        lblStatus4.Visible = False
        lblStatus5.Visible = False
        lblStatus6.Visible = False
        imgChecked1.Visible = False
        imgChecked2.Visible = False
        imgChecked3.Visible = False
        imgChecked4.Visible = False
        imgChecked5.Visible = False
        imgChecked6.Visible = False
        btnWipeFreeSpace.Enabled = True
        cmdShredFolders.Enabled = True
        cmdShredFiles.Enabled = True
        rdoQuick.Enabled = True : rdoDoD.Enabled = True
        cmdShredFiles.Text = "&Shred Files..."
        lblStatus4.Text = "Randomizing File Properies, Date, and Time..."
        lblDrop.Text = "Drag Files or Folders Here to Shred"
    End Sub

    ''' <summary>
    ''' Only a click saves the wipe method, so setting the radio buttons in Load does not rewrite
    ''' WipeMethod.
    ''' </summary>
    Private Sub rdoDoD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDoD.Click
        If rdoDoD.Checked = True Then
            myAppSettings.setValue("WipeMethod", "1")
        Else : myAppSettings.setValue("WipeMethod", "0")
        End If
    End Sub

    Private Sub rdoQuick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoQuick.Click
        If rdoQuick.Checked = True Then
            myAppSettings.setValue("WipeMethod", "0")
        Else : myAppSettings.setValue("WipeMethod", "1")
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the file is missing or deleting it throws, and True once Kill succeeds;
    ''' errors never reach the caller.
    ''' </summary>
    Private Function SafeKill(ByVal filename As String) As Boolean
        If System.IO.File.Exists(filename) = False Then
            Return False
        End If

        Try
            If System.IO.File.Exists(filename) Then
                Kill(filename)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The stored value is whatever Int gives for the Boolean; Load accepts only 0 and 1 and
    ''' rewrites anything else to 1.
    ''' </summary>
    Private Sub chkScramble_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkScramble.CheckedChanged
        myAppSettings.setValue("ScrambleNames", Int(CObj(chkScramble.Checked)))
    End Sub

    ''' <summary>
    ''' The context menu is registered or removed before the choice is saved. This handler has no
    ''' appState guard, so it also runs when Load sets the box.
    ''' </summary>
    Private Sub chkRightClick_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRightClick.CheckedChanged
        If chkRightClick.Checked Then
            FileWiper.RegisterContextMenu()
        Else
            FileWiper.UnregisterContextMenu()
        End If
        myAppSettings.setValue("RightClickSupport", Int(CObj(chkRightClick.Checked)))
    End Sub

    ''' <summary>
    ''' The same button starts and cancels a shred. Cancelling sets TheClass.ProgressCancel, stops
    ''' the timer so no tick overwrites the cancel display, and shows that display through
    ''' ShredCancel.
    ''' </summary>
    Private Sub cmdShredFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShredFiles.Click
        If cmdShredFiles.Text = "&Shred Files..." Then
            ClearLabels()

            btnWipeFreeSpace.Enabled = False
            cmdShredFolders.Enabled = False
            cmdShredFiles.Text = "Cancel File Shred"
        Else : cmdShredFiles.Text = "&Shred Files..."
            TheClass.ProgressCancel = True
            tmrProgress.Enabled = False
            Call ShredCancel()
            Exit Sub
        End If
        Dim FileName As String ' Local variable to store the name of each selected file.
        Dim SelItems As Integer = 0
        Dim SelectedFiles() As String

        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "Please Select Files or Folders for Secure Shredding"
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Count the selected file names.
            For Each FileName In OpenFileDialog1.FileNames
                SelItems = SelItems + 1
            Next FileName
            ' The names are counted first and then copied into an array sized to that count, so
            ' three picked files give indices 0 to 2.
            ReDim SelectedFiles(SelItems - 1)

            ' Iterate through the array of file names and add each file name to the list.
            SelItems = 0

            For Each FileName In OpenFileDialog1.FileNames
                SelectedFiles(SelItems) = FileName
                SelItems = SelItems + 1
            Next FileName
            DoWipe(SelectedFiles)
        Else
            ' Nothing picked: back to idle. A shred keeps the cancel caption until it ends.
            btnWipeFreeSpace.Enabled = True
            cmdShredFolders.Enabled = True
            cmdShredFiles.Text = "&Shred Files..."
        End If
    End Sub

    ''' <summary>
    ''' Shows the interrupted state: step 3 with the hand image and the current file name cut to 40
    ''' characters, and step 4 with the X image. The timer is stopped here too, and the buttons are
    ''' enabled again.
    ''' </summary>
    Private Sub ShredCancel()
        Dim ProgFile As String
        ProgFile = System.IO.Path.GetFileName(TheClass.ProgressFile)

        If Len(ProgFile) > 40 Then ProgFile = Mid(ProgFile, 1, 40) & "..."

        tmrProgress.Enabled = False
        imgChecked4.Visible = True
        lblStatus4.Visible = True
        imgChecked3.Visible = True
        imgChecked3.Image = globals.Resources.GetImage("Hand")
        lblStatus3.Text = "File shred of """ & ProgFile & """" & "interupted."
        lblStatus4.Text = "File Shred Canceled"
        imgChecked4.Image = globals.Resources.GetImage("X")
        pbBar.Value = 0
        btnWipeFreeSpace.Enabled = True
        cmdShredFolders.Enabled = True
        cmdShredFiles.Enabled = True
    End Sub

    Private Sub lblDrop_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblDrop.DragOver
        ' Uses the same busy test as DragDrop. While idle, the labels are cleared on every
        ' DragOver event as the drag moves over the label.
        If cmdShredFiles.Text <> "&Shred Files..." Or cmdShredFolders.Text <> "&Shred Folders..." Or btnWipeFreeSpace.Text <> "Wipe Free Disk Space..." Or pbBar.Value <> 0 Then Exit Sub
        ClearLabels()
    End Sub

End Class
