Public Class TheClass
    ''' <summary>
    ''' Shared state that both the UI thread and the wiper thread read and write.
    ''' </summary>
    Public Shared ProgressPercent As Integer
    Public Shared ProgressFile As String
    Public Shared ProgressPass As Integer
    ''' <summary>
    ''' Set by the UI, checked before each file or folder and after every chunk, and reset by the
    ''' wiper when it starts.
    ''' </summary>
    Public Shared ProgressCancel As Boolean

    Public Shared ProgressDone As Boolean

End Class
