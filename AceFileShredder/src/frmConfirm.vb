''' <summary>
''' A borderless yes/no confirmation dialog that stores the user's choice in the shared
''' ConfirmResponse value and in DialogResult, then disposes itself. On load it clears that
''' response, draws a custom caption and close button, and hides the checkbox when the program was
''' started with command-line arguments. Dragging the caption moves the window like a normal title
''' bar. A message equal to MessageId restores the window and brings it forward instead of reaching
''' default handling.
''' </summary>
Public Class frmConfirm
    Inherits System.Windows.Forms.Form

    Private Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As IntPtr, ByVal lpString As String) As Long
    Private appState As ApplicationState = ApplicationState.STARTING_UP
    Private Enum ApplicationState
        STARTING_UP = -1
        DOING_SOMETHING = 0
        CALLED_FROM_SHELL = 1
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        '!! This is required to reduce flicker when resizing is minimized - do not remove !!
        SetStyle(ControlStyles.DoubleBuffer Or _
            ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.ResizeRedraw Or _
            ControlStyles.UserPaint, True)

        Visible = False

    End Sub

    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        ' Messages matching MessageId stop here and never reach the base handler; a hidden or
        ' minimized window is shown in its normal state first.
        If m.Msg = MessageId Then
            If Not Visible Or Me.WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
                Visible = True
            End If
            ' Toggling TopMost on and off brings the window to the front without leaving it pinned
            ' above other windows.
            TopMost = True
            TopMost = False
            Exit Sub
        Else
            MyBase.DefWndProc(m)
        End If
    End Sub


    Private Sub frmConfirm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared so that a response left from an earlier showing is not read if the form closes
        ' without either button.
        ConfirmResponse = ""

        picClose.Parent = lblCap
        picClose.Image = Resources.GetImage("close")

        ' Calls the ANSI Win32 function directly to set the window's caption text to the assembly
        ' name.
        SetWindowText(Me.Handle, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name)
        Dim args() = System.Environment.GetCommandLineArgs()
        ' args(0) is the program path, so a length of two or more means at least one real argument
        ' was passed.
        If args.Length >= 2 Then
            chkConfirm.Visible = False
        End If
        adjustforDPI(Me, 0, 0)

    End Sub

    Private Sub frmConfirm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The background image is rebuilt for each new size, so it always matches the form's
        ' current width and height.
        BackgroundImage = frmBackground(Me.Width, Me.Height)
    End Sub

    Private Sub frmConfirm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
    End Sub

    Private Sub lblCap_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblCap.Paint
        e.Graphics.DrawImage(captionBar(Me.Width, lblCap.Height), New RectangleF(0, 0, Me.Width, lblCap.Height))
    End Sub

    Private Sub lblCap_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCap.MouseDown
        If e.Button = MouseButtons.Left Then
            lblCap.Capture = False
            ' &HA1 is WM_NCLBUTTONDOWN and 2 is HTCAPTION; once the label's mouse capture is
            ' released, Windows treats the press as one on a title bar and starts a drag.
            Dim msg As Message = Message.Create(Me.Handle, &HA1, New IntPtr(2), IntPtr.Zero)
            Me.DefWndProc(msg)
        End If
    End Sub

    Private Sub picClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClose.MouseEnter
        picClose.Image = Resources.GetImage("closehot")

    End Sub


    Private Sub picClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClose.MouseLeave
        picClose.Image = Resources.GetImage("close")
    End Sub

    Private Sub picClose_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picClose.MouseDown
        picClose.Image = Resources.GetImage("closedown")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ConfirmResponse = "no"
        Me.DialogResult = Windows.Forms.DialogResult.No
        Dim args() = System.Environment.GetCommandLineArgs()
        ' When started with arguments, cancelling ends the whole application rather than only this
        ' dialog.
        If args.Length >= 2 Then
            Me.Dispose()
            Application.Exit()
        End If
        Me.Dispose()

    End Sub

    Private Sub cmdConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfirm.Click
        ConfirmResponse = "yes"
        ' Set before Dispose, so ShowDialog ends the way that enables the window that opened it.
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Dispose()
    End Sub

    Private Sub chkConfirm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfirm.CheckedChanged
        ' Int of a Boolean yields -1 for checked and 0 for unchecked, so those are the values
        ' stored.
        myAppSettings.setValue("PromptConfirm", Int(chkConfirm.Checked))
    End Sub
End Class
