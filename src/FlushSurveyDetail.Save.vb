' Saves the fixture survey form to the local SQL CE database and writes companion statements
' through saveline, each prefixed with "SQL,". When iTag is blank the fixture row is inserted, and
' otherwise it is updated using one of three statement shapes chosen by whether and how the
' catalog ID changed. The row is then read back so the sample-inventory and work-order statements
' use its stored flags. After that the form returns to a saved state and the
' ReplacedBy/ReplacedFrom links are written to this fixture and its partner. OrgReplacedBy and
' OrgReplacedFrom hold the last saved link values, and dirty and SaveButton show whether any part
' of the save still needs to be repeated.
Option Strict On
Option Explicit On

Partial Public Class FlushSurveyDetail
    Inherits Form

    ''' <summary>
    ''' Runs the whole save in one pass: validation, the main insert or update, the read-back, the
    ''' form reset and the replacement links. An early Exit Sub leaves dirty and SaveButton as they
    ''' were, so the user can press Save again.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        ' The same-value check runs only when both fields are filled, so two blank fields pass. A
        ' later step writes each field's partner link, and equal values would point the fixture at
        ' itself from both sides.
        If ReplacedFrom.Text <> "" And ReplacedBy.Text <> "" Then
            If ReplacedFrom.Text = ReplacedBy.Text Then
                MsgBox("Replaced-From and Replaced-By cannot be the same!", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        ' Each part is zero-padded to two digits by prefixing "0" and keeping the right two
        ' characters. Month 3 gives "03" becomes "03", and month 11 gives "011" becomes "11".
        Dim wYear As String = CStr(Year(Now()))
        Dim wMonth As String = Strings.Right("0" & CStr(Month(Now())), 2)
        Dim wDay As String = Strings.Right("0" & CStr(DateAndTime.Day(Now())), 2)
        Dim wHour As String = Strings.Right("0" & CStr(Hour(Now())), 2)
        Dim wMinute As String = Strings.Right("0" & CStr(Minute(Now())), 2)
        Dim wSecond As String = Strings.Right("0" & CStr(Second(Now())), 2)

        ' Produces a "yyyy-MM-dd HH:mm:ss" shaped string, which is written as WalkThroughDTG by
        ' the statements that run locally.
        Dim wDTG As String = wYear & "-" & wMonth & "-" & wDay & " " & wHour & ":" & wMinute & ":" & wSecond
        ' sqlString, sqlString1 and SqlString2 are reused for different statements through the
        ' method, so each one's meaning depends on the branch it is in.
        Dim sqlString, sqlString1, SqlString2 As String

        ' When the fixture number check fails, nothing is written and the form is only marked
        ' dirty.
        If testForUniqueFixtureNumber() = True Then

            Dim fullLine As String = ""

            ' This connection serves only the main insert or update. The read-back and the link
            ' writes each open their own SQLCEDatabase below.
            Using aDatabase = New SQLCEDatabase

                If IsDBNull(NewRecord.Text) Then NewRecord.Text = "N"
                ' A blank iTag means the fixture has no stored catalog ID yet, so a new
                ' FixtureList row is inserted rather than an existing one updated.
                If LTrim(RTrim(iTag.Text)) = "" Then

                    ' This statement runs locally. It carries the status flags, their reasons and
                    ' WalkThrough = 'Y' with the time stamp. buildingID is the first four
                    ' characters of fixtureRef. An AssetTag of "delete" is stored as empty. Val
                    ' turns FixtureNumber into a number, so "12a" gives 12 and a blank gives 0.
                    sqlString1 = "insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, " &
                    "AssetTag, ModifiedBy, NewRecord, decommissioned, outoforder, doesnotexist, Inaccessible, InaccessibleReason, OOOReason, fixtureNumber, WalkThrough, WalkThroughDTG)VALUES('" &
                    SqlText(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlText(fixtureRef.Text) & "', '" & SqlText(Floor.Text) & "', '" &
                    Replace(ClosetRoom.Text, "'", "") & "', '" & SqlText(FixtureType.Text) & "', '" & SqlText(NewCatID.Text) & "', '" & SqlText(FunctionalSpace.Text) & "', '" & SqlText(spaceCode.Text) & "', '" &
                    SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) & "', '" & SqlText(UserName.Text) & "', '" & SqlText(NewRecord.Text) & "', '" & CStr(If(Decommissioned.Checked = True, "Y", "N")) & "', '" & CStr(If(OutofOrder.Checked = True, "Y", "N")) & "', '" & CStr(If(DoesNotExist.Checked = True, "Y", "N")) & "', '" & CStr(If(Inaccessible.Checked = True, "Y", "N")) & "', '" & SqlText(InaccessibleReason.Text) & "', '" & SqlText(OOOReason.Text) & "', '" &
                    Val(FixtureNumber.Text) & "', 'Y', '" & wDTG & "');"

                    ' This shorter insert is only logged, not executed. It omits the status flags,
                    ' the reasons and the walk-through columns that the local statement sets.
                    sqlString = "insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, " &
                        "AssetTag, ModifiedBy, NewRecord, fixtureNumber)VALUES('" &
                        SqlText(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlText(fixtureRef.Text) & "', '" & SqlText(Floor.Text) & "', '" &
                        Replace(ClosetRoom.Text, "'", "") & "', '" & SqlText(FixtureType.Text) & "', '" & SqlText(NewCatID.Text) & "', '" & SqlText(FunctionalSpace.Text) & "', '" & SqlText(spaceCode.Text) & "', '" &
                        SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) & "', '" & SqlText(UserName.Text) & "', '" & SqlText(NewRecord.Text) & "', '" & Val(FixtureNumber.Text) & "');"

                    ' Only sqlString1 is executed here. sqlString is what saveline records
                    ' afterwards.
                    Dim aCommand As SqlServerCe.SqlCeCommand
                    aCommand = aDatabase.GetSqlCommand(sqlString1)

                    Try
                        aCommand.ExecuteNonQuery()
                        ' The log line is written only after the local statement succeeds. A
                        ' failed save leaves neither the row nor the log line, shows a message and
                        ' keeps the form unsaved.
                        fullLine = "SQL," + sqlString
                        saveline(fullLine)

                        ' The flags are ranked: Out Of Order wins over Does Not Exist, which wins
                        ' over Inaccessible. Only the winning flag's reason goes into issueNotes.
                        Dim Issue As String = "No"
                        Dim fixtureStatus = If(Decommissioned.Checked = True, "Y", "ACTIVE")
                        Dim issueType As String
                        Dim issueNotes As String
                        If OutofOrder.Checked = True Then
                            issueType = "Out Of Order"
                            issueNotes = OOOReason.Text
                            Issue = "Yes"
                        ElseIf DoesNotExist.Checked = True Then
                            issueType = "Does Not Exist"
                            issueNotes = ""
                            Issue = "Yes"
                        ElseIf Inaccessible.Checked = True Then
                            Issue = "Yes"
                            issueType = "Inaccessible"
                            issueNotes = InaccessibleReason.Text
                        Else
                            issueType = "No Issue"
                            issueNotes = ""
                            Issue = "No"
                        End If

                        ' InspectionType decides which work-order detail table receives the logged
                        ' statements. Text containing "Non Program" takes priority over a year.
                        Dim iCohort As String = CStr(InspectionType.Text)
                        Dim workOrderDetailTable As String = ""
                        ' With no match the table stays blank and falls back to WorkOrderDetailCohort2024 before use.
                        If iCohort.IndexOf("Non Program") >= 0 Then
                            workOrderDetailTable = "WorkOrderDetailNP"
                        ElseIf iCohort.IndexOf("20") > 0 Then
                            ' IndexOf is zero-based and Mid is one-based, so index + 3 lands on
                            ' the two characters after "20". For "Cohort 2023", IndexOf gives 7
                            ' and Mid(s, 10, 2) gives "23", making WorkOrderDetailCohort2023. Text
                            ' that starts with "20" has index 0, fails the > 0 test and keeps the
                            ' blank table.
                            workOrderDetailTable = "WorkOrderDetailCohort20" & Mid(iCohort, iCohort.IndexOf("20") + 3, 2)
                        End If

                        ' In this branch iTag is blank, so the test comes down to NewCatID being
                        ' non-blank. A fixture inserted without a catalog ID gets no sample or
                        ' work-order statements.
                        If LTrim(RTrim(NewCatID.Text)) <> "" And iTag.Text <> NewCatID.Text Then
                            ' This sample-inventory insert is logged only. It uses fixed values:
                            ' not on the original inventory, labeled, not sampled, SampleType
                            ' "Initial", SurveyVersionID "GetID" and classification
                            ' INITIAL-NOT-SAMPLED. Decommissioned is written as "Y" or "ACTIVE",
                            ' not "Y"/"N".
                            sqlString = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes, " &
                            " Decommissioned, consultant, " &
                            " SampleType, EnteredBy, SurveyVersionID, CLASSIFCATION, sampleDate)VALUES('" &
                            SqlText(fixtureRef.Text) & "', '" & SqlText(NewCatID.Text) & "', '" & "No" & "', '" & "Yes" & "', '" & "No" & "', '" & Issue & "', '" & issueType & "', '" & SqlText(issueNotes) & "','" & If(Decommissioned.Checked = True, "Y", "ACTIVE") & "', '" &
                            "Re-Labeling" & "', '" & "Initial" & "', '" & SqlText(UserName.Text) & "', '" & "GetID" & "', '" & "INITIAL-NOT-SAMPLED" & "', '" & Now & "');"
                            fullLine = "SQL," + sqlString
                            saveline(fullLine)


                            If workOrderDetailTable = "" Then workOrderDetailTable = "WorkOrderDetailCohort2024"
                            ' This work-order detail insert is also logged only. Its IssueType
                            ' comes from the same ranking used for the sample row.
                            sqlString = "insert into " & workOrderDetailTable & " (buildingID, FixtureRef, CatalogID, " &
                            "IssueType, Decommissioned, EnteredBy)VALUES('" &
                            SqlText(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlText(fixtureRef.Text) & "', '" & SqlText(NewCatID.Text) & "', '" & issueType & "', '" & If(Decommissioned.Checked = True, "Y", "N") & "', '" & SqlText(UserName.Text) & "');"
                            fullLine = "SQL," + sqlString
                            saveline(fullLine)


                        End If

                    Catch ex As Exception
                        ' A failed statement is reported and the method ends, so the read-back,
                        ' the form reset and the link writes are all skipped for this attempt.
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try

                Else
                    ' Update path for a fixture that already has a catalog ID in iTag. The issue
                    ' values worked out here are not used by the update statements below.
                    Dim Issue As String = "No"
                    Dim fixtureStatus = If(Decommissioned.Checked = True, "Y", "ACTIVE")
                    Dim issueType As String
                    Dim issueNotes As String
                    If OutofOrder.Checked = True Then
                        issueType = "Out Of Order"
                        issueNotes = OOOReason.Text
                        Issue = "Yes"
                    ElseIf DoesNotExist.Checked = True Then
                        issueType = "Does Not Exist"
                        issueNotes = ""
                        Issue = "Yes"
                    ElseIf Inaccessible.Checked = True Then
                        Issue = "Yes"
                        issueType = "Inaccessible"
                        issueNotes = InaccessibleReason.Text
                    Else
                        issueType = "No Issue"
                        issueNotes = ""
                        Issue = "No"
                    End If


                    ' First of three update shapes. With no new catalog ID, only the asset tag,
                    ' number, status flags, reasons and walk-through stamp change, and location
                    ' fields are left alone. Each shape clears issue.
                    If LTrim(RTrim(NewCatID.Text)) = "" Then
                        SqlString1 = "UPDATE FixtureList SET AssetTag = '" & SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) & "', " &
                            "ModifiedBy = '" & SqlText(UserName.Text) & "', " &
                            "FixtureNumber = '" & Val(FixtureNumber.Text) & "', " &
                            "Decommissioned = '" & If(Decommissioned.Checked = True, "Y", "N") & "', " &
                            "OutofOrder = '" & If(OutofOrder.Checked = True, "Y", "N") & "', " &
                            "DoesNotExist = '" & If(DoesNotExist.Checked = True, "Y", "N") & "', " &
                            "Inaccessible = '" & If(Inaccessible.Checked = True, "Y", "N") & "', " &
                            "InaccessibleReason = '" & SqlText(InaccessibleReason.Text) & "', " &
                            "OOOReason = '" & SqlText(OOOReason.Text) & "', " &
                            "issue = '', WalkThrough = 'Y', WalkThroughDTG = '" & wDTG & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"

                        ' As in every update shape, SqlString1 runs locally and SqlString2 is what
                        ' gets logged. The logged form leaves out the status flags, reasons and
                        ' walk-through columns.
                        SqlString2 = "UPDATE FixtureList SET AssetTag = '" & SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) & "', " &
                            "FixtureNumber = '" & Val(FixtureNumber.Text) & "', " &
                            "ModifiedBy = '" & SqlText(UserName.Text) & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"

                    ElseIf iTag.Text <> NewCatID.Text And OldCatID.Text = "" Then
                        ' This shape runs when NewCatID differs from iTag and OldCatID is blank,
                        ' meaning the first relabel. The current iTag is kept as OldCatalogID
                        ' alongside the new CatalogID and the location fields.
                        SqlString1 = "UPDATE FixtureList SET Floor = '" & SqlText(Floor.Text) &
                            "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") &
                            "', FixtureType = '" & SqlText(FixtureType.Text) &
                            "', FixtureNumber = '" & Val(FixtureNumber.Text) &
                            "', CatalogID = '" & SqlText(NewCatID.Text) &
                            "',  FunctionSpace = '" & SqlText(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlText(spaceCode.Text) &
                            "', OldCatalogID = '" & SqlText(iTag.Text) &
                            "', AssetTag = '" & SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) & "', " &
                            "ModifiedBy = '" & SqlText(UserName.Text) & "', " &
                            "Decommissioned = '" & If(Decommissioned.Checked = True, "Y", "N") & "', " &
                            "OutofOrder = '" & If(OutofOrder.Checked = True, "Y", "N") & "', " &
                            "DoesNotExist = '" & If(DoesNotExist.Checked = True, "Y", "N") & "', " &
                            "Inaccessible = '" & If(Inaccessible.Checked = True, "Y", "N") & "', " &
                            "InaccessibleReason = '" & SqlText(InaccessibleReason.Text) & "', " &
                            "OOOReason = '" & SqlText(OOOReason.Text) & "', " &
                            "issue = '', WalkThrough = 'Y', WalkThroughDTG = '" & wDTG & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"

                        SqlString2 = "UPDATE FixtureList SET Floor = '" & SqlText(Floor.Text) &
                            "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") &
                            "', FixtureType = '" & SqlText(FixtureType.Text) &
                            "', FixtureNumber = '" & Val(FixtureNumber.Text) &
                            "', CatalogID = '" & SqlText(NewCatID.Text) &
                            "',  FunctionSpace = '" & SqlText(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlText(spaceCode.Text) &
                            "', OldCatalogID = '" & SqlText(iTag.Text) &
                            "', AssetTag = '" & SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) & "', " &
                            "ModifiedBy = '" & SqlText(UserName.Text) & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"

                    Else
                        ' This shape covers a new catalog ID equal to iTag, or a relabel when
                        ' OldCatID is already set. OldCatalogID is not written here, so it keeps
                        ' the value from the first relabel.
                        SqlString1 = "UPDATE FixtureList SET Floor = '" & SqlText(Floor.Text) &
                           "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") &
                           "', FixtureType = '" & SqlText(FixtureType.Text) &
                           "', FixtureNumber = '" & Val(FixtureNumber.Text) &
                            "', CatalogID = '" & SqlText(NewCatID.Text) &
                           "', FunctionSpace = '" & SqlText(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlText(spaceCode.Text) &
                           "', AssetTag = '" & SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) & "', " &
                           "ModifiedBy = '" & SqlText(UserName.Text) & "', " &
                            "Decommissioned = '" & If(Decommissioned.Checked = True, "Y", "N") & "', " &
                            "OutofOrder = '" & If(OutofOrder.Checked = True, "Y", "N") & "', " &
                            "DoesNotExist = '" & If(DoesNotExist.Checked = True, "Y", "N") & "', " &
                            "Inaccessible = '" & If(Inaccessible.Checked = True, "Y", "N") & "', " &
                            "InaccessibleReason = '" & SqlText(InaccessibleReason.Text) & "', " &
                            "OOOReason = '" & SqlText(OOOReason.Text) & "', " &
                            "issue = '', WalkThrough = 'Y', WalkThroughDTG = '" & wDTG & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"

                        ' The logged counterpart of the update above. It carries the location and
                        ' catalog fields but not the status flags or walk-through stamp.
                        SqlString2 = "UPDATE FixtureList SET Floor = '" & SqlText(Floor.Text) &
                            "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") &
                            "', FixtureType = '" & SqlText(FixtureType.Text) &
                            "', FixtureNumber = '" & Val(FixtureNumber.Text) &
                            "', CatalogID = '" & SqlText(NewCatID.Text) &
                            "', FunctionSpace = '" & SqlText(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlText(spaceCode.Text) &
                            "', AssetTag = '" & SqlText(CStr(If(AssetTag.Text = "delete", "", AssetTag.Text))) &
                            "', ModifiedBy = '" & SqlText(UserName.Text) & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"
                    End If

                    Dim aCommand As SqlServerCe.SqlCeCommand
                    ' The local update runs before anything is logged. If it throws, the Catch
                    ' below ends the method before saveline is called.
                    aCommand = aDatabase.GetSqlCommand(SqlString1)

                    Try
                        aCommand.ExecuteNonQuery()
                        fullLine = "SQL," + SqlString2
                        saveline(fullLine)

                        ' The cohort table is derived the same way as in the insert path.
                        Dim iCohort As String = CStr(InspectionType.Text)
                        Dim workOrderDetailTable As String = ""
                        If iCohort.IndexOf("Non Program") >= 0 Then
                            workOrderDetailTable = "WorkOrderDetailNP"
                        ElseIf iCohort.IndexOf("20") > 0 Then
                            workOrderDetailTable = "WorkOrderDetailCohort20" & Mid(iCohort, iCohort.IndexOf("20") + 3, 2)
                        End If

                        ' When the catalog ID changed, the matching work-order detail row gets the
                        ' new CatalogID through a logged statement only. The row is matched on
                        ' buildingID and FixtureRef.
                        If LTrim(RTrim(NewCatID.Text)) <> "" And iTag.Text <> NewCatID.Text Then
                            If workOrderDetailTable = "" Then workOrderDetailTable = "WorkOrderDetailCohort2024"
                            SqlString1 = "UPDATE " & workOrderDetailTable & " SET CatalogID = '" & SqlText(NewCatID.Text) & "', ModifiedBy = '" & SqlText(UserName.Text) & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"
                            fullLine = "SQL," + SqlString1
                            saveline(fullLine)

                        End If

                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try
                End If
            End Using

            ' The barcode reader is turned off only after the main write has succeeded, because
            ' every failure path above exits first.
            barcodeReaderOff()

            ' The row is read back after saving so the sample record uses the stored flags.
            SqlString1 = "SELECT * FROM FixtureList  WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"


            Using theCommand As SQLCEDatabase = New SQLCEDatabase()

                Dim theDataReader As SqlServerCe.SqlCeDataReader

                Dim aCommand As SqlServerCe.SqlCeCommand = theCommand.GetSqlCommand(SqlString1)
                ' The reader is wrapped in its own Using, so it is disposed before the connection
                ' that produced it.
                theDataReader = theCommand.ExecuteReader(aCommand)

                Using rdr As SqlServerCe.SqlCeDataReader = theDataReader
                    If theDataReader.Read Then
                        ' Each stored flag is reduced to "Y" or "N". A DBNull or any trimmed value
                        ' other than "Y" counts as "N", so " y" or "" both read as "N". Reasons
                        ' become trimmed strings, or empty for DBNull.
                        Dim ar_decom As String = If(IsDBNull(theDataReader.Item("decommissioned")) = True, "N", If(LTrim(RTrim(CStr(theDataReader.Item("decommissioned")))) = "Y", "Y", "N"))
                        Dim ar_OOO As String = If(IsDBNull(theDataReader.Item("OutOfOrder")) = True, "N", If(LTrim(RTrim(CStr(theDataReader.Item("OutOfOrder")))) = "Y", "Y", "N"))
                        Dim ar_DE As String = If(IsDBNull(theDataReader.Item("DoesNotExist")) = True, "N", If(LTrim(RTrim(CStr(theDataReader.Item("DoesNotExist")))) = "Y", "Y", "N"))
                        Dim ar_Inaccessible As String = If(IsDBNull(theDataReader.Item("Inaccessible")) = True, "N", If(LTrim(RTrim(CStr(theDataReader.Item("Inaccessible")))) = "Y", "Y", "N"))
                        Dim ar_InaccessibleReason As String = If(IsDBNull(theDataReader.Item("InaccessibleReason")) = True, "", LTrim(RTrim(CStr(theDataReader.Item("InaccessibleReason")))))
                        Dim ar_OOOReason As String = If(IsDBNull(theDataReader.Item("OOOReason")) = True, "", LTrim(RTrim(CStr(theDataReader.Item("OOOReason")))))

                        ' Uses the same ranking as the save, but applied to the stored flags
                        ' rather than the checkboxes.
                        Dim Issue As String = "No"
                        Dim OOOReason As String
                        Dim OOOComments As String
                        If ar_OOO = "Y" Then
                            OOOReason = "Out Of Order"
                            OOOComments = ar_OOOReason
                            Issue = "Yes"
                        ElseIf ar_DE = "Y" Then
                            OOOReason = "Does Not Exist"
                            OOOComments = ""
                            Issue = "Yes"
                        ElseIf ar_Inaccessible = "Y" Then
                            OOOReason = "Inaccessible"
                            OOOComments = ar_InaccessibleReason
                            Issue = "Yes"
                        Else
                            OOOReason = "No Issue"
                            OOOComments = ""
                            Issue = "No"
                        End If

                        ' The table is worked out twice. The second block gives the same table and
                        ' also sets a WALKTHROUGH classification, for example "Cohort 2023" gives
                        ' WALKTHROUGH-COHORT2023 and "Non Program" gives WALKTHROUGH-NP.
                        Dim iCohort As String = CStr(InspectionType.Text)
                        Dim workOrderDetailTable As String = ""
                        If iCohort.IndexOf("Non Program") >= 0 Then
                            workOrderDetailTable = "WorkOrderDetailNP"
                        ElseIf iCohort.IndexOf("20") > 0 Then
                            workOrderDetailTable = "WorkOrderDetailCohort20" & Mid(iCohort, iCohort.IndexOf("20") + 3, 2)
                        End If
                        Dim clasification As String = ""
                        If iCohort.IndexOf("Non Program") >= 0 Then
                            workOrderDetailTable = "WorkOrderDetailNP"
                            clasification = "WALKTHROUGH-NP"
                        ElseIf iCohort.IndexOf("20") > 0 Then
                            workOrderDetailTable = "WorkOrderDetailCohort20" & Mid(iCohort, iCohort.IndexOf("20") + 3, 2)
                            clasification = "WALKTHROUGH-COHORT20" & Mid(iCohort, iCohort.IndexOf("20") + 3, 2)
                        End If

                        ' OrgReplacedBy still holds the last saved link at this point, because the
                        ' link writes come later. A changed ReplacedBy therefore overrides the
                        ' walk-through classification: REPLACED when set, UNDO-REPLACED when
                        ' cleared.
                        If ReplacedBy.Text <> OrgReplacedBy Then
                            If ReplacedBy.Text <> "" Then
                                clasification = "REPLACED"
                            Else
                                clasification = "UNDO-REPLACED"
                            End If
                        End If

                        ' Fallbacks before logging. The table defaults to
                        ' WorkOrderDetailCohort2024 and the classification to "-Update-". A blank
                        ' NewCatID takes iTag, so the sample row always has a catalog ID and the
                        ' later copy into iTag keeps the same value.
                        If workOrderDetailTable = "" Then workOrderDetailTable = "WorkOrderDetailCohort2024"
                        If NewCatID.Text = "" Then NewCatID.Text = iTag.Text
                        If clasification = "" Then clasification = "-Update-"
                        If NewRecord.Text <> "Y" Then  ' NEW RECORDS ARE REPLACEMENTS SO DO NOT INCLUDE IN SAMPLE DATABASE
                            ' Logged walk-through sample row with SampleType "WalkThr". Issue
                            ' fields come from the stored row, while Decommissioned comes from the
                            ' checkbox as "Y" or "ACTIVE".
                            sqlString = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes, " &
                        " Decommissioned, consultant, " &
                        " SampleType, EnteredBy, CLASSIFCATION, sampleDate)VALUES('" &
                        SqlText(fixtureRef.Text) & "', '" & SqlText(NewCatID.Text) & "', '" & "No" & "', '" & "Yes" & "', '" & "No" & "', '" & Issue & "', '" & OOOReason & "', '" & SqlText(OOOComments) & "','" & If(Decommissioned.Checked = True, "Y", "ACTIVE") & "', '" &
                        "Re-Labeling" & "', '" & "WalkThr" & "', '" & SqlText(UserName.Text) & "', '" & SqlText(clasification) & "', '" & Now & "');"
                            SqlString2 = "SQL," + sqlString
                            saveline(SqlString2)
                            If workOrderDetailTable = "" Then workOrderDetailTable = "WorkOrderDetailCohort2024"
                            ' The work-order row takes DECOMMISSIONED from the stored row as
                            ' "Y"/"N" and stamps dateCompletion with the current time. Like the
                            ' other statements in this block, it is only logged.
                            sqlString = "UPDATE " & workOrderDetailTable & " SET DECOMMISSIONED = '" & ar_decom & "', IssueType = '" & OOOReason &
    "', dateCompletion = '" & Now & "', ModifiedBy = '" & SqlText(UserName.Text) &
    "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"
                            SqlString2 = "SQL," + sqlString
                            saveline(SqlString2)
                        End If
                        ' OldCatID and iTag are refreshed from the stored row. The next save then
                        ' sees whether a relabel has already happened and picks the update shape
                        ' from that.
                        OldCatID.Text = CStr(If(IsDBNull(theDataReader.Item("OldCatalogID")) = True, "", theDataReader.Item("OldCatalogID")))
                        iTag.Text = CStr(theDataReader.Item("CatalogID"))
                    End If

                End Using
            End Using

            ' From here the form is shown as saved: highlight colours are cleared and Save is
            ' disabled until the user edits again.
            LogOffButton.Text = "Back"
            iTag.BackColor = Color.White
            NewCatID.BackColor = Color.White
            Floor.BackColor = Color.White
            FixtureNumber.BackColor = Color.White
            FunctionalSpace.BackColor = Color.White
            ClosetRoom.BackColor = Color.White
            FixtureType.BackColor = Color.White

            AssetTag.BackColor = Color.White
            ' "delete" is a marker the statements above turn into an empty AssetTag, so the box is
            ' cleared to match the stored value.
            If AssetTag.Text = "delete" Then
                AssetTag.Text = ""
            End If

            ' dirty may be set back to True below if a replacement link fails to save.
            dirty = False

            AssetTag.Focus()

            SaveButton.Enabled = False

            ' The flush button follows the saved times. A blank BeginFlush offers Start. A begin
            ' time with a blank EndFlush offers End. Both filled disables it and leaves only Clear
            ' available.
            If LTrim(RTrim(BeginFlush.Text)) = "" Then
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

            ' NewCatID becomes the current catalog ID and is then emptied. This way a second save
            ' without a new scan takes the no-catalog-change update shape.
            If NewCatID.Text <> "" Then
                iTag.Text = NewCatID.Text
            End If

            NewCatID.Text = ""

            ' Link writes use a fresh connection and run only for fields that differ from their
            ' last saved values.
            Using theCommand As SQLCEDatabase = New SQLCEDatabase()
                If ReplacedBy.Text <> OrgReplacedBy Then
                    ' This fixture's own ReplacedBy is matched on FixtureRef alone, with no
                    ' buildingID condition.
                    SqlString1 = "Update fixtureList SET ReplacedBy = '" & SqlText(ReplacedBy.Text) & "' WHERE FixtureRef = '" & SqlText(fixtureRef.Text) & "';"
                    Dim aCommand As SqlServerCe.SqlCeCommand = theCommand.GetSqlCommand(SqlString1)
                    Dim linkSaved As Boolean = True

                    Try
                        aCommand.ExecuteNonQuery()
                        fullLine = "SQL," + SqlString1
                        saveline(fullLine)
                    Catch ex As Exception
                        linkSaved = False
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try

                    ' The partner's reference is built from the first four and last three
                    ' characters of the link value. For example "ABCD-01-XYZ" gives "ABCDXYZ".
                    ' Values of six characters or fewer give no partner. When the field was
                    ' cleared, the previous value is used so the old partner can be unlinked.
                    Dim partFixtureRef = ""

                    If Len(ReplacedBy.Text) > 6 Then
                        partFixtureRef = Strings.Left(ReplacedBy.Text, 4) & Strings.Right((ReplacedBy.Text), 3)
                    ElseIf Len(OrgReplacedBy) > 6 Then
                        partFixtureRef = Strings.Left(OrgReplacedBy, 4) & Strings.Right((OrgReplacedBy), 3)
                    End If

                    If partFixtureRef <> "" Then
                        ' The partner's ReplacedFrom points back at this fixture by iTag, which
                        ' now holds the current catalog ID. It is emptied when the link is
                        ' removed.
                        If ReplacedBy.Text = "" Then
                            SqlString1 = "Update fixtureList SET ReplacedFrom = '' WHERE FixtureRef = '" & SqlText(partFixtureRef) & "';"
                        Else
                            SqlString1 = "Update fixtureList SET ReplacedFrom = '" & SqlText(iTag.Text) & "' WHERE FixtureRef = '" & SqlText(partFixtureRef) & "';"
                        End If
                        aCommand = theCommand.GetSqlCommand(SqlString1)

                        Try
                            aCommand.ExecuteNonQuery()
                            fullLine = "SQL," + SqlString1
                            saveline(fullLine)
                        Catch ex As Exception
                            linkSaved = False
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If


                    ' OrgReplacedBy moves forward only when both writes succeed. After a failure
                    ' the field still differs, dirty is restored and Save is re-enabled, so the
                    ' next save tries the link again.
                    If linkSaved Then
                        OrgReplacedBy = ReplacedBy.Text
                    Else
                        dirty = True
                        SaveButton.Enabled = True
                    End If


                End If

                ' This mirrors the ReplacedBy handling. This fixture's ReplacedFrom is written,
                ' and the partner's ReplacedBy is set to this fixture's iTag or cleared.
                If ReplacedFrom.Text <> OrgReplacedFrom Then
                    SqlString1 = "Update fixtureList SET ReplacedFrom = '" & SqlText(ReplacedFrom.Text) & "' WHERE FixtureRef = '" & SqlText(fixtureRef.Text) & "';"
                    Dim acommand As SqlServerCe.SqlCeCommand = theCommand.GetSqlCommand(SqlString1)
                    Dim fromSaved As Boolean = True

                    Try
                        acommand.ExecuteNonQuery()
                        fullLine = "SQL," + SqlString1
                        saveline(fullLine)
                    Catch ex As Exception
                        fromSaved = False
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try

                    ' The partner reference is built the same way as for ReplacedBy: four leading
                    ' and three trailing characters, falling back to the old value when the field
                    ' was cleared.
                    Dim partFixtureRef = ""

                    If Len(ReplacedFrom.Text) > 6 Then
                        partFixtureRef = Strings.Left(ReplacedFrom.Text, 4) & Strings.Right((ReplacedFrom.Text), 3)
                    ElseIf Len(OrgReplacedFrom) > 6 Then
                        partFixtureRef = Strings.Left(OrgReplacedFrom, 4) & Strings.Right((OrgReplacedFrom), 3)
                    End If
                    If partFixtureRef <> "" Then
                        If ReplacedFrom.Text = "" Then
                            SqlString1 = "Update fixtureList SET ReplacedBy = '' WHERE FixtureRef = '" & SqlText(partFixtureRef) & "';"
                        Else
                            SqlString1 = "Update fixtureList SET ReplacedBy = '" & SqlText(iTag.Text) & "' WHERE FixtureRef = '" & SqlText(partFixtureRef) & "';"
                        End If
                        acommand = theCommand.GetSqlCommand(SqlString1)

                        Try
                            acommand.ExecuteNonQuery()
                            fullLine = "SQL," + SqlString1
                            saveline(fullLine)
                        Catch ex As Exception
                            fromSaved = False
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                        ' SetDNE is passed the partner reference only when a ReplacedFrom link is
                        ' being set, not when one is cleared. It is called whether or not the
                        ' partner update above succeeded.
                        If ReplacedFrom.Text <> "" Then
                            SetDNE(partFixtureRef)
                        End If
                    End If

                    ' As with ReplacedBy, a failed write keeps OrgReplacedFrom unchanged and
                    ' reopens the form for another save.
                    If fromSaved Then
                        OrgReplacedFrom = ReplacedFrom.Text
                    Else
                        dirty = True
                        SaveButton.Enabled = True
                    End If
                End If
            End Using

            ' After a full save the record is no longer new. A later save of this fixture then
            ' logs the sample and work-order statements that were skipped for new records.
            NewRecord.Text = "N"
        Else
            dirty = True
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'Brien becomes O''Brien.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
