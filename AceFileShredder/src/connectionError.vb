''' <summary>
''' Presents a connection-failure dialog whose Exit and Retry commands do nothing themselves but
''' simulate clicks on btnExit and btnRetry, so the handlers on those buttons decide the outcome.
''' Loading scales the form for DPI and builds a background sized to it, and each paint draws an
''' icon at a DPI-scaled offset. The help link tries to open a help file beside the executable.
''' </summary>
Public Class connectionError
    Inherits System.Windows.Forms.Form
    Dim showingDetails As Boolean = False
#Region "  Form Init & Startup "

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        ' User painting with double buffering lets the background and icon draw without flicker,
        ' and ResizeRedraw repaints fully on resize.
        Me.SetStyle(ControlStyles.UserPaint, True)

    End Sub
#End Region

    Private Sub connectionError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gui.adjustforDPI(Me, 0, 0)

        BackgroundImage = gui.frmBackground(Me.Width, Me.Height)
    End Sub

    Private Sub connectionError_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        g.DrawImage(globals.Resources.GetImage("node"), New Point(CInt(11 * globals.scaleX), CInt(8 * globals.scaleY)))
    End Sub

    Private Sub lnkHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelp.LinkClicked
        ' The help file is looked up next to the executable, e.g. C:\App\help.chm when StartupPath
        ' is C:\App.
        Dim sHelpFile As String = Application.StartupPath & "\help.chm"

        ' If the file is missing or nothing can open it, the exception is swallowed and the click
        ' does nothing.
        Try
            Process.Start(sHelpFile)
        Catch
            Return
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' PerformClick raises btnExit's Click event, and it has no effect when btnExit cannot be
        ' selected, for example while hidden or disabled.
        btnExit.PerformClick()
    End Sub

    Private Sub cmdRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetry.Click
        ' Retry likewise hands off to whatever handles btnRetry's Click event.
        btnRetry.PerformClick()
    End Sub
End Class
