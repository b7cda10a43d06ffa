Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Set up once per test run, before the program's globals module is first touched: the registry
''' value that Windows always has, and a licence server double on 127.0.0.1 whose answer each test
''' sets for itself.
''' </summary>
Public Module TestEnv
    Public Answer As String = "STATUS: -2" & vbLf
    ''' <summary>Answers for single commands (xkey, key, auth, set), before Answer.</summary>
    Public ReadOnly Answers As New Collections.Concurrent.ConcurrentDictionary(Of String, String)
    Public LastRequest As String = ""
    Public ApiUrl As String
    Private ready As Boolean

    Public Sub Init()
        SyncLock GetType(TestEnv)
            If ready Then Return
            Dim k As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Windows NT\CurrentVersion")
            If k.GetValue("InstallDate") Is Nothing Then k.SetValue("InstallDate", CInt(DateTime.UtcNow.Subtract(New DateTime(1970, 1, 1)).TotalSeconds), RegistryValueKind.DWord)
            k.Close()
            ' Another key that Windows always has: the one that holds the start-up list.
            Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
            Dim listener As New HttpListener
            Dim rnd As New Random
            Do
                ApiUrl = "http://127.0.0.1:" & rnd.Next(20000, 60000) & "/"
                Try
                    listener = New HttpListener
                    listener.Prefixes.Add(ApiUrl)
                    listener.Start()
                    Exit Do
                Catch ex As Exception
                End Try
            Loop
            Environment.SetEnvironmentVariable("ACESHREDDER_API_URL", ApiUrl)
            Dim t As New Thread(Sub() Serve(listener))
            t.IsBackground = True
            t.Start()
            ready = True
        End SyncLock
    End Sub

    Private Sub Serve(ByVal listener As HttpListener)
        While True
            Dim c As HttpListenerContext = listener.GetContext()
            LastRequest = New StreamReader(c.Request.InputStream).ReadToEnd()
            Dim cmd As String = LastRequest.Split("&"c)(0).Replace("cmd=", "")
            Dim b() As Byte = Text.Encoding.ASCII.GetBytes(If(Answers.ContainsKey(cmd), Answers(cmd), Answer))
            c.Response.ContentLength64 = b.Length
            c.Response.OutputStream.Write(b, 0, b.Length)
            c.Response.Close()
        End While
    End Sub

    ''' <summary>
    ''' A value as another process left it in Mono's registry, which is files (a process keeps
    ''' its own copy of a key once read): Nothing when the value or the key is gone.
    ''' </summary>
    Public Function ValueOnDisk(ByVal keyDir As String, ByVal name As String) As String
        Dim file As String = Path.Combine(keyDir, "values.xml")
        If Not IO.File.Exists(file) Then Return Nothing
        Dim doc As New Xml.XmlDocument
        doc.Load(file)
        For Each v As Xml.XmlElement In doc.SelectNodes("/values/value")
            If v.GetAttribute("name") = name Then Return v.InnerText
        Next
        Return Nothing
    End Function

    Public ReadOnly SettingsDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono/registry/CurrentUser/software/acefileshredder")
    Public ReadOnly ClassesRootDir As String = Path.Combine(If(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "/etc/mono/registry"), "ClassesRoot")

    ''' <summary>
    ''' Calls a member that the program keeps private, as its event wiring would.
    ''' </summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Shown, after Load: a form that is only made already says it is visible (Mono's own flag).
    ''' </summary>
    Public Function WasShown(ByVal f As Form) As Boolean
        Return CBool(GetType(Form).GetField("shown_raised", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
    End Function

    ''' <summary>Files dragged from a file manager and dropped.</summary>
    Public Function DropOf(ByVal ParamArray paths() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    Public Sub Pump(ByVal ms As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Pumps messages until the condition holds, failing after the timeout.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > until Then Throw New TimeoutException("condition not met; windows seen: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & If(f.Visible, "", "(hidden)"))))
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Runs the program's Sub Main in a child process (Tests.exe, see Child) with these
    ''' arguments; returns what the child printed of the windows it saw, and its exit code.
    ''' </summary>
    Public Function RunChild(ByRef exitCode As Integer, ByVal answer As String, ByVal env As String, ByVal ParamArray args() As String) As String
        Init()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim psi As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(dir, "Tests.exe")}.Concat(args).Select(Function(a) """" & a & """")))
        psi.WorkingDirectory = dir
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True : psi.RedirectStandardError = True
        psi.EnvironmentVariables("CHILD_ANSWER") = answer
        For Each pair As String In env.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            psi.EnvironmentVariables(pair.Split("="c)(0)) = pair.Substring(pair.IndexOf("="c) + 1)
        Next
        Dim p As Process = Process.Start(psi)
        Dim err As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync()
        Dim outTask As Threading.Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
        If Not p.WaitForExit(60000) Then p.Kill()
        p.WaitForExit()
        Dim out As String = outTask.Result & err.Result
        exitCode = p.ExitCode
        Return out
    End Function
End Module

''' <summary>
''' Watches the open windows from a background thread, as a person at the screen would: a modal
''' dialog or message box is reported (its caption and text) and answered, so no test is left
''' waiting. Answers are taken in turn; the last one repeats.
''' </summary>
Public Class DialogCloser
    Implements IDisposable

    Public ReadOnly Seen As New Collections.Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly answers As New Collections.Generic.Queue(Of Object)
    Private lastAnswer As Object = DialogResult.OK
    Private running As Boolean = True
    ''' <param name="answer">a DialogResult, or an Action(Of Form) that answers the dialog itself</param>
    Public Sub New(ByVal ParamArray answer() As Object)
        For Each a As Object In answer
            answers.Enqueue(a)
        Next
        Dim t As New Thread(AddressOf Watch)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Shared Function Describe(ByVal f As Form) As String
        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return f.Text & "|" & If(text Is Nothing, "", CStr(text.GetValue(f)))
    End Function

    Private Sub Watch()
        While running
            Thread.Sleep(150)
            Try
                Dim forms As New Collections.Generic.List(Of Form)
                For Each f As Form In Application.OpenForms
                    forms.Add(f)
                Next
                For Each f As Form In forms
                    If f.Visible AndAlso f.Modal AndAlso Not f.IsDisposed Then f.Invoke(Sub() Answer(f))
                Next
            Catch ex As Exception
            End Try
        End While
    End Sub

    Private Sub Answer(ByVal f As Form)
        ' Runs on the window's thread, as Dispose does: a closer that is done answers nothing more.
        ' Mono also runs it from inside ShowDialog before the dialog is shown, and an answer then
        ' disposes the dialog under ShowDialog (seen: ObjectDisposedException): wait until shown.
        If Not running OrElse Not f.Visible OrElse f.IsDisposed OrElse Not WasShown(f) Then Return
        Seen.Enqueue(Describe(f))
        Console.WriteLine("DIALOG " & Describe(f))
        Dim a As Object = lastAnswer
        SyncLock answers
            If answers.Count > 0 Then a = answers.Dequeue()
            lastAnswer = a
        End SyncLock
        If TypeOf a Is Action(Of Form) Then
            CType(a, Action(Of Form))(f)
        ElseIf TypeOf f Is frmConfirm Then
            ' The confirm dialog is answered with its own buttons alone, as a person would.
            CallPrivate(If(CType(a, DialogResult) = DialogResult.OK, CType(f, frmConfirm).cmdConfirm, CType(f, frmConfirm).cmdCancel), "OnClick", EventArgs.Empty)
        Else
            f.DialogResult = CType(a, DialogResult)
        End If
    End Sub

    Public Function All() As String
        Return String.Join(vbLf, Seen.ToArray())
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        running = False
    End Sub
End Class

''' <summary>
''' The base of the tests that use the program's settings: they are put back as they were, and
''' the windows a test opened are closed.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Private ReadOnly saved As New Collections.Generic.Dictionary(Of String, Object)
    Protected Const SETTINGS As String = "Software\AceFileShredder"

    Protected Sub New()
        Init()
        Dim k As RegistryKey = Registry.CurrentUser.CreateSubKey(SETTINGS)
        For Each n As String In k.GetValueNames()
            saved(n) = k.GetValue(n)
        Next
        k.Close()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Dim forms As New Collections.Generic.List(Of Form)
        For Each f As Form In Application.OpenForms
            forms.Add(f)
        Next
        For Each f As Form In forms
            Try
                f.Dispose()
            Catch
            End Try
        Next
        Dim k As RegistryKey = Registry.CurrentUser.CreateSubKey(SETTINGS)
        For Each n As String In k.GetValueNames()
            If Not saved.ContainsKey(n) Then k.DeleteValue(n)
        Next
        For Each n As String In saved.Keys
            k.SetValue(n, saved(n))
        Next
        k.Close()
    End Sub
End Class

''' <summary>
''' The child process: watches the windows as DialogCloser does, prints each window the program
''' shows with its controls, and runs the program's Sub Main. Once a window other than a dialog
''' has been shown (and CHILD_LINGER seconds more have passed), it is printed and the child ends
''' with exit code 3, or, with CHILD_CLICK set, the button of that name is clicked first and the
''' child goes on to the next window. CHILD_DROP: paths, split by |, dropped on the main window.
''' </summary>
Module Child
    Sub Main(ByVal args() As String)
        Dim answer As DialogResult = DialogResult.OK
        [Enum].TryParse(Environment.GetEnvironmentVariable("CHILD_ANSWER"), answer)
        Dim closer As New DialogCloser(answer)
        Dim t As New Thread(AddressOf Watch)
        t.IsBackground = True
        t.Start()
        AceFileShredder.globals.Main(args)
    End Sub

    Private Sub Watch()
        Dim click As String = Environment.GetEnvironmentVariable("CHILD_CLICK")
        Dim drop As String = Environment.GetEnvironmentVariable("CHILD_DROP")
        Dim seen As New Collections.Generic.List(Of Form)
        While True
            Thread.Sleep(300)
            Try
                For Each f As Form In Application.OpenForms
                    If WasShown(f) AndAlso f.Visible AndAlso Not f.Modal AndAlso Not seen.Contains(f) Then
                        seen.Add(f)
                        If drop <> "" AndAlso TypeOf f Is frmMain Then f.BeginInvoke(Sub() CallPrivate(f, "lblDrop_DragDrop", CType(f, frmMain).lblDrop, DropOf(drop.Split("|"c))))
                        Thread.Sleep(1000 * Val(Environment.GetEnvironmentVariable("CHILD_LINGER")))
                        f.Invoke(Sub() Print(f))
                        ' Ended from the window's thread: from this one, Mono was seen to stall for a minute.
                        If click = "" Then f.Invoke(Sub() Environment.Exit(3))
                        f.Invoke(Sub() CallPrivate(f.Controls.Find(click, True)(0), "OnClick", EventArgs.Empty))
                        click = ""
                        Exit For
                    End If
                Next
            Catch ex As InvalidOperationException
            End Try
        End While
    End Sub

    Private Sub Print(ByVal c As Control, Optional ByVal indent As String = "")
        Console.WriteLine(indent & c.Name & ": " & c.Text & If(c.Enabled, "", " [disabled]") & If(c.Visible, "", " [hidden]"))
        For Each inner As Control In c.Controls
            Print(inner, indent & "  ")
        Next
    End Sub
End Module
