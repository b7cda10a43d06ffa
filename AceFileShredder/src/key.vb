' Runs a form that collects a product key typed into six four-character boxes and submits it for
' authorization. Typing is limited to upper-case letters, digits and editing keys, focus jumps
' forward as each box fills, and the submit button is enabled only while every box holds four
' characters. A key found in clipboard text, or delivered by the paste wrappers, fills all six
' boxes at once. Submitting joins the boxes with hyphens, passes the result to myAPI.SetKey, and
' acts on the returned status by showing a message, switching forms or exiting.
Imports System.Text.RegularExpressions


Public Class key

    Sub New()
        InitializeComponent()
        ' Double buffering with user painting limits flicker, and ResizeRedraw repaints the whole
        ' form when it is resized.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that PasteKey can handle OnPasteKey from all six wrappers; they are
    ''' created in key_Load, one per box.
    ''' </summary>
    Private WithEvents tbp1 As TextBoxPaste
    Private WithEvents tbp2 As TextBoxPaste
    Private WithEvents tbp3 As TextBoxPaste
    Private WithEvents tbp4 As TextBoxPaste
    Private WithEvents tbp5 As TextBoxPaste
    Private WithEvents tbp6 As TextBoxPaste

    Private Sub key_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gui.adjustforDPI(Me, 0, 0)
        lblTopInstructions.Text = globals.Resources.GetString("INPUT_KEY")
        ' The background image is generated once at the form's size as it stands after the DPI
        ' adjustment above.
        Me.BackgroundImage = gui.frmBackground(Me.Width, Me.Height)

        tbp1 = New TextBoxPaste(Part1)
        tbp2 = New TextBoxPaste(Part2)
        tbp3 = New TextBoxPaste(Part3)
        tbp4 = New TextBoxPaste(Part4)
        tbp5 = New TextBoxPaste(Part5)
        tbp6 = New TextBoxPaste(Part6)
    End Sub

    ''' <summary>
    ''' Groups(0) is the whole match, so the six key parts are groups 1 to 6. The button is enabled
    ''' here because filling the boxes by code raises no KeyUp for anyFieldKU to handle.
    ''' </summary>
    Private Sub PasteKey(ByVal Groups As System.Text.RegularExpressions.GroupCollection) Handles tbp1.OnPasteKey, tbp2.OnPasteKey, tbp3.OnPasteKey, tbp4.OnPasteKey, tbp5.OnPasteKey, tbp6.OnPasteKey
        Part1.Text = Groups(1).Value
        Part2.Text = Groups(2).Value
        Part3.Text = Groups(3).Value
        Part4.Text = Groups(4).Value
        Part5.Text = Groups(5).Value
        Part6.Text = Groups(6).Value
        Part6.Focus()
        ' Puts the caret after the fourth character of the last box.
        Part6.Select(4, 0)
        cmdVer.Enabled = True
    End Sub

    Private Sub Part1to6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Part1.KeyPress, Part2.KeyPress, Part3.KeyPress, Part4.KeyPress, Part5.KeyPress, Part6.KeyPress
        ' Setting Handled to True discards the keystroke, so filterKey returns True to reject a
        ' character.
        e.Handled = filterKey(e)
    End Sub

    Private Sub Part1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Part1.KeyUp
        ' Advances only when the box is full, the caret is at its end and the next box is empty,
        ' so editing a filled key does not move focus.
        If Part1.Text.Length = 4 And Part1.SelectionStart = 4 And Part2.Text.Length = 0 Then Part2.Focus()
    End Sub

    Private Sub Part2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Part2.KeyUp
        If Part2.Text.Length = 4 And Part2.SelectionStart = 4 And Part3.Text.Length = 0 Then Part3.Focus()
    End Sub

    Private Sub Part3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Part3.KeyUp
        If Part3.Text.Length = 4 And Part3.SelectionStart = 4 And Part4.Text.Length = 0 Then Part4.Focus()
    End Sub

    Private Sub Part4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Part4.KeyUp
        If Part4.Text.Length = 4 And Part4.SelectionStart = 4 And Part5.Text.Length = 0 Then Part5.Focus()
    End Sub

    Private Sub Part5_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Part5.KeyUp
        If Part5.Text.Length = 4 And Part5.SelectionStart = 4 And Part6.Text.Length = 0 Then Part6.Focus()
    End Sub

    ''' <summary>
    ''' Shares the KeyUp events with the Part1_KeyUp to Part5_KeyUp handlers and recomputes the
    ''' button state after every key release.
    ''' </summary>
    Private Sub anyFieldKU(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Part4.KeyUp, Part3.KeyUp, Part2.KeyUp, Part1.KeyUp, Part6.KeyUp, Part5.KeyUp
        If Part1.Text.Length = 4 And Part2.Text.Length = 4 And Part3.Text.Length = 4 And Part4.Text.Length = 4 And Part5.Text.Length = 4 And Part6.Text.Length = 4 Then
            cmdVer.Enabled = True
        Else
            cmdVer.Enabled = False
        End If
    End Sub

    Private Function filterKey(ByVal e As System.Windows.Forms.KeyPressEventArgs) As Boolean

        ' The first case has no statements, so the function ends returning False and the key is
        ' accepted: A to Z, 0 to 9, backspace (8) and the control codes for Ctrl+C, Ctrl+V, Ctrl+X
        ' and Ctrl+Z (3, 22, 24, 26).
        Select Case Asc(e.KeyChar)
            Case 65 To 90, 48 To 57, 8, 22, 3, 24, 26
            Case 97 To 122
                ' For example, 'a' (97) is swallowed and 'A' (65) is sent in its place. That
                ' character raises KeyPress again and passes the first case.
                System.Windows.Forms.SendKeys.Send(Chr(Asc(e.KeyChar) - 32)) ' convert to uppercase
                Return True
            Case Else
                Return True
        End Select
    End Function

    Private Sub key_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        globals.AppContext.MainForm.Show()
    End Sub

    Private Sub key_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Also runs when the form is hidden.
        Part1.Select()
    End Sub

    Private Sub cmdVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVer.Click
        cmdVer.Enabled = False
        Part1.Enabled = False
        Part2.Enabled = False
        Part3.Enabled = False
        Part4.Enabled = False
        Part5.Enabled = False
        Part6.Enabled = False

        ' Lets the disabled controls repaint before SetKey runs.
        Call Application.DoEvents()

        ' Produces a 29-character string, six blocks of four joined by five hyphens, for example
        ' ABCD-1234-EFGH-5678-IJKL-9012.
        Dim tmpKey As String = Part1.Text & "-" & Part2.Text & "-" & Part3.Text & "-" & Part4.Text & "-" & Part5.Text & "-" & Part6.Text
        ' Any status not listed here leaves the form unchanged apart from re-enabling the controls
        ' below.
        Select Case myAPI.SetKey(tmpKey)
            Case AppAPI.AuthStatus.FAILED_SERIAL
                MsgBox("The key provided appears to be invalid. Please check you entry and try again.", MsgBoxStyle.Critical, "Invalid Key")

            Case AppAPI.AuthStatus.FAILED_HDD_KEY
                myAppSettings.setValue("key", tmpKey)
                Me.Visible = False
                myAPI.ProductKey = tmpKey
                globals.AppContext.SwitchTo(New badkey, False)

            Case AppAPI.AuthStatus.FRAUD
                MsgBox(String.Format("The license key you entered and/or your computer has been fraud listed. You must contact support to activate your software. {0} will now exit.", Application.ProductName))
                Application.Exit()

            Case AppAPI.AuthStatus.AUTHORIZED
                myAppSettings.setValue("key", tmpKey)
                Me.Visible = False

                MsgBox(String.Format("Thank you for registering your copy of {0}!", Application.ProductName), MsgBoxStyle.Information, "Key Accepted")
                globals.AppContext.SwitchTo(New frmMain, True)
        End Select
        ' Runs after every outcome, including those that hid the form.
        cmdVer.Enabled = True
        Part1.Enabled = True
        Part2.Enabled = True
        Part3.Enabled = True
        Part4.Enabled = True
        Part5.Enabled = True
        Part6.Enabled = True
    End Sub

    Private Sub key_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, so returning to the window with a key on the clipboard
        ' overwrites whatever is in the six fields.
        ' An empty clipboard may give no data object at all.
        If Clipboard.GetDataObject IsNot Nothing AndAlso Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then
            Dim str As String = CType(Clipboard.GetDataObject.GetData(DataFormats.Text), String)
            ' Hyphens between blocks are optional (-*), so both a hyphenated key and 24
            ' run-together characters match. Match looks for the first occurrence anywhere in the
            ' text, so surrounding words are ignored.
            Dim keyPattern As New Regex("([\w]{4})-*([\w]{4})-*([\w]{4})-*([\w]{4})-*([\w]{4})-*([\w]{4})-*")
            Dim keyMatch As Match = keyPattern.Match(str)
            If keyMatch.Success Then
                PasteKey(keyMatch.Groups)
            End If
        End If
    End Sub

End Class
