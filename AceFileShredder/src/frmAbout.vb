''' <summary>
''' Shows the About dialog. On load it scales itself for DPI, sets a generated background and fills
''' the version and key labels, choosing trial or license wording from myAPI.DemoMode. Paint draws
''' the application icon and a separator line at positions multiplied by the global scale factors
''' set in Main.
''' </summary>
Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        ' Together these styles make the form draw off-screen, repaint fully on resize and skip
        ' background erasing, which keeps the custom Paint from flickering.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gui.adjustforDPI(Me, 0, 0)

        ' BEGIN HACK SECTION
        Me.TopMost = True
        ' Turning TopMost on and off again brings the dialog to the front without leaving it
        ' always on top.
        Me.TopMost = False
        ' Place the background
        Me.BackgroundImage = gui.frmBackground(Me.Width, Me.Height)
        If myAPI.DemoMode Then
            lblLisc.Text = "Trial Key: " + myAPI.ProductKey
        Else
            lblLisc.Text = "License Code: " + myAPI.ProductKey
        End If

        lblVer.Text = Application.ProductName + " " + Application.ProductVersion
        Me.Text = "About " + Application.ProductName
    End Sub

    Private Sub frmAbout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            e.Graphics.DrawImage(Resources.GetImage("appicon"), New Point(21 * scaleX, 25 * scaleY))

            Using linePen As New Pen(Color.DarkGray, 1), shadowPen As New Pen(Color.FromArgb(128, 0, 0, 0), 1)
                ' The gray line gets a semi-transparent black copy one pixel right and down as a
                ' shadow. At scale 1.25 the line runs from x 121.25 to 438.75 at y 93.75. Paint
                ' errors are ignored.
                e.Graphics.DrawLine(linePen, CSng(97 * scaleX), CSng(75 * scaleY), CSng(351 * scaleX), CSng(75 * scaleY))
                e.Graphics.DrawLine(shadowPen, CSng(98 * scaleX), CSng(76 * scaleY), CSng(352 * scaleX), CSng(76 * scaleY))
            End Using
        Catch
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub lnkWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked

        Const LINK As String = "http://www.contoso.example/"
        Try
            System.Diagnostics.Process.Start(LINK)
        Catch
        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' OK reuses the Close button's handler.
        cmdClose.PerformClick()
    End Sub
End Class
