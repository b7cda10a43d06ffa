''' <summary>
''' A drop-down list of this machine's drives. Each item is the drive's root path ending in the
''' directory separator, such as C:\ on Windows or /mnt/data/ elsewhere, so a file name can be
''' appended to it straight away.
''' </summary>
Public Class DriveCombo
    Inherits System.Windows.Forms.ComboBox

    Dim mblnShowDrives As Boolean = False
    Dim mblnFlat As Boolean = False

    ''' <summary>
    ''' True fills the list with the drives, False empties it.
    ''' </summary>
    Public Property ShowDrives() As Boolean
        Get
            Return mblnShowDrives
        End Get
        Set(ByVal Value As Boolean)
            mblnShowDrives = Value
            Items.Clear()
            If Value Then
                For Each drive As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
                    Dim root As String = drive.RootDirectory.FullName
                    If Not root.EndsWith(System.IO.Path.DirectorySeparatorChar) Then root &= System.IO.Path.DirectorySeparatorChar
                    Items.Add(root)
                Next
            End If
        End Set
    End Property

    Public Property Flat() As Boolean
        Get
            Return mblnFlat
        End Get
        Set(ByVal Value As Boolean)
            mblnFlat = Value
            FlatStyle = If(Value, System.Windows.Forms.FlatStyle.Flat, System.Windows.Forms.FlatStyle.Standard)
        End Set
    End Property

    ''' <summary>
    ''' With DrawMode OwnerDrawFixed nothing is drawn unless the control draws its items itself.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then
            Dim brush As New SolidBrush(If((e.State And DrawItemState.Selected) = DrawItemState.Selected, SystemColors.HighlightText, ForeColor))
            e.Graphics.DrawString(CStr(Items(e.Index)), Font, brush, e.Bounds.Left + 2, e.Bounds.Top + 1)
            brush.Dispose()
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub
End Class
