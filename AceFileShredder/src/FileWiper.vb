Public Class FileWiper
    ''' <summary>
    ''' Progress, setup and finish callbacks are invoked on the worker thread, and all three must be
    ''' set before FileFolderWipe is called.
    ''' </summary>
    Public Delegate Sub ProgressCallBack(ByVal percentageDone As Double, ByVal currentfile As String, ByVal currentpass As Integer)
    Private cbProgress As ProgressCallBack
    Public Delegate Sub SetupCallBack(ByVal name As String)
    Private cbSetup As SetupCallBack
    Public Delegate Sub FinishCallBack()
    Private cbFinish As FinishCallBack


    Dim iPasses As Integer
    Dim sFiles() As String
    Dim bCngDate As Boolean

    Public Sub SetProgressCallback(ByVal cb As ProgressCallBack)
        cbProgress = cb

    End Sub

    Public Sub SetSetupCallback(ByVal cb As SetupCallBack)
        cbSetup = cb

    End Sub

    Public Sub SetFinishCallback(ByVal cb As FinishCallBack)
        cbFinish = cb
    End Sub

    'wipe a directory by random renaming it to a random title


    ''' <summary>
    ''' Helper: Wipe a folder by moving it to a random folder name (shuffle it)
    ''' </summary>
    ''' <param name="folder">a folder to delete</param>
    Private Sub WipeFolder(ByVal folder As String, Optional ByVal chgCreationDate As Boolean = False, Optional ByVal passes As Integer = 1)
        ' After a cancel no further folder is renamed or deleted.
        If TheClass.ProgressCancel Then Exit Sub

        ' shuffle name of folder
        Dim folderInfo As New System.IO.DirectoryInfo(folder)
        ' Parent is Nothing for a drive root, so the folder must have a parent directory.
        Dim oldParent As String = folderInfo.Parent.FullName
        Dim oldname As String = folderInfo.Name
        Dim newname As String
        ' Retries until the name differs, so the move never targets the folder's own path.
        Do
            newname = GenName(oldname.Length) ' a random name
        Loop While newname = oldname
        ' MoveTo repoints folderInfo at the new path, so the Delete below removes the renamed
        ' folder.
        folderInfo.MoveTo(System.IO.Path.Combine(oldParent, newname))

        ' delete it
        folderInfo.Delete(True)
        Return
    End Sub


    ''' <summary>
    ''' Overwrites files and folders, finally removing them. The work runs on a separate thread.
    ''' </summary>
    ''' <param name="files">array of files/folders to securely remove</param>
    ''' <param name="chgCreationDate">change file creation, write and access date?</param>
    ''' <param name="passes">number of over writes</param>
    ''' <remarks>Function returns immediatly.</remarks>
    Public Sub FileFolderWipe(ByVal files() As String, Optional ByVal chgCreationDate As Boolean = False, Optional ByVal passes As Integer = 1)

        ' The assignment below makes sFiles refer to the caller's array, so the caller must not
        ' change it while the thread runs.
        ReDim sFiles(UBound(files))
        sFiles = files
        iPasses = passes
        bCngDate = chgCreationDate

        Dim t As System.Threading.Thread

        ' Returns at once; if the thread cannot be started, no callback ever fires.
        Try
            t = New System.Threading.Thread(AddressOf WipeFilesThread)
            t.Start()
        Catch ex As System.Exception
            'a bit cheap for this but its gotta be done
            Return
        End Try

        Return
    End Sub

    Private Sub WipeFilesThread()


        ' Stays False until every item is handled. A cancel from the last run is cleared.
        TheClass.ProgressDone = False
        TheClass.ProgressCancel = False
        Dim x As Integer
        Dim file As String

        ' An item that fails, such as a locked file, is left as it is and the rest are still
        ' handled before ProgressDone = True and the finish callback.
        For x = 0 To sFiles.Length - 1
            Try
                file = sFiles(x)


                cbProgress.Invoke(0, file, 1)

                cbSetup.Invoke(file)
                'OK, actually delete the selected files.  
                If System.IO.Directory.Exists(file) Or System.IO.File.Exists(file) Then

                    ' Order matters: files are overwritten first, subfolders are renamed and
                    ' deleted next, and the root folder goes last.
                    If (System.IO.File.GetAttributes(file) And System.IO.FileAttributes.Directory) = System.IO.FileAttributes.Directory Then
                        'we're deleting a directory with --at least hopefully-- some files in it
                        'do recursive delete of files in this folder, this will kill files but we need to wipe folders
                        RecursiveFilesFolders(file, True, False, bCngDate, iPasses)
                        'try to wipe folders so they cannot be recovered by the NTFS undelete utility
                        RecursiveFilesFolders(file, True, True, bCngDate, iPasses)
                        'finally delete the folder and rename it
                        WipeFolder(file, bCngDate, iPasses)

                        'update the UI and callback to define a function to do this in your own code
                        cbProgress.Invoke(100, file, 1)
                    Else
                        ' we are deleting a file
                        ActuallyWipeFile(file, True, bCngDate, iPasses)
                    End If

                End If
            Catch ex As System.Exception

            End Try
        Next
        TheClass.ProgressPercent = 100
        TheClass.ProgressDone = True
        cbFinish.Invoke()


    End Sub
    ''' <summary>
    ''' Register application for right-clicks.  This function must be called in Elevated
    ''' mode in Vista.
    ''' </summary>
    Public Shared Sub RegisterContextMenu()
        Try

            ' Any failure here shows the administrator message, whatever the actual cause.
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("*\shell\WipeFile")
            key.SetValue(Nothing, "Shred With Ace File Shredder")
            Dim cmd As String = String.Format("""{0}"" ""%L""", Application.ExecutablePath)
            key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("*\\shell\\WipeFile\\command")
            key.SetValue(Nothing, cmd)
            ' Writes a fixed class identifier as the default value of the shared "Open With" key.
            key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("*\\shell\\Open With\\command")
            key.SetValue(Nothing, "{09799AFB-AD67-11d1-ABCD-00C04FC30936}")

            'do folders separately
            key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Folder\shell\WipeFile")
            key.SetValue(Nothing, "Shred Folder With Ace File Shredder")
            cmd = String.Format("""{0}"" ""%L""", Application.ExecutablePath)
            key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Folder\\shell\\WipeFile\\command")
            key.SetValue(Nothing, cmd)
        Catch ex As Exception
            MsgBox("You must be an Administrator to use this feature.", , "Unable to write to registry")
        End Try
    End Sub

    ''' <summary>
    ''' Unregister application for right-clicks
    ''' </summary>
    Public Shared Sub UnregisterContextMenu()
        Try

            ' Each call deletes the whole subtree, including anything else stored under these
            ' keys.
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("*\shell\WipeFile")
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("*\shell\Open With")
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("Folder\shell\WipeFile")

        Catch ex As Exception
            MsgBox("You must be an Administrator to use this feature.", , "Unable to write to registry")

        End Try
    End Sub

    ''' <summary>
    ''' Helper: Generate a random name so that we may rename folders and files
    ''' </summary>
    ''' <param name="size">size of name to generate</param>
    ''' <returns>string containing random name</returns>
    Private Function GenName(ByVal size As Integer) As String
        ' A new Random is seeded from the clock, so calls in quick succession can return the same
        ' name.
        Dim r As New Random
        ' VB arrays are declared by upper bound, so after this decrement the name still has the
        ' requested length. A size of 0 gives an empty string.
        size -= 1
        Dim data(size) As Byte
        For i As Integer = 0 To size
            'draw from a-z lowercase set
            data(i) = Convert.ToByte(r.Next(97, 122))
        Next

        Return System.Text.ASCIIEncoding.ASCII.GetString(data)
    End Function
    ''' <summary>
    ''' Recursively delete files and optionally wipe folders within a directory
    ''' </summary>
    ''' <param name="sourceDir">desired folder to recurse</param>
    ''' <param name="fRecursive">descend into subfolders?</param>
    ''' <param name="eraseFolders">are we erasing folders or files?</param>
    ''' <param name="chgCreationDate">change file creation, write and access date?</param>
    ''' <param name="passes">number of over writes</param>
    ''' <remarks>File are overwritten, but because folders cannot be overwritten
    ''' the filenames are overwritten instead</remarks>
    Private Sub RecursiveFilesFolders(ByVal sourceDir As String, ByVal fRecursive As Boolean, _
                                    ByVal eraseFolders As Boolean, _
                                    Optional ByVal chgCreationDate As Boolean = False, _
                                    Optional ByVal passes As Integer = 1)
        Dim flIterator As String

        Dim fi As System.IO.DirectoryInfo

        'we do something unorthodox-- instead of overwriting folders
        'which cannot be accessed directly, we rename them instead
        'do we have a trailing slash on the source dir?
        If Not sourceDir.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            'pad out the source dir so we can access files in it.
            sourceDir += System.IO.Path.DirectorySeparatorChar
        End If

        'do recursive delete
        If fRecursive And System.IO.Directory.Exists(sourceDir) Then
            ' The folder list is read once, before any subfolder is renamed.
            For Each flIterator In System.IO.Directory.GetDirectories(sourceDir)
                fi = New System.IO.DirectoryInfo(flIterator)
                If eraseFolders Then
                    WipeFolder(flIterator, chgCreationDate, passes)

                End If
                'recursive calling
                RecursiveFilesFolders(fi.FullName, fRecursive, eraseFolders)
                fi = Nothing
            Next
        End If

        'delete files
        If System.IO.Directory.Exists(sourceDir) Then
            Dim fname As String
            For Each fname In System.IO.Directory.GetFiles(sourceDir)
                Dim fileinfo As New System.IO.FileInfo(fname)
                ActuallyWipeFile(fileinfo.FullName, True, chgCreationDate, passes)
                fileinfo = Nothing

            Next

        End If

    End Sub
    ''' <summary>
    ''' Helper: actually overwrites a file and calls the callback (delegate procedure call)
    ''' </summary>
    ''' <param name="sFile">single file to wipe</param>
    ''' <param name="fRecursive">vestige: ignored</param>
    ''' <param name="chgCreationDate">change file creation, write and access date?</param>
    ''' <param name="passes">number of overwrites</param>
    Private Sub ActuallyWipeFile(ByVal sFile As String, ByVal fRecursive As Boolean, Optional ByVal chgCreationDate As Boolean = False, Optional ByVal passes As Integer = 1)
        Dim fr As System.IO.FileStream
        Dim fw As System.IO.FileStream
        Dim fi As System.IO.FileInfo

        Dim randomNumber As Double
        Dim oldParent As String

        'random data stream generator
        Dim rnd As New Random
        Dim rnd2 As Random

        'data buffers for actual overwrite
        Dim ch() As Byte
        Dim ch_ulen As Integer
        Dim total_read As Long
        Dim total_size As Long
        Dim i As Integer
        Dim percentDone As Double
        Dim iPercentDone As Integer

        'change creation dates randomly
        Dim r As Integer
        Dim s As Integer
        Dim t As TimeSpan

        Const INTWIPE_CHUNK As Integer = 7

        ' After a cancel no further file is touched.
        If TheClass.ProgressCancel Then Exit Sub
        'go through and overwrite the file(s)
        For i = 1 To iPasses
            'Open the file for writing
            'get the size of the file 
            fw = New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.None)
            total_size = fw.Length
            fw.Seek(0, IO.SeekOrigin.Begin)
            total_read = 0
            ' A zero-byte file skips overwriting but is still renamed and deleted.
            While total_size > 0
                'This is just legacy code, the original S.O. from which this code
                'is derived was two small files overwrited with a simple pattern
                'I have hard-coded this to 8 so we overrite 8 bytes at a time
                ch_ulen = INTWIPE_CHUNK
                ' Example for a 20-byte file: two full chunks of 8 bytes, then ch_ulen = 20 - 16 -
                ' 1 = 3, which writes the last 4 bytes.
                If (total_read + ch_ulen + 1) > total_size Then
                    ch_ulen = Convert.ToInt32(total_size - total_read) - 1
                End If
                ReDim ch(ch_ulen)

                'generate a random stream
                For f As Integer = 0 To ch_ulen
                    ' Each byte falls between 0 and 254.
                    ch(f) = Convert.ToByte(rnd.Next(0, 255))
                Next

                'Do the write
                fw.Write(ch, 0, ch_ulen + 1)
                total_read += ch_ulen + 1

                'calc % done
                'percentDone = sum of current pass, and a theoretical % of sum for a future pass
                percentDone = (total_read * 100.0) / total_size / iPasses + ((i - 1) * 100.0 / iPasses)

                'incase our calculations are off
                iPercentDone = Int(percentDone)

                'update the UI with current progress
                cbProgress.Invoke(iPercentDone, sFile, i)

                'decide whether to cancel
                If TheClass.ProgressCancel = True Then
                    fw.Flush()
                    fw.Close()
                    Exit Sub
                End If

                'do we have enough for another chunk
                If ch_ulen < INTWIPE_CHUNK Then
                    Exit While
                End If
            End While
            'Flush and close the file
            fw.Flush()
            fw.Close()
        Next

        'kill the open file handle
        fr = New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)

        fr.Flush()
        fr.Close()

        'give the VM a chance to clean up the streams
        Threading.Thread.Sleep(1000)

        'we opened the file while running but started in admin mode, or started the program in standard mode
        'but needed to alter the users directory files.
        If Not System.IO.File.Exists(sFile) Then Exit Sub

        'get a handle to the fileinfo that we shall soon modify.
        fi = New System.IO.FileInfo(sFile)

        'change the creation date of the file, if necessary
        If bCngDate Then
            ' Shifts all three timestamps back by the same span: 0 to 364 days plus 0 to 22 hours.
            ' For example, r = 10 and s = 5 gives 10 days 5 hours.
            r = rnd.Next(0, 365)
            s = rnd.Next(0, 23)
            t = New TimeSpan(r, s, 0, 0)
            fi.CreationTime = fi.CreationTime.Subtract(t)
            fi.LastAccessTime = fi.LastAccessTime.Subtract(t)
            fi.LastWriteTime = fi.LastWriteTime.Subtract(t)
        End If


        'Extract everything but the filename from FullName, from this we can apply the randomly generated name.
        If InStr(sFile, fi.Name) > 2 Then
            ' Keeps the trailing separator, so "C:\a\b.txt" gives "C:\a\".
            oldParent = Mid$(sFile, 1, Len(sFile) - Len(fi.Name))
        End If

        'generate a random number 
        rnd2 = New Random
        ' The value runs from 0 to 999,999,999. Seven copies of 123 give "123123123123123123123".
        randomNumber = rnd2.Next(0, 1000000000)

        ' Rename the file name to zeros, then to a random number
        ' Note: this is presently a non-recursive function -- it won't descend into folders
        ' we could do that below by calling an internal function.
        fi.MoveTo(oldParent + "000000000000000000000000000000000000000000000000000000000000000000000000000000000000000")
        fi.MoveTo(oldParent & randomNumber & randomNumber & randomNumber & randomNumber & randomNumber & randomNumber & randomNumber)
        'delete the file
        fi.Delete()

    End Sub


End Class
