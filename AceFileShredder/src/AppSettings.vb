Imports Microsoft.Win32

' Registry key for storing Settings.
Public Class AppSettings
    Dim KEY_NAME As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name

    ' Class constructor
    Public Sub New()
        Dim arrSubKeyNames As String()
        Dim objRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
        arrSubKeyNames = objRegSubKey.GetSubKeyNames()
        ' If the specified subKey is not found, then create it
        If Array.IndexOf(arrSubKeyNames, KEY_NAME) < 0 Then
            objRegSubKey.CreateSubKey(KEY_NAME)
        End If
        objRegSubKey.Close()
    End Sub

#Region "Registry Functions"

    ' Stores a setting in the registry
    Sub setValue(ByVal name As String, ByVal value As Object)
        Dim objRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" + KEY_NAME, True)
        objRegSubKey.SetValue(name, value)
        objRegSubKey.Close()
    End Sub

    ' Get a setting from the registry
    Function getValue(ByVal name As String) As Object
        Dim objRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" + KEY_NAME, False)
        Dim result As Object
        result = objRegSubKey.GetValue(name)
        objRegSubKey.Close()
        Return result
    End Function

    ' Get a setting from the registry
    Function getValue(ByVal name As String, ByVal defaultValue As Object) As Object
        Dim objRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" + KEY_NAME, False)
        Dim result As Object
        result = objRegSubKey.GetValue(name, defaultValue)
        objRegSubKey.Close()
        Return result
    End Function

    ' Deletes a setting from the registry
    Sub delValue(ByVal name As String)
        Dim objRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" + KEY_NAME, True)
        objRegSubKey.DeleteValue(name, False)
        objRegSubKey.Close()
    End Sub

    ' Adds a settings to the startup list
    Sub setStartup(ByVal addit As Boolean)
        Try
        Dim arrSubKeyNames As String()
        Dim objRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
        arrSubKeyNames = objRegSubKey.GetSubKeyNames()
        ' If the specified subKey is not found, then create it
        If Array.IndexOf(arrSubKeyNames, "Run") < 0 Then
            objRegSubKey.CreateSubKey("Run")
        End If
        objRegSubKey.Close()

        objRegSubKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        If addit Then
            objRegSubKey.SetValue(KEY_NAME, Application.ExecutablePath)
        Else
            Try
                objRegSubKey.DeleteValue(KEY_NAME)
            Catch
                ' Doesnt matter, it wasnt there in the first place
            End Try
        End If
            objRegSubKey.Close()
        Catch exp As IO.IOException
            ' Failed to set the registry for some reason..
        End Try
    End Sub

    ' Get weather or not to run at startup
    Function isInStartup() As Boolean
        Try
            Dim objRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
            If objRegSubKey Is Nothing Then
                Return False
            Else
                Dim arrSubKeyNames As String()
                arrSubKeyNames = objRegSubKey.GetValueNames()
                objRegSubKey.Close()
                Return Array.IndexOf(arrSubKeyNames, KEY_NAME) >= 0
            End If
        Catch exp As IO.IOException
        Return False
        End Try
    End Function
#End Region
End Class
