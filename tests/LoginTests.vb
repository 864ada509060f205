Imports RennoLor

''' <summary>
''' The Login screen: queue monitor, inspection type, log in, Upload and Update over SFTP
''' (against the local server that stubs/sftp-server.sh runs on 127.0.0.1:2222), Exit.
''' </summary>
<Collection("ui")>
Public Class LoginTests
    ''' <summary>
    ''' Upload folder on the local SFTP server, read straight from disk so that the tests can check
    ''' what arrived and under which name.
    ''' </summary>
    Private Const Remote As String = "/home/Leadwater/9999/"
    ''' <summary>
    ''' Folder whose timestamped database files Update picks from; some tests expect exactly one
    ''' DeviceLeadWater2*.sdf here, so extra files added in a test are deleted in its Finally.
    ''' </summary>
    Private Const Download As String = "/home/Leadwater/Download/"

    ''' <summary>The SFTP settings as the Setup screen saves them, pointing at the local server, whose
    ''' upload folder is emptied.</summary>
    Private Shared Sub PointAtServer()
        ' Written through SettingsFTP, the same store the Setup screen uses; later tests overwrite
        ' newFTPPwd to steer the login path.
        SettingsFTP.SetValueFTP("newFTPServer", "127.0.0.1")
        SettingsFTP.SetValueFTP("newFTPPort", "2222")
        SettingsFTP.SetValueFTP("newFTPUser", "leadwater")
        SettingsFTP.SetValueFTP("newFTPPwd", "leadwater")
        ' GetFiles is not recursive, so only top-level files go and the version subfolder read by
        ' the program-update test stays; clearing them keeps the later asserts free of earlier
        ' uploads.
        For Each f As String In Directory.GetFiles(Remote)
            File.Delete(f)
        Next
    End Sub

    ''' <summary>Runs body with a shown Login; answers Update's question (Yes unless told) and closes MainForm with Back.</summary>
    Private Shared Sub OnLogin(ByVal body As Action(Of Login), Optional ByVal onMain As Action(Of MainForm) = Nothing, Optional ByVal update As String = "Yes")
        ' Forms already acted on, so that a form offered again is not clicked twice.
        Dim answered As New HashSet(Of Form)
        RunUi(Sub()
                  ' The splash screen, Login's caller, stores currentVersion as it is created;
                  ' its own opening of Login is not wanted here.
                  Using st As New startup, lg As New Login
                      st.StartTimer.Enabled = False
                      lg.Show()
                      ' The body runs while Login is shown; Using disposes both forms when it
                      ' returns or when an assert inside it throws.
                      body(lg)
                  End Using
              End Sub,
              Function(text, f)
                  ' A form already in the set is reported as handled without being touched again.
                  If Not answered.Add(f) Then Return True
                  ' Opening MainForm is how a good log in shows up; onMain looks at it first, then
                  ' Back closes it and control returns to the body on Login.
                  If TypeOf f Is MainForm Then
                      If onMain IsNot Nothing Then onMain(DirectCast(f, MainForm))
                      Click(f, "Back")
                      Return True
                  End If
                  ' The download question is matched by its opening words; update picks the
                  ' button, and the queue test passes "No" to stop the download.
                  If text IsNot Nothing AndAlso text.StartsWith("Do you want to download") Then
                      Click(f, update)
                      Return True
                  End If
                  ' An unhandled form is dropped from the set, so it can still be answered if it
                  ' is offered again later.
                  answered.Remove(f)
                  Return False
              End Function)
    End Sub

    ''' <summary>
    ''' Searches the whole control tree of Login for the status label by name; First throws if it is
    ''' missing.
    ''' </summary>
    Private Shared Function StateText(ByVal lg As Login) As String
        Return AllControls(lg).First(Function(c) c.Name = "lblState").Text
    End Function

    <Fact>
    Public Sub QueueMonitorCountsWaitingFilesEveryTenSecondsOrWhenUpdateIsAnsweredNo()
        Fresh()
        OnLogin(Sub(lg)
                    ' The monitor has to be running and set to 10 seconds as soon as Login is
                    ' shown.
                    Assert.True(lg.QueueCheckTimer.Enabled)
                    Assert.Equal(10000, lg.QueueCheckTimer.Interval)
                    ' Login_Load has queued ProgramStart in an hour folder.
                    File.WriteAllText("/My Documents/COC_K001_page_01_of_01_1.html", "x")
                    File.WriteAllText("/My Documents/VER_K001_page_01_of_01_1.html", "x")
                    ' Count after this tick: the queued ProgramStart file plus two reports gives
                    ' 3, shown in yellow, and the backup database's RadioSemaphore row asks for an
                    ' upload with "Y".
                    Raise(lg, "QueueCheckTimer_Tick")
                    Assert.Equal("3", lg.ItemsInQueue.Text)
                    Assert.Equal(System.Drawing.Color.Yellow, lg.ItemsInQueue.BackColor)
                    Assert.Equal({"Y"}, Query("SELECT UploadRequest FROM RadioSemaphore", backup:=True))
                    ' AllDirectories also removes the hour folder's queued file, so the next tick
                    ' counts 0, turns green and clears UploadRequest to "N".
                    For Each f As String In Directory.GetFiles("/My Documents", "*", SearchOption.AllDirectories)
                        File.Delete(f)
                    Next
                    Raise(lg, "QueueCheckTimer_Tick")
                    Assert.Equal("0", lg.ItemsInQueue.Text)
                    Assert.Equal(System.Drawing.Color.Green, lg.ItemsInQueue.BackColor)
                    Assert.Equal({"N"}, Query("SELECT UploadRequest FROM RadioSemaphore", backup:=True))
                    File.WriteAllText("/My Documents/COC_K001_page_01_of_01_2.html", "x")
                    ' With the download refused, Update still recounts the queue at once, giving 1
                    ' without waiting for a tick.
                    lg.UpdateButton.PerformClick()
                    Assert.Equal("1", lg.ItemsInQueue.Text)
                End Sub, update:="No")
    End Sub

    <Fact>
    Public Sub InspectionTypeIsKeptAndHandedToMainForm()
        Fresh()
        Dim seen As String = Nothing
        OnLogin(Sub(lg)
                    ' The item is chosen before logging in, so the value handed over is the one
                    ' picked on Login.
                    lg.InspectionType.SelectedItem = "Cohort2024 Post Remediation"
                    lg.username.Text = "tech1"
                    lg.password.Text = "tech1"
                    lg.LoginButton.PerformClick()
                End Sub,
                Sub(main) seen = main.InspectionType.Text & "|" & main.FlushButton.Enabled & "|" & main.CohortButton.Enabled)
        ' For this inspection type MainForm shows the name, enables Flush and disables the Cohort
        ' button.
        Assert.Equal("Cohort2024 Post Remediation|True|False", seen)
        ResetSettings()
        ' The expected value is read after ResetSettings, so it must have been stored in the
        ' settings and not only held on the form.
        Assert.Equal("Cohort2024 Post Remediation", Settings.GetString("InspectionType"))
    End Sub

    <Fact>
    Public Sub LogInInstallsAWaitingDatabaseAndOpensMainForm()
        ' Without the sample database, the copied server database is the only source of the tech1
        ' user.
        Fresh(withSample:=False)
        ' The server's database, as Update leaves it; it is the only one that knows tech1.
        File.Copy(Directory.GetFiles(Download, "DeviceLeadWater2*.sdf").Single(), "/My Documents/DeviceLeadWater.sdf")
        Dim user As String = Nothing
        OnLogin(Sub(lg)
                    lg.username.Text = "tech1"
                    lg.password.Text = "tech1"
                    lg.LoginButton.PerformClick()
                    ' The user name box is emptied once the log in succeeds; by this point Back
                    ' has already closed MainForm.
                    Assert.Equal("", lg.username.Text)
                End Sub,
                Sub(main) user = main.UserName.Text)
        Assert.Equal("tech1", user)
        ' The waiting file is used up: it is gone, its users are now in the live database,
        ' LastUser is saved and no message box was shown.
        Assert.False(File.Exists("/My Documents/DeviceLeadWater.sdf"))
        Assert.Equal({"tech1"}, Query("SELECT userID FROM Users"))
        Assert.Equal("tech1", Settings.GetString("LastUser"))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub LogInRefusesAWrongPasswordAndAnEmptyUserName()
        Fresh()
        Dim opened As Boolean = False
        OnLogin(Sub(lg)
                    lg.username.Text = "tech1"
                    lg.password.Text = "wrong"
                    lg.LoginButton.PerformClick()
                    lg.username.Text = ""
                    lg.password.Text = "tech1"
                    lg.LoginButton.PerformClick()
                End Sub,
                Sub(main) opened = True)
        Assert.False(opened)
        ' Each refused attempt shows the same message once, and MainForm never opens.
        Assert.Equal({"Username / Password invalid", "Username / Password invalid"}, Messages)
    End Sub

    <Fact>
    Public Sub UploadSendsEveryWaitingFileUnderItsFinalNameAndEmptiesTheQueue()
        Fresh()
        PointAtServer()
        ' Reports, CSVs, a picture and a queue file, all tagged T6, so that each can be matched on
        ' the server by name and content.
        Dim names As String() = {"COC_K001_page_01_of_01_T6.html", "VER_K001_page_01_of_01_T6.html", "COC_K001T6.CSV", "VER_K001T6.CSV", "K001T6.jpg", "UploadQueueT6-0.csv"}
        OnLogin(Sub(lg)
                    For Each n As String In names
                        File.WriteAllText("/My Documents/" & n, "data " & n)
                    Next
                    lg.UploadButton.PerformClick()
                    Assert.Equal("0", lg.ItemsInQueue.Text)
                End Sub)
        Assert.Equal({"Transfer Successful."}, Messages)
        For Each n As String In names
            Assert.Equal("data " & n, File.ReadAllText(Remote & n))
        Next
        ' The ProgramStart line from Login_Load went up from its hour folder, which is gone.
        Assert.Contains(Directory.GetFiles(Remote, "UploadQueue2*.csv"), Function(f) File.ReadAllText(f).StartsWith("X,ProgramStart"))
        ' Except drops this test's picture, leaving TestPic.jpg as the only other jpg on the
        ' server.
        Assert.Equal({"TestPic.jpg"}, Directory.GetFiles(Remote, "*.jpg").Select(AddressOf Path.GetFileName).Except(names))
        Assert.Empty(Directory.GetFileSystemEntries("/My Documents"))
        ' After the transfer no remote file name ends in an underscore.
        Assert.Empty(Directory.GetFiles(Remote, "*_"))
    End Sub

    <Fact>
    Public Sub UploadRefusedByTheServerKeepsTheFiles()
        Fresh()
        PointAtServer()
        ' A wrong password must fail the connection before anything is sent.
        SettingsFTP.SetValueFTP("newFTPPwd", "wrong")
        OnLogin(Sub(lg)
                    lg.UploadButton.PerformClick()
                    Raise(lg, "QueueCheckTimer_Tick")
                    ' The ProgramStart queue file is still waiting, so the count stays at 1.
                    Assert.Equal("1", lg.ItemsInQueue.Text)
                End Sub)
        ' The error names the server and port; the text after them is not checked.
        Assert.StartsWith("FTP connect error 127.0.0.1 2222 ", Messages.Single())
        Assert.Empty(Directory.GetFiles(Remote))
    End Sub

    <Fact>
    Public Sub UploadWithoutAPasswordLogsInWithTheKeyFile()
        Fresh()
        PointAtServer()
        ' An empty password makes Upload log in with the key file at /RennoLor/wtm_privateKey.ppk,
        ' so the test creates a key pair there.
        SettingsFTP.SetValueFTP("newFTPPwd", "")
        Dim sshDir As String = "/home/Leadwater/.ssh"
        Try
            Directory.CreateDirectory(sshDir)
            Process.Start("ssh-keygen", "-q -t ed25519 -N YOUR_KEY_PASSPHRASE -f /RennoLor/wtm_privateKey.ppk").WaitForExit()
            ' The public half goes into the server user's authorized_keys, and chown gives that
            ' user ownership of the folder.
            File.Copy("/RennoLor/wtm_privateKey.ppk.pub", sshDir & "/authorized_keys")
            Process.Start("chown", "-R leadwater:leadwater " & sshDir).WaitForExit()
            OnLogin(Sub(lg) lg.UploadButton.PerformClick())
            Assert.Equal({"Transfer Successful."}, Messages)
            Assert.Contains(Directory.GetFiles(Remote, "UploadQueue2*.csv"), Function(f) File.ReadAllText(f).StartsWith("X,ProgramStart"))
        Finally
            ' The key files and folder are removed even on failure, so later tests log in with a
            ' password again.
            Directory.Delete(sshDir, True)
            File.Delete("/RennoLor/wtm_privateKey.ppk")
            File.Delete("/RennoLor/wtm_privateKey.ppk.pub")
        End Try
    End Sub

    <Fact>
    Public Sub UploadRenamesOnCollisionWithTheNextFreeSuffix()
        Fresh()
        PointAtServer()
        ' Two html names are already taken, so the new report must take suffix _2; the CSV has one
        ' name taken, so it takes _1. The suffix goes before the extension.
        File.WriteAllText(Remote & "COC_K001_page_01_of_01_T7.html", "first")
        File.WriteAllText(Remote & "COC_K001_page_01_of_01_T7_1.html", "second")
        File.WriteAllText(Remote & "COC_K001T7.CSV", "first")
        OnLogin(Sub(lg)
                    File.WriteAllText("/My Documents/COC_K001_page_01_of_01_T7.html", "third")
                    File.WriteAllText("/My Documents/COC_K001T7.CSV", "second")
                    lg.UploadButton.PerformClick()
                End Sub)
        ' The existing remote files keep their content; nothing is overwritten.
        Assert.Equal("first", File.ReadAllText(Remote & "COC_K001_page_01_of_01_T7.html"))
        Assert.Equal("third", File.ReadAllText(Remote & "COC_K001_page_01_of_01_T7_2.html"))
        Assert.Equal("second", File.ReadAllText(Remote & "COC_K001T7_1.CSV"))
        Assert.Contains("Transfer Successful.", Messages)
    End Sub

    <Fact>
    Public Sub UpdateSendsPendingFilesAndFetchesTheDatabaseThatTheNextLogInInstalls()
        Fresh(withSample:=False)
        PointAtServer()
        Dim user As String = Nothing
        OnLogin(Sub(lg)
                    File.WriteAllText("/My Documents/COC_K001_page_01_of_01_T8.html", "coc")
                    lg.UpdateButton.PerformClick()
                    ' This state text shows that the program needed no update; the report upload
                    ' empties the queue to 0.
                    Assert.Equal("CAB Up to date", StateText(lg))
                    Assert.Equal("0", lg.ItemsInQueue.Text)
                    Dim served As String = Directory.GetFiles(Download, "DeviceLeadWater2*.sdf").Single()
                    ' The fetched database must be byte-for-byte the file the server offers.
                    Assert.Equal(File.ReadAllBytes(served), File.ReadAllBytes("/My Documents/DeviceLeadWater.sdf"))
                    Assert.Equal({"N"}, Query("SELECT DownloadRequest FROM RadioSemaphore", backup:=True))
                    lg.username.Text = "tech1"
                    lg.password.Text = "tech1"
                    ' Logging in after Update installs the downloaded database, which is the only
                    ' one holding tech1.
                    lg.LoginButton.PerformClick()
                End Sub,
                Sub(main) user = main.UserName.Text)
        Assert.Equal("coc", File.ReadAllText(Remote & "COC_K001_page_01_of_01_T8.html"))
        Assert.Equal("tech1", user)
        Assert.False(File.Exists("/My Documents/DeviceLeadWater.sdf"))
        Assert.Equal("N", Settings.GetString("RequestCommsEntry"))
        ' The setting must now hold something other than its own key name, so Update has written
        ' it.
        Assert.NotEqual("lastUploadDate", Settings.GetString("lastUploadDate"))
    End Sub

    <Fact>
    Public Sub UpdateFetchesTheNewestTimestampedDatabaseOnly()
        Fresh()
        PointAtServer()
        ' Only names of the form DeviceLeadWater plus a 12-digit number with .sdf count. The 2999
        ' names fail on the extension or on the dash, so 209901010000 is the newest valid one and
        ' also beats the served database.
        Dim decoys As New Dictionary(Of String, String) From {
            {"DeviceLeadWater201901010000.sdf", "older"},
            {"DeviceLeadWater209901010000.sdf", "newest"},
            {"DeviceLeadWater.sdf", "plain name"},
            {"DeviceLeadWater299912312359.bak", "not sdf"},
            {"DeviceLeadWater2999-12-31-1.sdf", "not a number"}}
        Try
            For Each d In decoys
                File.WriteAllText(Download & d.Key, d.Value)
            Next
            OnLogin(Sub(lg) lg.UpdateButton.PerformClick())
            Assert.Equal("newest", File.ReadAllText("/My Documents/DeviceLeadWater.sdf"))
        Finally
            For Each d In decoys
                File.Delete(Download & d.Key)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub UpdateFetchesTheProgramWhenTheServerVersionDiffers()
        Fresh()
        PointAtServer()
        Dim versionFile As String = Remote & "version/WELDALIAVersion.txt"
        Dim kept As String = File.ReadAllText(versionFile)
        Try
            ' A server version that differs from the running one makes Update fetch the CAB that
            ' carries that version suffix.
            File.WriteAllText(versionFile, "2.30" & vbLf)
            ' New Byte(1100000) has upper bound 1100000, so the file is 1100001 bytes, the length
            ' checked after the copy.
            File.WriteAllBytes("/home/Leadwater/Program/RennoLorNoDatabases.CAB2.30", New Byte(1100000) {})
            OnLogin(Sub(lg)
                        lg.UpdateButton.PerformClick()
                        Assert.Equal("Transfer CAB Success", StateText(lg))
                    End Sub)
            Assert.Equal(1100001, New FileInfo("/application/RennoLorNoDatabases.CAB").Length)
        Finally
            ' Restores the server's version file so later Update tests see the usual version.
            File.WriteAllText(versionFile, kept)
            File.Delete("/home/Leadwater/Program/RennoLorNoDatabases.CAB2.30")
        End Try
    End Sub

    <Fact>
    Public Sub ExitWithTheRightCodeEndsTheProgram()
        Fresh()
        Settings.SetValue("ExitPassWD", "4357")
        Dim exitClicked, codeGiven As Boolean
        ' Starts from startup.Main, so the whole path from splash to Login to exit runs.
        RunUi(Sub() startup.Main(),
              Function(text, f)
                  If TypeOf f Is Login AndAlso Not exitClicked Then
                      exitClicked = True
                      ' Posted, so that the answerer is free to answer what the click opens.
                      f.BeginInvoke(New Action(AddressOf DirectCast(f, Login).ExitButton.PerformClick))
                      Return True
                  End If
                  If text IsNot Nothing AndAlso text.StartsWith("Exit Program") Then
                      Click(f, "Yes")
                      Return True
                  End If
                  If TypeOf f Is ExitPassword AndAlso Not codeGiven Then
                      codeGiven = True
                      ' On a phone keypad h=4, e=3, l=5 and p=7, so "help" gives 4357, the code
                      ' set above.
                      DirectCast(f, ExitPassword).pswd.Text = "help"
                      DirectCast(f, ExitPassword).OKButton.PerformClick()
                      Return True
                  End If
                  Return TypeOf f Is Login OrElse TypeOf f Is ExitPassword
              End Function)
        Assert.True(codeGiven)
        ' A correct code shows only the confirmation and no refusal.
        Assert.Equal({"Exit Program - Are you sure?"}, Messages)
    End Sub

    <Fact>
    Public Sub ExitWithAWrongCodeOrCancelReturnsToLogin()
        Fresh()
        Dim answered As New HashSet(Of Form)
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                      lg.ExitButton.PerformClick()
                      ' Because the exit was refused and then cancelled, Login is not closed and
                      ' its Exit button works again.
                      Assert.Equal(DialogResult.None, lg.DialogResult)
                      Assert.True(lg.ExitButton.Enabled)
                  End Using
              End Sub,
              Function(text, f)
                  If text IsNot Nothing AndAlso text.StartsWith("Exit Program") Then
                      Click(f, "Yes")
                      Return True
                  End If
                  ' Each prompt is answered with a wrong code once; OK is posted so that the
                  ' refusal message it raises can be answered.
                  If TypeOf f Is ExitPassword AndAlso answered.Add(f) Then
                      Dim ep As ExitPassword = DirectCast(f, ExitPassword)
                      ep.pswd.Text = "1234"
                      ep.BeginInvoke(New Action(AddressOf ep.OKButton.PerformClick))
                      Return True
                  End If
                  ' After the refusal the prompt stays open with the entry cleared; then Cancel.
                  If TypeOf f Is ExitPassword AndAlso Messages.Count = 2 AndAlso DirectCast(f, ExitPassword).pswd.Text = "" Then
                      DirectCast(f, ExitPassword).CancelButton.PerformClick()
                      Return True
                  End If
                  Return TypeOf f Is ExitPassword
              End Function)
        Assert.Equal({"Exit Program - Are you sure?", "Password Incorrect. Please Re-enter"}, Messages)
    End Sub

    <Fact>
    Public Sub ExitCodeFollowsThePhoneKeypadPaddedOrCutToFourCharacters()
        Fresh()
        Dim results As New List(Of String)
        RunUi(Sub()
                  ' Case is ignored ("HeLp"), a short entry is padded with zeros ("43" to 4300), a
                  ' long one is cut to four ("43571" to 4357), an empty entry becomes 0000, and
                  ' four-letter keys map in full (wxyz to 9999, pqrs to 7777).
                  For Each entry As String() In {({"help", "4357"}), ({"HeLp", "4357"}), ({"43", "4300"}), ({"43571", "4357"}), ({"", "0000"}), ({"wxyz", "9999"}), ({"pqrs", "7777"}), ({"help", "4358"})}
                      Settings.SetValue("ExitPassWD", entry(1))
                      Using ep As New ExitPassword
                          ep.Show()
                          ep.pswd.Text = entry(0)
                          ep.OKButton.PerformClick()
                          ' OK is a match; a code that differs in one digit (4358) gives a result
                          ' other than OK.
                          results.Add(entry(0) & "=" & entry(1) & ":" & (ep.DialogResult = DialogResult.OK))
                      End Using
                  Next
              End Sub)
        Assert.Equal({"help=4357:True", "HeLp=4357:True", "43=4300:True", "43571=4357:True", "=0000:True", "wxyz=9999:True", "pqrs=7777:True", "help=4358:False"}, results)
    End Sub
End Class
