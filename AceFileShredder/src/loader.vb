''' <summary>
''' Shows the trial and registration dialog, laid out in Load according to the shared appState, with
''' its own drawn caption bar, close button and drag handling. Buy opens an order page, Register
''' hides this form and shows the key form, and the trial button either requests a trial key through
''' myAPI or continues into frmMain through AppContext.SwitchTo. The trial button's caption, set in
''' Load, decides which of those two paths a click takes.
''' </summary>
Public Class loader

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        ' Double buffering, painting only in WM_PAINT and redrawing on resize keep the
        ' custom-drawn background from flickering.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub

    Private Sub cmdBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuy.Click
        Dim strURL As String
        ' TopMost is cleared so the browser window opened next can come in front of this dialog.
        Me.TopMost = False
        strURL = "http://www.vendor-shop.example/order.shtml"
        ' Any exception from Process.Start is swallowed, so a failed launch shows nothing.
        Try
            Process.Start(strURL)
        Catch
        End Try
    End Sub

    Private Sub cmdTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrial.Click
        ' The button is disabled and DoEvents lets that show before GetTrialKey runs, which also
        ' blocks a second click; no branch re-enables it.
        cmdTrial.Enabled = False
        Application.DoEvents()
        ' Load sets this caption only in FIRST_RUN; otherwise, as in SHOW_TIME, a click just
        ' continues to the main form with False.
        If cmdTrial.Text = "&Start Trial" Then
            Select Case myAPI.GetTrialKey
                Case AppAPI.AuthStatus.AUTHORIZED
                    ' The key returned by the trial request is saved to settings before the main
                    ' form replaces this one.
                    myAppSettings.setValue("key", myAPI.ProductKey)
                    myAPI.AuthorizeStauts()
                    appState = ApplicationState.MAIN_APP
                    AppContext.SwitchTo(New frmMain, True)
                Case AppAPI.AuthStatus.DEMO_EXPIRED, AppAPI.AuthStatus.FAILED_SERIAL
                    MsgBox("Unable to start trial period. Most likely this is because someone on this computer already obtained a trial key or has a register version of the software. If you believe this to be incorrect, please contact support.", MsgBoxStyle.Critical, "Error")
                ' These statuses end with no message.
                Case AppAPI.AuthStatus.FRAUD, AppAPI.AuthStatus.FAILED_HDD_KEY, AppAPI.AuthStatus.FAILED
            End Select
        Else
            appState = ApplicationState.MAIN_APP
            AppContext.SwitchTo(New frmMain, False)
        End If
    End Sub

    Private Sub cmdReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReg.Click
        Dim k As New key
        ' The loader is only hidden while the key form is shown.
        Me.Hide()
        k.Show()
    End Sub

    Private Sub loader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        adjustforDPI(Me, 0, 0)
        Me.BackgroundImage = frmBackground(Me.Width, Me.Height)
        picClose.Parent = lblCap
        picClose.Image = Resources.GetImage("close")

        Select Case appState
            Case ApplicationState.FIRST_RUN
                lblIntro.Text = Resources.GetString("TRIAL_READY")
                lblTimeCap.Visible = False
                lblTime.Visible = False
                ' Positions are scaled after adjustforDPI; with scaleY 1.25, 115 * 1.25 = 143.75,
                ' which rounds to 144 when stored in the Integer Top.
                cmdBuy.Top = 115 * scaleY
                cmdReg.Top = 115 * scaleY
                cmdTrial.Top = 115 * scaleY
                ' With the time labels hidden, the form is shortened to 155 scaled units so the
                ' buttons sit at its bottom.
                Me.Height = 155 * scaleY
                cmdTrial.Text = "&Start Trial"
            Case ApplicationState.MUST_REG
                lblIntro.Text = Resources.GetString("FULL_KEY")
                lblTimeCap.Visible = False
                lblTime.Visible = False
                cmdBuy.Top = 115 * scaleY
                cmdReg.Top = 115 * scaleY
                cmdTrial.Top = 115 * scaleY
                cmdBuy.Enabled = False
                cmdTrial.Enabled = False
                Me.Height = 155 * scaleY
            Case ApplicationState.SHOW_TIME
                lblIntro.Text = Resources.GetString("TRAIL_CONTINUE")
                lblTime.Text = myAPI.DemoTimeStr
            Case ApplicationState.EXPIRED
                lblIntro.Text = Resources.GetString("TRIAL_END")
                lblTime.Text = "TRIAL EXPIRED!"
                lblTime.ForeColor = Color.Red
                lblTime.Font = New Font(lblTime.Font, FontStyle.Bold)
                cmdTrial.Enabled = False
        End Select

        Select Case appState
            Case ApplicationState.EXPIRED, ApplicationState.MUST_REG
                cmdTrial.Enabled = False
            Case ApplicationState.FIRST_RUN
                cmdTrial.Text = "&Start Trial"
        End Select
        AppContext.setIcon(Nothing, 0)

    End Sub

    Private Sub loader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Bicubic
        ' The app icon is drawn at a scaled offset on every paint, over the background image set
        ' in Load.
        e.Graphics.DrawImage(Resources.GetImage("appicon"), New Point(22 * scaleX, 40 * scaleY))
    End Sub

    Private Sub picClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picClose.Click
        ' Closing only hides the form; it is not disposed.
        Me.Visible = False
    End Sub

    Private Sub picClose_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picClose.MouseEnter
        ' Hover, press and release swap between the "closehot", "closedown" and "close" images.
        picClose.Image = Resources.GetImage("closehot")
    End Sub

    Private Sub picClose_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picClose.MouseLeave
        picClose.Image = Resources.GetImage("close")
    End Sub

    Private Sub picClose_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picClose.MouseDown
        picClose.Image = Resources.GetImage("closedown")
    End Sub

    Private Sub picClose_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picClose.MouseUp
        picClose.Image = Resources.GetImage("close")
    End Sub

    Private Sub lblCap_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblCap.Paint
        ' The caption bar image is drawn across the full form width on each paint of the label.
        e.Graphics.DrawImage(captionBar(Me.Width, lblCap.Height), New RectangleF(0, 0, Me.Width, lblCap.Height))
    End Sub

    Private Sub lblCap_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCap.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then 'drag form
            Me.lblCap.Capture = False
            ' Capture is released and the window gets message 161 (WM_NCLBUTTONDOWN) with 2
            ' (HTCAPTION), so Windows moves the form as if its title bar were dragged.
            Dim wp As Message = Message.Create(Me.Handle, 161, New IntPtr(2), IntPtr.Zero)
            Me.DefWndProc(wp)
        End If
    End Sub
End Class
