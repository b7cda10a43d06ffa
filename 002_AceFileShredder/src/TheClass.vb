Public Class TheClass
    ''' <summary>
    ''' Shared state that both the UI thread and the wiper thread read and write.
    ''' </summary>
    Public Shared ProgressPercent As Integer
    Public Shared ProgressFile As String
    Public Shared ProgressPass As Integer
    ''' <summary>
    ''' Set by the UI, checked after every chunk, and reset by the wiper.
    ''' </summary>
    Public Shared ProgressCancel As Boolean

    Public Shared ProgressDone As Boolean

End Class
