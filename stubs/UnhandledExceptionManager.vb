' Stand-in for the third-party error reporter uiexp.UnhandledExceptionManager, which no package
' registry serves: it catches the program's unhandled exceptions, on the UI thread and on
' others, and shows the error to the user.
Namespace uiexp
    Public NotInheritable Class UnhandledExceptionManager

        Private Sub New()
        End Sub

        Public Shared Sub [AddHandler]()
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
            AddHandler Application.ThreadException, AddressOf OnThreadException
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnUnhandledException
        End Sub

        Private Shared Sub OnThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            ShowError(e.Exception)
        End Sub

        Private Shared Sub OnUnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            ShowError(TryCast(e.ExceptionObject, Exception))
        End Sub

        Private Shared Sub ShowError(ByVal ex As Exception)
            Dim text As String = If(ex Is Nothing, "Unknown error", ex.ToString())
            Console.Error.WriteLine(text)
            MessageBox.Show("An unexpected error occurred in " & Application.ProductName & ":" & Environment.NewLine & Environment.NewLine & text, Application.ProductName & " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class
End Namespace
