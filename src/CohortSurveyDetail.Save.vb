' Saves the fixture detail form to the local SQL CE database and passes SaveLine a second
' statement, prefixed "SQL,", only after each local write succeeds. A blank iTag means the
' FixtureList row is inserted; otherwise it is updated in one of three forms, chosen by NewCatID,
' iTag and OldCatID. The saved row is then read back, and its stored flags drive the
' SampleInventory and work-order detail statements passed to SaveLine. The form is then reset to
' its saved state. Replaced-by and replaced-from links are written on this row and on the partner
' row, with the dirty flag and the OrgReplacedBy, OrgReplacedFrom and inReplace fields carrying
' state between saves. A failure shows a message, sets dirty back to True and either ends the save
' or re-enables the Save button.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports Microsoft
Partial Public Class CohortSurveyDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as one ordered sequence: validation, the FixtureList write, a read-back, the UI reset,
    ''' then the replacement-link writes. Each later step reads values the earlier steps left in the
    ''' form controls.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        ' The self-replacement check applies only when both link fields are filled, so clearing
        ' either one skips it.
        If ReplacedFrom.Text <> "" And ReplacedBy.Text <> "" Then
            If (ReplacedFrom.Text = ReplacedBy.Text) Then
                ' Style 16 is the critical-icon message box. The save stops before anything is
                ' written.
                MsgBox("Replaced-From and Replaced-By cannot be the same!", 16)
                Exit Sub
            End If
        End If


        ' When testForUniqueFixtureNumber returns False, nothing has been written yet. Setting
        ' dirty keeps the form marked as unsaved.
        If Not testForUniqueFixtureNumber() Then
            dirty = True
            Exit Sub
        End If


        'concatenate
        'update to SampleInventory table
        'If I have to add the row to fixture List..
        Dim sqlInsert As String
        Dim sSql As String
        ' Only the insert branch fills inSql, so it starts empty for the update path.
        Dim inSql As String = ""
        Dim oSQLCeCommand As SqlCeCommand
        Dim lineOUT As String = ""
        ' This connection serves the FixtureList write and is disposed in the Finally below, even
        ' after the Exit Sub calls in the inner catches.
        Dim oDB As SQLCEDatabase = New SQLCEDatabase

        Try
            If IsDBNull(NewRecord.Text) Then
                NewRecord.Text = "N"
            End If
            ' A blank or whitespace-only iTag means the fixture has no stored catalog ID yet, so
            ' the row is inserted. Any other value takes the update path. The buildingID written
            ' below is the first four characters of fixtureRef, so "ABCD-0012" gives "ABCD".
            ' ClosetRoom has its quotes removed rather than doubled. An AssetTag of "delete" is
            ' stored as empty, and Val turns FixtureNumber "12a" into 12 and "" into 0.
            If LTrim(RTrim(iTag.Text)) = "" Then
                'This MUST be a new record.. so.. insert
                sSql = "insert into FixtureList " & _
                    "(buildingID, FixtureRef, Floor, ClosetRoom, " & _
                    "FixtureType, CatalogID, FunctionSpace, SpaceUseCode, " & _
                    "AssetTag, ModifiedBy, NewRecord, decommissioned, outoforder, doesnotexist, Inaccessible, InaccessibleReason, OOOReason, fixtureNumber)" & _
                    "VALUES('" & EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                    "', '" & EscapeQuotes(fixtureRef.Text) & _
                    "', '" & EscapeQuotes(Floor.Text) & _
                    "', '" & Replace(ClosetRoom.Text, "'", "") & _
                    "', '" & EscapeQuotes(FixtureType.Text) & _
                    "', '" & EscapeQuotes(NewCatID.Text) & _
                    "', '" & EscapeQuotes(FunctionalSpace.Text) & _
                    "', '" & EscapeQuotes(spaceCode.Text) & _
                    "', '" & IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                    "', '" & EscapeQuotes(UserName.Text) & _
                    "', '" & EscapeQuotes(NewRecord.Text) & _
                    "', '" & IIf(Decommissioned.Checked, "Y", "N") & _
                    "', '" & IIf(OutofOrder.Checked, "Y", "N") & _
                    "', '" & IIf(DoesNotExist.Checked, "Y", "N") & _
                    "', '" & IIf(Inaccessible.Checked, "Y", "N") & _
                    "', '" & EscapeQuotes(InaccessibleReason.Text) & _
                    "', '" & EscapeQuotes(OOOReason.Text) & _
                    "', '" & Val(FixtureNumber.Text) & _
                    "');"
                ' The statement passed to SaveLine leaves out the decommissioned, out-of-order,
                ' does-not-exist and inaccessible columns and both reason columns. Only the local
                ' insert writes them.
                inSql = "insert into FixtureList " & _
                                   "(buildingID, FixtureRef, Floor, ClosetRoom, " & _
                                   "FixtureType, CatalogID, FunctionSpace, SpaceUseCode, " & _
                                   "AssetTag, ModifiedBy, NewRecord, fixtureNumber)" & _
                                   "VALUES('" & EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                                   "', '" & EscapeQuotes(fixtureRef.Text) & _
                                   "', '" & EscapeQuotes(Floor.Text) & _
                                   "', '" & Replace(ClosetRoom.Text, "'", "") & _
                                   "', '" & EscapeQuotes(FixtureType.Text) & _
                                   "', '" & EscapeQuotes(NewCatID.Text) & _
                                   "', '" & EscapeQuotes(FunctionalSpace.Text) & _
                                   "', '" & EscapeQuotes(spaceCode.Text) & _
                                   "', '" & IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                                   "', '" & EscapeQuotes(UserName.Text) & _
                                   "', '" & EscapeQuotes(NewRecord.Text) & _
                                   "', '" & Val(FixtureNumber.Text) & _
                                   "');"

                'The insert works on the local.. but would fail on the server..
                'so, I need to have the insert happen on the saveline manager when
                ' it saves.

                oSQLCeCommand = oDB.GetSqlCommand(sSql)
                Try
                    ' SaveLine is reached only if the local insert did not throw, so a failed
                    ' insert passes nothing to it.
                    oSQLCeCommand.ExecuteNonQuery()

                    lineOUT = "SQL," & inSql
                    SaveLine(lineOUT)

                    '*****************************************************************
                    '******************NOW WE NEED TO PUT THE CODE IN******************
                    '************TO DO THE EQUIVALENT OF THE SAMPLE RECORD, IF ********
                    '  Barcode was entered (fixture relabeled)
                    '  or fixture decommissioned
                    '  or Out OF Order
                    '  or NO Issue
                    '  or DNE 
                    'IT WOULD NEED TO SET THE Fixture issue, etc.....

                    Dim iSampleSite As String
                    Dim iIssue As String
                    Dim iIssueType As String
                    Dim inOriginal As String
                    Dim iInspectionType As String
                    Dim iProgramType As String
                    inOriginal = "No"

                    'Do NOT need to sample this fixture.
                    iSampleSite = IIf(Decommissioned.Checked, "Y", "ACTIVE")
                    ' The checkboxes are tested in a fixed priority. With both Out of Order and
                    ' Inaccessible checked, the result is "Out Of Order" with OOOReason as the
                    ' note. Any issue sets inOriginal to "Yes", and no issue gives "No Issue".
                    If (OutofOrder.Checked) Then
                        iIssueType = "Out Of Order"
                        iIssue = OOOReason.Text
                        inOriginal = "Yes"
                    ElseIf DoesNotExist.Checked Then
                        iIssueType = "Does Not Exist"
                        iIssue = ""
                        inOriginal = "Yes"
                    ElseIf Inaccessible.Checked Then
                        inOriginal = "Yes"
                        iIssueType = "Inaccessible"
                        iIssue = InaccessibleReason.Text
                    Else
                        iIssueType = "No Issue"
                        iIssue = ""
                        inOriginal = "No"
                    End If
                    iInspectionType = Me.InspectionType.Text
                    iProgramType = ""
                    ' IndexOf is zero-based and Mid is one-based, so IndexOf + 3 selects the two
                    ' characters after "20". For "Cohort 2024 Survey", IndexOf gives 7 and Mid(s,
                    ' 10, 2) gives "24", which yields "WorkOrderDetailCohort2024". A value that
                    ' starts with "20" has index 0, fails the > 0 test, and leaves the program
                    ' type empty.
                    If iInspectionType.IndexOf("Non Program") >= 0 Then
                        iProgramType = "WorkOrderDetailNP"
                    ElseIf iInspectionType.IndexOf("20") > 0 Then
                        iProgramType = "WorkOrderDetailCohort20" & Mid(iInspectionType, iInspectionType.IndexOf("20") + 3, 2)
                    End If

                    ' On this insert path iTag is blank, so any non-blank NewCatID passes this
                    ' test. The SampleInventory and work-order statements that follow are only
                    ' passed to SaveLine and are not run locally.
                    If ((LTrim(RTrim(NewCatID.Text)) <> "") And (iTag.Text <> NewCatID.Text)) Then

                        'no need to sample... values will NOT be nothing...
                        sqlInsert = "insert into SampleInventory " & _
                            "(FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes, " & _
                            " Decommissioned, consultant,  SampleType, EnteredBy, SurveyVersionID, CLASSIFCATION, sampleDate)" & _
                            "VALUES('" & EscapeQuotes(fixtureRef.Text) & _
                            "', '" & EscapeQuotes(NewCatID.Text) & _
                            "', 'No', 'Yes', 'No', '" & inOriginal & _
                            "', '" & iIssueType & _
                            "', '" & EscapeQuotes(iIssue) & _
                            "','" & IIf(Decommissioned.Checked, "Y", "ACTIVE") & _
                            "', 'Re-Labeling', 'Initial', '" & _
                           EscapeQuotes(UserName.Text) & _
                           "', 'GetID', '" & "INITIAL-NOT-SAMPLED" & _
                            "', '" & Now() & _
                           "');"
                        lineOUT = "SQL," & sqlInsert
                        SaveLine(lineOUT)
                        ' When the inspection type names no program, the 2024 cohort table is
                        ' used.
                        If iProgramType = "" Then
                            iProgramType = "WorkOrderDetailCohort2024"
                        End If
                        ' The work-order row records decommissioning as Y or N, while the
                        ' SampleInventory row above uses Y or ACTIVE.
                        sqlInsert = "insert into " & iProgramType & _
                                       " (buildingID, FixtureRef, CatalogID, IssueType, Decommissioned, EnteredBy)" & _
                                       "VALUES('" & EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                                       "', '" & EscapeQuotes(fixtureRef.Text) & _
                                       "', '" & EscapeQuotes(NewCatID.Text) & _
                                       "', '" & iIssueType & _
                                       "', '" & IIf(Decommissioned.Checked, "Y", "N") & _
                                       "', '" & EscapeQuotes(UserName.Text) & _
                                       "');"
                        lineOUT = "SQL," & sqlInsert
                        SaveLine(lineOUT)

                    End If
                Catch ex As Exception
                    ' The save ends here with dirty set, so the read-back, UI reset and link
                    ' writes are skipped. The outer Finally still disposes oDB.
                    MsgBox("Fixture could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    dirty = True
                    Exit Sub
                Finally
                End Try
            Else
                Dim iSampleSite As String
                Dim iIssue As String
                Dim iIssueType As String
                Dim inOriginal As String
                inOriginal = "No"
                ' The issue classification repeats the insert path's priority: Out of Order first,
                ' then Does Not Exist, then Inaccessible.
                iSampleSite = IIf(Decommissioned.Checked, "Y", "ACTIVE")
                If (OutofOrder.Checked) Then
                    iIssueType = "Out Of Order"
                    iIssue = OOOReason.Text
                    inOriginal = "Yes"
                ElseIf DoesNotExist.Checked Then
                    iIssueType = "Does Not Exist"
                    iIssue = ""
                    inOriginal = "Yes"
                ElseIf Inaccessible.Checked Then
                    inOriginal = "Yes"
                    iIssueType = "Inaccessible"
                    iIssue = InaccessibleReason.Text
                Else
                    iIssueType = "No Issue"
                    iIssue = ""
                    inOriginal = "No"
                End If
                ' There are three update forms. A blank NewCatID changes only the asset tag,
                ' number and flags. A NewCatID that differs from iTag while OldCatID is empty is a
                ' replacement, which also saves the previous catalog ID in OldCatalogID. Every
                ' other case, including a NewCatID equal to iTag or a second change once OldCatID
                ' is set, overwrites CatalogID without touching OldCatalogID.
                If (LTrim(RTrim(NewCatID.Text)) = "") Then
                    ' The local statement also sets all flag columns and clears issue. The
                    ' narrower sqlInsert passed to SaveLine carries only AssetTag, FixtureNumber
                    ' and ModifiedBy. Both statements match the row on buildingID plus FixtureRef.
                    sSql = "UPDATE FixtureList SET " & _
                        "AssetTag = '" & IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                        "', ModifiedBy = '" & _
                        EscapeQuotes(UserName.Text) & _
                        "', FixtureNumber = '" & _
                        Val(FixtureNumber.Text) & _
                        "', Decommissioned = '" & _
                        IIf(Decommissioned.Checked, "Y", "N") & _
                        "', OutofOrder = '" & _
                        IIf(OutofOrder.Checked, "Y", "N") & _
                        "', DoesNotExist = '" & _
                        IIf(DoesNotExist.Checked, "Y", "N") & _
                        "', Inaccessible = '" & _
                        IIf(Inaccessible.Checked, "Y", "N") & _
                        "', InaccessibleReason = '" & _
                        EscapeQuotes(InaccessibleReason.Text) & _
                        "', OOOReason = '" & _
                        EscapeQuotes(OOOReason.Text) & _
                        "', issue = '' " & _
                        "WHERE buildingID = '" & _
                        EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                        "' AND FixtureRef = '" & _
                        EscapeQuotes(fixtureRef.Text) & _
                        "';"
                    sqlInsert = "UPDATE FixtureList SET " & _
                        "AssetTag = '" & IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                        "', FixtureNumber = '" & _
                        Val(FixtureNumber.Text) & _
                        "', ModifiedBy = '" & _
                        EscapeQuotes(UserName.Text) & _
                        "' WHERE buildingID = '" & _
                        EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                        "' AND FixtureRef = '" & _
                        EscapeQuotes(fixtureRef.Text) & _
                        "';"
                ElseIf ((iTag.Text <> NewCatID.Text) And (OldCatID.Text = "")) Then
                    'we are REPLACING this Fixture..
                    sSql = "UPDATE FixtureList SET " & _
                        "Floor = '" & EscapeQuotes(Floor.Text) & _
                        "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & _
                        "', FixtureType = '" & EscapeQuotes(FixtureType.Text) & _
                        "', FixtureNumber = '" & Val(FixtureNumber.Text) & _
                        "', CatalogID = '" & EscapeQuotes(NewCatID.Text) & _
                        "',  FunctionSpace = '" & EscapeQuotes(FunctionalSpace.Text) & _
                        "', SpaceUseCode  = '" & EscapeQuotes(spaceCode.Text) & _
                        "', OldCatalogID = '" & EscapeQuotes(iTag.Text) & _
                        "', AssetTag = '" & IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                          "', ModifiedBy = '" & _
                        EscapeQuotes(UserName.Text) & _
                        "', Decommissioned = '" & _
                        IIf(Decommissioned.Checked, "Y", "N") & "', " & _
                        "OutofOrder = '" & _
                        IIf(OutofOrder.Checked, "Y", "N") & _
                        "', DoesNotExist = '" & _
                        IIf(DoesNotExist.Checked, "Y", "N") & _
                        "', Inaccessible = '" & _
                        IIf(Inaccessible.Checked, "Y", "N") & _
                        "', InaccessibleReason = '" & _
                        EscapeQuotes(InaccessibleReason.Text) & _
                        "', OOOReason = '" & _
                        EscapeQuotes(OOOReason.Text) & _
                        "', issue = '' " & _
                        "WHERE buildingID = '" & _
                        EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                        "' AND FixtureRef = '" & _
                        EscapeQuotes(fixtureRef.Text) & _
                        "';"
                    ' The statement passed to SaveLine has the same catalog and OldCatalogID
                    ' columns as the local one but no flag columns.
                    sqlInsert = "UPDATE FixtureList SET " & _
                        "Floor = '" & EscapeQuotes(Floor.Text) & _
                        "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & _
                        "', FixtureType = '" & EscapeQuotes(FixtureType.Text) & _
                        "', FixtureNumber = '" & Val(FixtureNumber.Text) & _
                        "', CatalogID = '" & EscapeQuotes(NewCatID.Text) & _
                        "',  FunctionSpace = '" & EscapeQuotes(FunctionalSpace.Text) & _
                        "', SpaceUseCode  = '" & EscapeQuotes(spaceCode.Text) & _
                        "', OldCatalogID = '" & EscapeQuotes(iTag.Text) & _
                          "', AssetTag = '" & IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                          "', ModifiedBy = '" & _
                        EscapeQuotes(UserName.Text) & _
                        "' WHERE buildingID = '" & _
                        EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                        "' AND FixtureRef = '" & _
                        EscapeQuotes(fixtureRef.Text) & _
                        "';"
                Else

                    ' This is a general edit. CatalogID takes NewCatID as it stands, and
                    ' OldCatalogID is left as stored.
                    sSql = "UPDATE FixtureList SET " & _
                        "Floor = '" & EscapeQuotes(Floor.Text) & _
                        "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & _
                        "', FixtureType = '" & EscapeQuotes(FixtureType.Text) & _
                        "', FixtureNumber = '" & Val(FixtureNumber.Text) & _
                        "', CatalogID = '" & EscapeQuotes(NewCatID.Text) & "', " & _
                        "FunctionSpace = '" & EscapeQuotes(FunctionalSpace.Text) & _
                        "', SpaceUseCode  = '" & EscapeQuotes(spaceCode.Text) & _
                        "', AssetTag = '" & _
                          IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                        "', ModifiedBy = '" & _
                        EscapeQuotes(UserName.Text) & "', " & _
                        "Decommissioned = '" & _
                        IIf(Decommissioned.Checked, "Y", "N") & _
                         "', OutofOrder = '" & _
                        IIf(OutofOrder.Checked, "Y", "N") & _
                         "', DoesNotExist = '" & _
                        IIf(DoesNotExist.Checked, "Y", "N") & _
                        "', Inaccessible = '" & _
                        IIf(Inaccessible.Checked, "Y", "N") & _
                        "', InaccessibleReason = '" & _
                        EscapeQuotes(InaccessibleReason.Text) & _
                        "', OOOReason = '" & _
                        EscapeQuotes(OOOReason.Text) & _
                        "', issue = '' " & _
                        "WHERE buildingID = '" & _
                        EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                        "' AND FixtureRef = '" & _
                        EscapeQuotes(fixtureRef.Text) & _
                        "';"

                    sqlInsert = "UPDATE FixtureList SET " & _
                                   "Floor = '" & EscapeQuotes(Floor.Text) & _
                                   "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & _
                                   "', FixtureType = '" & EscapeQuotes(FixtureType.Text) & _
                                   "', FixtureNumber = '" & Val(FixtureNumber.Text) & _
                                   "', CatalogID = '" & EscapeQuotes(NewCatID.Text) & "', " & _
                                   "FunctionSpace = '" & EscapeQuotes(FunctionalSpace.Text) & _
                                   "', SpaceUseCode  = '" & EscapeQuotes(spaceCode.Text) & _
                                   "', AssetTag = '" & _
                                     IIf(AssetTag.Text = "delete", "", EscapeQuotes(AssetTag.Text)) & _
                                   "', ModifiedBy = '" & _
                                   EscapeQuotes(UserName.Text) & _
                                   "' WHERE buildingID = '" & _
                                   EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                                   "' AND FixtureRef = '" & _
                                   EscapeQuotes(fixtureRef.Text) & _
                                   "';"
                End If


                ' The update statement built in whichever branch was chosen runs locally first.
                ' Its companion goes to SaveLine only if that succeeds.
                Dim oCMD As SqlCeCommand = oDB.GetSqlCommand(sSql)
                Try
                    oCMD.ExecuteNonQuery()
                    lineOUT = "SQL," & sqlInsert
                    SaveLine(lineOUT)

                    Dim iInspectionType As String
                    Dim iProgramType As String
                    iInspectionType = Me.InspectionType.Text
                    iProgramType = ""
                    If iInspectionType.IndexOf("Non Program") >= 0 Then
                        iProgramType = "WorkOrderDetailNP"
                    ElseIf iInspectionType.IndexOf("20") > 0 Then
                        iProgramType = "WorkOrderDetailCohort20" & Mid(iInspectionType, iInspectionType.IndexOf("20") + 3, 2)
                    End If
                    ' The work-order row gets the new catalog ID only when one was entered and
                    ' differs from the current iTag. It is matched by building and FixtureRef,
                    ' just like the FixtureList row.
                    If ((LTrim(RTrim(NewCatID.Text)) <> "") And (iTag.Text <> NewCatID.Text)) Then
                        If (iProgramType = "") Then
                            iProgramType = "WorkOrderDetailCohort2024"
                        End If
                        sqlInsert = "UPDATE " & iProgramType & " SET " & _
                                  "CatalogID = '" & EscapeQuotes(NewCatID.Text) & "', " & _
                                   "ModifiedBy = '" & EscapeQuotes(UserName.Text) & "' " & _
                                   "WHERE buildingID = '" & _
                                   EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                                   "' AND FixtureRef = '" & _
                                   EscapeQuotes(fixtureRef.Text) & _
                                   "';"


                        lineOUT = "SQL," & sqlInsert
                        SaveLine(lineOUT)
                    End If

                Catch ex As Exception
                    ' The save ends with dirty set, skipping the read-back and link writes, and
                    ' the outer Finally still disposes oDB.
                    MsgBox("Fixture could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    dirty = True
                    Exit Sub
                Finally
                End Try
            End If
        Finally
            If (Not oDB Is Nothing) Then
                oDB.Dispose()
            End If
        End Try
        barcodeReaderOff()
        ' The row is read back so the SampleInventory and work-order records follow the stored
        ' flags rather than the checkboxes. This Try has no Catch, so a read failure leaves the
        ' handler after oDB2 is disposed.
        sSql = "SELECT * FROM FixtureList " & _
            " WHERE buildingID = '" & EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
            "' AND FixtureRef = '" & EscapeQuotes(fixtureRef.Text) & "';"

        'Check to see if we are REALLY an active fixture.. or if it is REALLY an inactive fixture
        Dim oDB2 As SQLCEDatabase = New SQLCEDatabase
        Try

            Dim oDr2 As SqlCeDataReader
            Dim oCMD2 As SqlCeCommand = oDB2.GetSqlCommand(sSql)
            oDr2 = oDB2.ExecuteReader(oCMD2)
            Using dReader2 As SqlCeDataReader = oDr2
                ' If the row is not found, no sample statements are produced and iTag and OldCatID
                ' keep their current values.
                If oDr2.Read Then
                    Dim decomm As String
                    Dim outOfOrderFlag As String
                    Dim doesNotExistFlag As String
                    Dim inaccessibleFlag As String
                    Dim inaccessibleReasonText As String
                    Dim ooo_Reason As String
                    Dim iIssueType As String
                    Dim iIssue As String
                    Dim inOriginal As String
                    Dim iInspectionType As String
                    Dim iProgramType As String

                    ' Each stored flag becomes "Y" only when its trimmed value is "Y". NULL or any
                    ' other value gives "N", so " Y " becomes "Y" and NULL becomes "N".
                    decomm = If(IsDBNull(oDr2.Item("decommissioned")), "N", If(LTrim(RTrim(oDr2.Item("decommissioned"))) = "Y", "Y", "N"))
                    outOfOrderFlag = If(IsDBNull(oDr2.Item("OutOfOrder")), "N", If(LTrim(RTrim(oDr2.Item("OutOfOrder"))) = "Y", "Y", "N"))
                    doesNotExistFlag = If(IsDBNull(oDr2.Item("DoesNotExist")), "N", If(LTrim(RTrim(oDr2.Item("DoesNotExist"))) = "Y", "Y", "N"))
                    inaccessibleFlag = If(IsDBNull(oDr2.Item("Inaccessible")), "N", If(LTrim(RTrim(oDr2.Item("Inaccessible"))) = "Y", "Y", "N"))
                    inaccessibleReasonText = If(IsDBNull(oDr2.Item("InaccessibleReason")), "", LTrim(RTrim(oDr2.Item("InaccessibleReason"))))
                    ooo_Reason = If(IsDBNull(oDr2.Item("OOOReason")), "", LTrim(RTrim(oDr2.Item("OOOReason"))))
                    inOriginal = "No"

                    'Just do this stuff here.. for the re-labeling portion.. 

                    If (outOfOrderFlag = "Y") Then
                        iIssueType = "Out Of Order"
                        iIssue = ooo_Reason
                        inOriginal = "Yes"

                    ElseIf (doesNotExistFlag = "Y") Then
                        iIssueType = "Does Not Exist"
                        iIssue = ""
                        inOriginal = "Yes"
                    ElseIf inaccessibleFlag = "Y" Then
                        iIssueType = "Inaccessible"
                        iIssue = inaccessibleReasonText
                        inOriginal = "Yes"
                    Else
                        iIssueType = "No Issue"
                        iIssue = ""
                        inOriginal = "No"
                    End If
                    iInspectionType = Me.InspectionType.Text
                    iProgramType = ""
                    If iInspectionType.IndexOf("Non Program") >= 0 Then
                        iProgramType = "WorkOrderDetailNP"
                    ElseIf iInspectionType.IndexOf("20") > 0 Then
                        iProgramType = "WorkOrderDetailCohort20" & Mid(iInspectionType, iInspectionType.IndexOf("20") + 3, 2)
                    End If
                    Dim consultant As String = ""
                    ' The consultant label comes from the same parsing as the program type.
                    ' "Cohort 2024 Survey" gives "WALKTHROUGH-COHORT2024", and any value
                    ' containing "Non Program" gives "WALKTHROUGH-NP".
                    If iInspectionType.IndexOf("Non Program") >= 0 Then
                        iProgramType = "WorkOrderDetailNP"
                        consultant = "WALKTHROUGH-NP"
                    ElseIf iInspectionType.IndexOf("20") > 0 Then
                        iProgramType = "WorkOrderDetailCohort20" & Mid(iInspectionType, iInspectionType.IndexOf("20") + 3, 2)
                        consultant = "WALKTHROUGH-COHORT20" & Mid(iInspectionType, iInspectionType.IndexOf("20") + 3, 2)
                    End If
                    ' A change to the replaced-by link since the last successful save overrides
                    ' the walkthrough label. A new value gives "REPLACED" and a cleared field
                    ' gives "UNDO-REPLACED".
                    If ReplacedBy.Text <> OrgReplacedBy Then
                        If ReplacedBy.Text <> "" Then
                            consultant = "REPLACED"

                        Else
                            consultant = "UNDO-REPLACED"
                        End If
                    End If
                    If iProgramType = "" Then
                        iProgramType = "WorkOrderDetailCohort2024"
                    End If
                    ' With no catalog change entered, the sample record uses the current catalog
                    ' ID.
                    If NewCatID.Text = "" Then
                        NewCatID.Text = iTag.Text
                    End If

                    If consultant = "" Then
                        consultant = "-Update-"
                    End If
                    If (NewRecord.Text <> "Y") Then

                        ' Here the consultant variable fills the CLASSIFCATION column. The fixed
                        ' 'Re-Labeling' fills consultant and 'WalkThr' fills SampleType.
                        sSql = "insert into SampleInventory " & _
                            "(FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes, " & _
                            " Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)" & _
                            "VALUES('" & EscapeQuotes(fixtureRef.Text) & _
                            "', '" & EscapeQuotes(NewCatID.Text) & _
                            "', 'No', 'Yes', 'No', '" & inOriginal & _
                            "', '" & iIssueType & _
                            "', '" & EscapeQuotes(iIssue) & _
                             "','" & IIf(Decommissioned.Checked, "Y", "ACTIVE") & _
                            "', 'Re-Labeling', 'WalkThr', '" & _
                           EscapeQuotes(UserName.Text) & _
                           "', '" & consultant & _
                            "', '" & Now() & _
                           "');"
                        lineOUT = "SQL," & sSql
                        SaveLine(lineOUT)
                        If iProgramType = "" Then
                            iProgramType = "WorkOrderDetailCohort2024"
                        End If
                        ' The work-order row takes its decommission value from the stored flag
                        ' rather than the checkbox, and the save time is stamped as
                        ' dateCompletion.
                        sSql = "UPDATE " & iProgramType & " SET " & _
                            "DECOMMISSIONED = '" & decomm & _
                            "', IssueType = '" & iIssueType & _
                            "', dateCompletion = '" & Now() & _
                           "', ModifiedBy = '" & EscapeQuotes(UserName.Text) & _
                            "' WHERE buildingID = '" & EscapeQuotes(Strings.Left(fixtureRef.Text, 4)) & _
                            "' AND FixtureRef = '" & EscapeQuotes(fixtureRef.Text) & _
                            "';"
                        lineOUT = "SQL," & sSql
                        SaveLine(lineOUT)
                    End If
                    ' iTag and OldCatID are refreshed from the stored row. The next save's choice
                    ' between a replacement and a general edit depends on both.
                    OldCatID.Text = IIf(IsDBNull(oDr2.Item("OldCatalogID")), "", oDr2.Item("OldCatalogID"))
                    iTag.Text = oDr2.Item("CatalogID")

                End If
            End Using
        Finally
            If (Not oDB2 Is Nothing) Then
                oDB2.Dispose()
            End If
        End Try


        ' The field highlights are reset to white and the Back label is restored once the row is
        ' stored.
        LogOffButton.Text = "Back"
        iTag.BackColor = Color.White
        NewCatID.BackColor = Color.White
        Floor.BackColor = Color.White
        FixtureNumber.BackColor = Color.White
        FunctionalSpace.BackColor = Color.White
        ClosetRoom.BackColor = Color.White
        FixtureType.BackColor = Color.White
        AssetTag.BackColor = Color.White
        ' "delete" was written as an empty asset tag, so the field now shows the stored value.
        If AssetTag.Text = "delete" Then
            AssetTag.Text = ""
        End If
        ' The form counts as saved from here on. The replacement link writes below set it back
        ' only when one of them fails.
        dirty = False

        AssetTag.Focus()
        ' A successful save leaves Save disabled. Each failing link write below enables it again.
        SaveButton.Enabled = False
        SaveCloseButton.Text = "Replace"
        SaveCloseButton.Enabled = True
        ' Samples stay unavailable during a re-labeling inspection.
        If (InspectionType.Text = "Re-labeling") Then
            SamplesButton.Enabled = False
        Else
            SamplesButton.Enabled = True
        End If
        ' The entered catalog ID becomes the current one and NewCatID is cleared. The next save
        ' therefore sees no pending catalog change, and the link writes below use the new iTag.
        If Not NewCatID.Text = "" Then
            iTag.Text = NewCatID.Text
        End If
        NewCatID.Text = ""

        Dim oDB3 As SQLCEDatabase = New SQLCEDatabase
        Try
            'needs to update replaced from or to...
            If ReplacedBy.Text <> OrgReplacedBy Then
                sSql = "Update fixtureList SET ReplacedBy = '" & EscapeQuotes(ReplacedBy.Text) & "' WHERE FixtureRef = '" & EscapeQuotes(fixtureRef.Text) & "';"
                Dim oCmd4 As SqlCeCommand = oDB3.GetSqlCommand(sSql)
                Try
                    oCmd4.ExecuteNonQuery()

                    lineOUT = "SQL," & sSql
                    SaveLine(lineOUT)

                Catch ex As Exception
                    MsgBox("Replaced-By could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    dirty = True
                    SaveButton.Enabled = True
                Finally
                End Try
                Dim newRef As String
                newRef = ""
                'need to update the thing on the other one...
                If Len(ReplacedBy.Text) > 6 Then
                    newRef = Strings.Left(ReplacedBy.Text, 4) & Strings.Right(ReplacedBy.Text, 3)
                ElseIf Len(OrgReplacedBy) > 6 Then
                    newRef = Strings.Left(OrgReplacedBy, 4) & Strings.Right(OrgReplacedBy, 3)
                End If
                If newRef <> "" Then
                    ' The partner's ReplacedFrom is set to this fixture's current catalog ID. When
                    ' the link was removed, it is set to empty instead.
                    If ReplacedBy.Text = "" Then
                        sSql = "Update fixtureList SET ReplacedFrom = '' WHERE FixtureRef = '" & EscapeQuotes(newRef) & "';"
                    Else
                        sSql = "Update fixtureList SET ReplacedFrom = '" & EscapeQuotes(iTag.Text) & "' WHERE FixtureRef = '" & EscapeQuotes(newRef) & "';"
                    End If
                    Dim oCmd2 As SqlCeCommand = oDB3.GetSqlCommand(sSql)
                    Try
                        oCmd2.ExecuteNonQuery()

                        lineOUT = "SQL," & sSql
                        SaveLine(lineOUT)

                    Catch ex As Exception
                        MsgBox("Replaced-By link could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                        dirty = True
                        SaveButton.Enabled = True
                    Finally
                    End Try
                End If
                ' The baseline is updated only when the writes succeed, so the next save sees no
                ' change unless the field is edited again or a write failed.
                If Not dirty Then OrgReplacedBy = ReplacedBy.Text
            End If
            ' This mirrors the replaced-by handling. This row's ReplacedFrom is written, then the
            ' partner's ReplacedBy is pointed back at this fixture or cleared.
            If ReplacedFrom.Text <> OrgReplacedFrom Then
                sSql = "Update fixtureList SET ReplacedFrom = '" & EscapeQuotes(ReplacedFrom.Text) & "' WHERE FixtureRef = '" & EscapeQuotes(fixtureRef.Text) & "';"
                Dim oCmd3 As SqlCeCommand = oDB3.GetSqlCommand(sSql)
                Try
                    oCmd3.ExecuteNonQuery()

                    lineOUT = "SQL," & sSql
                    SaveLine(lineOUT)

                Catch ex As Exception
                    MsgBox("Replaced-From could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    dirty = True
                    SaveButton.Enabled = True
                Finally
                End Try
                Dim newRef As String
                newRef = ""
                ' The partner is derived as above: the first four plus last three characters, with
                ' the previous value used when the field was emptied.
                If Len(ReplacedFrom.Text) > 6 Then
                    newRef = Strings.Left(ReplacedFrom.Text, 4) & Strings.Right(ReplacedFrom.Text, 3)
                ElseIf Len(OrgReplacedFrom) > 6 Then
                    newRef = Strings.Left(OrgReplacedFrom, 4) & Strings.Right(OrgReplacedFrom, 3)
                End If
                If newRef <> "" Then
                    If ReplacedFrom.Text = "" Then
                        sSql = "Update fixtureList SET ReplacedBy = '' WHERE FixtureRef = '" & EscapeQuotes(newRef) & "';"
                    Else
                        sSql = "Update fixtureList SET ReplacedBy = '" & EscapeQuotes(iTag.Text) & "' WHERE FixtureRef = '" & EscapeQuotes(newRef) & "';"
                    End If
                    Dim oCmd2 As SqlCeCommand = oDB3.GetSqlCommand(sSql)
                    Try
                        oCmd2.ExecuteNonQuery()
                        lineOUT = "SQL," & sSql
                        SaveLine(lineOUT)


                    Catch ex As Exception
                        MsgBox("Replaced-From link could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                        dirty = True
                        SaveButton.Enabled = True
                    Finally
                    End Try
                    'Need to see if it is still DNE...
                    If ReplacedFrom.Text <> "" Then
                        ' SetDNE is called with the partner's FixtureRef only when a replaced-from
                        ' link is set, not when one is removed.
                        SetDNE(newRef)
                    End If

                End If
                If Not dirty Then OrgReplacedFrom = ReplacedFrom.Text
            End If

            ' Later saves in this session treat the fixture as existing, so they produce the
            ' walkthrough sample records at 472.
            NewRecord.Text = "N"
            ' With no replaced-by link, the Replace action is offered again.
            If ReplacedBy.Text = "" Then
                SaveCloseButton.Text = "Replace"
                SaveCloseButton.Enabled = True
            End If
            'Need to update the replacedBy/replacedFrom
            'I am doing it below.. but need to ALSO update the OTHER record
            If inReplace = True Then
                ' The flag is cleared before the writes and set again when one fails, so the
                ' block runs again on the next save.
                inReplace = False
                ' Unlike the link writes above, this statement finds the replaced fixture by
                ' catalogID equal to ReplacedFrom, not by a derived FixtureRef.
                sSql = "update fixtureList set replacedBy = '" & EscapeQuotes(iTag.Text) & "' " & _
                       " WHERE catalogID = '" & EscapeQuotes(ReplacedFrom.Text) & "';"
                Dim oCmd3 As SqlCeCommand = oDB3.GetSqlCommand(sSql)
                Try
                    oCmd3.ExecuteNonQuery()

                    lineOUT = "SQL," & sSql
                    SaveLine(lineOUT)

                Catch ex As Exception
                    MsgBox("Replaced fixture could not be updated: " & ex.Message, MsgBoxStyle.Critical)
                    inReplace = True
                    dirty = True
                    SaveButton.Enabled = True
                Finally
                End Try


                Dim rep
                ' Left and Right return the whole string when it is shorter than the count, so a
                ' three-character "ABC" gives "ABCABC". Unlike the link code above, this has no
                ' length test.
                rep = Strings.Left(ReplacedFrom.Text, 4) & Strings.Right(ReplacedFrom.Text, 3)
                ' The replaced fixture's sample row marks it as on the original inventory and
                ' labeled but not sampled. "Does Not Exist" fills Issue, "REPLACED" fills
                ' IssueType and CLASSIFCATION, and "Replaced" fills consultant. Its Decommissioned
                ' value comes from this fixture's checkbox.
                sSql = "insert into SampleInventory " & _
                    "(FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes, " & _
                    " Decommissioned, consultant,  SampleType, EnteredBy, SurveyVersionID, CLASSIFCATION, sampleDate)" & _
                    "VALUES('" & EscapeQuotes(rep) & _
                    "', '" & EscapeQuotes(ReplacedFrom.Text) & _
                    "', 'Yes', 'Yes', 'No', 'Does Not Exist', '" & _
                    "REPLACED" & _
                    "', '',"
                sSql = sSql & "'" & IIf(Decommissioned.Checked, "Y", "ACTIVE")
                sSql = sSql & "', 'Replaced', 'Initial', '" & _
               EscapeQuotes(UserName.Text) & "', 'GetID', 'REPLACED', '" & Now() & _
               "');"
                ' The command variable is reused for the second statement on the same connection.
                oCmd3 = oDB3.GetSqlCommand(sSql)
                Try
                    oCmd3.ExecuteNonQuery()

                    lineOUT = "SQL," & sSql
                    SaveLine(lineOUT)

                Catch ex As Exception
                    MsgBox("Replaced fixture record could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    inReplace = True
                    dirty = True
                    SaveButton.Enabled = True
                Finally
                End Try

            End If
        Finally
            If (Not oDB3 Is Nothing) Then
                oDB3.Dispose()
            End If
        End Try
        ' The lookups are re-enabled whether or not the link writes succeeded.
        ReplacedByLookup.Enabled = True
        ReplacedFromLookup.Enabled = True
    End Sub

    ''' <summary>
    ''' Single quotes are doubled so a value can sit inside a quoted SQL literal: "Men's Room"
    ''' becomes "Men''s Room". ClosetRoom does not use this and instead has its quotes removed, so
    ''' the same text becomes "Mens Room".
    ''' </summary>
    Private Function EscapeQuotes(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

  
End Class
