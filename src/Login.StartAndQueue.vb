Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO

Imports HandHeldProducts.Embedded.SignatureUserControl.Parts
Imports System.Data.SqlServerCe
Imports System.Linq

Imports Rebex
Imports Rebex.Net
Imports Rebex.Networking

Imports Microsoft.Win32.Registry
Imports Rebex.Security.Certificates

#Region "Imports Symbol"
'Imports the Barcode Assembly
Imports Symbol.Barcode
'Imports the StandardForms Assembly
Imports Symbol.Audio
Imports Symbol.StandardForms
#End Region


Partial Public Class Login
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Buttons are disabled while the modal configuration dialog is open. On return, the current
    ''' survey is reloaded so that any settings changed in the dialog take effect before the buttons
    ''' come back on.
    ''' </summary>
    Private Sub SetupButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupButton.Click
        AllButtonsOff()
        Using ConfigurationForm As New ConfigurationForm
            ConfigurationForm.Owner = Me
            ConfigurationForm.version.Text = version.Text
            ConfigurationForm.pswd.Focus()
            ConfigurationForm.ShowDialog()
            AllKeys(True)
            ConfigurationForm.Close()
            ConfigurationForm.Dispose()
        End Using
        GetCurrentSurvey()
        AllButtonsOn()
    End Sub

    Private Sub ExitButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        AllButtonsOff()
        ' The message box defaults to No, so an accidental Enter does not start the exit path. A
        ' second password dialog must also return OK before the form gives up.
        Dim passedCheck As Integer = MsgBox("Exit Program - Are you sure?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)
        If passedCheck = vbYes Then
            Application.DoEvents()
            Using ExitPw As New ExitPassword
                ExitPw.Owner = Me
                ExitPw.pswd.Focus()
                If ExitPw.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Abort is set as this form's result only after the exit password passes.
                    ' Every path through the handler still calls AllButtonsOn before returning.
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                    ExitPw.Close()
                    ExitPw.Dispose()
                    AllButtonsOn()
                    Return
                End If
                ExitPw.Close()
                ExitPw.Dispose()
            End Using
        End If
        AllButtonsOn()
    End Sub


    ''' <summary>
    ''' Counts pending upload items and shows the total in ItemsInQueue. Three kinds of files are
    ''' counted: Upload*.csv and the COC and VER HTML files in \My Documents, plus Upload*.csv in
    ''' each numbered subfolder. The total also keeps the RadioSemaphore UploadRequest flag in step
    ''' with the count.
    ''' </summary>
    Private Sub checkQueue()
        Dim fileCt As Integer
        fileCt = 0
        ' Each scan is in its own Try, so an error in one pattern only drops that pattern's files
        ' from the count. The scans that follow still run.
        Try
            Dim downloadedMessageInfo1 As New System.IO.DirectoryInfo("\My Documents")
            Dim fileList1 As FileInfo() = downloadedMessageInfo1.GetFiles("Upload*.csv")
            Dim foundOne As Boolean = False
            Dim downloadedMessage1 As FileInfo
            For Each downloadedMessage1 In fileList1
                fileCt = fileCt + 1
            Next
        Catch ex As Exception

        End Try
        Try
            Dim downloadedMessageInfo1 As New System.IO.DirectoryInfo("\My Documents")
            Dim fileList1 As FileInfo() = downloadedMessageInfo1.GetFiles("COC*.html")
            Dim foundOne As Boolean = False
            Dim downloadedMessage1 As FileInfo
            For Each downloadedMessage1 In fileList1
                fileCt = fileCt + 1
            Next
        Catch ex As Exception

        End Try
        Try
            Dim downloadedMessageInfo1 As New System.IO.DirectoryInfo("\My Documents")
            Dim fileList1 As FileInfo() = downloadedMessageInfo1.GetFiles("VER*.html")
            Dim foundOne As Boolean = False
            Dim downloadedMessage1 As FileInfo
            For Each downloadedMessage1 In fileList1
                fileCt = fileCt + 1
            Next
        Catch ex As Exception

        End Try
        For Each foundPath As String In IO.Directory.GetDirectories("\My Documents")
            ' Mid from position 15 skips the 14-character prefix "\My Documents\" and leaves the
            ' bare folder name. Only all-digit folders, such as the hourly folders saveline
            ' creates, are searched. This is how queued saveline records reach the count.
            If IsNumeric(Mid(foundPath, 15)) Then
                Try
                    Dim downloadedMessageInfo1 As New System.IO.DirectoryInfo(foundPath)
                    Dim fileList1 As FileInfo() = downloadedMessageInfo1.GetFiles("Upload*.csv")
                    Dim foundOne As Boolean = False
                    Dim downloadedMessage1 As FileInfo
                    For Each downloadedMessage1 In fileList1
                        fileCt = fileCt + 1
                    Next
                Catch ex As Exception

                End Try
            End If
        Next

        ' The flag is only written when it disagrees with the count. This avoids a database update
        ' on every timer tick. Yellow means items are waiting and green means the queue is empty.
        If fileCt > 0 Then
            If Me.getUploadRequest = "N" Then
                Me.updateUploadRequest("Y")
            End If
            Me.ItemsInQueue.BackColor = Color.Yellow
            Me.ItemsInQueue.ForeColor = Color.Black
        Else
            If Me.getUploadRequest = "Y" Then
                Me.updateUploadRequest("N")
            End If
            Me.ItemsInQueue.BackColor = Color.Green
            Me.ItemsInQueue.ForeColor = Color.White
        End If
        Me.ItemsInQueue.Text = fileCt
    End Sub

    ''' <summary>
    ''' Strips every double quote (Chr 34) and single quote (Chr 39), then trims leading and
    ''' trailing spaces. For example, ` 'O"Neil' ` becomes `ONeil`.
    ''' </summary>
    Public Function repl(ByVal arg As String)
        arg = Replace(arg, Chr(34), "")
        Return LTrim(RTrim(Replace(arg, Chr(39), "")))
    End Function
    ''' <summary>
    ''' Each tick recounts the upload queue and refreshes the on-screen clock in DTG.
    ''' </summary>
    Private Sub QueueCheckTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QueueCheckTimer.Tick
        Dim CurrentDateString As String = Year(Now()) & Microsoft.VisualBasic.Right("0" & Month(Now()), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now()), 2)
        checkQueue()
        DTG.Text = Microsoft.VisualBasic.DateAndTime.Now
    End Sub
    ''' <summary>
    ''' Requests a system reset through SetSystemPowerState with POWER_STATE_RESET.
    ''' </summary>
    Private Sub coldReset()
        Dim OurArray As Char()
        OurArray = (New String("ResetCold")).ToCharArray
        SetSystemPowerState(Nothing, _
                            POWER_STATE_RESET, 0)
        SetSystemPowerState(Nothing, _
                            POWER_STATE_RESET, 0)
    End Sub

    ''' <summary>
    ''' Appends one CSV line to a new file in an hourly folder under \my documents. The folder name
    ''' is year, month, day and hour, each padded to two digits after the year. The file name adds
    ''' minutes and seconds.
    ''' </summary>
    Private Sub saveline(ByVal StringData)
        Dim uploadfilename, CurrentDateString As String
        Dim posdash As Integer
        Dim sw As System.IO.StreamWriter

        Dim CurrentHourString As Object = Year(Now()) & Microsoft.VisualBasic.Right("0" & Month(Now()), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now()), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now), 2)

        ' The hourly folder is created on demand. Its all-digit name is what lets checkQueue find
        ' and count this file.
        If Not Directory.Exists("\my documents\" & CurrentHourString) Then
            Directory.CreateDirectory("\my documents\" & CurrentHourString)
        End If

        CurrentDateString = Year(Now()) & Microsoft.VisualBasic.Right("0" & Month(Now()), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now()), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now), 2) & Microsoft.VisualBasic.Right("0" & Minute(Now), 2) & Microsoft.VisualBasic.Right("0" & Second(Now), 2)

        ' Two lines written in the same second would collide on the timestamp alone, so a numeric
        ' suffix is added. The suffix starts at -0.
        uploadfilename = "\my documents\" & CurrentHourString & "\" & "UploadQueue" & CurrentDateString & "-0.csv"
        'note that this whill put a record into the upload file system to the server When the program starts up.
        posdash = 1
        ' If "-0.csv" exists, the loop tries "-1.csv" with posdash becoming 2. If that also
        ' exists, it tries "-2.csv", and so on until a free name is found.
        Do Until Not System.IO.File.Exists(uploadfilename)
            uploadfilename = "\my documents\\" & CurrentHourString & "\" & "UploadQueue" & CurrentDateString & "-" & posdash & ".csv"
            posdash = posdash + 1
        Loop
        ' Opening in append mode means a name that unexpectedly exists is extended rather than
        ' overwritten.
        sw = New StreamWriter(uploadfilename, True)
        sw.WriteLine(StringData)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Copies the five FTP values from Settings into SettingsFTP. This happens only when
    ''' SettingsFTP returns the literal key name "newFTPServer" for that key, which the code treats
    ''' as a store not yet filled. Once a real server value is stored, later starts leave
    ''' SettingsFTP untouched.
    ''' </summary>
    Private Sub checkCreateSettingsFTP()
        If SettingsFTP.GetStringFTP("newFTPServer") = "newFTPServer" Then

            Dim newFTPServerField As String = Settings.GetString("newFTPServer")
            Dim newFTPUser As String = Settings.GetString("newFTPUser")
            Dim newFTPPwd As String = Settings.GetString("newFTPPwd")
            Dim newFTPPort As String = Settings.GetString("newFTPPort")
            Dim newFTPKey As String = Settings.GetString("newFTPKey")
            SettingsFTP.SetValueFTP("newFTPServer", newFTPServerField)
            SettingsFTP.SetValueFTP("newFTPUser", newFTPUser)
            SettingsFTP.SetValueFTP("newFTPPwd", newFTPPwd)
            SettingsFTP.SetValueFTP("newFTPPort", newFTPPort)
            SettingsFTP.SetValueFTP("newFTPKey", newFTPKey)
        End If

    End Sub



    Private Sub Login_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Rebex.Licensing.Key = "YOUR_REBEX_LICENSE_KEY"

        Try
            ' Seeds TestPic.jpg from \rennoLor on first run. A failed copy is ignored so that
            ' startup continues.
            If System.IO.File.Exists("\my documents\TestPic.jpg") = False Then
                File.Copy("\rennoLor\TestPic.jpg", "\my documents\TestPic.jpg")
            End If
        Catch ex As Exception

        End Try

        ' Startup order: the working database copy is restored first. After that come the FTP
        ' settings, terminal serial, keys, semaphore repair and the fixture list repairs.
        CheckBackupExists()
        checkCreateSettingsFTP()
        GetTerminalSN()
        AllKeys(True)
        fixRadioSemaphore()

        FixFixtureList()

        FixFixtureListDecommissioned()

        FixFixtureListDoesNotExist()

        FixFixtureListOutOfOrder()

        FixNewRecord()

        ' The ProgramStart record needs terminalSN, so it is written only after GetTerminalSN. The
        ' record carries version, time, last user, route and serial. Because it goes through
        ' saveline, it shows up in the upload queue count.
        saveline("X,ProgramStart, ," & Settings.GetString("currentVersion") & "," & Now() & ", , , ," & Settings.GetString("LastUser") & "," & Settings.GetString("DefaultRouteID") & ", ," & terminalSN)

        ' Stored as year plus two-digit month and day. For example, month 3 and day 7 become
        ' "0307" after the year.
        Dim CurrentDateString As String = Year(Now()) & Microsoft.VisualBasic.Right("0" & Month(Now()), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now()), 2)
        Settings.SetValue("lastRebootDate", CurrentDateString)

        Call GetCurrentSurvey()

        InspectionType.Text = Settings.GetString("InspectionType")

    End Sub
    ''' <summary>
    ''' Copies the backup .sdf from \RennoLor into \application data only when no working file
    ''' exists. An existing working database is never overwritten. A failure is reported to the user
    ''' but does not stop startup.
    ''' </summary>
    Public Sub CheckBackupExists()
        Dim backupFile As String
        Dim workingFile As String
        Try

            backupFile = "\RennoLor\DeviceLeadWaterBackup.sdf"
            workingFile = "\application data\DeviceLeadWaterBackup.sdf"
            If System.IO.File.Exists(workingFile) = False Then
                File.Copy(backupFile, workingFile)
            End If

        Catch ex As Exception
            MsgBox("Error -- Unspecified -- " & "CheckBackupExists" & vbCrLf & ex.Message, MsgBoxStyle.OkCancel)
        End Try
    End Sub
    ''' <summary>
    ''' Sets DownloadRequest on every RadioSemaphore row, since there is no WHERE clause. A Nothing
    ''' argument is stored as an empty string. Execution errors are swallowed, so callers get no
    ''' signal that the write failed.
    ''' </summary>
    Public Sub updateDownloadRequest(ByVal DownloadRequest As String)

        Using sqldb As New SQLCEDatabaseBackup
            Dim sqlCmd As SqlCeCommand
            Const commandString = "update RadioSemaphore set DownloadRequest = @DownloadRequest;"
            Dim sqlQuery As String = commandString
            sqlCmd = sqldb.GetSqlCommand(sqlQuery)
            sqlCmd.Parameters.AddWithValue("@DownloadRequest", If(DownloadRequest, ""))

            Try
                sqlCmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Same pattern as updateDownloadRequest but for UploadRequest. checkQueue calls it with "Y" or
    ''' "N" as the queue fills or empties.
    ''' </summary>
    Public Sub updateUploadRequest(ByVal UploadRequest As String)

        Using sqldb As New SQLCEDatabaseBackup
            Dim sqlCmd As SqlCeCommand
            Const commandString = "update RadioSemaphore set UploadRequest = @UploadRequest;"
            Dim sqlQuery As String = commandString
            sqlCmd = sqldb.GetSqlCommand(sqlQuery)
            sqlCmd.Parameters.AddWithValue("@UploadRequest", If(UploadRequest, ""))

            Try
                sqlCmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Reads DownLoadRequest from the first row returned. It falls back to "N" when the table has
    ''' no rows or the value cannot be cast to String, for example a database null.
    ''' </summary>
    Public Function getDownloadRequest() As String
        Using sqldb As New SQLCEDatabaseBackup
            Dim sqlCmd As SqlCeCommand
            Dim sqlRdr As SqlCeDataReader
            Const commandString = "select DownLoadRequest from RadioSemaphore;"
            sqlCmd = sqldb.GetSqlCommand(commandString)
            sqlRdr = sqldb.ExecuteReader(sqlCmd)
            Using sqlRdr
                If sqlRdr.Read() Then
                    Try
                        Return CType(sqlRdr("DownLoadRequest"), String)
                    Catch ex As Exception
                        Return "N"
                    End Try
                Else
                    Return "N"
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads UploadRequest from the first row returned. It gives "N" for an empty table or a value
    ''' that will not cast to String. Because of this, checkQueue treats an unreadable flag as "N"
    ''' and writes "Y" when items are queued.
    ''' </summary>
    Public Function getUploadRequest() As String
        Using sqldb As New SQLCEDatabaseBackup
            Dim sqlCmd As SqlCeCommand
            Dim sqlRdr As SqlCeDataReader
            Const commandString = "select UploadRequest from RadioSemaphore;"
            sqlCmd = sqldb.GetSqlCommand(commandString)
            sqlRdr = sqldb.ExecuteReader(sqlCmd)
            Using sqlRdr
                If sqlRdr.Read() Then
                    Try
                        Return CType(sqlRdr("UploadRequest"), String)
                    Catch ex As Exception
                        Return "N"
                    End Try
                Else
                    Return "N"
                End If
            End Using
        End Using
    End Function


End Class
