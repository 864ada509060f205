' Main menu for an inspection session: each of four buttons opens its matching dialog modally and
' passes it the version, user name and inspection type shown here. Buttons are disabled while a
' dialog is open, then re-enabled according to the inspection type. A one-minute timer compares
' the current yyyyMMddHHmmss stamp with the one saved at the previous tick. If the clock has gone
' backwards, it writes a TimeViolations row to the local SQL CE database and also appends the same
' insert as text to a timestamped CSV file under \my documents.
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.IO

Public Class MainForm
    Dim noLoginSignature As Boolean = False

    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        ' Disabling the timer stops further ticks, so no time check or queue file is written after
        ' the form returns OK.
        OneMinuteTimer.Enabled = False
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub CohortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CohortButton.Click

        allButtonsOff()
        Using F = New Cohort

            F.Owner = Me
            F.Version.Text = Version.Text  ' version number
            F.UserName.Text = UserName.Text  ' user name
            F.InspectionType.Text = InspectionType.Text 'Initial, Re-labeling, Reinspection
            F.ShowDialog()
            F.Close()
            F.Dispose()
        End Using
        allButtonsOn()

    End Sub


    Private Sub WalkthroughButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WalkthroughButton.Click
        allButtonsOff()
        Using F As New Walkthrough
            F.Owner = Me
            F.Version.Text = Version.Text  ' version number
            F.UserName.Text = UserName.Text  ' user name
            F.InspectionType.Text = InspectionType.Text 'Initial, Re-labeling, Reinspection
            F.ShowDialog()
            F.Close()
            F.Dispose()
        End Using
        allButtonsOn()
    End Sub

    Private Sub FlushButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlushButton.Click
        allButtonsOff()
        Using F As New Flush
            F.Owner = Me
            F.Version.Text = Version.Text  ' version number
            F.UserName.Text = UserName.Text  ' user name
            F.InspectionType.Text = InspectionType.Text 'Initial, Re-labeling, Reinspection
            F.ShowDialog()
            F.Close()
            F.Dispose()
        End Using
        allButtonsOn()
    End Sub


    Private Sub PostRemediationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PostRemediationButton.Click
        allButtonsOff()
        Using F As New PostRemediation
            F.Owner = Me
            F.Version.Text = Version.Text  ' version number
            F.UserName.Text = UserName.Text  ' user name
            F.InspectionType.Text = InspectionType.Text 'Initial, Re-labeling, Reinspection 
            F.ShowDialog()
            F.Close()
            F.Dispose()
        End Using
        allButtonsOn()
    End Sub


    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        allButtonsOn()
    End Sub

    Private Sub allButtonsOff()

        CohortButton.Enabled = False
        WalkthroughButton.Enabled = False
        FlushButton.Enabled = False
        PostRemediationButton.Enabled = False

        ' DoEvents lets the disabled buttons repaint before ShowDialog blocks the calling code.
        Application.DoEvents()
    End Sub

    Private Sub allButtonsOn()
        ' Select Case compares the whole text exactly and with case, so only the exact text
        ' "Re-labeling" takes the first branch.
        Select Case InspectionType.Text

            Case "Re-labeling"
                CohortButton.Enabled = True
                ' The Cohort button is relabelled for this type, and all other workflows stay off.
                CohortButton.Text = "Survey/Re-labeling"
                WalkthroughButton.Enabled = False
                FlushButton.Enabled = False
                PostRemediationButton.Enabled = False
            Case Else
                ' ">= 0" matches "Initial" anywhere in the text, at the start or after it, as in a
                ' follow-up. Text without "Initial" falls to the Else branch.
                If InspectionType.Text.IndexOf("Initial") >= 0 Then
                    ' if its a Follow-up Initial, walkthrough allowed
                    CohortButton.Enabled = True
                    WalkthroughButton.Enabled = True
                    FlushButton.Enabled = False
                    PostRemediationButton.Enabled = False
                Else
                    ' For example "Reinspection" has no "Initial", so only Flush and
                    ' PostRemediation become available.
                    CohortButton.Enabled = False
                    WalkthroughButton.Enabled = False
                    FlushButton.Enabled = True
                    PostRemediationButton.Enabled = True
                End If
        End Select

        Application.DoEvents()
    End Sub

    Private Sub OneMinuteTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneMinuteTimer.Tick
        ' if the clock was set back since the last tick, create a record in the TimeViolations table
        Dim tickstamp As String = Settings.GetString("OneMinuteTick")

        ' Each part is zero-padded to two digits, e.g. month 3 gives Right("03",2) = "03" and
        ' month 12 gives Right("012",2) = "12", so every stamp has the same length.
        Dim thistick As String = Year(Now()) & Strings.Right("0" & Month(Now()), 2) & Strings.Right("0" & DateAndTime.Day(Now()), 2) & Strings.Right("0" & Hour(Now()), 2) & Strings.Right("0" & Minute(Now()), 2) & Strings.Right("0" & Second(Now()), 2)

        Dim sql As String
        ' Because both stamps are equal-length digit strings, a string comparison orders them
        ' chronologically, and a saved stamp greater than now means the clock moved back.
        If tickstamp > thistick Then
            ' Wait a minute mister!!
            ' Generate a violation record

            Dim SerialNumber As String = LTrim(RTrim(CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", Nothing), String)))

            sql = "Insert into TimeViolations (LastDTG, DTG, CurrentBldg, EnteredBy, terminalSN) VALUES (@LastDTG, @DTG, @CurrentBldg, @EnteredBy, @terminalSN);"
            ' Exceptions are swallowed, so a failed local insert still lets the queue line be
            ' written and the new stamp be saved.
            Using sdd As New SQLCEDatabase
                Try
                    Dim cmd As SqlCeCommand = sdd.GetSqlCommand(sql)
                    cmd.Parameters.AddWithValue("@LastDTG", tickstamp)
                    cmd.Parameters.AddWithValue("@DTG", thistick)
                    cmd.Parameters.AddWithValue("@CurrentBldg", CurrentBldg.Text)
                    cmd.Parameters.AddWithValue("@EnteredBy", UserName.Text)
                    cmd.Parameters.AddWithValue("@terminalSN", SerialNumber)
                    sdd.ExecuteNonQuery(cmd)
                Catch ex As Exception
                    ' do nothing
                End Try
            End Using


            ' The same row is rebuilt as literal SQL text because it is stored in a file, where
            ' parameters cannot travel; each value passes through SqlLiteral to keep its quotes
            ' from ending the literal.
            Dim queuedSql As String = "Insert into TimeViolations (LastDTG, DTG, CurrentBldg, EnteredBy, terminalSN) VALUES ('" & SqlLiteral(tickstamp) & "', '" & SqlLiteral(thistick) & "', '" & SqlLiteral(CurrentBldg.Text) & "', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(SerialNumber) & "');"
            ' "SQL," becomes the first comma-separated field of the queued line, ahead of the
            ' statement.
            Dim sqlOutput As String = "SQL," & queuedSql
            saveline(sqlOutput)

        End If
        ' save this connect moment
        Settings.SetValue("OneMinuteTick", thistick)

    End Sub

    ''' <summary>
    ''' Doubling single quotes keeps a value inside its quoted SQL literal, e.g. it's becomes it''s;
    ''' Nothing becomes an empty string, so the result is ''.
    ''' </summary>
    Private Function SqlLiteral(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each call writes one line to a new file in an hourly folder (yyyyMMddHH) under \my
    ''' documents, created if absent.
    ''' </summary>
    Private Sub saveline(ByVal StringData As Object)
        'Save workflow
        Dim todaydirectory As String = Year(Now) & Strings.Right("0" & Month(Now), 2) & Strings.Right("0" & DateAndTime.Day(Now), 2) & Strings.Right("0" & Hour(Now), 2)
        Dim SaveFile As String

        If Not System.IO.Directory.Exists("\my documents\" & todaydirectory) Then
            System.IO.Directory.CreateDirectory("\my documents\" & todaydirectory)
        End If

        Dim mytime As String = Year(Now) & Strings.Right("0" & Month(Now), 2) & Strings.Right("0" & DateAndTime.Day(Now), 2) & Strings.Right("0" & Hour(Now), 2) & Strings.Right("0" & Minute(Now), 2) & Strings.Right("0" & Second(Now), 2)

        SaveFile = "\my documents\" & todaydirectory & "\" & "UploadQueue" & mytime & "-0.csv"

        ' If UploadQueue<stamp>-0.csv already exists, the loop tries -1, -2 and so on until it
        ' finds an unused name, so no earlier queue file is overwritten.
        Dim i As Integer = 1
        Do Until System.IO.File.Exists(SaveFile) = False
            SaveFile = "\my documents\\" & todaydirectory & "\" & "UploadQueue" & mytime & "-" & i & ".csv"
            i = i + 1
        Loop
        ' Open existing file, if exists
        Dim sw As New System.IO.StreamWriter(SaveFile, True)

        sw.WriteLine(StringData)

        ' Closing flushes the line to disk and releases the file.
        sw.Close()

    End Sub
End Class
