Imports System
Imports System.IO
Imports System.Windows.Forms
Imports Rebex
Imports Rebex.Net

Partial Public Class Login
    Inherits System.Windows.Forms.Form

#Region " API routines "
    ''' <summary>
    ''' Mirrors the Win32 ShowWindow command codes, so Maximize and ShowMaximized both carry 3 and
    ''' converting the value 3 back to a name can give either one.
    ''' </summary>
    Public Enum ShowWindowCommands
        Hide = 0
        Normal = 1
        ShowMinimized = 2
        Maximize = 3
        ShowMaximized = 3
        ShowNoActivate = 4
        Show = 5
        Minimize = 6
        ShowMinNoActive = 7
        ShowNA = 8
        Restore = 9
        ShowDefault = 10
        ForceMinimize = 11
    End Enum

#End Region


#Region " FTP calls "


    ''' <summary>
    ''' Scans \My Documents for pending files, connects over SFTP only if at least one exists, then
    ''' uploads each file group and deletes every local file whose upload verifies. Afterwards it
    ''' removes numbered subfolders that no longer hold Upload*.csv files and refreshes the queue
    ''' count.
    ''' </summary>
    Private Sub UploadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadButton.Click


        ' DoEvents calls inside this handler pump messages, so the buttons are disabled first to
        ' stop a second click from re-entering mid-upload; every exit path turns them back on.
        AllButtonsOff()

        ' Declared outside the Try so the outer Catch can still reach the object to disconnect and
        ' dispose it; the IsNot Nothing test there covers a failure raised before construction.
        Dim ftp As Sftp = Nothing
        Try
            txtlog.Text = ""
            ShowCheck.Focus()

            UploadButton.Enabled = False
            ' All work runs on the UI thread, so DoEvents is what lets the label changes repaint
            ' before the next blocking call.
            Application.DoEvents()
            lblState.Visible = True
            lblState.Text = "Opening FTP"
            Application.DoEvents()

            ftp = New Sftp()

            lblState.Visible = True
            lblState.Text = "Connecting to Server"
            Application.DoEvents()
            ' A failed clock sync only changes the label text and does not stop the upload.
            SyncTime()

            ' The flag turns True as soon as any group has at least one file; each loop below only
            ' tests for a non-empty array and leaves at its first element.
            Dim bFilesToTransmit As Boolean = False
            Dim dir_Images As DirectoryInfo
            dir_Images = New DirectoryInfo("\My Documents")
            Dim fileInfo_Images() As FileInfo
            ' These arrays are kept and reused by the upload loops further down, so a file that
            ' appears after this scan is not sent in this run.
            fileInfo_Images = dir_Images.GetFiles("*.jpg")
            If bFilesToTransmit = False Then
                Try
                    For Each fInfo As FileInfo In fileInfo_Images
                        bFilesToTransmit = True
                        Exit For
                    Next
                Catch ex As Exception

                End Try
            End If


            Dim dirInfoQ As DirectoryInfo
            dirInfoQ = New DirectoryInfo("\My Documents")
            Dim FilesQ() As FileInfo
            ' Queue files are collected here but uploaded only after all the image and report
            ' groups.
            FilesQ = dirInfoQ.GetFiles("UploadQueue*.csv")

            If bFilesToTransmit = False Then
                Try
                    For Each fInfo As FileInfo In FilesQ
                        bFilesToTransmit = True
                        Exit For
                    Next
                Catch ex As Exception

                End Try
            End If


            Dim dirInfoLog2 As DirectoryInfo
            dirInfoLog2 = New DirectoryInfo("\My Documents")
            Dim filesHTML2() As FileInfo
            filesHTML2 = dirInfoLog2.GetFiles("COC*.html")

            ' The HTML and CSV groups are checked whether or not the flag is already set; they can
            ' only set it to True, so the result is the same.
            Try
                For Each fInfo As FileInfo In filesHTML2
                    bFilesToTransmit = True
                    Exit For
                Next
            Catch ex As Exception
            End Try

            Dim dirInfoLog3 As DirectoryInfo
            dirInfoLog3 = New DirectoryInfo("\My Documents")
            Dim filesHTML3() As FileInfo
            filesHTML3 = dirInfoLog2.GetFiles("VER*.html")

            Try
                For Each fInfo As FileInfo In filesHTML3
                    bFilesToTransmit = True
                    Exit For
                Next
            Catch ex As Exception
            End Try

            Dim dirInfoLog As DirectoryInfo
            dirInfoLog = New DirectoryInfo("\My Documents")
            Dim filesCSV() As FileInfo
            filesCSV = dirInfoLog2.GetFiles("COC*.CSV")


            Try
                For Each fInfo As FileInfo In filesCSV
                    bFilesToTransmit = True
                    Exit For
                Next
            Catch ex As Exception
            End Try

            Dim dirInfoLog4 As DirectoryInfo
            dirInfoLog4 = New DirectoryInfo("\My Documents")
            Dim filesCSV2() As FileInfo
            filesCSV2 = dirInfoLog2.GetFiles("VER*.CSV")


            Try
                For Each fInfo As FileInfo In filesCSV2
                    bFilesToTransmit = True
                    Exit For
                Next
            Catch ex As Exception
            End Try

            ' Numbered subfolders are searched only when nothing was found at the top level,
            ' because finding any file there is already enough to connect.
            If bFilesToTransmit = False Then
                For Each foundFile As String In Directory.GetDirectories("\My Documents")
                    ' GetDirectories returns paths that start with the given path, and "\My
                    ' Documents\" is 14 characters, so Mid from 15 yields the folder name. For
                    ' example, "\My Documents\1234" gives "1234", which passes, and "\My
                    ' Documents\Temp" fails.
                    If IsNumeric(Mid(foundFile, 15)) Then
                        Try
                            Dim dirInfoQ2 As DirectoryInfo
                            dirInfoQ2 = New DirectoryInfo(foundFile)
                            Dim FilesQ2() As FileInfo
                            FilesQ2 = dirInfoQ2.GetFiles("Upload*.csv")

                            If bFilesToTransmit = False Then
                                For Each fInfo2 As FileInfo In FilesQ2
                                    bFilesToTransmit = True
                                    Exit For
                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                    ' One file in any numbered folder is enough, so the folder scan stops there.
                    If bFilesToTransmit = True Then
                        Exit For
                    End If
                Next
            End If


            If bFilesToTransmit = False Then
                ' With nothing to send, only this message is shown; no connection is attempted and
                ' the flow falls through to re-enable the buttons.
                MsgBox("***No File To Transmit***", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "MIVELIA Consulting, Inc.")
            Else

                ' Connection settings are read fresh on each click. The port string is converted
                ' with CInt inside the connect Try, so a non-numeric port is reported as a connect
                ' error.
                Dim server As String = SettingsFTP.GetStringFTP("newFTPServer")
                Dim user As String = SettingsFTP.GetStringFTP("newFTPUser")
                Dim password As String = SettingsFTP.GetStringFTP("newFTPPwd")
                Dim port As String = SettingsFTP.GetStringFTP("newFTPPort")
                Dim ssh As String = SettingsFTP.GetStringFTP("newFTPKey")
                Dim UnitID As String = Settings.GetString("UnitID")

                ' The progress handler is attached once per click and removed on each exit path,
                ' so repeated clicks do not stack duplicate handlers.
                AddHandler ftp.TransferProgress, AddressOf Me.TransferProgress

                Try
                    ftp.Disconnect()

                Catch ex As Exception

                End Try
                Try

                    ftp.Connect(server, CInt(port))
                    ' An empty stored password switches to key authentication from a fixed key
                    ' file path. If that file is missing, the thrown exception is reported through
                    ' the same connect-error message.
                    If password <> "" Then
                        ftp.Login(user, password)
                    Else
                        If System.IO.File.Exists("/rennolor/wtm_privateKey.ppk") Then
                            Dim keyPath As String = "/rennolor/wtm_privateKey.ppk"
                            Dim key As New Rebex.Net.SshPrivateKey(keyPath, "YOUR_KEY_PASSPHRASE")
                            ftp.Login(user, key)
                        Else
                            Throw New Exception("No password or private key available for login")
                        End If

                    End If

                Catch ex As Exception
                    ' Any connect or login failure ends here: after the message box, the session
                    ' is closed and the handler detached, the UI is restored, and the Sub exits
                    ' without reaching the upload loops.
                    MsgBox("FTP connect error " & server & " " & port & " " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "MIVELIA Consulting, Inc.")
                    Try
                        ftp.Disconnect()
                    Catch ex1 As Exception
                    End Try
                    Try
                        RemoveHandler ftp.TransferProgress, AddressOf Me.TransferProgress
                    Catch exp6 As Exception
                    End Try
                    lblState.Visible = False
                    UploadButton.Enabled = True
                    AllButtonsOn()
                    Exit Sub
                End Try

                UpdateStatusBar("Connected")


                For Each fInfo As FileInfo In fileInfo_Images
                    If SendOrderNumberRequests(ftp, fInfo.FullName, "/home/Leadwater/" & UnitID & "/" & fInfo.Name) > 0 Then
                        Dim FullFileNameIn As New FileInfo(fInfo.FullName)
                        If FullFileNameIn.Exists Then
                            FullFileNameIn.Delete()
                        End If
                    Else
                        Exit For
                    End If
                Next
                For Each fInfo As FileInfo In filesHTML2
                    If SendOrderNumberRequests(ftp, fInfo.FullName, "/home/Leadwater/" & UnitID & "/" & fInfo.Name) > 0 Then
                        Dim FullFileNameIn As New FileInfo(fInfo.FullName)
                        If FullFileNameIn.Exists Then
                            FullFileNameIn.Delete()
                        End If
                    Else
                        Exit For
                    End If
                Next
                For Each fInfo As FileInfo In filesHTML3
                    If SendOrderNumberRequests(ftp, fInfo.FullName, "/home/Leadwater/" & UnitID & "/" & fInfo.Name) > 0 Then
                        Dim FullFileNameIn As New FileInfo(fInfo.FullName)
                        If FullFileNameIn.Exists Then
                            FullFileNameIn.Delete()
                        End If
                    Else
                        Exit For
                    End If
                Next
                For Each fInfo As FileInfo In filesCSV
                    If SendOrderNumberRequests(ftp, fInfo.FullName, "/home/Leadwater/" & UnitID & "/" & fInfo.Name) > 0 Then
                        Dim FullFileNameIn As New FileInfo(fInfo.FullName)
                        If FullFileNameIn.Exists Then
                            FullFileNameIn.Delete()
                        End If
                    Else
                        Exit For
                    End If
                Next
                For Each fInfo As FileInfo In filesCSV2
                    If SendOrderNumberRequests(ftp, fInfo.FullName, "/home/Leadwater/" & UnitID & "/" & fInfo.Name) > 0 Then
                        Dim FullFileNameIn As New FileInfo(fInfo.FullName)
                        If FullFileNameIn.Exists Then
                            FullFileNameIn.Delete()
                        End If
                    Else
                        Exit For
                    End If
                Next

                For Each fInfo As FileInfo In FilesQ
                    If SendOrderNumberRequests(ftp, fInfo.FullName, "/home/Leadwater/" & UnitID & "/" & fInfo.Name) > 0 Then
                        Dim FullFileNameIn As New FileInfo(fInfo.FullName)
                        If FullFileNameIn.Exists Then
                            FullFileNameIn.Delete()
                        End If
                    Else
                        Exit For
                    End If
                Next

                ' This pass runs regardless of the earlier flag and uploads Upload*.csv from every
                ' numbered subfolder. An error inside one folder is swallowed so the remaining
                ' folders are still processed.
                For Each foundFile As String In Directory.GetDirectories("\My Documents")
                    If IsNumeric(Mid(foundFile, 15)) Then
                        Try
                            Dim dirInfoQ2 As DirectoryInfo
                            dirInfoQ2 = New DirectoryInfo(foundFile)
                            Dim FilesQ2() As FileInfo
                            FilesQ2 = dirInfoQ2.GetFiles("Upload*.csv")

                            For Each fInfo2 As FileInfo In FilesQ2
                                If SendOrderNumberRequests(ftp, fInfo2.FullName, "/home/Leadwater/" & UnitID & "/" & fInfo2.Name) > 0 Then
                                    Dim FullFileNameIn As New FileInfo(fInfo2.FullName)
                                    If FullFileNameIn.Exists Then
                                        FullFileNameIn.Delete()
                                    End If
                                Else
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception

                        End Try
                        ' The flag is reused here to test whether the folder still holds any
                        ' Upload*.csv file after the uploads. Only a folder left without one is
                        ' passed to the non-recursive Directory.Delete, which fails, silently, if
                        ' other files remain.
                        bFilesToTransmit = False
                        Dim dirInfoQ3 As DirectoryInfo
                        dirInfoQ3 = New DirectoryInfo(foundFile)
                        Dim FilesQ3() As FileInfo
                        FilesQ3 = dirInfoQ3.GetFiles("Upload*.csv")

                        For Each fInfo3 As FileInfo In FilesQ3
                            bFilesToTransmit = True
                            Exit For
                        Next
                        If bFilesToTransmit = False Then
                            Try
                                Directory.Delete(foundFile)
                            Catch exDel As Exception
                            End Try
                        End If
                    End If
                Next

                ' checkQueue is expected to refresh ItemsInQueue. The success box appears only
                ' when Val reads that text as 0, and Val also returns 0 for text that does not
                ' start with a number.
                checkQueue()

                If Val(ItemsInQueue.Text) = 0 Then
                    ' 64 + 1 combines the Information icon with the OK/Cancel buttons.
                    MsgBox("Transfer Successful.", 64 + 1, "MIVELIA Consulting, Inc.")
                End If
                Try
                    ftp.Disconnect()

                Catch EXp1 As Exception
                End Try
                Try
                    RemoveHandler ftp.TransferProgress, AddressOf Me.TransferProgress
                Catch exp5 As Exception
                End Try
                UploadButton.Enabled = True
                lblState.Visible = False
            End If
            lblState.Visible = False
        Catch ex As Exception
            ' Anything not caught by the inner handlers lands here; the session is then closed,
            ' the handler removed and the object disposed, each step ignoring its own errors.
            MsgBox("Untrapped" & vbCrLf & ex.Message)
            If ftp IsNot Nothing Then
                Try
                    ftp.Disconnect()
                Catch exDisc As Exception
                End Try
                Try
                    RemoveHandler ftp.TransferProgress, AddressOf Me.TransferProgress
                    ftp.Dispose()
                Catch exDisp As Exception
                End Try
            End If
            lblState.Visible = False
        End Try
        ' Reached after both the normal path and the outer Catch. The connect-failure path has
        ' already called this before its Exit Sub.
        AllButtonsOn()
    End Sub


    ''' <summary>
    ''' Returns 1 when a file is sent and verified, and also for a zero-length file, which is never
    ''' sent. It returns -1 on any mismatch or exception, and the caller deletes the local file only
    ''' on a positive result. For example, with a 500-byte file, Transfer returning 500 and a remote
    ''' length of 500 the result is 1; a remote length of 480 gives -1.
    ''' </summary>
    Private Function SendOrderNumberRequests(ByVal ftp As Sftp, ByVal FullName As String, ByVal fName As String)
        StatusBar1.Visible = True

        Try
            ' Starting from 1 means every early Exit Function reports success.
            SendOrderNumberRequests = 1
            ' The remote length is later looked up from RemotePath.Text, so these boxes must hold
            ' this file's paths before the transfer begins.
            RemotePath.Text = fName
            LocalPath.Text = FullName
            Dim FullFileNameIn As New FileInfo(LocalPath.Text)
            Dim FileSizeOut As Long = FullFileNameIn.Length
            ' An empty local file counts as done, so the caller deletes it without uploading
            ' anything.
            If FileSizeOut = 0 Then Exit Function
            Dim fileOut As New FileInfo(FullName)
            If fileOut.Exists Then
                Dim result As Integer = Transfer(TransferMethod.Upload, ftp)
                If result > 0 Then
                    ' The value from Transfer is checked twice: first against the length the
                    ' server reports for the remote file, then against the local file size. Both
                    ' must match for success.
                    _fileSize = ftp.GetFileLength(RemotePath.Text)
                    If _fileSize <> result Then
                        SendOrderNumberRequests = -1
                        ' Each failure opens a modal message box, so the upload loop pauses until
                        ' the user dismisses it.
                        MsgBox("***Comms Error - retrying***", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "MIVELIA Consulting, Inc.")
                    Else
                        If result = FileSizeOut Then
                            SendOrderNumberRequests = 1
                        Else
                            SendOrderNumberRequests = -1
                            MsgBox("***Comms Error - retrying***", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "MIVELIA Consulting, Inc.")
                        End If
                    End If
                Else
                    SendOrderNumberRequests = -1
                    MsgBox("***Comms Error - retrying***", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "MIVELIA Consulting, Inc.")
                End If
            End If

        Catch ex As Exception
            MsgBox("***Comms Error - retrying***" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "MIVELIA Consulting, Inc.")
            SendOrderNumberRequests = -1
        End Try
        ' Runs after both success and exception; only the early exit for an empty file skips it.
        StatusBar1.Visible = False

    End Function

    ''' <summary>
    ''' Sets the system clock from the public pool.ntp.org servers through the Rebex Ntp class. Any
    ''' failure is swallowed and shown only as label text, so callers always continue.
    ''' </summary>
    Public Sub SyncTime()
        lblState.Visible = True
        lblState.Text = "Sync Time"
        Application.DoEvents()

        Try
            Ntp.SynchronizeSystemClock("pool.ntp.org")
            lblState.Visible = True
            lblState.Text = "Sync Time Success"
            Application.DoEvents()
        Catch ex As Exception
            lblState.Visible = True
            lblState.Text = "Sync Time Fail"
            Application.DoEvents()
        End Try

    End Sub


#End Region
#Region " Output control code "



    ''' <summary>
    ''' Toggles visibility instead of reading the check state, so the log box and the checkbox stay
    ''' in step only if they start in matching states.
    ''' </summary>
    Private Sub ShowCheck_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCheck.CheckStateChanged
        txtlog.Visible = Not txtlog.Visible
    End Sub



#End Region


    ''' <summary>
    ''' Focus is moved to the username box before the buttons are disabled, and DoEvents repaints
    ''' them in their disabled state before the caller's blocking work begins.
    ''' </summary>
    Private Sub AllButtonsOff()
        username.Focus()
        LoginButton.Enabled = False
        UpdateButton.Enabled = False
        SetupButton.Enabled = False
        UploadButton.Enabled = False
        ExitButton.Enabled = False
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Enables all five buttons unconditionally, whatever their state was before AllButtonsOff.
    ''' </summary>
    Private Sub AllButtonsOn()
        LoginButton.Enabled = True
        UpdateButton.Enabled = True
        SetupButton.Enabled = True
        UploadButton.Enabled = True
        ExitButton.Enabled = True
        Application.DoEvents()


    End Sub


    ''' <summary>
    ''' Saves the displayed text, not the index, each time the selection changes, so the stored
    ''' value follows the item's wording.
    ''' </summary>
    Private Sub InspectionType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InspectionType.SelectedIndexChanged
        Settings.SetValue("InspectionType", InspectionType.Text)
    End Sub
End Class
