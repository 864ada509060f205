' Handles tag scans, checks tags against the local SQL Server CE database, and starts or ends a
' flush for the fixture shown on the form. A scanned barcode goes through executeTagScan. It calls
' testAssetTag, then uses BeginFlush and EndFlush to decide which flush button state applies.
' StartEndFlushButton_Click requires testForUniqueFixtureNumber to pass first. It then updates the
' flush columns locally and hands a literal UPDATE statement to saveline, which writes it to a
' one-line CSV file in an hourly queue folder. The shared dirty flag is set by edits such as Floor
' changes and cleared after a successful flush update, and LogOffButton_Click reads it before
' closing.
Imports System.Data.SqlServerCe

Partial Public Class FlushSurveyDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the tag is accepted and every required fixture field is filled. On
    ''' each rejection path AssetTag is put back to the value it held on entry, so a refused scan
    ''' never replaces the tag on screen.
    ''' </summary>
    Private Function executeTagScan(ByVal barcodeData As String) As Boolean
        ' process Tag ID Stream
        Dim retval As Boolean = False
        ' oldTag is captured before AssetTag.Text is overwritten, which is what lets each failure
        ' branch restore it.
        Dim oldTag As String = ""

        If Not IsDBNull(AssetTag.Text) Then
            oldTag = AssetTag.Text
        End If

        If Not IsDBNull(barcodeData) Then
            ' A blank or whitespace-only scan falls through with no message and returns False,
            ' leaving AssetTag untouched.
            If Len(LTrim(RTrim(barcodeData))) <> 0 Then
                'if valid length, copy it into the actual tag value
                If (Len(barcodeData) >= 5 And Len(barcodeData) < 9) Or barcodeData = "delete" Then
                    AssetTag.Text = barcodeData
                    ' DoEvents lets the textbox repaint with the scanned value before the database
                    ' lookups and any message box run.
                    Application.DoEvents()
                    ' VB's Or evaluates both sides, so testAssetTag still runs, and may show its
                    ' messages, for "delete"; its result is simply not needed for that marker.
                    If testAssetTag(fixtureRef.Text, AssetTag.Text) Or barcodeData = "delete" Then
                        ' All parts of a legal catalog ID must be present: a two-character floor
                        ' other than "00", a fixture number whose Val is nonzero (so "0" or "abc"
                        ' fail), a nonblank space, room and type, and an iTag passing
                        ' CheckForSpecialCharacters.
                        If Len(Floor.Text) = 2 And _
                            Floor.Text <> "00" And _
                            Len(FixtureNumber.Text) <> 0 And _
                            Val(FixtureNumber.Text) <> 0 And _
                            Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0 And _
                            Len(LTrim(RTrim(ClosetRoom.Text))) <> 0 And _
                            Len(LTrim(RTrim(FixtureType.Text))) <> 0 _
                            And CheckForSpecialCharacters(iTag.Text) Then
                            'decide whether to enable Survey button or not
                            If LTrim(RTrim(BeginFlush.Text)) = "" Then
                                ' Flush progress sets the buttons. With no begin time a flush can
                                ' start. With a begin time but no end time it can be ended or
                                ' cleared. With both times only clearing is allowed.
                                StartEndFlushButton.Enabled = True
                                StartEndFlushButton.Text = "Start Flush"
                                ClearFlushButton.Enabled = False
                            ElseIf LTrim(RTrim(EndFlush.Text)) = "" Then
                                StartEndFlushButton.Enabled = True
                                StartEndFlushButton.Text = "End Flush"
                                ClearFlushButton.Enabled = True
                            Else
                                StartEndFlushButton.Enabled = False
                                ClearFlushButton.Enabled = True
                            End If

                            retval = True
                            ' orgTag keeps a copy of the tag that last passed all of these checks.
                            orgTag.Text = AssetTag.Text
                        Else
                            ' A "delete" scan with incomplete fields is refused silently, without
                            ' the catalog ID message, but still restores the old tag.
                            If Not barcodeData = "delete" Then
                                MsgBox("You must enter a legal catalogID before you can assign a tag!", vbCritical)
                            End If
                            AssetTag.Text = oldTag
                            StartEndFlushButton.Enabled = False
                            SaveButton.Enabled = False

                        End If


                    Else
                        ' testAssetTag has already shown why the tag was refused, so this path
                        ' only restores the tag and disables both buttons.
                        AssetTag.Text = oldTag
                        StartEndFlushButton.Enabled = False
                        SaveButton.Enabled = False

                    End If
                Else
                    MsgBox("Invalid Tag Format!" & vbCrLf & "Tag: " & barcodeData & vbCrLf & "Not Saving.")
                    AssetTag.Text = oldTag
                End If
            End If
        End If
        Return retval

    End Function

    ''' <summary>
    ''' A blank or whitespace-only tag returns False. Otherwise the tag must not belong to a
    ''' different fixtureRef in FixtureList and must not appear as a WELDALIASampleID. Only the first
    ''' FixtureList row is checked.
    ''' </summary>
    Private Function testAssetTag(ByVal fixtureRef, ByVal AssetTag) As Boolean
        'Rule: AssetTag can be blank
        'Rule: AssetTag can be the existing one
        'Rule: AssetTag cannot be used for a different catalogID in fixturelist
        'Rule: Asettag cannot exist in SampleInventoryFromField

        Dim retvalue As Boolean
        Dim sqlString As String

        If LTrim(RTrim(AssetTag)) = "" Then
            retvalue = False
            Return retvalue
        End If
        sqlString = "SELECT fixtureRef, catalogID FROM FixtureList WHERE AssetTag = @assetTag;"

        Dim cmd As SqlCeCommand
        Dim dataReader As SqlCeDataReader

        Using sqlDB As New SQLCEDatabase()
            cmd = sqlDB.GetSqlCommand(sqlString)
            ' The tag is bound as a parameter rather than spliced into the SQL text.
            cmd.Parameters.AddWithValue("@assetTag", AssetTag)
            dataReader = sqlDB.ExecuteReader(cmd)

            Using dataReader
                'check number of records returned!  Could be >1 should be 0 or 1.
                If dataReader.Read = True Then
                    'check to see whether catalogID is the same as this one
                    If fixtureRef <> dataReader("fixtureRef") Then
                        ' Returning from inside the Using blocks still disposes the reader and the
                        ' database object.
                        MsgBox("Tag  " & AssetTag & " Already assigned to " & dataReader("catalogID") & vbCrLf & "Not Saving.")
                        retvalue = False
                        Return retvalue
                    Else
                        retvalue = True
                    End If

                Else
                    'no records returned; that is what we want
                    retvalue = True
                End If
            End Using
        End Using
        ' The sample-ID lookup runs only when the FixtureList check passed, so a tag already on
        ' another fixture produces one message, not two.
        If retvalue Then
            sqlString = "SELECT fixtureRef FROM SampleInventoryFromField WHERE WELDALIASampleID = @assetTag;"
            ' A new SQLCEDatabase is opened because the first one was disposed when its Using
            ' block ended.
            Using sqlDB2 As New SQLCEDatabase()
                cmd = sqlDB2.GetSqlCommand(sqlString)
                cmd.Parameters.AddWithValue("@assetTag", AssetTag)
                dataReader = sqlDB2.ExecuteReader(cmd)
                Using dataReader
                    If dataReader.Read Then
                        'record returned
                        MsgBox("Tag  " & AssetTag & " is an assigned SampleID for " & dataReader("fixtureRef") & vbCrLf & "Not Saving.")
                        retvalue = False
                        Return retvalue
                    Else
                        'no records returned; that is what we want
                        retvalue = True
                    End If
                End Using
            End Using
        End If
        Return retvalue

    End Function
    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        ' Timer1 is stopped before any prompt and is not restarted here, even when the user
        ' answers No.
        Timer1.Enabled = False
        Application.DoEvents()

        ' With unsaved edits the user must confirm; answering No leaves the form open and dirty
        ' unchanged.
        If dirty Then
            If MsgBox("Exit without Saving - Are You Sure?", vbYesNo + vbQuestion) = vbYes Then
                barcodeReaderOff()
                ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to
                ' the caller. The barcode reader is switched off first on both closing paths.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                'close screen, done, exit package or go back to main module
            End If
        Else
            barcodeReaderOff()
            Me.DialogResult = Windows.Forms.DialogResult.OK

        End If


    End Sub

    ''' <summary>
    ''' Returns True when no other fixture in the same building, room and type has this fixture
    ''' number, or when the user chooses to save anyway. Returns False when NewCatID contains a
    ''' space or the user cancels.
    ''' </summary>
    Private Function testForUniqueFixtureNumber() As Boolean
        'test whether new catID already exists or has blanks.  
        Dim retvalue As Boolean = False
        Dim sqlString As String
        Dim dr As SqlCeDataReader
        Dim otherCatID As String

        ' Only a literal space character counts as a blank here.
        If NewCatID.Text.IndexOf(" ") = -1 Then
            'there are no blanks in the catID, now I must test for uniqueness....
            sqlString = "select catalogID from fixtureList WHERE fixtureRef <> @fixtureRef AND BuildingID = @buildingID AND ClosetRoom = @closetRoom AND FixtureType = @fixtureType AND FixtureNumber = @fixtureNumber;"
            Using sqlDB As SQLCEDatabase = New SQLCEDatabase()
                Dim cmd As SqlCeCommand = sqlDB.GetSqlCommand(sqlString)
                cmd.Parameters.AddWithValue("@fixtureRef", fixtureRef.Text)
                ' The building ID is the first four characters of fixtureRef, e.g. "ABCD-17" gives
                ' "ABCD"; the same rule is used in the flush update.
                cmd.Parameters.AddWithValue("@buildingID", Microsoft.VisualBasic.Left(fixtureRef.Text, 4))
                cmd.Parameters.AddWithValue("@closetRoom", ClosetRoom.Text)
                cmd.Parameters.AddWithValue("@fixtureType", FixtureType.Text)
                cmd.Parameters.AddWithValue("@fixtureNumber", FixtureNumber.Text)
                ' Mid(x, 9, 10) takes ten characters from the ninth, e.g. "ABCDEFGH0123456789"
                ' gives "0123456789". If both strings are eight characters or shorter, both sides
                ' are empty and count as a match. Rows that don't match are skipped, and the first
                ' matching row decides the result through the prompts.
                dr = sqlDB.ExecuteReader(cmd)
                Using dr
                    ' Every conflicting row is examined. Characters 9 to 18 of its
                    ' catalogID are compared with iTag. If they differ, the duplicate is accepted
                    ' silently; if they match, the user must confirm.
                    While dr.Read
                        'there exists a record with this FixtureNumber
                        otherCatID = dr("catalogID")
                        'since there is an existing record, see if it is equal to this one up until the counter field... if so, proceed... if not, save with message
                        If Mid(otherCatID, 9, 10) = Mid(iTag.Text, 9, 10) Then
                            'compare up to the counter field
                            If MsgBox("New Catalog ID: " & NewCatID.Text & vbCrLf & _
                                   "Fixture Number must be unique within a space for that fixture type." & vbCrLf & _
                                   "This fixture number already used for " & dr("catalogID") & vbCrLf & _
                                   "Click OK to Save anyway, or cancel to return to the edit screen", vbCritical + vbOKCancel) <> vbOK Then
                                ' Cancel returns False, so the caller marks the form dirty and
                                ' neither updates nor queues anything.
                                Return False
                            Else
                                MsgBox("New Catalog ID: " & NewCatID.Text & vbCrLf & _
                                   "You have chosen to save this catalogID, even though there is a duplicate Fixture Number within this space." & vbCrLf & _
                                   "This fixture number already used for " & dr("catalogID") & vbCrLf & _
                                       "You must correct this conflict.", vbCritical)
                                ' After the warning, OK returns at once without looking at later
                                ' rows.
                                Return True
                            End If

                        End If

                    End While
                    ' Reached when no row matched, including when the query returned no rows at
                    ' all.
                    Return True 'passed the test for uniqueness of FixtureNumber
                End Using
            End Using


        Else
            ' The OK/Cancel answer is not read; either way the method returns False.
            MsgBox("New Catalog ID: " & NewCatID.Text & vbCrLf & "This Catalog ID contains blanks" & vbCrLf & "You must correct this error before saving.", vbCritical + vbOKCancel)
        End If

        Return retvalue

    End Function


    ''' <summary>
    ''' Only runs the update when testForUniqueFixtureNumber passes. The local database gets the
    ''' flush columns, while tag, fixture number and ModifiedBy go only into the queued statement.
    ''' </summary>
    Private Sub StartEndFlushButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartEndFlushButton.Click
        Dim sYear As String
        Dim sMonth As String
        Dim sDay As String
        Dim sdtg As String
        Dim sHour As String
        Dim sMin As String
        Dim sSec As String
        ' The previous times are kept so the Catch block can put the screen back if the local
        ' update throws.
        Dim oldBeginFlush As String = BeginFlush.Text
        Dim oldEndFlush As String = EndFlush.Text

        sYear = Year(Now())
        ' Right("0" & n, 2) pads each part to two digits: 7 becomes "07", 12 stays "12", so the
        ' result has the fixed "yyyy-MM-dd HH:mm:ss" shape.
        sMonth = Microsoft.VisualBasic.Right("0" & CStr(Month(Now)), 2)
        sDay = Microsoft.VisualBasic.Right("0" & CStr(DateAndTime.Day(Now)), 2)
        sHour = Microsoft.VisualBasic.Right("0" & CStr(Hour(Now)), 2)
        sMin = Microsoft.VisualBasic.Right("0" & CStr(Minute(Now)), 2)
        sSec = Microsoft.VisualBasic.Right("0" & CStr(Second(Now)), 2)

        sdtg = sYear + "-" + sMonth + "-" + sDay + " " + sHour + ":" + sMin + ":" + sSec
        'test for uniqueness of fixturenumber -- can't save if not
        If testForUniqueFixtureNumber() Then
            'build sql string
            Dim sqlString As String
            Dim sqlString2 As String
            Dim savedata = ""

            Using sqlDB As New SQLCEDatabase()
                ' The button caption picks the branch. "Start Flush" sets PreFlushScan to 'A' with
                ' a start time; any other caption ends the flush with 'Y' and an end time.
                If StartEndFlushButton.Text = "Start Flush" Then
                    sqlString = "UPDATE FixtureList SET  PreFlushScan = 'A', PreFlushStartDTG = '" + sdtg + "' " + _
                    "WHERE buildingID = @buildingID AND FixtureRef = @fixtureRef;"

                    ' BeginFlush is updated before the database write and restored in the Catch
                    ' block if the write fails.
                    BeginFlush.Text = sdtg

                Else
                    sqlString = "UPDATE FixtureList SET  PreFlushScan = 'Y', PreFlushEndDTG = '" + sdtg + "' " + _
                                      "WHERE buildingID = @buildingID AND FixtureRef = @fixtureRef;"

                    EndFlush.Text = sdtg
                    ' This is the end of the flush
                    ' Reset Does not exist, Decommissioned, Out of Order, and Inaccessible to Enabled.
                    DoesNotExist.Enabled = True
                    Decommissioned.Enabled = True
                    OutofOrder.Enabled = True
                    Inaccessible.Enabled = True

                End If
                ' sqlString2 is never executed locally; it is only queued. Single quotes are
                ' doubled, so a'b is written as a''b. "delete" is stored as an empty tag, and
                ' FixtureNumber is normalised by Val, so "007" becomes "7" and "12a" becomes "12".
                sqlString2 = "UPDATE FixtureList SET AssetTag = '" + Replace(If(AssetTag.Text = "delete", "", AssetTag.Text), "'", "''") + "', FixtureNumber = '" + _
                        CStr(Val(FixtureNumber.Text)) + "', " + _
                        "ModifiedBy = '" + Replace(UserName.Text, "'", "''") + "' " + _
                        "WHERE buildingID = '" + Replace(Microsoft.VisualBasic.Left(fixtureRef.Text, 4), "'", "''") + "' AND FixtureRef = '" + Replace(fixtureRef.Text, "'", "''") + "';"
                Dim cmd As SqlCeCommand = sqlDB.GetSqlCommand(sqlString)
                ' These parameters bind the same building ID and fixtureRef that the literal
                ' queued statement embeds.
                cmd.Parameters.AddWithValue("@buildingID", Microsoft.VisualBasic.Left(fixtureRef.Text, 4))
                cmd.Parameters.AddWithValue("@fixtureRef", fixtureRef.Text)
                Try
                    ' The queue line is written only if the local update succeeds. Any exception
                    ' is reported, BeginFlush and EndFlush are put back on screen, nothing is
                    ' queued and the form stays dirty.
                    cmd.ExecuteNonQuery()
                    ' The queued line is "SQL," followed by the full statement text, as one CSV
                    ' line.
                    savedata = "SQL" + "," + sqlString2
                    saveline(savedata)

                Catch ex As Exception
                    MsgBox("Flush time could not be saved." & vbCrLf & ex.Message, vbCritical)
                    BeginFlush.Text = oldBeginFlush
                    EndFlush.Text = oldEndFlush
                    dirty = True
                    Exit Sub
                End Try
            End Using
            ' The barcode reader is turned off only after the local update succeeded; the failure
            ' path exits before this.
            barcodeReaderOff()
            'read record into screen variables
            sqlString = "SELECT * FROM FixtureList  WHERE buildingID = @buildingID AND FixtureRef = @fixtureRef;"

            Using sqlDB2 As New SQLCEDatabase()
                Dim cmd2 As SqlCeCommand
                Dim dataReader As SqlCeDataReader

                cmd2 = sqlDB2.GetSqlCommand(sqlString)
                cmd2.Parameters.AddWithValue("@buildingID", Microsoft.VisualBasic.Left(fixtureRef.Text, 4))
                cmd2.Parameters.AddWithValue("@fixtureRef", fixtureRef.Text)
                dataReader = sqlDB2.ExecuteReader(cmd2)

                Dim doesNotExistField As String
                Dim inaccessibleField As String
                Dim outOfOrderField As String
                Dim OOOReasonField As String
                Dim InaccessibleReasonField As String
                Dim decommissionedField As String
                Dim reason As String
                Dim reasonComment As String
                Dim hasIssue As String

                Using dataReader
                    If dataReader.Read Then
                        'get the value found in the record (if present)
                        decommissionedField = If(IsDBNull(dataReader("decommissioned")), "N", If(LTrim(RTrim(dataReader("decommissioned"))) = "Y", "Y", "N"))
                        outOfOrderField = If(IsDBNull(dataReader("OutOfOrder")), "N", If(LTrim(RTrim(dataReader("OutOfOrder"))) = "Y", "Y", "N"))
                        doesNotExistField = If(IsDBNull(dataReader("DoesNotExist")), "N", If(LTrim(RTrim(dataReader("DoesNotExist"))) = "Y", "Y", "N"))
                        inaccessibleField = If(IsDBNull(dataReader("Inaccessible")), "N", If(LTrim(RTrim(dataReader("Inaccessible"))) = "Y", "Y", "N"))
                        InaccessibleReasonField = If(IsDBNull(dataReader("InaccessibleReason")), "", LTrim(RTrim(dataReader("InaccessibleReason"))))
                        OOOReasonField = If(IsDBNull(dataReader("OOOReason")), "", LTrim(RTrim(dataReader("OOOReason"))))
                        'interpret values to match design and database
                        hasIssue = "No"
                        If outOfOrderField = "Y" Then
                            reason = "Out Of Order"
                            reasonComment = OOOReasonField
                            hasIssue = "Yes"
                        ElseIf doesNotExistField = "Y" Then
                            reason = "Does Not Exist"
                            reasonComment = ""
                            hasIssue = "Yes"
                        ElseIf inaccessibleField = "Y" Then
                            reason = "Inaccessible"
                            reasonComment = InaccessibleReasonField
                            hasIssue = "Yes"
                        Else
                            reason = "No Issue"
                            reasonComment = ""
                            hasIssue = "No"

                        End If
                    End If
                End Using
            End Using

            ' "Back" replaces the "Cancel" caption that edits such as the Floor handler set, since
            ' no unsaved edits remain.
            LogOffButton.Text = "Back"

            ' Clears the yellow edit highlighting from every editable field.
            iTag.BackColor = Color.White
            NewCatID.BackColor = Color.White
            Floor.BackColor = Color.White
            FixtureNumber.BackColor = Color.White
            FunctionalSpace.BackColor = Color.White
            ClosetRoom.BackColor = Color.White
            FixtureType.BackColor = Color.White
            AssetTag.BackColor = Color.White
            ' The "delete" marker has been queued as an empty tag, so the screen shows an empty
            ' tag too.
            If AssetTag.Text = "delete" Then
                AssetTag.Text = ""
            End If
            ' dirty is cleared here, so a later LogOff closes without the confirmation prompt.
            dirty = False
            AssetTag.Focus()
            SaveButton.Enabled = True

            'decide whether to enable Survey button or not
            If LTrim(RTrim(BeginFlush.Text)) = "" Then
                ' Applies the same three-state rule as executeTagScan to the new times, so after
                ' Start Flush the button reads "End Flush", and after End Flush it is disabled
                ' with Clear still available.
                StartEndFlushButton.Enabled = True
                StartEndFlushButton.Text = "Start Flush"
                ClearFlushButton.Enabled = False
            ElseIf LTrim(RTrim(EndFlush.Text)) = "" Then
                StartEndFlushButton.Enabled = True
                StartEndFlushButton.Text = "End Flush"
                ClearFlushButton.Enabled = True
            Else
                StartEndFlushButton.Enabled = False
                ClearFlushButton.Enabled = True
            End If
            ' NewCatID is emptied after a successful update.
            NewCatID.Text = ""

        Else
            ' A failed uniqueness check leaves the times, database and queue untouched but marks
            ' the form dirty.
            dirty = True

        End If

    End Sub
    ''' <summary>
    ''' Each call writes its argument as the only line of a new CSV file. The file sits in a folder
    ''' named for the current hour, so the queue is split into hourly folders of one-statement
    ''' files.
    ''' </summary>
    Private Sub saveline(ByVal StringData)
        Dim sFileName As String
        Dim sTimeStamp As String
        Dim tempFolder


        ' The folder name is yyyyMMddHH, e.g. hour 9 gives a name ending in "09"; it is created on
        ' first use within that hour.
        tempFolder = CStr(Year(Now())) + Microsoft.VisualBasic.Right("0" & CStr(Month(Now)), 2) + Microsoft.VisualBasic.Right("0" & CStr(DateAndTime.Day(Now)), 2) + Microsoft.VisualBasic.Right("0" & CStr(Microsoft.VisualBasic.Hour(Now)), 2)
        If Not System.IO.Directory.Exists("\my documents\" & tempFolder) Then
            System.IO.Directory.CreateDirectory("\my documents\" & tempFolder)
        End If

        sTimeStamp = CStr(Year(Now())) + _
            Microsoft.VisualBasic.Right("0" & CStr(Month(Now)), 2) + _
            Microsoft.VisualBasic.Right("0" & CStr(DateAndTime.Day(Now)), 2) + _
            Microsoft.VisualBasic.Right("0" & CStr(Microsoft.VisualBasic.Hour(Now)), 2) + _
            Microsoft.VisualBasic.Right("0" & CStr(Microsoft.VisualBasic.Minute(Now)), 2) + _
            Microsoft.VisualBasic.Right("0" & CStr(Microsoft.VisualBasic.Second(Now)), 2)
        ' The file name carries the time down to the second, with "-0" as the first suffix tried.
        sFileName = "\my documents\" & tempFolder & "\" & "UploadQueue" & sTimeStamp & "-0.csv"


        Dim i As Integer = 1

        ' If "-0" exists, "-1", "-2" and so on are tried until a free name is found, so several
        ' calls in the same second each get their own file.
        While System.IO.File.Exists(sFileName)
            sFileName = "\my documents\\" & tempFolder & "\" & "UploadQueue" & sTimeStamp & "-" & i & ".csv"
            i = i + 1
        End While

        ' Append mode is requested, but the loop guarantees a new name, so the file holds just
        ' this line; Close flushes it to disk.
        Dim file As New System.IO.StreamWriter(sFileName, True)
        file.WriteLine(StringData)
        file.Close()


    End Sub


    Private Sub Floor_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        ' inStartup skips the handler while the form itself fills the list, so loading a record
        ' doesn't mark it dirty.
        If inStartup Then Exit Sub
        Floor.BackColor = Color.Yellow
        dirty = True
        LogOffButton.Text = "Cancel"
        ' calculateNewCatID is called after each user change of floor, once the field is marked
        ' yellow and the form dirty.
        calculateNewCatID()

    End Sub

End Class
