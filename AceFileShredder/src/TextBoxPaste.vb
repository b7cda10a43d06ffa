' Takes over pasting in a TextBox by subclassing its window: short pastes are inserted uppercased,
' and longer text is scanned for a six-group key that is raised through OnPasteKey instead of
' being inserted.
Imports System.Text.RegularExpressions

Public Class TextBoxPaste
    Inherits System.Windows.Forms.NativeWindow


    Public Delegate Sub PasteKey(ByVal Groups As GroupCollection)
    Public Event OnPasteKey As PasteKey

    Const WM_PASTE As Int32 = &H302

    Dim tb As System.Windows.Forms.TextBox

    Private Sub New()
    End Sub

    Sub New(ByVal tb As TextBox)
        Me.tb = tb
        Me.AssignHandle(tb.Handle)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)

        Select Case m.Msg

            Case WM_PASTE
                If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) = True Then
                    Dim strPaste As String = CStr(Clipboard.GetDataObject().GetData(DataFormats.Text))
                    ' For example, with "AB" in the box, nothing selected and "cd" pasted, 2 - 0 +
                    ' 2 = 4, so "CD" goes in; a paste the same length as the selection also goes
                    ' in.
                    If strPaste.Length = tb.SelectedText.Length Or tb.Text.Length - tb.SelectedText.Length + strPaste.Length <= 4 Then
                        tb.SelectedText = UCase(strPaste)
                        Exit Sub
                    End If
                    Dim regKey As New Regex("([\w]{4})-*([\w]{4})-*([\w]{4})-*([\w]{4})-*([\w]{4})-*([\w]{4})-*")
                    Dim mc As Match = regKey.Match(strPaste)
                    If mc.Success Then
                        ' Groups(1) to Groups(6) hold the four-character blocks; a failed match
                        ' drops the paste, as the base WndProc is never called.
                        RaiseEvent OnPasteKey(mc.Groups)
                    End If
                Else
                    MyBase.WndProc(m)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

End Class
