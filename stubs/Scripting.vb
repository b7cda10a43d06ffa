' Stand-in for the COM Scripting Runtime's FileSystemObject and Drive, which don't exist without
' COM: Drives(path) measures the real drive that holds the path, through System.IO.DriveInfo.
Namespace Scripting
    Public Class FileSystemObject
        Public ReadOnly Property Drives(ByVal path As String) As Drive
            Get
                Return New Drive(New IO.DriveInfo(path))
            End Get
        End Property
    End Class

    Public Class Drive
        Private ReadOnly mInfo As IO.DriveInfo

        Friend Sub New(ByVal info As IO.DriveInfo)
            mInfo = info
        End Sub

        Public ReadOnly Property IsReady() As Boolean
            Get
                Return mInfo.IsReady
            End Get
        End Property

        ''' <summary>
        ''' Bytes free to the current user, as the Scripting Runtime reports them.
        ''' </summary>
        Public ReadOnly Property FreeSpace() As Double
            Get
                Return mInfo.AvailableFreeSpace
            End Get
        End Property

        Public ReadOnly Property TotalSize() As Double
            Get
                Return mInfo.TotalSize
            End Get
        End Property
    End Class
End Namespace
