' Starts the tray application. Main handles the /kill and /uninstall switches and stops a second
' instance by broadcasting a registered window message. It then computes display scale factors,
' resolves a licensing state from the stored key and picks the first form from that state.
' Module-level objects (settings, API, resources, the tray context) are shared globals that forms
' read directly, for example scaleX and scaleY for drawing. MyAppContext owns the tray icon and
' its optional frame animation on a background thread. It also has SwitchTo, which replaces the
' main form without ending the message loop.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Threading
Imports System.IO

Module globals
    Public myAppSettings As New AppSettings
    Public WithEvents AppContext As New MyAppContext
    Public myAPI As New AppAPI
    Public Resources As New cResources
    ''' <summary>
    ''' Only Main's licensing checks assign appState; any path that assigns nothing leaves it at
    ''' SHOW_TIME, the zero value.
    ''' </summary>
    Public appState As ApplicationState
    ''' <summary>
    ''' Screen scale factors relative to 96. Main sets them once before any form exists, and forms
    ''' such as frmAbout multiply them into drawing coordinates.
    ''' </summary>
    Public scaleX, scaleY As Double

    Public Enum ApplicationState
        SHOW_TIME = 0
        EXPIRED
        MUST_REG
        FIRST_RUN
        MAIN_APP
        BAD_KEY
    End Enum

    Const WM_CLOSE As Integer = &H10
    Const BSF_IGNORECURRENTTASK As Byte = &H2
    Const BSM_APPLICATIONS As Byte = &H8
    Const BSF_POSTMESSAGE As Byte = &H10
    ''' <summary>
    ''' PrevInstance sets this from RegisterWindowMessage, so it is zero until that call runs; Main
    ''' broadcasts it when a second copy starts.
    ''' </summary>
    Public MessageId As Integer

    ' Global vars
    Public startup_args() As String
    Public DriveLetter, ConfirmResponse As String
    ''' <summary>
    ''' Module field initializers run in declaration order, so Resources above is already
    ''' constructed when this line reads it.
    ''' </summary>
    Public PRODUCT_ID As String = Resources.GetString("PRODUCT_ID")
    ''' <summary>
    ''' Kept in a module field so the named mutex object stays reachable while the process runs.
    ''' </summary>
    Private myMutex As System.Threading.Mutex
    Private myUniqueIdentifier As String = String.Empty


    Private Declare Function WaitForSingleObject Lib "kernel32" Alias "WaitForSingleObject" (ByVal hHandle As IntPtr, ByVal dwMilliseconds As Long) As Long
    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As IntPtr
    Private Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Private Declare Function PostMessage Lib "user32.dll" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Sub Main(ByVal Args() As String)
        uiexp.UnhandledExceptionManager.AddHandler()

        startup_args = Args

        ' The /kill and /uninstall switches are handled before the single-instance check, so they
        ' still work while another copy is running, and they never start a UI.
        If Array.IndexOf(Args, "/kill") > -1 Then
            ' Find executation and close
            Dim pro As Process
            Dim ExecHwnd As IntPtr

            ' The target window is found by its title, which must equal the assembly name; if no
            ' such window exists the process ends at once.
            ExecHwnd = FindWindow(vbNullString, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name)

            If ExecHwnd.Equals(IntPtr.Zero) Then End

            'kill the application if closing via broadcast messages fails and instead takes over 9 seconds
            ' The wait is on the process that owns the window: a window handle is not waitable.
            Dim ownerId As Integer
            GetWindowThreadProcessId(ExecHwnd, ownerId)
            pro = Process.GetProcessById(ownerId)
            ' WM_CLOSE is posted, not sent, so this call returns immediately; the wait below then
            ' gives the other copy up to 9000 ms to exit.
            PostMessage(ExecHwnd, WM_CLOSE, 0, 0)
            WaitForSingleObject(pro.Handle, 9000)


            ' Any process with the same name other than this one that is still alive after the
            ' wait is killed. Failures are ignored per process, so one denied kill does not stop
            ' the rest.
            For Each pro In _
                Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
                If pro.Id <> Process.GetCurrentProcess.Id Then
                    Try
                        pro.Kill()
                    Catch ex As Exception
                    End Try
                End If
            Next

            End
        End If

        ' Removes the shell context-menu registration and exits without showing any window.
        If Array.IndexOf(Args, "/uninstall") > -1 Then
            FileWiper.UnregisterContextMenu()
            End
        End If


        ' A second launch opens no window: it posts the registered message to running applications
        ' and exits. MessageId is valid here because PrevInstance registers it before returning.
        If PrevInstance() Then
            Dim recipients As Integer = BSM_APPLICATIONS 'Here, if you want to notify all applications, only currently running applications are notified. If a new application is launched after the BroadcastSystemMessage is processed, the new application does not receive the message. However, you can also send the message to all Windows but restricted to a group, like (BSM_ALLCOMPONENTS | BSM_ALLDESKTOPS) for instance
            Dim flags As Integer = BSF_POSTMESSAGE Or BSF_IGNORECURRENTTASK
            BroadcastSystemMessage(flags, recipients, MessageId, 0, 0)
            End
        End If


        ' The two device capability values are divided by 96 to give scale factors; for example, a
        ' reading of 120 gives 1.25. The DC is released right away because only these two values
        ' are needed.
        Dim desktopDC As IntPtr = GetDC(0)
        scaleX = GetDeviceCaps(desktopDC, 88) / 96
        scaleY = GetDeviceCaps(desktopDC, 90) / 96
        ReleaseDC(0, desktopDC)

        ' A missing stored key means no license has been entered yet, so the trial status is
        ' queried; otherwise the stored key is assigned to myAPI and authorized.
        Dim key As String = myAppSettings.getValue("key")
        If key Is Nothing Then
            Select Case myAPI.ActiveTrialKey
                Case AppAPI.AuthStatus.AUTHORIZED
                    appState = ApplicationState.FIRST_RUN
                Case AppAPI.AuthStatus.DEMO_EXPIRED
                    appState = ApplicationState.EXPIRED
                ' In demo mode a RESPONCE stores the new product key, authorizes it and shows the
                ' trial screen; outside demo mode the user must register.
                Case AppAPI.AuthStatus.RESPONCE
                    If myAPI.DemoMode Then
                        myAppSettings.setValue("key", myAPI.ProductKey)
                        myAPI.AuthorizeStauts()
                        appState = ApplicationState.SHOW_TIME
                    Else
                        appState = ApplicationState.MUST_REG
                    End If
                Case AppAPI.AuthStatus.FRAUD
                    AppContext.appIcon.Dispose()
                    MsgBox("Your license key and/or your computer has been fraud listed. You must contact support to re-activate your software. " + Application.ProductName + " will now exit.")
                    End
                ' These statuses assign nothing, so appState keeps its SHOW_TIME default and the
                ' loader form is chosen below.
                Case AppAPI.AuthStatus.FAILED_HDD_KEY, AppAPI.AuthStatus.FAILED_SERIAL
                Case AppAPI.AuthStatus.FAILED
                Case Else
            End Select
        Else
            myAPI.ProductKey = key
            Select Case myAPI.AuthorizeStauts
                Case AppAPI.AuthStatus.AUTHORIZED
                    If myAPI.DemoMode = True Then
                        appState = ApplicationState.SHOW_TIME
                    Else
                        appState = ApplicationState.MAIN_APP
                    End If
                Case AppAPI.AuthStatus.DEMO_EXPIRED
                    appState = ApplicationState.EXPIRED
                ' A trial key bound to other hardware is deleted so that the next start takes the
                ' no-key path; a full key is kept and leads to the badkey form.
                Case AppAPI.AuthStatus.FAILED_HDD_KEY
                    If myAPI.DemoMode Then
                        myAppSettings.delValue("key")
                        MsgBox("Trial key not authorized for use on this computer. Please restart " + Application.ProductName + ".", MsgBoxStyle.Critical, "Error")
                        End
                    Else
                        appState = ApplicationState.BAD_KEY
                    End If
                Case AppAPI.AuthStatus.FAILED_SERIAL
                    ' The invalid key is removed from settings before exiting, so the next start
                    ' goes through the trial check instead.
                    myAppSettings.delValue("key")
                    AppContext.appIcon.Dispose()
                    MsgBox("The provided product key is invalid. Please contact support for assistance.", MsgBoxStyle.Critical, "Product Key Invalid")
                    End
                Case AppAPI.AuthStatus.FRAUD
                    AppContext.appIcon.Dispose()
                    MsgBox("Your license key and/or your computer has been fraud listed. You must contact support to re-activate your software. " + Application.ProductName + " will now exit.")
                    End
                ' Any other status disposes the tray icon and ends the process without a message.
                Case Else
                    AppContext.appIcon.Dispose()
                    End
            End Select
        End If

        ' Only BAD_KEY and MAIN_APP map to dedicated forms. Every other state, including
        ' SHOW_TIME, EXPIRED, MUST_REG and FIRST_RUN, opens the loader unless /reg asks for the
        ' key form directly.
        Select Case appState
            Case ApplicationState.BAD_KEY
                AppContext.MainForm = New badkey()


            Case ApplicationState.MAIN_APP
                AppContext.MainForm = New frmMain()

            Case Else
                ' Show low stage setup if desired
                If Array.IndexOf(Args, "/reg") > -1 Then
                    AppContext.MainForm = New key()
                Else
                    AppContext.MainForm = New loader()
                End If

        End Select

        ' Collecting and running finalizers before the trim lets SetProcessWorkingSetSize, called
        ' with -1 for both limits, release pages freed by the startup work; the trim is only
        ' called on the NT platform.
        GC.Collect()
        System.GC.WaitForPendingFinalizers()

        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
            SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, -1, -1)
        End If
        ' Application.Run blocks until the context's message loop ends; a NullReferenceException
        ' escaping it is swallowed so the process exits quietly.
        Try
            Application.Run(AppContext)
        Catch ex As NullReferenceException
        End Try
    End Sub
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean

    <DllImport("USER32.DLL")> _
    Private Function BroadcastSystemMessage( _
        ByVal dwFlags As Integer, _
        ByRef pdwRecipients As Integer, _
        ByVal uiMessage As Integer, _
        ByVal wParam As Integer, _
        ByVal lParam As Integer) As Integer
    End Function

    <DllImport("USER32.DLL")> _
    Private Function RegisterWindowMessage(ByVal pString As String) As Integer
    End Function

    ''' <summary>
    ''' Returns True when another process already holds the mutex named from this executable's path.
    ''' Backslashes are replaced because a backslash in a kernel object name is reserved for
    ''' namespaces, so C:\Apps\a.exe becomes C:_Apps_a.exe. The same name registers the window
    ''' message, so every copy of the same executable gets the same MessageId.
    ''' </summary>
    Private Function PrevInstance() As Boolean
        myUniqueIdentifier = Application.ExecutablePath.Replace("\", "_")
        myMutex = New Threading.Mutex(False, myUniqueIdentifier)

        ' Create Message Id
        MessageId = RegisterWindowMessage(myUniqueIdentifier)
        Return Not myMutex.WaitOne(1, True)
    End Function

    ''' <summary>
    ''' Scans the uninstall registry subkeys for a name beginning with "Mozilla Firefox" and returns
    ''' True on the first match; an IOException while reading gives False.
    ''' </summary>
    Function FirefoxInstalled() As Boolean
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall", False)
            Dim ak As String() = key.GetSubKeyNames()
            Dim found As Boolean = False

            For Each keyName As String In ak
                If keyName.StartsWith("Mozilla Firefox") Then
                    found = True
                    Exit For
                End If
            Next

            key.Close()
            Return found
        Catch ex As IOException
            Return False
        End Try
    End Function


    <DllImport("mxid.dll")> _
    Public Sub MID_R(ByVal userid As String, ByVal licencekey As String) 'no return
    End Sub

    <DllImport("mxid.dll")> _
    Public Sub SetHardware(ByVal HDD As Integer, ByVal CPU As Integer, ByVal BIOS As Integer) 'no return
    End Sub

    <DllImport("mxid.dll")> _
    Public Function GetMachineID() As String
    End Function

    <DllImport("gdi32.dll")> _
    Public Function GetDeviceCaps( _
        ByVal hDC As IntPtr, _
        ByVal nIndex As Integer) As Integer
    End Function

    Public Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As IntPtr
    Public Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As IntPtr) As Long
End Module

''' <summary>
''' Application context that keeps the message loop alive around a replaceable MainForm and owns the
''' tray icon; Main creates the global instance and passes it to Application.Run.
''' </summary>
Public Class MyAppContext
    Inherits System.Windows.Forms.ApplicationContext

    Public Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Private WithEvents _ni As New NotifyIcon
    Enum icoType
        MAIN_APP
        SOLID
        ANI
    End Enum

    '-------------------------------------
    'Application Icon Tray Area Functions
    '-------------------------------------

    Private _res As New cResources

    ''' <summary>
    ''' _icoType drives both updateIcon and the animation loop; changing it away from ANI is what
    ''' makes the animation thread leave its loop.
    ''' </summary>
    Private _icoType As icoType = icoType.MAIN_APP
    Private _icoName As String
    ''' <summary>
    ''' _icoFrames and _waitframe hold the frame count and the current 1-based frame of the animated
    ''' icon.
    ''' </summary>
    Private _icoFrames As Integer
    Private _waitframe As Integer
    Private _aniThread As Threading.Thread
    Private _myForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Runs on _aniThread. Every 250 ms it advances the frame and loads "tray_" + name + frame;
    ''' after the last frame the counter resets to 0, so the next pass loads frame 1. With 3 frames
    ''' the sequence is 1 (set by updateIcon), 2, 3, 1, 2 and so on. A failed icon load ends the
    ''' loop.
    ''' </summary>
    Private Sub animateIcon()
        While _icoType = icoType.ANI
            Threading.Thread.Sleep(250)
            _waitframe = _waitframe + 1
            Try
                _ni.Icon = _res.GetIcon("tray_" + _icoName + CStr(_waitframe))
            Catch
                Exit While
            End Try
            If _waitframe >= _icoFrames Then
                _waitframe = 0
            End If
        End While
    End Sub

    ''' <summary>
    ''' No id selects the default icon, an id with frames above 0 animates, and an id alone gives a
    ''' still icon; frames defaults to 0, since Nothing for an Integer is 0.
    ''' </summary>
    Public Sub setIcon(Optional ByVal id As String = Nothing, Optional ByVal frames As Integer = Nothing)
        If id Is Nothing Then
            _icoType = icoType.MAIN_APP
            _icoName = Nothing
        ElseIf frames > 0 Then
            _icoType = icoType.ANI
            _icoName = id
            _icoFrames = frames
        Else
            _icoType = icoType.SOLID
            _icoName = id
        End If
        updateIcon()
    End Sub

    Public ReadOnly Property appIcon() As NotifyIcon
        Get
            Return _ni
        End Get
    End Property

    ''' <summary>
    ''' For ANI the first frame is shown at once and a thread starts only if none exists, so calling
    ''' again with another name just restarts at frame 1 on the same thread.
    ''' </summary>
    Private Sub updateIcon()
        Select Case _icoType
            Case icoType.ANI
                _ni.Icon = _res.GetIcon("tray_" + _icoName + "1")
                _waitframe = 1
                If _aniThread Is Nothing Then
                    _aniThread = New Threading.Thread(AddressOf animateIcon)
                    _aniThread.Start()
                End If
            Case icoType.MAIN_APP
                ' Join returns because setIcon already changed _icoType, so the loop exits after
                ' its current sleep of at most 250 ms; joining before the type changed would wait
                ' indefinitely.
                If Not _aniThread Is Nothing Then _aniThread.Join()
                _aniThread = Nothing
                _ni.Icon = _res.GetIcon("tray_default")
            Case icoType.SOLID
                If Not _aniThread Is Nothing Then _aniThread.Join()
                _aniThread = Nothing
                _ni.Icon = _res.GetIcon("tray_" + _icoName)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the one-item tray menu whose Exit item ends the loop, and hooks ApplicationExit so
    ''' the icon is disposed when the application exits.
    ''' </summary>
    Public Sub New()
        _defCM = New ContextMenu
        _defMenuItem = New MenuItem("E&xit")
        _defCM.MenuItems.Add(_defMenuItem)
        _ni.ContextMenu = _defCM
        _ni.Text = Application.ProductName

        AddHandler _defMenuItem.Click, AddressOf Me.exitClicked
        ' Kill icon when thread closes
        AddHandler Application.ApplicationExit, AddressOf Me.killIcon
    End Sub

    ''' <summary>
    ''' The icon becomes visible only here; before this call it exists but is hidden.
    ''' </summary>
    Public Sub showIcon()
        updateIcon()
        _ni.Visible = True
    End Sub


    '----------------------------------
    ' Application Window Switch Helpers
    '----------------------------------

    Public Sub SwitchTo(ByVal NewForm As System.Windows.Forms.Form, Optional ByVal forceVis As Boolean = False)
        ' MainForm is reassigned before the old form closes because ApplicationContext ends its
        ' message loop when its current MainForm closes. The old form is hidden first so the two
        ' forms are never shown together, and forceVis restores a hidden or minimized new form.
        Dim oldForm = MainForm
        MainForm = NewForm
        oldForm.Visible = False
        NewForm.Show()
        oldForm.Close()
        If forceVis Then
            MainForm.Visible = True
            MainForm.WindowState = FormWindowState.Normal
        End If
    End Sub

    ' System Tray event handlers

    Private _defCM As ContextMenu
    Private _defMenuItem As MenuItem

    ''' <summary>
    ''' Disposing the icon removes it from the tray before ExitThread ends the context's loop.
    ''' </summary>
    Private Sub exitClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        _ni.Dispose()
        Application.ExitThread()
    End Sub

    ''' <summary>
    ''' Re-raises the tray double-click as this context's DoubleClick event, so code holding the
    ''' WithEvents AppContext can handle it.
    ''' </summary>
    Private Sub dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ni.DoubleClick
        RaiseEvent DoubleClick(sender, e)
    End Sub

    Public Sub killIcon(ByVal sender As Object, ByVal e As System.EventArgs)
        _ni.Dispose()
    End Sub

End Class
