' Stand-in for the program's licence server, which can't be had here. It listens on 127.0.0.1
' only and always refuses: STATUS -4 (DEMO_EXPIRED) to the trial commands xkey and key, STATUS -2
' (FAILED_SERIAL) to auth and set, DEMO 0, and never a key, whatever else the request holds.
' Usage: LicenceServer.exe [port]   (default 8765)
Imports System.Net

Module Program
    Sub Main(ByVal args() As String)
        Dim port As String = If(args.Length > 0, args(0), "8765")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Licence stand-in refusing every request on http://127.0.0.1:" & port & "/")
        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Dim form As String = New IO.StreamReader(context.Request.InputStream).ReadToEnd()
            Dim cmd As String = ""
            For Each pair As String In form.Trim().Split("&"c)
                If pair.StartsWith("cmd=") Then cmd = pair.Substring(4)
            Next
            Dim status As String = If(cmd = "xkey" OrElse cmd = "key", "-4", "-2")
            Dim answer() As Byte = Text.Encoding.ASCII.GetBytes("STATUS: " & status & vbLf & "DEMO: 0" & vbLf)
            context.Response.ContentLength64 = answer.Length
            context.Response.OutputStream.Write(answer, 0, answer.Length)
            context.Response.Close()
        End While
    End Sub
End Module
