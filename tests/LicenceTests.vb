Imports System.Text.RegularExpressions

''' <summary>
''' The licence windows behind the check, as the program joins them, with the licence server's
''' double (Harness.vb) answering.
''' </summary>
Public Class LicenceTests
    Inherits ProgramTest

    ''' <summary>
    ''' Clearing the per-command answers makes this text the reply to every command; "STATUS:
    ''' -4|DEMO: 0" is sent as STATUS: -4, newline, DEMO: 0, newline.
    ''' </summary>
    Private Sub Answer(ByVal text As String)
        TestEnv.Answers.Clear()
        TestEnv.Answer = text.Replace("|", vbLf) & vbLf
    End Sub

    ''' <summary>
    ''' The state is set before the loader is made, and the loader becomes the context's main form,
    ''' so a test can see it replaced by another window.
    ''' </summary>
    Private Function ShowLoader(ByVal state As AceFileShredder.globals.ApplicationState) As loader
        appState = state
        Dim l As New loader
        AceFileShredder.globals.AppContext.MainForm = l
        l.Show()
        Return l
    End Function

    <Fact>
    Public Sub LoaderStartTrialOpensTheMainWindowOrShowsWhyNot()
        Dim l As loader = ShowLoader(AceFileShredder.globals.ApplicationState.FIRST_RUN)
        ' The server refuses the trial, so the message box is read and answered, and the loader
        ' must stay the main form.
        Answer("STATUS: -4|DEMO: 0")
        Using closer As New DialogCloser(DialogResult.OK)
            CallPrivate(l, "cmdTrial_Click", Nothing, EventArgs.Empty)
            Assert.Contains("Unable to start trial period", closer.All())
        End Using
        Assert.Same(l, AceFileShredder.globals.AppContext.MainForm)

        Answer("STATUS: 1|DEMO: 0|KEY: TRIA-LKEY-0000-0000-0000-0000")
        ' The button is enabled again so the second click does not depend on how the failed
        ' attempt left it.
        l.cmdTrial.Enabled = True
        Using closer As New DialogCloser(DialogResult.OK)
            CallPrivate(l, "cmdTrial_Click", Nothing, EventArgs.Empty)
        End Using
        ' An accepted trial swaps the main form for frmMain and stores the KEY line's value in the
        ' settings under key.
        Assert.IsType(Of frmMain)(AceFileShredder.globals.AppContext.MainForm)
        Assert.Equal("TRIA-LKEY-0000-0000-0000-0000", myAppSettings.getValue("key"))
    End Sub

    <Fact>
    Public Sub LoaderContinueTrialOpensTheMainWindowAndUnlockTheKeyWindow()
        ' In this state the register button hides the loader and shows the key window, while the
        ' trial button still leads on to frmMain.
        Dim l As loader = ShowLoader(AceFileShredder.globals.ApplicationState.SHOW_TIME)
        CallPrivate(l, "cmdReg_Click", Nothing, EventArgs.Empty)
        Assert.False(l.Visible)
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is key AndAlso f.Visible)

        Using closer As New DialogCloser(DialogResult.OK)
            CallPrivate(l, "cmdTrial_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.IsType(Of frmMain)(AceFileShredder.globals.AppContext.MainForm)
    End Sub

    <Fact>
    Public Sub ConnectionErrorRetryAsksAgainAndExitGivesUp()
        ' AppAPI is made while the URL points at a random port with nothing listening, then the
        ' variable is put back for other tests; the test relies on the API keeping the URL it was
        ' made with.
        Dim port As Integer = New Random().Next(20000, 60000)
        Environment.SetEnvironmentVariable("ACESHREDDER_API_URL", "http://127.0.0.1:" & port & "/")
        Dim api As New AppAPI
        Environment.SetEnvironmentVariable("ACESHREDDER_API_URL", TestEnv.ApiUrl)
        Dim label As String = Nothing
        ' The listener starts only inside the retry action, so the first request fails and brings
        ' up the connectionError window.
        Dim listener As New Net.HttpListener
        ' Retry: the server has come back by then, and answers.
        Dim retry As Action(Of Form) = Sub(f)
                                           label = CType(f, connectionError).Label5.Text & "|" & CType(f, connectionError).lblErrorType.Text
                                           listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
                                           listener.Start()
                                           ' Exactly one request is answered, with STATUS 1 and
                                           ' KEY BACK, before Retry is clicked, so the retried
                                           ' call succeeds.
                                           listener.BeginGetContext(Sub(r)
                                                                        Dim c As Net.HttpListenerContext = listener.EndGetContext(r)
                                                                        Dim b() As Byte = Text.Encoding.ASCII.GetBytes("STATUS: 1" & vbLf & "KEY: BACK" & vbLf)
                                                                        c.Response.OutputStream.Write(b, 0, b.Length)
                                                                        c.Response.Close()
                                                                    End Sub, Nothing)
                                           CType(f, connectionError).cmdRetry.PerformClick()
                                       End Sub
        Using closer As New DialogCloser(retry)
            Assert.Equal(AppAPI.AuthStatus.AUTHORIZED, api.GetTrialKey())
        End Using
        Assert.StartsWith("The program could not reach the licence server.", label)
        Assert.Equal("BACK", api.ProductKey)
        listener.Stop()

        ' Exit must end the call with a connectError, after a single connectionError window rather
        ' than repeated prompts.
        Using closer As New DialogCloser(New Action(Of Form)(Sub(f) CType(f, connectionError).cmdExit.PerformClick()))
            Assert.Throws(Of connectError)(Sub() api.GetPage("http://127.0.0.1:" & (port + 1) & "/", "cmd=key"))
            Assert.Equal(1, closer.Seen.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ServerLinesAreReadByName()
        Dim api As New AppAPI
        ' Lines are NAME: value; spaces after the colon are trimmed, a missing name gives Nothing,
        ' and a value with no space after the colon is not read.
        Dim read As Func(Of String, String, String) = Function(name, text) CStr(CallPrivate(api, "paramFilter", name, text))
        Dim page As String = "IP: 127.0.0.1" & vbLf & "STATUS:   -2" & vbLf & "DEMO: 1" & vbLf
        Assert.Equal("-2", read("STATUS", page))
        Assert.Equal("1", read("DEMO", page))
        Assert.Equal("127.0.0.1", read("IP", page))
        Assert.Null(read("KEY", page))
        Assert.Null(read("STATUS", "STATUS:-2"))

        ' The status picks the answer; an unknown one leaves the loader's default state.
        Answer("STATUS: 2|DEMO: 1|KEY: ABCD")
        ' STATUS 2 gives RESPONCE, and the KEY and DEMO lines are taken into ProductKey and
        ' DemoMode.
        Assert.Equal(AppAPI.AuthStatus.RESPONCE, api.ActiveTrialKey())
        Assert.Equal("ABCD", api.ProductKey)
        Assert.True(api.DemoMode)
        Answer("STATUS: 1|DEMO: 0|IP: 10.1.2.3|CC: NZ")
        ' An authorized set keeps the key sent and reads the IP and CC lines into the public
        ' address and its country code.
        Assert.Equal(AppAPI.AuthStatus.AUTHORIZED, api.SetKey("NEWK"))
        Assert.Equal("NEWK", api.ProductKey)
        Assert.False(api.DemoMode)
        Assert.Equal("10.1.2.3", api.PublicIP)
        Assert.Equal("NZ", api.PublicIPCountryCode)
        ' The double picks its reply by the first pair's cmd, so the request body must begin with
        ' cmd=set.
        Assert.StartsWith("cmd=set&key=NEWK&ver=", TestEnv.LastRequest)
        Assert.Contains("&product=FS100", TestEnv.LastRequest)
    End Sub

    <Theory>
    <InlineData(0, "0 Days, 0 Hours, 0 Minutes")>
    <InlineData(1, "0 Days, 0 Hours, 1 Minutes")>
    <InlineData(3600, "0 Days, 1 Hours, 0 Minutes")>
    <InlineData(90061, "1 Days, 1 Hours, 2 Minutes")>
    <InlineData(1209600, "14 Days, 0 Hours, 0 Minutes")>
    Public Sub TrialTimeTextRoundsSecondsUpToAMinute(ByVal seconds As Integer, ByVal text As String)
        Dim api As New AppAPI
        ' The private timeout is set in seconds; 90061 is one day (86400) plus one hour (3600)
        ' plus 61 seconds, which rounds up to 2 minutes.
        api.GetType().GetField("m_demoTimeout", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(api, seconds)
        Assert.Equal(text, api.DemoTimeStr)
    End Sub

    Private Function ShowKey() As key
        ' A clipboard holding no key keeps activation from filling the boxes, and the pump lets
        ' the window handle being shown.
        Clipboard.SetText("nothing to paste")
        Dim k As New key
        AceFileShredder.globals.AppContext.MainForm = k
        k.Show()
        Pump(200)
        Return k
    End Function

    ''' <summary>
    ''' Exactly six parts are needed; the key-up from Part6 makes the window check all boxes as it
    ''' would after typing.
    ''' </summary>
    Private Sub Fill(ByVal k As key, ByVal ParamArray parts() As String)
        Dim boxes() As TextBox = {k.Part1, k.Part2, k.Part3, k.Part4, k.Part5, k.Part6}
        For i As Integer = 0 To 5
            boxes(i).Text = parts(i)
        Next
        CallPrivate(k, "anyFieldKU", k.Part6, New KeyEventArgs(Keys.A))
    End Sub

    <Fact>
    Public Sub KeyWindowFiltersTypingMovesOnAndEnablesVerify()
        Dim k As key = ShowKey()
        ' filterKey returns True when the key press is swallowed: letters, digits and backspace
        ' pass, dash and space do not.
        Dim filtered As Func(Of Char, Boolean) = Function(c) CBool(CallPrivate(k, "filterKey", New KeyPressEventArgs(c)))
        Assert.False(filtered("A"c))
        Assert.False(filtered("7"c))
        Assert.False(filtered(ChrW(8)))
        Assert.True(filtered("-"c))
        Assert.True(filtered(" "c))
        ' A lower-case letter is swallowed, and sent again upper-cased.
        Assert.True(filtered("q"c))

        ' A full box of four with the caret at its end moves the focus on to the next box.
        k.Part1.Text = "ABCD"
        k.Part1.SelectionStart = 4
        CallPrivate(k, "Part1_KeyUp", k.Part1, New KeyEventArgs(Keys.D))
        Assert.True(k.Part2.Focused)

        ' Twenty-three characters leave Verify disabled; the twenty-fourth enables it.
        Fill(k, "ABCD", "EFGH", "IJKL", "MNOP", "QRST", "UVW")
        Assert.False(k.cmdVer.Enabled)
        Fill(k, "ABCD", "EFGH", "IJKL", "MNOP", "QRST", "UVWX")
        Assert.True(k.cmdVer.Enabled)
    End Sub

    <Fact>
    Public Sub KeyWindowSpreadsAPastedKeyOverTheBoxes()
        Dim k As key = ShowKey()
        ' Activated with an empty clipboard, the window leaves the boxes as they are.
        Clipboard.Clear()
        CallPrivate(k, "OnActivated", EventArgs.Empty)
        Assert.All({k.Part1, k.Part2, k.Part3, k.Part4, k.Part5, k.Part6}, Sub(b) Assert.Equal("", b.Text))
        ' The paste handler watches Part3; sending the WM_PASTE message (&H302) to its WndProc
        ' runs a paste without a keyboard.
        Dim paste As New TextBoxPaste(k.Part3)
        Dim groups As GroupCollection = Nothing
        AddHandler paste.OnPasteKey, Sub(g) groups = g
        Dim send As Action(Of String) = Sub(text)
                                            Clipboard.SetText(text)
                                            CallPrivate(paste, "WndProc", Message.Create(k.Part3.Handle, &H302, IntPtr.Zero, IntPtr.Zero))
                                        End Sub
        ' Text that fits the box goes in, upper-cased.
        k.Part3.Text = "AB"
        k.Part3.SelectionStart = 2
        send("cd")
        Assert.Equal("ABCD", k.Part3.Text)
        Assert.Null(groups)
        ' A whole key, with or without dashes, is raised instead of inserted.
        send("abcd-EFGH-ijkl-MNOP-qrst-UVWX")
        Assert.Equal("ABCD", k.Part3.Text)
        ' Group 0 is the whole match, so groups 1 to 6 are the parts, and they keep the case they
        ' were pasted in.
        Assert.Equal("ijkl", groups(3).Value)
        groups = Nothing
        send("ABCDEFGHIJKLMNOPQRSTUVWX")
        Assert.Equal("UVWX", groups(6).Value)
        ' Longer text that is no key is dropped.
        groups = Nothing
        send("not a key at all")
        Assert.Null(groups)
        Assert.Equal("ABCD", k.Part3.Text)

        ' A key on the clipboard fills all six boxes when the window is activated.
        Clipboard.SetText("Your key: 1111-2222-3333-4444-5555-6666.")
        ' Activation finds a key inside other text and spreads it over all six boxes.
        CallPrivate(k, "OnActivated", EventArgs.Empty)
        Assert.Equal("1111", k.Part1.Text)
        Assert.Equal("6666", k.Part6.Text)
        Assert.True(k.cmdVer.Enabled)
    End Sub

    ''' <summary>Verify with the server's answer; returns the dialogs it showed.</summary>
    Private Function Verify(ByVal k As key, ByVal serverAnswer As String) As String
        Answer(serverAnswer)
        Using closer As New DialogCloser(DialogResult.OK)
            CallPrivate(k, "cmdVer_Click", Nothing, EventArgs.Empty)
            Return closer.All()
        End Using
    End Function

    <Fact>
    Public Sub KeyWindowVerifyActsOnTheServersAnswer()
        Dim k As key = ShowKey()
        Fill(k, "ABCD", "EFGH", "IJKL", "MNOP", "QRST", "UVWX")
        ' A refused key shows the invalid-key message and leaves the boxes enabled for another
        ' try; the parts are sent joined by dashes.
        Assert.Contains("Invalid Key|The key provided appears to be invalid", Verify(k, "STATUS: -2|DEMO: 0"))
        Assert.True(k.Part1.Enabled)
        Assert.StartsWith("cmd=set&key=ABCD-EFGH-IJKL-MNOP-QRST-UVWX&", TestEnv.LastRequest)

        ' STATUS -1 replaces the main form with the badkey window and still stores the key.
        Verify(k, "STATUS: -1|DEMO: 0")
        Assert.IsType(Of badkey)(AceFileShredder.globals.AppContext.MainForm)
        Assert.Equal("ABCD-EFGH-IJKL-MNOP-QRST-UVWX", myAppSettings.getValue("key"))

        ' A new key window is made, since the previous one was replaced as main form.
        k = ShowKey()
        Fill(k, "AAAA", "BBBB", "CCCC", "DDDD", "EEEE", "FFFF")
        Assert.Contains("Key Accepted|Thank you for registering", Verify(k, "STATUS: 1|DEMO: 0"))
        Assert.IsType(Of frmMain)(AceFileShredder.globals.AppContext.MainForm)
        Assert.Equal("AAAA-BBBB-CCCC-DDDD-EEEE-FFFF", myAppSettings.getValue("key"))
    End Sub

    <Theory>
    <InlineData(Nothing, "90150983CD24FB0D6963F7D28E17F72")>
    <InlineData("unknown", "90150983CD24FB0D6963F7D28E17F72")>
    <InlineData("sha1", "A9993E36476816ABA3E25717850C26C9CD0D89D")>
    <InlineData("SHA256", "BA7816BF8F1CFEA414140DE5DAE2223B0361A396177A9CB410FF61F2015AD")>
    <InlineData("SHA384", "CB0753F45A35E8BB5A03D699AC6507272C32ABEDED1631A8B605A43FF5BED808672BA1E7CC2358BAECA134C825A7")>
    <InlineData("SHA512", "DDAF35A193617ABACC417349AE20413112E6FA4E89A97EA2A9EEEE64B55D39A2192992A274FC1A836BA3C23A3FEEBBD454D4423643CE8E2A9AC94FA54CA49F")>
    Public Sub HashesAreWrittenAsUnpaddedHex(ByVal algorithm As String, ByVal hash As String)
        ' Each digest is upper-case hex with each byte written without a leading zero, so it can
        ' be shorter than usual; Nothing and an unknown name give the same digest.
        Assert.Equal(hash, SimpleHash.ComputeHash("abc", algorithm))
    End Sub
End Class
