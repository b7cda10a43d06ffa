Imports System.Management
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

''' <summary>
''' Exception thrown by GetPage when a request fails. Callers read the failure text from
''' orignalError, and GetPage's retry dialog shows that same text.
''' </summary>
Public Class connectError
    Inherits Exception
    Public orignalError As String
    Public Sub New(ByVal message As String)
        orignalError = message
    End Sub
End Class

Public Class AppAPI

    ''' <summary>
    ''' Base address for every API call. The two-argument If falls back to the built-in address only
    ''' when the ACESHREDDER_API_URL environment variable is unset, which means Nothing.
    ''' </summary>
    Dim API_URL As String = If(Environment.GetEnvironmentVariable("ACESHREDDER_API_URL"), "http://api.example")
    ''' <summary>
    ''' Timeout in milliseconds for each HttpWebRequest in GetPage. It is Shared, so every instance
    ''' uses the same value.
    ''' </summary>
    Shared API_TIMEOUT As Integer = 8500
    ''' <summary>
    ''' Locking code that the constructor builds as MB_ID-InstallDate-DriveSerial. GetPage sends it
    ''' as hcode with every request, and HDDSerial exposes it.
    ''' </summary>
    Dim m_hddserial As String
    ''' <summary>
    ''' Holds the C: volume serial. When it is not Nothing, GetPage also posts it as xhcode.
    ''' </summary>
    Dim m_xhddserial As String ' Only used for serial switching
    ''' <summary>
    ''' Product key, sent as key by AuthorizeStauts. ProductKey and SetKey set it, and so do
    ''' ActiveTrialKey and GetTrialKey from the server's KEY field.
    ''' </summary>
    Dim m_serial As String

    ''' <summary>
    ''' Public IP and country code from the server's IP and CC fields. They are filled only on an
    ''' AUTHORIZED reply to AuthorizeStauts or SetKey.
    ''' </summary>
    Dim m_publicIP As String
    Dim m_publicIPCC As String

    ''' <summary>
    ''' True from the constructor until a server DEMO field replaces it. SetKey clears it when a key
    ''' is authorized.
    ''' </summary>
    Dim m_demo As Boolean
    ''' <summary>
    ''' Seconds of trial left, taken from the ZTIME field. Each timer tick subtracts one.
    ''' </summary>
    Dim m_demoTimeout As Integer

    ''' <summary>
    ''' Version of the calling assembly, posted as ver with every request.
    ''' </summary>
    Dim m_ver As String = Reflection.Assembly.GetCallingAssembly().GetName().Version.ToString

    ''' <summary>
    ''' Created only by AuthorizeStauts for an authorized demo reply. Its 1000 ms interval makes
    ''' each Tick take one second off m_demoTimeout.
    ''' </summary>
    Private WithEvents m_zTimer As Timer
    Private Sub zTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_zTimer.Tick
        m_demoTimeout -= 1
        ' The timer is disabled before the modal prompt so that no further ticks run this block
        ' again while the prompt is open.
        If m_demoTimeout <= 0 Then
            m_zTimer.Enabled = False
            AppContext.MainForm.Visible = False
            Dim iTrial As Integer = MsgBox("Your Trial Period Has Expired. Would you like to visit our website where you can purchase a full version of " & Application.ProductName & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Trial Expired!")
            If iTrial = MsgBoxResult.Yes Then
                ' Navigate to store
                Dim sStoreURL As String = "http://www.store.example/order.shtml"
                ' A failure to open the browser is ignored, because the application exits either
                ' way.
                Try
                    Process.Start(sStoreURL)
                Catch
                End Try
            End If
            ' Reached whatever the user answered, so an expired trial always ends the application.
            Application.Exit()
        End If
    End Sub

    ' Gets a drive serial number
    Private Declare Function GetVolumeInformation Lib "kernel32.dll" Alias "GetVolumeInformation" (ByVal PathName As String, ByVal VolumeNameBuffer As System.Text.StringBuilder, ByVal VolumeNameSize As Integer, ByRef VolumeSerialNumber As UInteger, ByRef MaximumComponentLength As Integer, ByRef FileSystemFlags As Integer, ByVal FileSystemNameBuffer As System.Text.StringBuilder, ByVal FileSystemNameSize As Integer) As Boolean
    ''' <summary>
    ''' Appends the root suffix to the letter and asks GetVolumeInformation for the volume's 32-bit
    ''' serial number. Only the serial is used; the label, flags and file-system buffers are
    ''' discarded.
    ''' </summary>
    Private Function GetVolumeSerial(ByVal driveLetter As String) As String
        Dim MaximumComponentLength As Integer
        Dim VolumeSerialNumber As UInteger
        Dim FileSystemFlags As Integer
        Dim nVolumeLabel As New System.Text.StringBuilder(256)
        Dim nNTFSString As New System.Text.StringBuilder(256)

        driveLetter = driveLetter & ":\\"
        Dim OK As Boolean
        OK = GetVolumeInformation(driveLetter, nVolumeLabel, 256, VolumeSerialNumber, MaximumComponentLength, FileSystemFlags, nNTFSString, 256)

        ' Widening to Int64 keeps serials above the Int32 range positive before Hex. For example,
        ' 4294967295 gives "FFFFFFFF" and 305419896 gives "12345678".
        Return Hex(Convert.ToInt64(VolumeSerialNumber))
    End Function

    ''' <summary>
    ''' Reads the Win32_BaseBoard instances through WMI and hashes their identifying properties with
    ''' SHA1. Any exception, including a WMI failure, yields "".
    ''' </summary>
    Private Function MB_ID() As String
        Dim res As String
        Try
            Dim riginfoClass As ManagementClass = New ManagementClass("Win32_BaseBoard")
            Dim moc As ManagementObjectCollection = riginfoClass.GetInstances()
            Dim mob As ManagementObjectCollection.ManagementObjectEnumerator = moc.GetEnumerator
            res = ""
            While mob.MoveNext()
                Dim riginfomo As ManagementObject = mob.Current
                ' res is reassigned on each pass, not appended to, so only the last board
                ' instance's seven properties reach the hash.
                res = riginfomo("Manufacturer") & riginfomo("Model")
                res = res & riginfomo("Name") & riginfomo("PartNumber")
                res = res & riginfomo("Product") & riginfomo("SerialNumber") & riginfomo("Version")
            End While
            ' The hash is computed even when the loop found no boards and res is still "".
            res = SimpleHash.ComputeHash(res, "SHA1")
        Catch
            res = ""
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Reads Windows' InstallDate value read-only and returns it in hex. This call is not wrapped
    ''' in Try, so an exception here leaves the constructor. A missing value becomes CInt(Nothing) =
    ''' 0, giving "0".
    ''' </summary>
    Private Function installTime() As String
        Dim objRegSubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False)
        Dim installDate As Object = objRegSubKey.GetValue("InstallDate")
        objRegSubKey.Close()
        Return Hex(CInt(installDate))
    End Function

    Public Sub New()
        Dim MB_ID As String = Me.MB_ID
        Dim OS_InstallDate As String = Me.installTime
        Dim OSDriveSerial As String
        OSDriveSerial = Nothing
        ' The drive serial is read only on NT-family systems. Otherwise it stays Nothing,
        ' concatenates as empty and leaves a trailing "-", as in "ABC-5A1B2C3D-".
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            ' Get serial for OS drive
            Try
                ' Also kept in m_xhddserial so that GetPage can send it on its own as xhcode.
                m_xhddserial = GetVolumeSerial("C")
                OSDriveSerial = m_xhddserial
            Catch
            End Try
        End If

        m_hddserial = MB_ID & "-" & OS_InstallDate & "-" & OSDriveSerial
        ' Matches only when all three parts are empty or Nothing. If any part is present, the code
        ' is used as it is.
        If m_hddserial = "--" Then
            MsgBox(Application.ProductName & " was unable to generate a locking code. Please contact support.", MsgBoxStyle.Critical, Application.ProductName)
            End
        End If
        ' Demo mode is assumed until a server reply says otherwise.
        m_demo = True


    End Sub

    'Function called to provide the text of a webpage from the specified url.
    Public Function GetPage(ByVal webAddress As String, ByVal postData As String, Optional ByVal retryAlert As Boolean = True) As String
        Dim webPageReader As StreamReader
        Dim strMsg As String = Nothing
        Dim writeStram As StreamWriter
        Dim request As HttpWebRequest
        Dim response As WebResponse
        Dim postError As WebException
        ' Every request carries the version, the locking code and PRODUCT_ID after the caller's
        ' form fields, so callers pass only their command and key.
        postData = postData & "&ver=" & m_ver & "&hcode=" & m_hddserial & "&product=" & PRODUCT_ID
        ' Appply extra data
        If m_xhddserial IsNot Nothing Then
            postData = postData & "&xhcode=" & m_xhddserial
        End If

        Dim errorCount As Integer
        ' This loop repeats only after the user chooses Retry in the connection dialog. Otherwise
        ' GetPage either returns the page text or throws.
        While True
            Try
                ' A single failed attempt already sets errorCount to 1, and the Finally block then
                ' throws connectError. So each pass here makes one attempt before the retry
                ' dialog.
                While errorCount < 3
                    'Build the request and post the data
                    Try
                        request = HttpWebRequest.Create(webAddress)
                        request.KeepAlive = False
                        request.Timeout = API_TIMEOUT
                        ' A WebProxy with no address sends the request directly instead of through
                        ' the system's default proxy.
                        request.Proxy = New WebProxy
                        request.AllowAutoRedirect = True
                        ' HTTP/1.0 with KeepAlive off gives every request its own connection.
                        request.ProtocolVersion = net.HttpVersion.Version10
                        request.UserAgent = "Mozilla/3.0 (compatible; My Browser/1.0)"
                        request.Method = "POST"
                        request.ContentType = "application/x-www-form-urlencoded"
                        ' The + 2 accounts for the vbCrLf written below. Length counts characters,
                        ' so it matches the bytes sent only while postData is single-byte in the
                        ' writer's UTF-8 encoding.
                        request.ContentLength = postData.Length + 2
                        writeStram = New StreamWriter(request.GetRequestStream)
                        writeStram.Write(postData & vbCrLf)
                        ' The request stream must be closed before GetResponse, or the request is
                        ' not complete.
                        writeStram.Close()

                        'Get the response from the server and pass the result to the webPageReader object.
                        'The page is then returned to the User.
                        response = request.GetResponse()
                        webPageReader = New StreamReader(response.GetResponseStream())
                        ' The count is reset before returning because Finally also runs on the
                        ' Return path. A nonzero count there would turn a success into a
                        ' connectError.
                        errorCount = 0
                        ' The response is closed once read: each one left open holds one of the
                        ' few connections allowed to the server, and later requests time out.
                        Using response
                            Return webPageReader.ReadToEnd()
                        End Using
                    Catch postError
                        ' Only WebException is caught here, since postError is declared as one.
                        ' Other exceptions skip the retry logic, and with errorCount still 0 they
                        ' propagate unchanged.
                        strMsg = postError.Message
                        errorCount = errorCount + 1
                    Finally
                        If errorCount > 0 Then
                            Throw New connectError(strMsg)
                        End If

                    End Try
                End While
            Catch ex As connectError
                ' With retryAlert False, the failure goes straight to the caller and no dialog is
                ' shown.
                If Not retryAlert Then
                    Throw
                End If
                Dim aMsg As New connectionError
                aMsg.lblErrorType.Text = ex.orignalError
                ' The dialog shows the failure text. Only a Retry result loops again; any other
                ' result rethrows the connectError.
                Dim theResult As DialogResult = aMsg.ShowDialog()
                If theResult <> DialogResult.Retry Then
                    Throw
                End If
                errorCount = 0
            End Try
        End While


    End Function

    ''' <summary>
    ''' Reads one field from a reply made of "NAME: value" lines. Multiline lets $ match at each
    ''' line end. For example, "STATUS: 1" gives "1". Only the first match is used, and a missing
    ''' field returns Nothing. param goes into the pattern unescaped.
    ''' </summary>
    Private Function paramFilter(ByVal param As String, ByVal res As String) As String
        Dim re As New Regex(param & ": +(.*?)$", RegexOptions.Multiline)
        Dim m As Match = re.Match(res)
        If (m.Success) Then
            Return m.Groups(1).Value
        Else
            Return Nothing
        End If
    End Function

    Public ReadOnly Property HDDSerial() As String
        Get
            Return m_hddserial
        End Get
    End Property
    ''' <summary>
    ''' Numeric STATUS codes from the server. ActiveTrialKey treats RESPONCE as success, and the
    ''' other commands treat AUTHORIZED as success.
    ''' </summary>
    Enum AuthStatus As Integer
        AUTHORIZED = 1
        FAILED = 0
        FAILED_HDD_KEY = -1
        FAILED_SERIAL = -2
        FRAUD = -3
        DEMO_EXPIRED = -4

        RESPONCE = 2
        NO_MORE_IPS = 3
    End Enum

    Public ReadOnly Property DemoMode() As Boolean
        Get
            Return m_demo
        End Get
    End Property

    Public ReadOnly Property PublicIP() As String
        Get
            Return m_publicIP
        End Get
    End Property
    Public ReadOnly Property PublicIPCountryCode() As String
        Get
            Return m_publicIPCC
        End Get
    End Property

    Public Enum PremiumStatus As Integer
        NO_STATE = 0
        TRIAL
        TRIAL_EXPIRED
        ACTIVE
        PAST_DUE
        SUSPENDED
        NO_ACCOUNT
        CANCELED
    End Enum

    Public Property ProductKey() As String
        Set(ByVal key As String)
            m_serial = key
        End Set
        Get
            Return m_serial
        End Get
    End Property
    ''' <summary>
    ''' Rounds partial days up. For example, 90000 s gives 1 + 1 = 2, 86400 s gives 1, and 0 gives
    ''' 0.
    ''' </summary>
    Public ReadOnly Property DemoDaysRemaing() As Integer
        Get
            Return (m_demoTimeout \ 86400) + If(m_demoTimeout Mod 86400 > 0, 1, 0)
        End Get
    End Property
    ''' <summary>
    ''' Minutes are rounded up when seconds are left over. For example, 90061 s is 1 day, 1 hour, 1
    ''' minute and 1 second, which gives "1 Days, 1 Hours, 2 Minutes".
    ''' </summary>
    Public ReadOnly Property DemoTimeStr() As String
        Get
            Dim days As Integer = m_demoTimeout \ 86400

            Dim Secs As Integer = m_demoTimeout Mod 60

            Dim mins As Integer = (m_demoTimeout \ 60) Mod 60
            Dim hours As Integer = (m_demoTimeout \ 3600) Mod 24

            If Secs > 0 Then
                mins = (mins + 1) Mod 60
            End If
            Return days & " Days, " & hours & " Hours, " & mins & " Minutes"
        End Get
    End Property

    ''' <summary>
    ''' Checks the current key with cmd=auth. On a connectError it calls Application.Exit, which
    ''' returns, so the function falls through and returns 0, which is FAILED.
    ''' </summary>
    Public Function AuthorizeStauts() As AuthStatus
        Try
            ' First lets get the page
            Dim PageText As String = GetPage(API_URL, "cmd=auth&key=" & m_serial)
            ' Lets get the status
            Dim status As AuthStatus = Int(paramFilter("STATUS", PageText))
            ' The DEMO text converts implicitly to Boolean. A missing field, which is Nothing,
            ' gives False.
            m_demo = paramFilter("DEMO", PageText)
            If status = AuthStatus.AUTHORIZED Then

                ' Only an authorized demo starts the one-second countdown, from the ZTIME seconds.
                If Me.m_demo Then
                    m_demoTimeout = Int(paramFilter("ZTIME", PageText))
                    m_zTimer = New Timer
                    m_zTimer.Interval = 1000
                    m_zTimer.Enabled = True
                End If
                m_publicIP = paramFilter("IP", PageText)
                m_publicIPCC = paramFilter("CC", PageText)
            End If

            Return status
        Catch ex As connectError
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Sends cmd=xkey. The DEMO flag is updated whatever the status, but the returned KEY is stored
    ''' only when the status is RESPONCE.
    ''' </summary>
    Public Function ActiveTrialKey() As AuthStatus
        Try
            ' First lets get the page
            Dim PageText As String = GetPage(API_URL, "cmd=xkey")
            ' Lets get the status
            Dim status As AuthStatus = Int(paramFilter("STATUS", PageText))
            m_demo = paramFilter("DEMO", PageText)
            If status = AuthStatus.RESPONCE Then

                m_serial = paramFilter("KEY", PageText)
            End If

            Return status
        Catch ex As connectError
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Sends cmd=key. An AUTHORIZED reply's KEY becomes the current key, and m_demo is left
    ''' unchanged.
    ''' </summary>
    Public Function GetTrialKey() As AuthStatus
        Try
            ' First lets get the page
            Dim PageText As String = GetPage(API_URL, "cmd=key")
            ' Lets get the status
            Dim status As AuthStatus = Int(paramFilter("STATUS", PageText))
            If status = AuthStatus.AUTHORIZED Then

                m_serial = paramFilter("KEY", PageText)
            End If

            Return status
        Catch ex As connectError
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Registers a user-entered key. Only an AUTHORIZED reply stores the key, leaves demo mode and
    ''' records the IP and country code. Otherwise the previous key is kept.
    ''' </summary>
    Public Function SetKey(ByVal key As String) As AuthStatus
        Try
            ' We will use this key
            Dim PageText As String = GetPage(API_URL, "cmd=set&key=" & key)
            Dim status As AuthStatus = Int(paramFilter("STATUS", PageText))

            If status = AuthStatus.AUTHORIZED Then
                m_serial = key
                m_demo = False

                m_publicIP = paramFilter("IP", PageText)
                m_publicIPCC = paramFilter("CC", PageText)
            End If

            Return status
        Catch ex As connectError
            Application.Exit()
        End Try
    End Function
End Class
