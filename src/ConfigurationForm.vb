#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe
#End Region

''' <summary>
''' Configuration dialog behind a four-character password. It loads stored settings into text boxes
''' when opened and writes them back on every close. It switches between password entry, a protected
''' menu, password change and FTP setup by toggling control visibility. It also hides or shows the
''' device taskbar window.
''' </summary>
Public Class ConfigurationForm

#Region "Members"

#Region "Defines for ShowWindow()"
    Private Const SWP_HIDEWINDOW As Integer = &H80
    Private Const SWP_SHOWWINDOW As Integer = &H40

    ''' <summary>
    ''' Called with True when the form loads and after the school dialog returns, and with False
    ''' once the entered password is accepted.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="AllKeys", SetLastError:=True)> _
    Private Shared Function AllKeys(ByVal bAllKeys As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' The three declarations bind the same native FindWindow entry point with different parameter
    ''' types, so either the class name or the caption can be passed as a null pointer.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    <DllImport("coredll.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function FindWindowByClass(ByVal lpClassName As String, ByVal zero As IntPtr) As IntPtr
    End Function

    <DllImport("coredll.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function FindWindowByCaption(ByVal zero As IntPtr, ByVal lpWindowName As String) As IntPtr
    End Function

    <DllImport("coredll.dll", EntryPoint:="ShowWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function ShowWindow(ByVal hwnd As IntPtr, ByVal nCmdShow As ShowWindowCommands) As Boolean
    End Function

    ' Enabled Window function.
    <DllImport("coredll.dll", EntryPoint:="EnableWindow")> _
    Private Shared Function EnableWindow(ByVal hWnd As IntPtr, ByVal bEnable As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' Values follow the Win32 SW_* numbering that ShowWindow expects; Maximize and ShowMaximized
    ''' both map to 3.
    ''' </summary>
    Public Enum ShowWindowCommands As Integer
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

#Region "Public Fields"
    Public AscanConfig As String
    Public BscanConfig As String
    Public EraseAfterCompareConfig As Boolean

#End Region


#End Region  ' Class Members
#Region "Methods"
    ''' <summary>
    ''' One of two handlers on Me.Load. This one fills the text boxes from storage, while
    ''' ConfigurationForm_Load resets the visible layout.
    ''' </summary>
    Private Sub OptionsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AllKeys(True)
        Me.LoadSettings()
    End Sub

    ''' <summary>
    ''' Runs on every close, including the DialogResult closes set by the buttons, so the current
    ''' text box contents are always persisted. The taskbar is then hidden and disabled again.
    ''' </summary>
    Private Sub OptionsForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SaveSettings()

        ' The handle is narrowed to Integer and widened back to IntPtr before use.
        Dim hWndTaskbar As Integer = CType(FindWindow("HHTaskbar", ""), Integer)
        ShowWindow(CType(hWndTaskbar, IntPtr), ShowWindowCommands.Hide)
        EnableWindow(CType(hWndTaskbar, IntPtr), False)
    End Sub
    ''' <summary>
    ''' Must use the same key names as LoadSettings. PassWD holds the already mapped four-digit
    ''' form, not what the user typed.
    ''' </summary>
    Private Sub SaveSettings()


        [Global].Settings.SetValue("PassWD", Me.passWD.Text)
        [Global].Settings.SetValue("UnitID", Me.UnitID.Text)

        [Global].SettingsFTP.SetValueFTP("newFTPServer", Me.newFTPServer.Text)
        [Global].SettingsFTP.SetValueFTP("newFTPUser", Me.newFTPUser.Text)
        [Global].SettingsFTP.SetValueFTP("newFTPPwd", Me.newFTPPwd.Text)
        [Global].SettingsFTP.SetValueFTP("newFTPPort", Me.newFTPPort.Text)
        [Global].SettingsFTP.SetValueFTP("newFTPKey", Me.newFTPKey.Text)


    End Sub
    ''' <summary>
    ''' Reverses SaveSettings key for key. CancelButton_Click relies on this to discard edits before
    ''' the closing save.
    ''' </summary>
    Private Sub LoadSettings()
        Me.passWD.Text = [Global].Settings.GetString("PassWD")
        Me.UnitID.Text = [Global].Settings.GetString("UnitID")
        Me.newFTPServer.Text = [Global].SettingsFTP.GetStringFTP("newFTPServer")
        Me.newFTPUser.Text = [Global].SettingsFTP.GetStringFTP("newFTPUser")
        Me.newFTPPwd.Text = [Global].SettingsFTP.GetStringFTP("newFTPPwd")
        Me.newFTPPort.Text = [Global].SettingsFTP.GetStringFTP("newFTPPort")
        Me.newFTPKey.Text = [Global].SettingsFTP.GetStringFTP("newFTPKey")

    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the modal form, which raises Closing and saves a second time.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        SaveSettings()
        Me.DialogResult = DialogResult.OK


    End Sub

    ''' <summary>
    ''' Checks the entered password against the stored one. It maps the entry to four digits the
    ''' same way SetNewPWD_Click maps a new password, so the two forms compare equal.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim ch As String
        Dim N As Integer
        Dim teststring2 As String = ""
        Dim paddedPassword As String
        ' Pads with zeros and keeps four characters. For example, "ab1" becomes "ab10", an empty
        ' entry becomes "0000", and "123456" becomes "1234".
        paddedPassword = Mid$(pswd.Text & "0000", 1, 4)
        For N = 1 To 4

            ch = Mid$(paddedPassword, N, 1)
            ' Only characters ordered after "9" are remapped. Letters of either case become the
            ' digit of their phone-keypad group (A-C to 2 … W-Z to 9), so "ab10" maps to "2210".
            ' Digits pass through, and other characters after "9" that are not letters stay
            ' unchanged.
            If ch > "9" Then
                ch = UCase(ch)
                If ch = "A" Or ch = "B" Or ch = "C" Then
                    ch = "2"
                ElseIf ch = "D" Or ch = "E" Or ch = "F" Then
                    ch = "3"
                ElseIf ch = "G" Or ch = "H" Or ch = "I" Then
                    ch = "4"
                ElseIf ch = "J" Or ch = "K" Or ch = "L" Then
                    ch = "5"
                ElseIf ch = "M" Or ch = "N" Or ch = "O" Then
                    ch = "6"
                ElseIf ch = "P" Or ch = "Q" Or ch = "R" Or ch = "S" Then
                    ch = "7"
                ElseIf ch = "T" Or ch = "U" Or ch = "V" Then
                    ch = "8"
                ElseIf ch = "W" Or ch = "X" Or ch = "Y" Or ch = "Z" Then
                    ch = "9"
                End If
            End If
            teststring2 = teststring2 & ch
        Next N
        ' On success the protected menu is shown and the taskbar is shown and enabled. On failure
        ' the entry layout is restored and the field is cleared.
        If teststring2 = [Global].Settings.GetString("PassWD") Then
            SplashLabel.Text = "Welcome to protected area."
            AllKeys(False)
            ' Get the window handle of the window we want to show.
            Dim hWndTaskbar As Integer = CType(FindWindow("HHTaskbar", ""), Integer)
            ' Show the window.
            ShowWindow(CType(hWndTaskbar, IntPtr), ShowWindowCommands.Show)
            ' Enable the window.
            EnableWindow(CType(hWndTaskbar, IntPtr), True)
            ' FTP and unit ID fields stay hidden until SetUpFTPButton is pressed. The purge and
            ' load-settings buttons appear only in this branch.
            Me.ftpBlankLabel.Visible = False
            newFTPServerLabel.Visible = False
            Me.newFTPUserLabel.Visible = False
            Me.newFTPPwdLabel.Visible = False
            Me.newFTPPwd.Visible = False
            Me.newFTPPortLabel.Visible = False
            Me.newFTPKeyLabel.Visible = False

            Me.newFTPPort.Visible = False
            Me.newFTPKey.Visible = False
            Me.newFTPServer.Visible = False
            Me.newFTPUser.Visible = False

            Me.UnitIDLabel.Visible = False
            Me.UnitID.Visible = False

            Me.PurgeBackupButton.Visible = True
            Me.loadNewSettingsButton.Visible = True
            Me.loadOldSettingsButton.Visible = True
            Me.CancelButton.Focus()

            Me.PasswordLabel.Visible = False
            Me.pswd.Visible = False
            Me.OKButton.Visible = False

            Me.NewPWD.Visible = True
            Me.SetUpFTPButton.Visible = True
            Me.ChangeSchoolButton.Visible = True
            Me.SetNewPWD.Visible = False
            Me.PWD1.Visible = False
            Me.PWD2.Visible = False
            Me.PWDControl.Visible = False

            Me.newpwdLabel1.Visible = False
            Me.newpwdLabel2.Visible = False
            Me.newpwdLabelControl.Visible = False

        Else
            ' Reapplies the same layout as ConfigurationForm_Load and hides the menu buttons
            ' again, in case they were showing.
            SplashLabel.Text = "Protected area. Type password to continue."
            Me.PasswordLabel.Visible = True
            Me.pswd.Visible = True
            Me.OKButton.Visible = True
            Me.pswd.Focus()
            Me.ftpBlankLabel.Visible = False
            newFTPServerLabel.Visible = False
            Me.newFTPUserLabel.Visible = False
            Me.newFTPPwdLabel.Visible = False
            Me.newFTPPwd.Visible = False
            Me.newFTPPortLabel.Visible = False
            Me.newFTPPort.Visible = False
            Me.newFTPKeyLabel.Visible = False
            Me.newFTPKey.Visible = False
            Me.newFTPServer.Visible = False
            Me.newFTPUser.Visible = False

            Me.UnitIDLabel.Visible = False
            Me.UnitID.Visible = False

            Me.NewPWD.Visible = False
            Me.SetUpFTPButton.Visible = False
            Me.ChangeSchoolButton.Visible = False
            Me.SetNewPWD.Visible = False
            Me.PWD1.Visible = False
            Me.PWD2.Visible = False
            Me.PWDControl.Visible = False

            Me.newpwdLabel1.Visible = False
            Me.newpwdLabel2.Visible = False
            Me.newpwdLabelControl.Visible = False

            Dim iresult As Integer = MsgBox("Password Incorrect. Please Re-enter", vbOKCancel + vbExclamation, "PasswordCheck")
            ' The box is cleared whichever button closes the message box.
            pswd.Text = ""
            pswd.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Puts the form into password-entry mode with every settings field hidden, so nothing stored
    ''' is visible before the password check.
    ''' </summary>
    Private Sub ConfigurationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.PasswordLabel.Visible = True
        Me.pswd.Visible = True
        Me.OKButton.Visible = True
        Me.pswd.Focus()
        Me.ftpBlankLabel.Visible = False
        newFTPServerLabel.Visible = False
        Me.newFTPUserLabel.Visible = False
        Me.newFTPPwdLabel.Visible = False
        Me.newFTPPwd.Visible = False
        Me.newFTPPortLabel.Visible = False
        Me.newFTPPort.Visible = False
        Me.newFTPKeyLabel.Visible = False
        Me.newFTPKey.Visible = False
        Me.newFTPServer.Visible = False
        Me.newFTPUser.Visible = False

        Me.UnitIDLabel.Visible = False
        Me.UnitID.Visible = False

        Me.pswd.Text = ""
    End Sub

#End Region

    ''' <summary>
    ''' Deletes the local scan history CSV, then empties UploadTable. Only the database step is
    ''' inside the Try, so a file error is not caught here.
    ''' </summary>
    Private Sub ClearUploadFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim outputFile As System.IO.FileInfo = New System.IO.FileInfo("\my documents\ScanHistory.csv")
        If outputFile.Exists Then
            outputFile.Delete()
        End If
        Dim MyCommand As SqlCeCommand
        Dim strSQL As String
        Try

            ' Using disposes the database wrapper even when the delete fails. The failure message
            ' is then shown by the Catch.
            Using mysqlce = New SQLCEDatabase()
                strSQL = "Delete from UploadTable;"
                MyCommand = mysqlce.GetSqlCommand(strSQL)
                MyCommand = mysqlce.GetSqlCommand(strSQL)

                mysqlce.ExecuteNonQuery(MyCommand)
            End Using



        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkCancel)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the password-change layout with empty fields. SetNewPWD_Click then validates
    ''' what is entered here.
    ''' </summary>
    Private Sub NewPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewPWD.Click

        Me.PWD1.Text = ""
        Me.PWD2.Text = ""
        Me.PWDControl.Text = ""
        Me.PWD1.Visible = True
        Me.PWD1.Focus()

        Me.NewPWD.Visible = False
        Me.SetUpFTPButton.Visible = False
        Me.ChangeSchoolButton.Visible = False

        Me.SetNewPWD.Visible = True
        Me.PWD2.Visible = True
        Me.PWDControl.Visible = True

        Me.newpwdLabel1.Visible = True
        Me.newpwdLabel2.Visible = True
        Me.newpwdLabelControl.Visible = True

        Me.PasswordLabel.Visible = False
        Me.pswd.Visible = False
        Me.OKButton.Visible = False

        Me.ftpBlankLabel.Visible = False
        newFTPServerLabel.Visible = False
        Me.newFTPUserLabel.Visible = False
        Me.newFTPPwdLabel.Visible = False
        Me.newFTPPwd.Visible = False
        Me.newFTPPortLabel.Visible = False
        Me.newFTPPort.Visible = False
        Me.newFTPKeyLabel.Visible = False
        Me.newFTPKey.Visible = False
        Me.newFTPServer.Visible = False
        Me.newFTPUser.Visible = False

        Me.UnitIDLabel.Visible = False
        Me.UnitID.Visible = False

    End Sub

    ''' <summary>
    ''' A change needs two matching new passwords of 1 to 4 characters and a control phrase that
    ''' maps to a fixed code. The new password is stored in mapped form and the form closes through
    ''' ExitButton_Click.
    ''' </summary>
    Private Sub SetNewPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetNewPWD.Click
        ' All six conditions are evaluated because And does not short-circuit. Length is checked
        ' before padding, so a 5-character entry is rejected rather than truncated.
        If Len(Me.PWD1.Text) > 0 And Len(Me.PWD1.Text) <= 4 And Len(Me.PWD2.Text) > 0 And Len(Me.PWD2.Text) <= 4 And Me.PWD1.Text = Me.PWD2.Text And Len(Me.PWDControl.Text) > 0 Then

            'check control password
            Dim ch As String
            Dim N As Integer
            Dim teststring2 As String = ""
            Dim paddedControl As String
            ' The control phrase goes through the same zero padding and letter-to-digit mapping as
            ' the password.
            paddedControl = Mid$(PWDControl.Text & "0000", 1, 4)
            For N = 1 To 4

                ch = Mid$(paddedControl, N, 1)
                If ch > "9" Then
                    ch = UCase(ch)
                    If ch = "A" Or ch = "B" Or ch = "C" Then
                        ch = "2"
                    ElseIf ch = "D" Or ch = "E" Or ch = "F" Then
                        ch = "3"
                    ElseIf ch = "G" Or ch = "H" Or ch = "I" Then
                        ch = "4"
                    ElseIf ch = "J" Or ch = "K" Or ch = "L" Then
                        ch = "5"
                    ElseIf ch = "M" Or ch = "N" Or ch = "O" Then
                        ch = "6"
                    ElseIf ch = "P" Or ch = "Q" Or ch = "R" Or ch = "S" Then
                        ch = "7"
                    ElseIf ch = "T" Or ch = "U" Or ch = "V" Then
                        ch = "8"
                    ElseIf ch = "W" Or ch = "X" Or ch = "Y" Or ch = "Z" Then
                        ch = "9"
                    End If
                End If
                teststring2 = teststring2 & ch
            Next N
            ' Only an exact four-digit match passes. On a mismatch only the control field is
            ' cleared, so the new password entries are kept.
            If teststring2 <> "4234" Then
                MsgBox("Control Phrase is invalid", 1, "Northwind Handhelds")
                Me.PWDControl.Text = ""
                Me.PWDControl.Focus()

            Else
                ' The success message appears before the new value is mapped and saved.
                MsgBox("Password Change Successful", 1, "Northwind Handhelds")
                Dim teststring As String = ""
                Dim N1 As Integer
                Dim paddedNewPassword As String

                ' With a one-character password such as "7", padding gives "7000". That four-digit
                ' result is what the login check later compares against.
                paddedNewPassword = Mid$(Me.PWD1.Text & "0000", 1, 4)
                For N1 = 1 To 4

                    ch = Mid$(paddedNewPassword, N1, 1)
                    If ch > "9" Then
                        ch = UCase(ch)
                        If ch = "A" Or ch = "B" Or ch = "C" Then
                            ch = "2"
                        ElseIf ch = "D" Or ch = "E" Or ch = "F" Then
                            ch = "3"
                        ElseIf ch = "G" Or ch = "H" Or ch = "I" Then
                            ch = "4"
                        ElseIf ch = "J" Or ch = "K" Or ch = "L" Then
                            ch = "5"
                        ElseIf ch = "M" Or ch = "N" Or ch = "O" Then
                            ch = "6"
                        ElseIf ch = "P" Or ch = "Q" Or ch = "R" Or ch = "S" Then
                            ch = "7"
                        ElseIf ch = "T" Or ch = "U" Or ch = "V" Then
                            ch = "8"
                        ElseIf ch = "W" Or ch = "X" Or ch = "Y" Or ch = "Z" Then
                            ch = "9"
                        End If
                    End If
                    teststring = teststring & ch
                Next N1
                ' Written to the hidden passWD box so that SaveSettings stores it under PassWD.
                Me.passWD.Text = teststring
                ' Reuses the Exit path, which saves, sets DialogResult and closes the form. The
                ' closing save runs again with the same values.
                ExitButton_Click(sender, e)
            End If
        Else
            ' Shown for any failed length or equality test. Both new password fields are cleared
            ' while the control field keeps its text.
            MsgBox("Password Values do not match or incorrect length - Password must be 4 numeric values using characters between 2 and 9", 1, "Northwind Handhelds")
            Me.PWD1.Text = ""
            Me.PWD2.Text = ""
            Me.PWD1.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Reveals the FTP and unit ID fields for editing. They are saved by the close-time
    ''' SaveSettings or by the Exit button.
    ''' </summary>
    Private Sub SetUpFTPButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetUpFTPButton.Click
        Me.ftpBlankLabel.Visible = True
        newFTPServerLabel.Visible = True
        Me.newFTPUserLabel.Visible = True
        Me.newFTPPwdLabel.Visible = True
        Me.newFTPPwd.Visible = True
        Me.newFTPPortLabel.Visible = True
        Me.newFTPPort.Visible = True
        Me.newFTPKeyLabel.Visible = True
        Me.newFTPKey.Visible = True
        Me.newFTPServer.Visible = True
        Me.newFTPUser.Visible = True

        Me.UnitIDLabel.Visible = True
        Me.UnitID.Visible = True
        Me.newFTPServer.Focus()

        Me.SplashLabel.Text = "FTP Setup"
    End Sub

    ''' <summary>
    ''' Yes reloads the stored values into the fields and closes the form. No leaves the form open
    ''' with its edits intact.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Dim vbIresult As Integer
        vbIresult = MsgBox("Exit without Saving - are you sure?", MsgBoxStyle.Question + vbYesNo, "Northwind Handhelds")
        ' 6 is the message box result for Yes.
        If vbIresult = 6 Then
            ' The fields go back to the stored values, so the save on closing keeps them.
            LoadSettings()
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Deletes every row from three backup tables, each through its own database wrapper that Using
    ''' disposes.
    ''' </summary>
    Private Sub PurgeBackupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurgeBackupButton.Click
        Dim MyCommand As SqlCeCommand
        Dim strSQL As String

        ' Errors are swallowed with no message. If one delete throws, the tables after it are left
        ' untouched.
        Try
            Using mysqlce = New SQLCEDatabaseBackup()
                strSQL = "Delete from DolphinXferBagMovementTimeStamp;"
                MyCommand = mysqlce.GetSqlCommand(strSQL)
                MyCommand = mysqlce.GetSqlCommand(strSQL)
                mysqlce.ExecuteNonQuery(MyCommand)
            End Using

            Using mysqlce = New SQLCEDatabaseBackup()
                strSQL = "Delete from DolphinXferPick_Up;"
                MyCommand = mysqlce.GetSqlCommand(strSQL)
                MyCommand = mysqlce.GetSqlCommand(strSQL)
                mysqlce.ExecuteNonQuery(MyCommand)
            End Using

            Using mysqlce = New SQLCEDatabaseBackup()
                strSQL = "Delete from DolphinXferStopStatus;"
                MyCommand = mysqlce.GetSqlCommand(strSQL)
                MyCommand = mysqlce.GetSqlCommand(strSQL)
                mysqlce.ExecuteNonQuery(MyCommand)
            End Using

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the school selection as a modal child that is given this form's version text.
    ''' </summary>
    Private Sub ChangeSchoolButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeSchoolButton.Click
        Using mySelectSchool As New SelectSchool
            mySelectSchool.Owner = Me
            mySelectSchool.version.Text = Me.version.Text
            mySelectSchool.ShowDialog()
            ' Runs once the child dialog has returned, before it is closed and disposed.
            AllKeys(True)
            mySelectSchool.Close()
            mySelectSchool.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' On Yes, overwrites all five FTP fields with a fixed parameter set, saves and closes the
    ''' form. Unit ID and password are not changed.
    ''' </summary>
    Private Sub loadNewSettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loadNewSettingsButton.Click
        Dim vbIresult As Integer
        vbIresult = MsgBox("Load new SFTP parameters - are you sure?", MsgBoxStyle.Question + vbYesNo, "Northwind Handhelds")
        If vbIresult = 6 Then
            Me.newFTPServer.Text = "transfer.example"
            Me.newFTPUser.Text = "fieldunit"
            Me.newFTPPwd.Text = ""
            Me.newFTPPort.Text = "22"
            Me.newFTPKey.Text = "wtm_privateKey.ppk"

            ' Saving here makes the new values stick even though the closing save repeats the
            ' write.
            SaveSettings()
            Me.DialogResult = DialogResult.OK

        End If
    End Sub

    ''' <summary>
    ''' Same flow as loadNewSettingsButton_Click but with the other fixed parameter set, including a
    ''' stored FTP password.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loadOldSettingsButton.Click
        Dim vbIresult As Integer
        vbIresult = MsgBox("Load old SFTP parameters - are you sure?", MsgBoxStyle.Question + vbYesNo, "Northwind Handhelds")
        If vbIresult = 6 Then
            Me.newFTPServer.Text = "203.0.113.10"
            Me.newFTPUser.Text = "Fieldunit"
            Me.newFTPPwd.Text = "<sftp-password>"
            Me.newFTPPort.Text = "23258"
            Me.newFTPKey.Text = "wtm_privateKey.ppk"

            ' The values are persisted before DialogResult closes the form.
            SaveSettings()
            Me.DialogResult = DialogResult.OK

        End If
    End Sub


End Class
