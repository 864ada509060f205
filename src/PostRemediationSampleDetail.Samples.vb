' Runs the sample-collection part of this form. RefreshList reads the two sample ID boxes and the
' four status check boxes to decide which collect step is active and which controls show. The
' manual buttons validate a scanned ID and then call saveInitial or save30Second. Each save
' inserts a row into SampleInventoryFromField, appends the same statement as literal SQL to an
' upload queue file through saveline, and advances nextSampleNumber through GetNextSample. The
' 30-second save first runs the blocking flush timer in wait30Seconds, and the status handlers
' keep the four statuses mutually exclusive.
Imports System.Data.SqlServerCe
Imports System.Threading

Partial Public Class PostRemediationSampleDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the collect step from which IDs are filled. An empty initial selects index 0 and
    ''' unlocks only the initial box, and a filled initial with an empty 30-second ID selects index
    ''' 1 and unlocks only the 30-second box. When both are filled it selects index 2 and locks both
    ''' boxes. It then decides whether the collect list or the next-tag prompt is visible; the saves
    ''' and the radio and status handlers call it to redraw.
    ''' </summary>
    Sub RefreshList()
        'Determine Mode of collect
        ' IF SampleIntial has a value and sample30second is blank then we collect a sample that needs a 30 second
        If LTrim(RTrim(Me.SampleInitial.Text)) = "" Then
            Me.CollectTypeListBox.SelectedIndex = 0
            Me.ManualInitialButton.Visible = True
            Me.SampleInitial.ReadOnly = False

            Me.Manual30SecondButton.Visible = False
            Me.Sample30Second.ReadOnly = True
        ElseIf LTrim(RTrim(Me.Sample30Second.Text)) = "" Then
            Me.CollectTypeListBox.SelectedIndex = 1
            Me.ManualInitialButton.Visible = False
            Me.SampleInitial.ReadOnly = True

            Me.Manual30SecondButton.Visible = True
            Me.Sample30Second.ReadOnly = False

        Else
            Me.CollectTypeListBox.SelectedIndex = 2
            Me.ManualInitialButton.Visible = False
            Me.SampleInitial.ReadOnly = True
            Me.Manual30SecondButton.Visible = False
            Me.Sample30Second.ReadOnly = True

        End If
        ' Undoes the "Cancel" caption that the TextChanged handlers set while the user types an
        ' ID.
        Me.BackButton.Text = "Back"
        ' Only the middle state, with the initial saved and the 30-second ID pending, offers the
        ' two radio buttons, and the checked one decides whether the list or the next-tag field
        ' shows.
        If LTrim(RTrim(Me.SampleInitial.Text)) <> "" And LTrim(RTrim(Me.Sample30Second.Text)) = "" Then


            Me.scanNextTagRadioButton.Visible = True
            Me.Scan30SecondRadioButton.Visible = True
            If Me.scanNextTagRadioButton.Checked Then
                Me.CollectTypeListBox.Visible = False
                Me.NextTagLabel.Visible = True
                Me.NextTag.Visible = True
            Else
                Me.CollectTypeListBox.Visible = True
                Me.NextTagLabel.Visible = False
                Me.NextTag.Visible = False
            End If
        Else
            Me.scanNextTagRadioButton.Visible = False
            Me.Scan30SecondRadioButton.Visible = False
            ' Both IDs filled means this fixture is finished, so the next-tag field replaces the
            ' list.
            If LTrim(RTrim(Me.SampleInitial.Text)) <> "" And LTrim(RTrim(Me.Sample30Second.Text)) <> "" Then
                Me.CollectTypeListBox.Visible = False
                Me.NextTagLabel.Visible = True
                Me.NextTag.Visible = True
            ElseIf LTrim(RTrim(Me.SampleInitial.Text)) = "" And LTrim(RTrim(Me.Sample30Second.Text)) = "" Then
                Me.CollectTypeListBox.Visible = True
                Me.NextTagLabel.Visible = False
                Me.NextTag.Visible = False

            End If
        End If

        ' While statusDirty is False, a status that is already checked overrides the choices above
        ' and goes straight to the next tag; once a status handler sets statusDirty this override
        ' is skipped.
        If Not statusDirty And (Me.Decommissioned.Checked Or Me.DoesNotExist.Checked Or Me.OutofOrder.Checked Or Me.Inaccessible.Checked) Then
            Me.CollectTypeListBox.Visible = False
            Me.NextTagLabel.Visible = True
            Me.NextTag.Visible = True

        End If

        ' Each reason field is shown only while its own status is checked.
        Me.InaccessibleReason.Visible = Me.Inaccessible.Checked
        Me.OOOReason.Visible = Me.OutofOrder.Checked

    End Sub

    ''' <summary>
    ''' Looks up the user's consultant company, formats the displayed initial number, inserts the
    ''' 'initial' row, logs a literal copy of the insert, switches the radios to the 30-second scan,
    ''' and fetches the next sequence number. If the lookup fails, a message is shown and the save
    ''' goes on with an empty company.
    ''' </summary>
    Private Sub saveInitial()

        ' get the next sample number, get consulatant co
        ' Build SQL statment, save to SQLDB
        Dim consultantCo As String = ""

        Try

            Using db As New SQLCEDatabase()
                Dim sSQL As String = "SELECT  ConsultantCompany FROM Users WHERE userID = @userID"
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sSQL)
                cmd.Parameters.AddWithValue("@userID", UserName.Text)
                Dim dr As SqlCeDataReader = db.ExecuteReader(cmd)

                If dr.Read Then
                    ' A NULL company becomes an empty string, and longer names are cut to 25
                    ' characters.
                    consultantCo = Microsoft.VisualBasic.Left(If(IsDBNull(dr("ConsultantCompany")), "", dr("ConsultantCompany")), 25)
                End If


            End Using

        Catch ex As Exception
            MsgBox("Error -- saveInitial" & vbCrLf & ex.Message)
        End Try

        ' Val reads the leading number and the result is padded to three digits: "7" gives "007",
        ' "1234" gives "234", and non-numeric text gives "000".
        Me.SampleNumberInitial.Text = Microsoft.VisualBasic.Right("00" & LTrim(RTrim(Val(Me.nextSampleNumber.Text))), 3)

        Dim SQLData As String
        Dim CurrentProjectCode As String = ""
        CurrentProjectCode = Settings.GetString("CurrentSurvey")
        Dim SQLString As String
        ' Assigning Now to a String formats it with the current culture, and the one value fills
        ' both SampleDate and EnteredDTG so they match.
        Dim SQLDTG As String = Now

        ' Literal form with quotes doubled by QuoteLiteral; it is only written to the upload log,
        ' so its columns and values must stay in step with the parameterised insert below.
        SQLString = "Insert into SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleDate, CONSULTANT, EnteredBy, EnteredDTG, SampleType, sampleSequenceNumber, ProjectNumber) VALUES ('" & QuoteLiteral(Me.SampleInitial.Text) & "', '" & QuoteLiteral(Me.fixtureRef.Text) & "', '" & QuoteLiteral(SQLDTG) & "', '" & QuoteLiteral(consultantCo) & "', '" & QuoteLiteral(Me.UserName.Text) & "', '" & QuoteLiteral(SQLDTG) & "', 'initial', '" & QuoteLiteral(Me.nextSampleNumber.Text) & "', '" & QuoteLiteral(CurrentProjectCode) & "');"
        Dim InsertSQL As String = "Insert into SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleDate, CONSULTANT, EnteredBy, EnteredDTG, SampleType, sampleSequenceNumber, ProjectNumber) VALUES (@WELDALIASampleID, @FixtureRef, @SampleDate, @Consultant, @EnteredBy, @EnteredDTG, 'initial', @SequenceNumber, @ProjectNumber);"

        Using db As New SQLCEDatabase()
            Dim cmd As SqlCeCommand

            cmd = db.GetSqlCommand(InsertSQL)
            cmd.Parameters.AddWithValue("@WELDALIASampleID", Me.SampleInitial.Text)
            cmd.Parameters.AddWithValue("@FixtureRef", Me.fixtureRef.Text)
            cmd.Parameters.AddWithValue("@SampleDate", SQLDTG)
            cmd.Parameters.AddWithValue("@Consultant", If(consultantCo, ""))
            cmd.Parameters.AddWithValue("@EnteredBy", Me.UserName.Text)
            cmd.Parameters.AddWithValue("@EnteredDTG", SQLDTG)
            cmd.Parameters.AddWithValue("@SequenceNumber", Me.nextSampleNumber.Text)
            cmd.Parameters.AddWithValue("@ProjectNumber", If(CurrentProjectCode, ""))
            ' A failed local insert is ignored: the log line is still written and the sample
            ' number still advances.
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception

            End Try

        End Using
        SQLData = "SQL," & SQLString
        saveline(SQLData)
        ' Setting the radios fires their CheckedChanged handlers, and each one calls RefreshList.
        Me.scanNextTagRadioButton.Checked = False
        Me.Scan30SecondRadioButton.Checked = True
        ' In sequential mode the next number is computed from the table, which now includes the
        ' row just inserted.
        Me.nextSampleNumber.Text = GetNextSample(Me.CurrentBLDG.Text)
    End Sub

    ''' <summary>
    ''' Saves only when wait30Seconds returns True after both OK prompts, and returns False on
    ''' either cancel so the caller can clear the scanned ID. When the sequence type is not
    ''' "Sequential SampleIDs", an "f" is appended to the number, so nextSampleNumber "045" becomes
    ''' "045f".
    ''' </summary>
    Private Function save30Second() As Boolean
        If wait30Seconds(Me.Sample30Second.Text) Then

            Dim consultantCo As String = ""

            Try

                Using db As New SQLCEDatabase()
                    Dim sSQL As String = "SELECT  ConsultantCompany FROM Users WHERE userID = @userID"
                    Dim cmd As SqlCeCommand = db.GetSqlCommand(sSQL)
                    cmd.Parameters.AddWithValue("@userID", UserName.Text)
                    Dim dr As SqlCeDataReader = db.ExecuteReader(cmd)

                    If dr.Read Then
                        consultantCo = Microsoft.VisualBasic.Left(If(IsDBNull(dr("ConsultantCompany")), "", dr("ConsultantCompany")), 25)
                    End If


                End Using

            Catch ex As Exception
                MsgBox("Error -- saveInitial" & vbCrLf & ex.Message)
            End Try
            ' Displayed number uses the same three-digit padding as the initial plus the optional
            ' "f" suffix.
            Me.SampleNumber30Second.Text = Microsoft.VisualBasic.Right("00" & LTrim(RTrim(Val(Me.nextSampleNumber.Text))), 3) & IIf(Me.SampleSequenceType = "Sequential SampleIDs", "", "f")
            Dim SQLData As String
            Dim CurrentProjectCode As String = ""
            CurrentProjectCode = Settings.GetString("CurrentSurvey")
            Dim SQLDTG As String = Now

            ' The stored sequence number keeps nextSampleNumber unpadded and adds the same suffix
            ' as the display.
            Dim SequenceNumber As String = Me.nextSampleNumber.Text & CStr(IIf(Me.SampleSequenceType = "Sequential SampleIDs", "", "f"))
            Dim SQLString As String = "Insert into SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleDate, CONSULTANT, EnteredBy, EnteredDTG, SampleType, sampleSequenceNumber, ProjectNumber) VALUES ('" & QuoteLiteral(Me.Sample30Second.Text) & "', '" & QuoteLiteral(Me.fixtureRef.Text) & "', '" & QuoteLiteral(SQLDTG) & "', '" & QuoteLiteral(consultantCo) & "', '" & QuoteLiteral(Me.UserName.Text) & "', '" & QuoteLiteral(SQLDTG) & "', '30 second', '" & QuoteLiteral(SequenceNumber) & "', '" & QuoteLiteral(CurrentProjectCode) & "');"
            Dim InsertSQL As String = "Insert into SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleDate, CONSULTANT, EnteredBy, EnteredDTG, SampleType, sampleSequenceNumber, ProjectNumber) VALUES (@WELDALIASampleID, @FixtureRef, @SampleDate, @Consultant, @EnteredBy, @EnteredDTG, '30 second', @SequenceNumber, @ProjectNumber);"
            Using db As New SQLCEDatabase()
                Dim cmd As SqlCeCommand

                cmd = db.GetSqlCommand(InsertSQL)
                cmd.Parameters.AddWithValue("@WELDALIASampleID", Me.Sample30Second.Text)
                cmd.Parameters.AddWithValue("@FixtureRef", Me.fixtureRef.Text)
                cmd.Parameters.AddWithValue("@SampleDate", SQLDTG)
                cmd.Parameters.AddWithValue("@Consultant", If(consultantCo, ""))
                cmd.Parameters.AddWithValue("@EnteredBy", Me.UserName.Text)
                cmd.Parameters.AddWithValue("@EnteredDTG", SQLDTG)
                cmd.Parameters.AddWithValue("@SequenceNumber", SequenceNumber)
                cmd.Parameters.AddWithValue("@ProjectNumber", If(CurrentProjectCode, ""))
                Try
                    db.ExecuteNonQuery(cmd)
                Catch ex As Exception

                End Try

            End Using
            ' Logged in the same "SQL," line format as the initial save so the upload queue holds
            ' both kinds of rows.
            SQLData = "SQL," & SQLString
            saveline(SQLData)

            Me.nextSampleNumber.Text = GetNextSample(Me.CurrentBLDG.Text)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' MsgBox style 1 shows OK and Cancel. The timer runs on the UI thread, sleeping 30 times for
    ''' one second and calling DoEvents after each step so the progress bar repaints. The controls
    ''' are disabled first so those pumped events cannot start another save or navigation. The
    ''' result is returned by assigning to the function name.
    ''' </summary>
    Private Function wait30Seconds(ByVal Sample30 As String) As Boolean
        ' so now we know if we are scanning the next tag, or the initial Tag
        Dim Reply As MsgBoxResult = MsgBox("Start Flush and press OK , or cancel to abort sample collection", 1)
        ' Cancelling the first prompt skips the timer but still reaches the re-enable block below.
        If Reply <> MsgBoxResult.Ok Then
            wait30Seconds = False
        Else
            Me.DoesNotExist.Enabled = False
            Me.OutofOrder.Enabled = False
            Me.Decommissioned.Enabled = False
            Me.Inaccessible.Enabled = False
            Me.InaccessibleReason.Enabled = False
            Me.OOOReason.Enabled = False
            Me.BackButton.Enabled = False
            Me.CancelButton.Enabled = False
            Me.SaveButton.Enabled = False
            Me.scanNextTagRadioButton.Enabled = False
            Me.Scan30SecondRadioButton.Enabled = False
            Me.ViewDetailButton.Enabled = False
            Me.Manual30SecondButton.Enabled = False

            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Visible = True
            For I As Integer = 1 To 30
                Thread.Sleep(1000)
                Me.ProgressBar1.Value = I
                Application.DoEvents()
            Next
            Me.ProgressBar1.Visible = False

            ' A second OK is required, so the flush must be confirmed both before and after the 30
            ' seconds.
            Reply = MsgBox("End Flush -- press OK, or cancel to abort sample collection", 1)
            If Reply <> MsgBoxResult.Ok Then
                wait30Seconds = False
            Else
                wait30Seconds = True
            End If
        End If
        ' Runs on every path, so the controls come back whether the user confirmed or cancelled.
        Me.DoesNotExist.Enabled = True
        Me.OutofOrder.Enabled = True
        Me.Decommissioned.Enabled = True
        Me.Inaccessible.Enabled = True
        Me.InaccessibleReason.Enabled = True
        Me.OOOReason.Enabled = True
        Me.BackButton.Enabled = True
        Me.CancelButton.Enabled = True
        Me.SaveButton.Enabled = True
        Me.scanNextTagRadioButton.Enabled = True
        Me.Scan30SecondRadioButton.Enabled = True
        ' Forces the scan-next-tag choice after any outcome; this fires the radio handlers, which
        ' redraw the form.
        Me.scanNextTagRadioButton.Checked = True
        Me.Scan30SecondRadioButton.Checked = False
        Me.ViewDetailButton.Enabled = True
        Me.Manual30SecondButton.Enabled = True
    End Function

    ''' <summary>
    ''' In sequential mode it takes the largest SampleSequenceNumber among rows whose FixtureRef
    ''' starts with the building code, adds one and pads to three digits: a maximum of 41 gives
    ''' "042", and no rows gives NULL and "001". Otherwise it returns the last three characters of
    ''' fixtureRef. If the query raises an error, a message is shown and the result stays "0",
    ''' converted from the Integer assigned first.
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String
        If Me.SampleSequenceType = "Sequential SampleIDs" Then
            GetNextSample = 0
            Try

                Using db As New SQLCEDatabase()
                    ' The building code is matched against the first four characters of
                    ' FixtureRef. The convert fails on a non-numeric sequence value in any matched
                    ' row, which sends control to the Catch.
                    Dim sSQL As String = "SELECT max(convert(int, SampleSequenceNumber)) as NextSampleNumber FROM SampleInventoryFromField " & _
                                " WHERE substring(FixtureRef,1,4) = @bldg"
                    Dim cmd As SqlCeCommand = db.GetSqlCommand(sSQL)
                    cmd.Parameters.AddWithValue("@bldg", CurrentBLDG)
                    Dim dr As SqlCeDataReader = db.ExecuteReader(cmd)

                    Using dr
                    If dr.Read Then
                        GetNextSample = Microsoft.VisualBasic.Right("00" & If(IsDBNull(dr("NextSampleNumber")), 1, Val(dr("NextSampleNumber")) + 1), 3)
                    Else
                        GetNextSample = "001"
                    End If
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error -- Unspecified -- GetNextSample" & vbCrLf & ex.Message)
            End Try
        Else
            GetNextSample = Microsoft.VisualBasic.Right(Me.fixtureRef.Text, 3)
        End If

    End Function

    ''' <summary>
    ''' Deletes the 'initial' row that matches the trimmed ID and this fixture, empties both initial
    ''' boxes, and logs the delete as literal SQL. A failed delete is ignored, and the boxes are
    ''' still cleared and the log still written.
    ''' </summary>
    Private Sub clearSampleInitial()
        'This also means we don't have an initial for this location yet!!
        Dim SQLDeleteLog As String = ""
        Dim SQLData As Object
        SQLData = "DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = '" & QuoteLiteral(LTrim(RTrim(Me.SampleInitial.Text))) & "' AND fixtureRef = '" & QuoteLiteral(Me.fixtureRef.Text) & "' AND SampleType = 'initial';"
        Dim DeleteSQL As String = "DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = @WELDALIASampleID AND fixtureRef = @fixtureRef AND SampleType = 'initial';"

        Using db As New SQLCEDatabase()
            Dim cmd As SqlCeCommand

            cmd = db.GetSqlCommand(DeleteSQL)
            cmd.Parameters.AddWithValue("@WELDALIASampleID", LTrim(RTrim(Me.SampleInitial.Text)))
            cmd.Parameters.AddWithValue("@fixtureRef", Me.fixtureRef.Text)
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception

            End Try

        End Using
        Me.SampleInitial.Text = ""
        Me.SampleNumberInitial.Text = ""

        SQLDeleteLog = "SQL," & SQLData
        saveline(SQLDeleteLog)


    End Sub
    ''' <summary>
    ''' Does the same as clearSampleInitial for the '30 second' row and its two boxes.
    ''' </summary>
    Private Sub clearSample30Second()
        Dim SQLDeleteLog As String = ""
        Dim SQLData As Object
        SQLData = "DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = '" & QuoteLiteral(LTrim(RTrim(Me.Sample30Second.Text))) & "' AND fixtureRef = '" & QuoteLiteral(Me.fixtureRef.Text) & "' AND SampleType = '30 second';"
        Dim DeleteSQL As String = "DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = @WELDALIASampleID AND fixtureRef = @fixtureRef AND SampleType = '30 second';"

        Using db As New SQLCEDatabase()
            Dim cmd As SqlCeCommand

            cmd = db.GetSqlCommand(DeleteSQL)
            cmd.Parameters.AddWithValue("@WELDALIASampleID", LTrim(RTrim(Me.Sample30Second.Text)))
            cmd.Parameters.AddWithValue("@fixtureRef", Me.fixtureRef.Text)
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception

            End Try

        End Using
        Me.Sample30Second.Text = ""
        Me.SampleNumber30Second.Text = ""

        SQLDeleteLog = "SQL," & SQLData
        saveline(SQLDeleteLog)


    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a SQL string literal: O'Brien becomes
    ''' O''Brien, and Nothing becomes an empty string.
    ''' </summary>
    Private Function QuoteLiteral(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Writes one line to a new CSV file inside a folder named for the current year, month, day and
    ''' hour. The file name adds minutes and seconds plus a counter, so every call gets its own file
    ''' in the upload queue.
    ''' </summary>
    Private Sub saveline(ByVal StringData)
        ' creates a unique transaction file for each log in save
        Dim CurDateStr As Object = CStr(Year(Now)) & Microsoft.VisualBasic.Right("0" & CStr(Month(Now)), 2) & Microsoft.VisualBasic.Right("0" & CStr(DateAndTime.Day(Now)), 2) & Microsoft.VisualBasic.Right("0" & CStr(Hour(Now)), 2)
        If System.IO.Directory.Exists("\my documents\" & CurDateStr) = False Then
            System.IO.Directory.CreateDirectory("\my documents\" & CurDateStr)
        End If

        Dim DPath As String
        Dim strDate As String = Year(Now) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & DateAndTime.Day(Now), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now), 2) & Microsoft.VisualBasic.Right("0" & Minute(Now), 2) & Microsoft.VisualBasic.Right("0" & Second(Now), 2)
        DPath = "\my documents\" & CurDateStr & "\" & "UploadQueue" & strDate & "-0.csv"
        Dim A As Integer = 1
        ' The first name ends in -0. If that file exists, the counter tries -1, then -2, and so on
        ' until an unused name is found.
        Do While System.IO.File.Exists(DPath) = True
            DPath = "\my documents\\" & CurDateStr & "\" & "UploadQueue" & strDate & "-" & A & ".csv"
            A = A + 1
        Loop
        Dim LogFile As System.IO.StreamWriter
        ' Opened in append mode, though the loop above has already picked a path that did not
        ' exist.
        LogFile = New System.IO.StreamWriter(DPath, True)
        LogFile.WriteLine(StringData)
        LogFile.Close()

    End Sub

    ''' <summary>
    ''' The ID is saved and the form redrawn only when testSampleID accepts it.
    ''' </summary>
    Private Sub ManualInitialButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualInitialButton.Click
        If testSampleID(Me.SampleInitial.Text) Then
            saveInitial()
            RefreshList()

        End If
    End Sub

    Private Sub Manual30SecondButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Manual30SecondButton.Click
        If testSampleID(Me.Sample30Second.Text) Then
            ' If the flush is cancelled, the scanned ID is cleared so RefreshList keeps the form
            ' on the 30-second step.
            If Not save30Second() Then
                Me.Sample30Second.Text = ""
            End If
            RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' The focus check means only user edits change the caption, not text set by code while another
    ''' control has focus.
    ''' </summary>
    Private Sub SampleInitial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SampleInitial.TextChanged
        If Me.SampleInitial.Focused Then
            Me.BackButton.Text = "Cancel"

        End If
    End Sub

    Private Sub Sample30Second_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sample30Second.TextChanged
        If Me.Sample30Second.Focused Then
            Me.BackButton.Text = "Cancel"

        End If
    End Sub

    ''' <summary>
    ''' Each radio handler sets the other radio to the opposite value. The second assignment finds
    ''' the value already set and raises no further change, so the bounce stops after one step.
    ''' </summary>
    Private Sub scanNextTagRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scanNextTagRadioButton.CheckedChanged
        Me.Scan30SecondRadioButton.Checked = Not Me.scanNextTagRadioButton.Checked
        RefreshList()
    End Sub

    Private Sub Scan30SecondRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Scan30SecondRadioButton.CheckedChanged
        Me.scanNextTagRadioButton.Checked = Not Me.Scan30SecondRadioButton.Checked
        RefreshList()
    End Sub

    ''' <summary>
    ''' inStartup skips the handler while values are being loaded. Checking Out of Order clears the
    ''' other three statuses, and each clear fires that box's own handler. Both reasons are reset to
    ''' "No Issue", and only the out-of-order reason is shown. Unchecking only marks the status as
    ''' changed.
    ''' </summary>
    Private Sub OutofOrder_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutofOrder.CheckStateChanged
        If inStartup Then Exit Sub
        If Me.OutofOrder.Checked Then
            Me.Decommissioned.Checked = False
            Me.DoesNotExist.Checked = False
            Me.Inaccessible.Checked = False
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = True
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = False

        End If
        ' Once statusDirty is True, RefreshList stops forcing the next-tag view for a checked
        ' status.
        Me.statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    ''' <summary>
    ''' Same exclusivity as Out of Order, except that both reason fields are hidden because this
    ''' status takes no reason.
    ''' </summary>
    Private Sub DoesNotExist_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoesNotExist.CheckStateChanged
        If inStartup Then Exit Sub
        If Me.DoesNotExist.Checked Then
            Me.Decommissioned.Checked = False
            Me.OutofOrder.Checked = False
            Me.Inaccessible.Checked = False
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = False
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = False
        End If
        Me.statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    ''' <summary>
    ''' Same pattern again for Decommissioned, with both reason fields hidden.
    ''' </summary>
    Private Sub Decommissioned_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Decommissioned.CheckStateChanged
        If inStartup Then Exit Sub
        If Me.Decommissioned.Checked Then
            Me.OutofOrder.Checked = False
            Me.DoesNotExist.Checked = False
            Me.Inaccessible.Checked = False
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = False
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = False
        End If
        Me.statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    ''' <summary>
    ''' On Yes, the barcode reader is turned off and the form's DialogResult is set to OK, which
    ''' ends a form shown with ShowDialog. On No, the form stays open unchanged.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Dim reply As DialogResult

        reply = MsgBox("Do you want to cancel without saving?", vbYesNo)
        If reply = Windows.Forms.DialogResult.Yes Then
            barcodeReaderOff()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

End Class
