Imports Microsoft.Win32

''' <summary>
''' Sub Main as the program runs it, in a child process (Harness.vb): the licence server's
''' answers and the switches pick the first window, or end the program.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    Private Function Start(ByVal answer As String, ByRef exitCode As Integer, Optional ByVal env As String = "", Optional ByVal args() As String = Nothing, Optional ByVal authAnswer As String = Nothing) As String
        ' Each "|" in an answer becomes a line feed, and a final line feed is added, so a test can
        ' write a multi-line reply on one line.
        TestEnv.Answer = answer.Replace("|", vbLf) & vbLf
        TestEnv.Answers.Clear()
        ' Given only when a test needs a separate reply, stored under "auth" in TestEnv.Answers
        ' beside the general Answer.
        If authAnswer IsNot Nothing Then TestEnv.Answers("auth") = authAnswer.Replace("|", vbLf) & vbLf
        ' Nothing for args becomes an empty array, so the child gets no arguments of its own.
        Return RunChild(exitCode, "OK", env, If(args, New String() {}))
    End Function

    Private Sub StoreKey(ByVal key As String)
        Dim k As RegistryKey = Registry.CurrentUser.CreateSubKey(SETTINGS)
        ' Set first, so that the key is written out even where this process never saw the value
        ' that a child stored.
        k.SetValue("key", If(key, ""))
        If key Is Nothing Then k.DeleteValue("key")
        ' Flushed and closed so that the child process reads the change.
        k.Flush()
        k.Close()
    End Sub

    Private Function StoredKey() As Object
        ' Read from the settings on disk rather than through this process, since the child is the
        ' one that wrote it.
        Return ValueOnDisk(SettingsDir, "key")
    End Function

    <Fact>
    Public Sub NoStoredKeyTrialAnswerPicksTheLoaderState()
        Dim code As Integer
        StoreKey(Nothing)
        Dim out As String = Start("STATUS: 1|DEMO: 1", code)
        ' Exit code 3 is what these tests expect when the child stops at a window; with no stored
        ' key, the first request is xkey.
        Assert.True(code = 3, out)
        Assert.StartsWith("cmd=xkey", TestEnv.LastRequest)
        Assert.Contains("lblIntro: Thank you for trying", out)
        Assert.Contains("cmdTrial: &Start Trial", out)

        ' STATUS -4 with DEMO 0 shows the loader with the trial expired and Continue disabled.
        out = Start("STATUS: -4|DEMO: 0", code)
        Assert.Contains("lblIntro: Your trial of", out)
        Assert.Contains("lblTime: TRIAL EXPIRED!", out)
        Assert.Contains("cmdTrial: &Continue Trial [disabled]", out)

        out = Start("STATUS: 2|DEMO: 0", code)
        Assert.Contains("needs a full product key", out)
        Assert.Contains("cmdBuy: &Buy Now [disabled]", out)

        ' A trial key handed out by the server is stored, checked, and its time shown.
        out = Start("STATUS: 2|DEMO: 1|KEY: TRIA-LKEY", code, authAnswer:="STATUS: 1|DEMO: 1|ZTIME: 90061")
        Assert.Contains("You are using a trial", out)
        Assert.Contains("lblTime: 1 Days, 1 Hours, 2 Minutes", out)
        Assert.StartsWith("cmd=auth&key=TRIA-LKEY", TestEnv.LastRequest)
        ' The trial key from the server is stored on disk.
        Assert.Equal("TRIA-LKEY", StoredKey())
    End Sub

    <Fact>
    Public Sub FraudAnswerEndsTheProgram()
        Dim code As Integer
        StoreKey(Nothing)
        Dim out As String = Start("STATUS: -3|DEMO: 0", code)
        ' Fraud ends the program with code 0, before any loader window.
        Assert.True(code = 0, out)
        Assert.Contains("has been fraud listed", out)
        Assert.DoesNotContain("loader:", out)
    End Sub

    <Fact>
    Public Sub StoredKeyAuthAnswerPicksTheWindow()
        Dim code As Integer
        StoreKey("AAAA-BBBB-CCCC-DDDD-EEEE-FFFF")
        Dim out As String = Start("STATUS: 1|DEMO: 0", code)
        Assert.StartsWith("cmd=auth&key=AAAA-BBBB-CCCC-DDDD-EEEE-FFFF", TestEnv.LastRequest)
        Assert.Contains("frmMain:", out)

        ' STATUS -1 with DEMO 0 gives the bad-key window rather than ending.
        out = Start("STATUS: -1|DEMO: 0", code)
        Assert.Contains("badkey:", out)
    End Sub

    ''' <summary>An invalid key, or a trial key that fails the hardware check.</summary>
    <Theory>
    <InlineData("STATUS: -2|DEMO: 0", "Product Key Invalid|The provided product key is invalid")>
    <InlineData("STATUS: -1|DEMO: 1", "Error|Trial key not authorized")>
    Public Sub RefusedStoredKeyIsDeletedAndTheProgramEnds(ByVal answer As String, ByVal message As String)
        Dim code As Integer
        StoreKey("AAAA-BBBB-CCCC-DDDD-EEEE-FFFF")
        Dim out As String = Start(answer, code)
        Assert.Equal(0, code)
        Assert.Contains(message, out)
        ' The refused key is removed from the stored settings.
        Assert.Null(StoredKey())
    End Sub

    <Fact>
    Public Sub SwitchRegOpensTheKeyWindowFirst()
        Dim code As Integer
        StoreKey(Nothing)
        ' With /reg, the key window comes first and the loader is never shown, even with an
        ' expired-trial answer.
        Dim out As String = Start("STATUS: -4|DEMO: 0", code, "", {"/reg"})
        Assert.True(out.Contains("key:"), out)
        Assert.DoesNotContain("loader:", out)
    End Sub

    <Fact>
    Public Sub SwitchUninstallRemovesTheRightClickEntriesAndEnds()
        Dim code As Integer
        ' The keys that FileWiper.RegisterContextMenu leaves.
        For Each registered As String In {"*\shell\WipeFile", "*\shell\Open With", "Folder\shell\WipeFile"}
            Registry.ClassesRoot.CreateSubKey(registered).Flush()
        Next
        ' Cleared so that an empty value afterwards shows no server request was made.
        TestEnv.LastRequest = ""
        Dim out As String = Start("STATUS: -4|DEMO: 0", code, "", {"/uninstall"})
        Assert.Equal(0, code)
        ' The registry is kept as folders under ClassesRootDir with lower-cased names.
        Assert.False(Directory.Exists(Path.Combine(ClassesRootDir, "*/shell/wipefile")), out)
        Assert.False(Directory.Exists(Path.Combine(ClassesRootDir, "folder/shell/wipefile")))
        Assert.Equal("", TestEnv.LastRequest)
    End Sub

    <Fact>
    Public Sub SwitchKillEndsWhenNoWindowIsFound()
        Dim code As Integer
        ' /kill with no window to find ends with code 0 and shows no dialog.
        Dim out As String = Start("STATUS: -4|DEMO: 0", code, "", {"/kill"})
        Assert.Equal(0, code)
        Assert.DoesNotContain("DIALOG", out)
    End Sub

    <Fact>
    Public Sub BadKeyWindowChangeKeyOpensTheKeyWindowAndReactivateEnds()
        Dim code As Integer
        StoreKey("AAAA-BBBB-CCCC-DDDD-EEEE-FFFF")
        ' CHILD_CLICK clicks the named button on the bad-key window: Reactivate ends with code 0,
        ' and Change Key stops at the key window with code 3.
        Dim out As String = Start("STATUS: -1|DEMO: 0", code, "CHILD_CLICK=cmdReact")
        Assert.True(code = 0 AndAlso out.Contains("badkey:"), out)
        out = Start("STATUS: -1|DEMO: 0", code, "CHILD_CLICK=cmdChange")
        Assert.True(code = 3 AndAlso out.Contains("key: Software Activation Key"), out)
    End Sub
End Class
