Imports System.IO
Imports System.Collections.Generic
Imports Microsoft.WindowsCE.Forms
Imports System.Data
Imports System.Math
Imports Symbol.Audio
Imports Rebex
Imports Rebex.Net
Imports System.Text
Partial Public Class Login
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole sync from the Update button. It first asks whether a new database is wanted.
    ''' On Yes it uploads every pending local file over SFTP in a fixed order; then, if the queue is
    ''' empty, it downloads the newest database and checks for a newer application package. On No it
    ''' refreshes the queue count, and every choice then refreshes the survey. Buttons are disabled
    ''' for the duration and re-enabled on each exit path, either by the early Returns or by the
    ''' final AllButtonsOn.
    ''' </summary>
    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        ' MyCount counts the passes of each upload retry loop. A value above 5 after a loop means
        ' that stage's files were still there after five passes, which blocks the later nested
        ' stages and triggers the warning at the end.
        Dim MyCount As Integer = 0
        ' Every upload stage reuses SkipWTMCheck to mean that at least one matching file was found
        ' in the current pass.
        Dim SkipWTMCheck As Boolean

        ' Disables the form's buttons so the sync cannot be started twice, or mixed with other
        ' actions, while it runs.
        AllButtonsOff()

        Try
            ' Marks a database download as wanted before anything else. Only the download further
            ' down that passes both size checks sets it back to N.
            updateDownloadRequest("Y")
            ' The Using block disposes the SFTP client on every way out, including the early
            ' Returns, some of which skip the explicit Disconnect calls.
            Using b_oSftp As New Sftp

                ' Style 3 is Yes/No/Cancel, and the result is compared with 6 (Yes) and 7 (No).
                ' Cancel therefore runs neither branch and goes straight to the survey refresh and
                ' cleanup below.
                Dim AreFilesInSendOrder As Integer = MsgBox("Do you want to download new database?" & vbCrLf & "YES for new database" & vbCrLf & "No to force queue check", 3)
                If AreFilesInSendOrder = 6 Then

                    ' look for files to send
                    Try
                        ' Lets the form repaint after the message box closes and the buttons are
                        ' disabled, before the folder scan and transfers below run on the UI
                        ' thread.
                        System.Windows.Forms.Application.DoEvents()
                        Dim sync As New Object()
                        ' foundFiles only decides whether to connect at all. It is set as soon as
                        ' any pending file type is seen, either in the top folder or in a numbered
                        ' subfolder.
                        Dim foundFiles As Boolean = False
                        SyncLock sync
                            Try

                                ' Each pending type is tested by listing with a wildcard and
                                ' entering the loop once. GetFiles returns an empty array when
                                ' nothing matches, so the loop body, and with it the flag, runs
                                ' only if at least one file exists.
                                Dim di As New IO.DirectoryInfo("\My Documents")

                                Dim jpgFiles As System.IO.FileInfo() = di.GetFiles("*.jpg")
                                ' Later checks are skipped once a file has been found, since one
                                ' hit is enough to justify connecting.
                                If foundFiles = False Then
                                    Try
                                        For Each fi As System.IO.FileInfo In jpgFiles
                                            foundFiles = True

                                            Exit For
                                        Next

                                    Catch ex As Exception

                                    End Try

                                End If
                                Dim di4 As New IO.DirectoryInfo("\My Documents")

                                ' Upload*.csv files in the top folder are pending scan data;
                                ' numbered subfolders can hold more of them and are checked after
                                ' the top folder.
                                Dim UplFiles As System.IO.FileInfo() = di4.GetFiles("Upload*.csv")
                                If foundFiles = False Then
                                    Try
                                        For Each fi As System.IO.FileInfo In UplFiles
                                            foundFiles = True

                                            Exit For
                                        Next

                                    Catch ex As Exception

                                    End Try

                                End If
                                Dim di5 As New IO.DirectoryInfo("\My Documents")

                                ' Two HTML patterns (COC*.html and VER*.html) and two CSV patterns
                                ' with the same prefixes are all treated as pending uploads.
                                Dim HTMLFiles As System.IO.FileInfo() = di5.GetFiles("COC*.html")
                                If foundFiles = False Then
                                    Try
                                        For Each fi As System.IO.FileInfo In HTMLFiles
                                            foundFiles = True

                                            Exit For
                                        Next

                                    Catch ex As Exception

                                    End Try

                                End If
                                Dim di6 As New IO.DirectoryInfo("\My Documents")

                                Dim HTMLFiles6 As System.IO.FileInfo() = di6.GetFiles("VER*.html")
                                If foundFiles = False Then

                                    Try
                                        For Each fi As System.IO.FileInfo In HTMLFiles6
                                            foundFiles = True

                                            Exit For
                                        Next

                                    Catch ex As Exception

                                    End Try
                                End If
                                Dim NewHHIDDir As New IO.DirectoryInfo("\My Documents")
                                ' The COC*.CSV and VER*.CSV checks run without the foundFiles
                                ' guard; a match only sets the flag again, so the outcome is the
                                ' same.
                                Dim CSVFiles As System.IO.FileInfo() = di5.GetFiles("COC*.CSV")
                                Try
                                    For Each fi As System.IO.FileInfo In CSVFiles
                                        foundFiles = True

                                        Exit For
                                    Next

                                Catch ex As Exception

                                End Try

                                Dim di3 As New IO.DirectoryInfo("\My Documents")

                                Dim Ver3Files As System.IO.FileInfo() = di3.GetFiles("VER*.CSV")
                                Try
                                    For Each fi As System.IO.FileInfo In Ver3Files
                                        foundFiles = True

                                        Exit For
                                    Next

                                Catch ex As Exception

                                End Try
                                ' look for uploads in subs
                                For Each foundFile As String In Directory.GetDirectories("\My Documents")

                                    ' Directory.GetDirectories returns full paths such as \My
                                    ' Documents\1024. The top folder prefix with its trailing
                                    ' backslash is 14 characters, so Mid from 15 yields just the
                                    ' subfolder name, here 1024. Only folders named by a number
                                    ' are searched.
                                    If IsNumeric(Mid(foundFile, 15)) Then

                                        Try

                                            Dim DiNewHHID As New IO.DirectoryInfo(foundFile)
                                            ' Because the listing is inside the Try, a subfolder
                                            ' that cannot be read only skips that folder and does
                                            ' not stop the scan.
                                            Dim csvNewHHIDFiles As System.IO.FileInfo() = DiNewHHID.GetFiles("Upload*.csv")
                                            If foundFiles = False Then
                                                For Each fi As System.IO.FileInfo In csvNewHHIDFiles
                                                    foundFiles = True

                                                    Exit For
                                                Next

                                            End If

                                        Catch ex As Exception

                                        End Try

                                    End If
                                    ' Stops walking subfolders once any pending file is known,
                                    ' since the answer cannot change after that.
                                    If foundFiles = True Then
                                        Exit For
                                    End If

                                Next

                                ' Connects when there is something to send or a database download
                                ' is wanted. Otherwise the whole transfer section is skipped, and
                                ' only the settings update, survey refresh and cleanup further
                                ' down run.
                                If foundFiles = True Or getDownloadRequest() = "Y" Then
                                    txtlog.Text = ""

                                    lblState.Visible = True
                                    lblState.Text = "Opening FTP"

                                    lblState.Visible = True
                                    lblState.Text = "Sending Scan Data"

                                    ' Server, user, password, port and key route all come from the
                                    ' FTP settings store. The port is kept as text and converted
                                    ' only at connect time.
                                    Dim UniIP As String = SettingsFTP.GetStringFTP("newFTPServer")
                                    Dim uniULoginID As String = SettingsFTP.GetStringFTP("newFTPUser")
                                    Dim uniULoginPwd As String = SettingsFTP.GetStringFTP("newFTPPwd")
                                    Dim uniPort As String = SettingsFTP.GetStringFTP("newFTPPort")
                                    Dim strKey As String = SettingsFTP.GetStringFTP("newFTPKey") 'get key route from settings

                                    ' The unit ID names the remote folder that every upload goes
                                    ' into, and the folder the version file is read from.
                                    Dim currentID As String = Settings.GetString("UnitID")
                                    ' The progress handler is attached here and detached next to
                                    ' each Disconnect call below, so this client stops raising
                                    ' into the form after the transfers.
                                    AddHandler b_oSftp.TransferProgress, AddressOf TransferProgress

                                    StatusBar1.Visible = True

                                    Try
                                        ' CInt throws on a non-numeric port. That error, like any
                                        ' connect or login failure, lands in the Catch below,
                                        ' which reports it and ends the click without uploading.
                                        b_oSftp.Connect(UniIP, CInt(uniPort))
                                        ' A stored password selects password login; with none, the
                                        ' login uses a private key file instead.
                                        If uniULoginPwd <> "" Then
                                            b_oSftp.Login(uniULoginID, uniULoginPwd)
                                        Else
                                            Dim keyRoute As String = strKey

                                            ' A key file at this fixed path on the device takes
                                            ' precedence over the key route from the settings.
                                            If File.Exists("/application/wtm_privateKey.ppk") Then
                                                keyRoute = "/application/wtm_privateKey.ppk"
                                            End If

                                            Dim PrivateKey As New SshPrivateKey(keyRoute, "")
                                            b_oSftp.Login(uniULoginID, PrivateKey)
                                        End If

                                    Catch ex As Exception

                                        ' The message shows host, port and the library's error
                                        ' text so the user can report what failed. Style 17 adds a
                                        ' critical icon to the box.
                                        MsgBox("FTP connect error " & UniIP & " " & uniPort & " " & ex.Message, 17, "MIVELIA Consulting, Inc.")
                                        ' Each cleanup step is guarded separately, so an exception
                                        ' from Disconnect on a half-open connection does not skip
                                        ' removing the handler.
                                        Try
                                            b_oSftp.Disconnect()
                                        Catch
                                        End Try
                                        Try
                                            'remove progress
                                            RemoveHandler b_oSftp.TransferProgress, AddressOf TransferProgress
                                        Catch
                                        End Try

                                        lblState.Visible = False
                                        ' Buttons are re-enabled here because this Return skips
                                        ' the AllButtonsOn at the end of the method.
                                        AllButtonsOn()
                                        Return
                                    End Try

                                    ' Shows the connected state before the first upload stage
                                    ' begins.
                                    UpdateStatusBar("Connected")

                                    ' get files to send
                                    ' upload files to home
                                    MyCount = 1
                                    ' Upload stage for COC*.html. Each pass lists the folder
                                    ' afresh, sends the files in turn and deletes each one the
                                    ' server accepted; a pass that finds nothing leaves via Exit
                                    ' Do. Example: two files sent in pass 1 leave MyCount at 2,
                                    ' pass 2 finds none and exits with MyCount 2. If a file keeps
                                    ' failing, passes 1 to 5 run, MyCount reaches 6, and the stage
                                    ' counts as failed.
                                    Do
                                        Dim di8 As New IO.DirectoryInfo("\My Documents")

                                        Dim VerFiles8 As System.IO.FileInfo() = di8.GetFiles("COC*.html")
                                        ' Reset on every pass, so that an empty listing in this
                                        ' pass ends the loop whatever the previous pass found.
                                        SkipWTMCheck = False
                                        Try
                                            For Each fi As System.IO.FileInfo In VerFiles8
                                                SkipWTMCheck = True

                                                Exit For
                                            Next

                                        Catch
                                        End Try

                                        ' Leaving through Exit Do keeps MyCount at 5 or lower.
                                        ' That is the only way the If after the loop lets the next
                                        ' stage run.
                                        If SkipWTMCheck = False Then
                                            Exit Do
                                        End If

                                        If SkipWTMCheck = True Then

                                            For Each fi As System.IO.FileInfo In VerFiles8
                                                ' SendOrderNumberRequests gets the client, the local
                                                ' path, and a remote path built from the unit folder
                                                ' and the same file name. A result above zero is
                                                ' taken as success, and the local copy is removed so
                                                ' it is not sent again.
                                                If SendOrderNumberRequests(b_oSftp, fi.FullName, ("/home/Leadwater/" & currentID & "/" & fi.Name)) > 0 Then
                                                    ' A fresh FileInfo is checked before deleting, so a
                                                    ' file that has already gone does not raise.
                                                    Dim myTemp As New System.IO.FileInfo(fi.FullName)
                                                    If myTemp.Exists Then
                                                        myTemp.Delete()
                                                    End If
                                                Else

                                                    ' The first failure ends this pass; the remaining
                                                    ' files are retried from a new listing on the next
                                                    ' pass.
                                                    Exit For
                                                End If
                                            Next

                                        End If

                                        MyCount = MyCount + 1
                                    Loop Until MyCount > 5
                                    ' The stages run in this order: COC*.html, VER*.html,
                                    ' VER*.CSV, COC*.CSV, Upload*.csv, then jpg files and numbered
                                    ' subfolders. The first five are each nested inside the
                                    ' success test of the one before, so a stage that exhausts its
                                    ' five passes leaves the following ones for a later run.
                                    If MyCount < 6 Then
                                        ' upload update files to home
                                        MyCount = 1
                                        ' Same pass-and-retry scheme for VER*.html, with MyCount
                                        ' restarted at 1.
                                        Do
                                            Dim di9 As New IO.DirectoryInfo("\My Documents")

                                            Dim VerFiles5 As System.IO.FileInfo() = di9.GetFiles("VER*.html")
                                            SkipWTMCheck = False
                                            Try
                                                For Each fi As System.IO.FileInfo In VerFiles5
                                                    SkipWTMCheck = True

                                                    Exit For
                                                Next

                                            Catch
                                            End Try

                                            If SkipWTMCheck = False Then
                                                Exit Do
                                            End If

                                            If SkipWTMCheck = True Then

                                                For Each fi As System.IO.FileInfo In VerFiles5
                                                    If SendOrderNumberRequests(b_oSftp, fi.FullName, ("/home/Leadwater/" & currentID & "/" & fi.Name)) > 0 Then
                                                        Dim myTemp As New System.IO.FileInfo(fi.FullName)
                                                        If myTemp.Exists Then
                                                            myTemp.Delete()
                                                        End If
                                                    Else

                                                        Exit For
                                                    End If
                                                Next

                                            End If

                                            MyCount = MyCount + 1
                                        Loop Until MyCount > 5
                                        If MyCount < 6 Then
                                            ' upload update files to home
                                            MyCount = 1
                                            ' Same pass-and-retry scheme for VER*.CSV, again
                                            ' starting from MyCount 1.
                                            Do
                                                Dim di10 As New IO.DirectoryInfo("\My Documents")

                                                Dim VerFiles4 As System.IO.FileInfo() = di10.GetFiles("VER*.CSV")
                                                SkipWTMCheck = False
                                                Try
                                                    For Each fi As System.IO.FileInfo In VerFiles4
                                                        SkipWTMCheck = True

                                                        Exit For
                                                    Next

                                                Catch
                                                End Try

                                                If SkipWTMCheck = False Then
                                                    Exit Do
                                                End If

                                                If SkipWTMCheck = True Then

                                                    For Each fi As System.IO.FileInfo In VerFiles4
                                                        If SendOrderNumberRequests(b_oSftp, fi.FullName, ("/home/Leadwater/" & currentID & "/" & fi.Name)) > 0 Then
                                                            Dim myTemp As New System.IO.FileInfo(fi.FullName)
                                                            If myTemp.Exists Then
                                                                myTemp.Delete()
                                                            End If
                                                        Else

                                                            Exit For
                                                        End If
                                                    Next

                                                End If

                                                MyCount = MyCount + 1
                                            Loop Until MyCount > 5
                                            If MyCount < 6 Then

                                                MyCount = 1
                                                ' Same pass-and-retry scheme for COC*.CSV.
                                                Do
                                                    Dim di22 As New IO.DirectoryInfo("\My Documents")

                                                    Dim CSVFiles7 As System.IO.FileInfo() = di22.GetFiles("COC*.CSV")
                                                    SkipWTMCheck = False
                                                    Try
                                                        For Each fi As System.IO.FileInfo In CSVFiles7
                                                            SkipWTMCheck = True

                                                            Exit For
                                                        Next

                                                    Catch
                                                    End Try

                                                    If SkipWTMCheck = False Then
                                                        Exit Do
                                                    End If

                                                    If SkipWTMCheck = True Then

                                                        For Each fi As System.IO.FileInfo In CSVFiles7
                                                            If SendOrderNumberRequests(b_oSftp, fi.FullName, ("/home/Leadwater/" & currentID & "/" & fi.Name)) > 0 Then
                                                                Dim myTemp As New System.IO.FileInfo(fi.FullName)
                                                                If myTemp.Exists Then
                                                                    myTemp.Delete()
                                                                End If
                                                            Else

                                                                Exit For
                                                            End If
                                                        Next

                                                    End If

                                                    MyCount = MyCount + 1
                                                Loop Until MyCount > 5
                                                If MyCount < 6 Then

                                                    MyCount = 1
                                                    ' Same pass-and-retry scheme for Upload*.csv in the
                                                    ' top folder only; numbered subfolders are handled
                                                    ' after the jpg stage.
                                                    Do
                                                        Dim di11 As New IO.DirectoryInfo("\My Documents")

                                                        Dim UplFiles6 As System.IO.FileInfo() = di11.GetFiles("Upload*.csv")
                                                        SkipWTMCheck = False
                                                        Try
                                                            For Each fi As System.IO.FileInfo In UplFiles6
                                                                SkipWTMCheck = True

                                                                Exit For
                                                            Next

                                                        Catch
                                                        End Try

                                                        If SkipWTMCheck = False Then
                                                            Exit Do
                                                        End If

                                                        If SkipWTMCheck = True Then

                                                            For Each fi As System.IO.FileInfo In UplFiles6
                                                                If SendOrderNumberRequests(b_oSftp, fi.FullName, ("/home/Leadwater/" & currentID & "/" & fi.Name)) > 0 Then
                                                                    Dim myTemp As New System.IO.FileInfo(fi.FullName)
                                                                    If myTemp.Exists Then
                                                                        myTemp.Delete()
                                                                    End If
                                                                Else

                                                                    Exit For
                                                                End If
                                                            Next

                                                        End If

                                                        MyCount = MyCount + 1
                                                    Loop Until MyCount > 5
                                                    ' MyCount is reset only when the Upload*.csv stage
                                                    ' succeeded. When that stage ran out of passes,
                                                    ' MyCount stays at 6. The jpg loop then either exits
                                                    ' at once with 6 (no jpgs) or runs one pass and ends
                                                    ' at 7. Both leave it above 5, so the subfolder and
                                                    ' download steps are skipped.
                                                    If MyCount < 6 Then
                                                        MyCount = 1
                                                    End If

                                                    ' The jpg stage uses the same scheme. It sits
                                                    ' outside any success test, so it runs after the
                                                    ' Upload*.csv stage whichever way that stage ended.
                                                    Do
                                                        Dim di12 As New IO.DirectoryInfo("\My Documents")

                                                        Dim JpegFiles6 As System.IO.FileInfo() = di12.GetFiles("*.jpg")
                                                        SkipWTMCheck = False
                                                        Try
                                                            For Each fi As System.IO.FileInfo In JpegFiles6
                                                                SkipWTMCheck = True

                                                                Exit For
                                                            Next

                                                        Catch
                                                        End Try

                                                        If SkipWTMCheck = False Then
                                                            Exit Do
                                                        End If

                                                        If SkipWTMCheck = True Then

                                                            ' Jpeg files go to the same remote unit folder as
                                                            ' the CSV and HTML files, under their own names.
                                                            For Each fi As System.IO.FileInfo In JpegFiles6
                                                                If SendOrderNumberRequests(b_oSftp, fi.FullName, ("/home/Leadwater/" & currentID & "/" & fi.Name)) > 0 Then
                                                                    Dim myTemp As New System.IO.FileInfo(fi.FullName)
                                                                    If myTemp.Exists Then
                                                                        myTemp.Delete()
                                                                    End If
                                                                Else

                                                                    Exit For
                                                                End If
                                                            Next

                                                        End If

                                                        MyCount = MyCount + 1
                                                    Loop Until MyCount > 5
                                                    ' The numbered subfolders are processed, each with
                                                    ' its own five-pass loop, only after the jpg stage
                                                    ' has ended with no jpg files left.
                                                    If MyCount < 6 Then
                                                        For Each foundFile As String In Directory.GetDirectories("\My Documents")

                                                            ' Same 14-character prefix rule as the earlier scan:
                                                            ' only subfolders whose name is a number hold queued
                                                            ' uploads.
                                                            If IsNumeric(Mid(foundFile, 15)) Then
                                                                Try
                                                                    ' MyCount restarts for each numbered folder. A
                                                                    ' non-numeric folder leaves it unchanged, so the
                                                                    ' test after this If still sees the last numbered
                                                                    ' folder's result.
                                                                    MyCount = 1
                                                                    Do

                                                                        Dim DiNewHHid As New IO.DirectoryInfo(foundFile)
                                                                        Dim UplFilesHHid As System.IO.FileInfo() = DiNewHHid.GetFiles("Upload*.csv")
                                                                        SkipWTMCheck = False
                                                                        Try
                                                                            For Each fi As System.IO.FileInfo In UplFilesHHid
                                                                                SkipWTMCheck = True

                                                                                Exit For
                                                                            Next

                                                                        Catch
                                                                        End Try

                                                                        If SkipWTMCheck = False Then
                                                                            Exit Do
                                                                        End If

                                                                        If SkipWTMCheck = True Then

                                                                            For Each fi As System.IO.FileInfo In UplFilesHHid
                                                                                ' Files from a subfolder are sent to the same remote
                                                                                ' unit folder as top-folder uploads, keeping only
                                                                                ' their file name.
                                                                                If SendOrderNumberRequests(b_oSftp, fi.FullName, ("/home/Leadwater/" & currentID & "/" & fi.Name)) > 0 Then
                                                                                    Dim myTemp As New System.IO.FileInfo(fi.FullName)
                                                                                    If myTemp.Exists Then
                                                                                        myTemp.Delete()
                                                                                    End If
                                                                                Else

                                                                                    Exit For
                                                                                End If
                                                                            Next

                                                                        End If

                                                                        MyCount = MyCount + 1
                                                                    Loop Until MyCount > 5

                                                                Catch ex As Exception

                                                                End Try

                                                                ' The folder is listed once more to decide whether
                                                                ' it can be removed. This listing is not in the
                                                                ' per-folder Try, so an error here goes to the
                                                                ' upload error handler and ends the click.
                                                                SkipWTMCheck = False

                                                                Dim DiCheckHHID As New IO.DirectoryInfo(foundFile)

                                                                Dim UplFilesCheckHHID As System.IO.FileInfo() = DiCheckHHID.GetFiles("Upload*.csv")

                                                                For Each fi As System.IO.FileInfo In UplFilesCheckHHID
                                                                    SkipWTMCheck = True

                                                                    Exit For
                                                                Next

                                                                ' Directory.Delete without the recursive flag
                                                                ' removes only an empty folder. If other files
                                                                ' remain, it throws, the error is swallowed and the
                                                                ' folder stays.
                                                                If SkipWTMCheck = False Then
                                                                    'UPLOADS DIRECTORY DELETED
                                                                    Try
                                                                        System.IO.Directory.Delete(foundFile)
                                                                    Catch exDel As Exception
                                                                    End Try
                                                                End If

                                                            End If

                                                            ' A folder whose uploads still failed after five
                                                            ' passes stops the walk, leaving the remaining
                                                            ' folders and the download for a later run.
                                                            If MyCount > 5 Then
                                                                Exit For
                                                            End If

                                                        Next
                                                        ' The download part runs only when every upload
                                                        ' stage, including the last numbered subfolder,
                                                        ' ended with nothing left to send.
                                                        If MyCount < 6 Then
                                                            ' checkQueue refreshes ItemsInQueue. A database
                                                            ' download only goes ahead when Val reads that label
                                                            ' as 0.
                                                            checkQueue()
                                                            If Val(ItemsInQueue.Text) = 0 Then
                                                                ' SyncTime is called before fetching the database,
                                                                ' once the queue has been found empty.
                                                                SyncTime()

                                                                lblState.Visible = True
                                                                lblState.Text = "Getting Database"
                                                                Dim MyRetVal As Integer = 1
                                                                StatusBar1.Visible = True

                                                                Try

                                                                    ' The listing of the server's download folder below
                                                                    ' picks one of the time-stamped databases held
                                                                    ' there.
                                                                    b_oSftp.ChangeDirectory("/home/Leadwater/Download/")

                                                                    ' Picks the newest stamped database. A name
                                                                    ' qualifies if it is not the plain device database
                                                                    ' name, ends in sdf, starts with the fixed
                                                                    ' 15-character prefix, is at least 27 characters
                                                                    ' long and has 12 digits after the prefix. Example:
                                                                    ' for stamps 000000000120 and 000000000123 the
                                                                    ' values 120 and 123 are compared, and the second
                                                                    ' name wins.
                                                                    Dim b_SftpItems As Rebex.Net.SftpItemCollection = b_oSftp.GetList()
                                                                    ' strLatest starts at "0", so the first qualifying
                                                                    ' name replaces it unless its stamp is zero. Ties
                                                                    ' keep the earlier name, because only a strictly
                                                                    ' greater stamp replaces the current one.
                                                                    Dim strLatest As String = "0"
                                                                    Dim strDBName As String = ""
                                                                    For Each db_item As SftpItem In b_SftpItems
                                                                        If db_item.Name <> "DeviceLeadWater.sdf" Then
                                                                            If Strings.Right(db_item.Name, 3) = "sdf" Then
                                                                                If Strings.Left(db_item.Name, 15) = "DeviceLeadWater" Then
                                                                                    ' 27 is the prefix length of 15 plus 12 stamp
                                                                                    ' digits, which makes Mid(name, 16, 12) read exactly
                                                                                    ' the stamp.
                                                                                    If Len(db_item.Name) >= 27 Then
                                                                                        If IsNumeric(Mid(db_item.Name, 16, 12)) Then
                                                                                            Dim strNow As String
                                                                                            strNow = Mid(db_item.Name, 16, 12)
                                                                                            If Val(strNow) > Val(strLatest) Then
                                                                                                strLatest = strNow
                                                                                                strDBName = db_item.Name
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next
                                                                    ' Both the live database and any leftover temporary
                                                                    ' copy are deleted before downloading, so the
                                                                    ' File.Move after a good download does not collide
                                                                    ' with an existing file.
                                                                    If File.Exists("\my documents\DeviceLeadWater.sdf") Then
                                                                        File.Delete("\my documents\DeviceLeadWater.sdf")
                                                                    End If
                                                                    If File.Exists("\my documents\DeviceLeadWater.sdf_") Then
                                                                        File.Delete("\my documents\DeviceLeadWater.sdf_")
                                                                    End If

                                                                    ' Both paths are set in these text boxes just before
                                                                    ' each Transfer call, which is passed only the
                                                                    ' direction and the client.
                                                                    RemotePath.Text = "/home/Leadwater/Download/" & strDBName
                                                                    LocalPath.Text = "\my documents\DeviceLeadWater.sdf_"

                                                                    ' Transfer's result is compared with file lengths
                                                                    ' below, so a positive value is treated as the
                                                                    ' number of bytes moved, and zero or less as
                                                                    ' failure.
                                                                    MyRetVal = Transfer(TransferMethod.Download, b_oSftp)

                                                                    If MyRetVal > 0 Then
                                                                        ' The download is accepted only when the byte count
                                                                        ' matches both the remote file length and the length
                                                                        ' of the file written locally. Any mismatch marks
                                                                        ' the transfer as failed.
                                                                        _fileSize = b_oSftp.GetFileLength(RemotePath.Text)
                                                                        If _fileSize <> MyRetVal Then
                                                                            MyRetVal = -1

                                                                            lblState.Visible = True
                                                                            lblState.Text = "Transfer Database Failed"

                                                                        Else
                                                                            Dim fiTemp As New System.IO.FileInfo(LocalPath.Text)
                                                                            Dim myLength As Long = fiTemp.Length
                                                                            If MyRetVal = myLength Then

                                                                                'write new updatedowload database to N so it doesn't repeat

                                                                                MyRetVal = 1
                                                                                ' The download request goes back to N only here,
                                                                                ' after both size checks pass. The temporary file is
                                                                                ' then renamed to the live name.
                                                                                updateDownloadRequest("N")
                                                                                File.Move("\my documents\DeviceLeadWater.sdf_", "\my documents\DeviceLeadWater.sdf")

                                                                                ' lastUploadDate records the time of this successful
                                                                                ' database download.
                                                                                Settings.SetValue("lastUploadDate", Now)

                                                                            Else
                                                                                ' The local file's length differs from the reported
                                                                                ' byte count, so the downloaded copy is not used.
                                                                                MyRetVal = -1

                                                                                lblState.Visible = True
                                                                                lblState.Text = "Transfer Database Failed"

                                                                            End If
                                                                        End If

                                                                    Else
                                                                        ' Transfer reported no bytes moved.
                                                                        MyRetVal = -1

                                                                        lblState.Visible = True
                                                                        lblState.Text = "Transfer Database Failed"

                                                                    End If

                                                                Catch ex As Exception

                                                                    ' Any exception from the listing, deleting,
                                                                    ' transferring or renaming produces the same failure
                                                                    ' text as the size checks.
                                                                    lblState.Visible = True
                                                                    lblState.Text = "Transfer Database Failed"
                                                                    MyRetVal = -1

                                                                End Try
                                                                ' Failure is detected by the label text, so every
                                                                ' failure branch above must set exactly this string.
                                                                ' On failure the method returns here, leaving
                                                                ' disconnection to the Using block.
                                                                If lblState.Text = "Transfer Database Failed" Then
                                                                    MsgBox("Transfer Database Failed")
                                                                    AllButtonsOn()
                                                                    Return
                                                                End If

                                                                ' The installed application version is kept in
                                                                ' settings. The server's version file for this unit
                                                                ' is fetched to compare with it.
                                                                Dim WELDALIAVer As String = Settings.GetString("currentVersion")
                                                                RemotePath.Text = "/home/Leadwater/" & currentID & "/version/WELDALIAVersion.txt"

                                                                LocalPath.Text = "\temp\version.txt"

                                                                MyRetVal = Transfer(TransferMethod.Download, b_oSftp)

                                                                If MyRetVal > 0 Then
                                                                    If File.Exists(LocalPath.Text) Then
                                                                        Dim mysr As StreamReader
                                                                        ' Only the first line of the version file is read,
                                                                        ' and its leading number is what gets compared.
                                                                        mysr = New StreamReader(LocalPath.Text)
                                                                        Dim strVer As String = mysr.ReadLine
                                                                        mysr.Close()
                                                                        txtlog.Text &= "version#- " & strVer & vbCrLf
                                                                        ' Val compares leading numbers only, so "12" and
                                                                        ' "12.0" count as equal. Any difference, higher or
                                                                        ' lower, triggers the package download.
                                                                        If Val(strVer) <> Val(WELDALIAVer) Then
                                                                            'update application
                                                                            RemotePath.Text = "/home/Leadwater/Program/RennoLorNoDatabases.CAB" & LTrim(RTrim(strVer))
                                                                            LocalPath.Text = "\temp\RennoLorNoDatabases.CAB"
                                                                            MyRetVal = Transfer(TransferMethod.Download, b_oSftp)
                                                                            txtlog.Text &= "Application - " & MyRetVal & vbCrLf
                                                                            ' A download of 1,000,000 bytes or fewer counts as
                                                                            ' failed, so a short or empty package is never
                                                                            ' copied into the application folder.
                                                                            If MyRetVal > 1000000 Then
                                                                                'tranfer worked move file to application

                                                                                Dim strDir As String = "\application\RennoLorNoDatabases.CAB"
                                                                                ' Any existing package in the application folder is
                                                                                ' deleted first, because File.Copy without overwrite
                                                                                ' throws when the target exists.
                                                                                If File.Exists(LocalPath.Text) Then
                                                                                    If File.Exists(strDir) Then File.Delete(strDir)
                                                                                    File.Copy(LocalPath.Text, strDir)
                                                                                End If
                                                                                strDir = "\application\RennoLorNoDatabases.CAB"
                                                                                If File.Exists(LocalPath.Text) Then
                                                                                    If File.Exists(strDir) Then File.Delete(strDir)

                                                                                    File.Copy(LocalPath.Text, strDir)
                                                                                    ' The temporary download is removed once the package
                                                                                    ' is in the application folder.
                                                                                    File.Delete(LocalPath.Text)

                                                                                End If
                                                                                Dim WC() As Char
                                                                                WC = CType("ResetCold", String).ToCharArray()

                                                                                ' Requests a device reset through the Windows CE
                                                                                ' power call, so the device restarts after the
                                                                                ' package is copied. The label change after it may
                                                                                ' never be shown.
                                                                                SetSystemPowerState(Nothing, POWER_STATE_RESET, 0)

                                                                                SetSystemPowerState(Nothing, POWER_STATE_RESET, 0)
                                                                                lblState.Visible = True
                                                                                lblState.Text = "Transfer CAB Success"
                                                                            Else
                                                                                lblState.Visible = True
                                                                                lblState.Text = "Transfer CAB Failed"
                                                                            End If
                                                                        Else
                                                                            ' Versions match, so no package is fetched.
                                                                            lblState.Visible = True
                                                                            lblState.Text = "CAB Up to date"

                                                                        End If
                                                                    Else
                                                                        ' The version file was reported as downloaded but is
                                                                        ' not found on disk.
                                                                        lblState.Visible = True
                                                                        lblState.Text = "No Local Version #"
                                                                    End If
                                                                Else
                                                                    ' Reached when the version file could not be
                                                                    ' downloaded; the database download has already
                                                                    ' succeeded by this point.
                                                                    lblState.Visible = True
                                                                    lblState.Text = "Transfer SSE_WELDALIA Version Failed"

                                                                End If

                                                            End If

                                                            ' Disconnects once the download and version steps
                                                            ' are finished, whether or not they succeeded. Each
                                                            ' step is guarded on its own.
                                                            Try
                                                                b_oSftp.Disconnect()
                                                            Catch
                                                            End Try
                                                            Try
                                                                'remove progress
                                                                RemoveHandler b_oSftp.TransferProgress, AddressOf TransferProgress

                                                            Catch
                                                            End Try

                                                        End If

                                                        ' Hides the status label, including any version or
                                                        ' package result text set above.
                                                        lblState.Visible = False

                                                    End If

                                                End If

                                            End If
                                        End If

                                    End If

                                End If

                            Catch ex As Exception
                                ' Any unexpected error during the scan, uploads or subfolder
                                ' cleanup ends the click here. The buttons are re-enabled because
                                ' the Return skips the end of the method, and neither the
                                ' RequestCommsEntry reset nor the survey refresh runs.
                                MsgBox("Upload error " & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
                                AllButtonsOn()
                                Return
                            End Try
                            ' MyCount above 5 means some stage ran out of its five passes. The
                            ' user is warned once, whichever stage it was.
                            If MyCount > 5 Then

                                MsgBox("Multiple Upload errors", 48)

                            End If

                            ' end of upload

                        End SyncLock
                    Catch ex As Exception

                    End Try
                    ' RequestCommsEntry is cleared after the Yes branch whatever its outcome,
                    ' unless an early Return has already left the click.
                    Settings.SetValue("RequestCommsEntry", "N")
                ElseIf AreFilesInSendOrder = 7 Then
                    ' No: the queue count is taken now instead of at the next timer tick.
                    checkQueue()
                End If
                ' Refreshes the current survey after every choice in the dialog, including Cancel.
                GetCurrentSurvey()

                ' Disconnects again because the No and Cancel paths, and several Yes paths, reach
                ' this point either still connected or never connected. Each call is guarded in
                ' case the client is already closed.
                Try
                    b_oSftp.Disconnect()
                Catch
                End Try
                Try
                    'remove progress
                    RemoveHandler b_oSftp.TransferProgress, AddressOf TransferProgress

                Catch
                End Try

                lblState.Visible = False
            End Using
        Catch ex As Exception
            ' Any error not handled inside, such as one from the dialog or from creating the
            ' client, is shown here. The buttons are still re-enabled below.
            MsgBox("Untrapped " & vbCrLf & ex.Message)

        End Try
        ' Runs after the normal path and after the outer Catch; the early Returns call
        ' AllButtonsOn themselves.
        AllButtonsOn()
    End Sub

End Class
