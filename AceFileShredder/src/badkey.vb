' Shows the invalid-product-key screen. On load it scales the form for DPI, fills the message from
' resources and builds a background sized to the form, and each paint draws an icon at a
' DPI-scaled offset. The user can either switch the application to a new key form, or open a web
' page carrying the product key and drive serial, after which the application exits.
Option Strict On

Public Class badkey
    Inherits System.Windows.Forms.Form


    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        ' User painting with double buffering lets the background and icon draw without flicker,
        ' and ResizeRedraw repaints the whole form on resize.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

    End Sub

    Private Sub cmdChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChange.Click
        ' Control passes to a new key form through the shared application context rather than this
        ' form closing itself.
        globals.AppContext.SwitchTo(New key, False)
    End Sub

    Private Sub cmdReact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReact.Click
        ' TopMost is dropped first so the browser window opened next is not hidden behind this
        ' form.
        Me.TopMost = False
        Dim sWebLink As String = "http://www.shredder-vendor.example/badkey.cgi?serial=" & globals.myAPI.ProductKey & "&hcode=" & globals.myAPI.HDDSerial
        ' Any failure to launch the browser is ignored, and the application exits either way.
        Try
            System.Diagnostics.Process.Start(sWebLink)
        Catch
        End Try
        Application.Exit()
    End Sub

    Private Sub badkey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gui.adjustforDPI(Me, 0, 0)

        lblMessage.Text = globals.Resources.GetString("BAD_KEY")

        BackgroundImage = gui.frmBackground(Me.Width, Me.Height)
    End Sub

    Private Sub badkey_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics

        ' The 11,8 offset is multiplied by the DPI scale factors; with scaleX 1.5, x is
        ' CInt(16.5), which rounds half to even and gives 16.
        g.DrawImage(globals.Resources.GetImage("badkey"), New Point(CInt(11 * globals.scaleX), CInt(8 * globals.scaleY)))
    End Sub
End Class
