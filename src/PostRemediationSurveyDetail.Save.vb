' Saves the fixture shown on the form to the local database and keeps the follow-on records and
' the replacement links in step with it. The handler first validates, then inserts or updates the
' FixtureList row. It reads that row back to build the survey and work-order statements, resets
' the form to its saved state, and finally rewrites the Replaced-By and Replaced-From links on
' both fixtures of each pair. Each statement that runs locally is passed to saveline with an
' "SQL," prefix only after it succeeds, and every failure sets dirty. Several follow-on statements
' are passed to saveline without being run here. SqlLiteral doubles apostrophes in every quoted
' value except ClosetRoom, which has its apostrophes stripped instead.
Partial Public Class PostRemediationSurveyDetail
    Inherits System.Windows.Forms.Form

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The same-value check applies only when both link fields are filled, so a blank field on
        ' either side never blocks the save.
        If ReplacedFrom.Text <> "" And ReplacedBy.Text <> "" Then
            If ReplacedFrom.Text = ReplacedBy.Text Then
                ' Style 16 shows the critical icon; leaving here happens before any write, so
                ' nothing is stored or logged.
                MsgBox("Replaced-From and Replaced-By cannot be the same!", 16)
                Exit Sub
            End If
        End If

        ' A failed uniqueness test also ends the save before any database work and marks the form
        ' as still holding unsaved edits.
        If testForUniqueFixtureNumber() = False Then
            dirty = True
            Exit Sub
        End If

        Dim NewFInsert As String
        Dim OldFInsert As String
        Dim KeepText As String = ""
        Dim LastInsertID As System.Data.SqlServerCe.SqlCeCommand
        ' Disposing this database object closes its connection even when a Catch below leaves the
        ' sub early with Exit Sub.
        Using FixtureList As New SQLCEDatabase()
            If IsDBNull(NewRecord.Text) = True Then
                NewRecord.Text = "N"
            End If
            ' A blank iTag, after trimming spaces on both sides, means the fixture has no stored
            ' catalog ID yet, so a new FixtureList row is inserted; otherwise the existing row is
            ' updated.
            If LTrim(RTrim(iTag.Text)) = "" Then
                ' The executed statement also carries the four status flags and their two reasons.
                ' The flags are stored as "Y" or "N", and an asset tag of "delete" is stored as
                ' empty.
                NewFInsert = "insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, AssetTag, ModifiedBy, NewRecord, decommissioned, outoforder, doesnotexist, Inaccessible, InaccessibleReason, OOOReason, fixtureNumber)VALUES('" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(Floor.Text) & "', '" & Replace(ClosetRoom.Text, "'", "") & "', '" & SqlLiteral(FixtureType.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', '" & SqlLiteral(FunctionalSpace.Text) & "', '" & SqlLiteral(spaceCode.Text) & "', '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(NewRecord.Text) & "', '" & IIf(Decommissioned.Checked = True, "Y", "N") & "', '" & IIf(OutofOrder.Checked = True, "Y", "N") & "', '" & IIf(DoesNotExist.Checked = True, "Y", "N") & "', '" & IIf(Inaccessible.Checked = True, "Y", "N") & "', '" & SqlLiteral(InaccessibleReason.Text) & "', '" & SqlLiteral(OOOReason.Text) & "', '" & Val(FixtureNumber.Text) & "');"
                ' This is the same row without the status columns. It is the form recorded by
                ' saveline, so the saved line never carries the status flags.
                OldFInsert = "insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, AssetTag, ModifiedBy, NewRecord, fixtureNumber)VALUES('" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(Floor.Text) & "', '" & Replace(ClosetRoom.Text, "'", "") & "', '" & SqlLiteral(FixtureType.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', '" & SqlLiteral(FunctionalSpace.Text) & "', '" & SqlLiteral(spaceCode.Text) & "', '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(NewRecord.Text) & "', '" & Val(FixtureNumber.Text) & "');"
                'new fixture
                LastInsertID = FixtureList.GetSqlCommand(NewFInsert)
                Try
                    ' The log line is written only after the local command succeeds. If it throws,
                    ' nothing is logged, the follow-on entries in this block are skipped, the error
                    ' is shown and the form stays unsaved.
                    LastInsertID.ExecuteNonQuery()
                    KeepText = "SQL," & OldFInsert
                    saveline(KeepText)
                    Dim visitType As String
                    Dim workOrderDetail As String
                    Dim IssueType As String
                    Dim IssueNotes As String
                    Dim OutOfIssue As String = "No"
                    Dim currentDecom As String
                    ' The precedence is Out Of Order, then Does Not Exist, then Inaccessible. For
                    ' example, with Out Of Order and Inaccessible both ticked, IssueType is "Out
                    ' Of Order" and the notes come from OOOReason.
                    currentDecom = IIf(Decommissioned.Checked = True, "Y", "ACTIVE")
                    If OutofOrder.Checked = True Then
                        IssueType = "Out Of Order"
                        IssueNotes = OOOReason.Text
                        OutOfIssue = "Yes"
                    ElseIf DoesNotExist.Checked = True Then
                        IssueType = "Does Not Exist"
                        IssueNotes = ""
                        OutOfIssue = "Yes"
                    ElseIf Inaccessible.Checked = True Then
                        OutOfIssue = "Yes"
                        IssueType = "Inaccessible"
                        IssueNotes = InaccessibleReason.Text
                    Else
                        IssueType = "No Issue"
                        IssueNotes = ""
                        OutOfIssue = "No"
                    End If
                    visitType = InspectionType.Text
                    workOrderDetail = ""
                    ' A visit type that matches neither branch takes the default table further on.
                    If visitType.IndexOf("Non Program") >= 0 Then
                        workOrderDetail = "WorkOrderDetailNP"
                    ElseIf visitType.IndexOf("20") > 0 Then
                        workOrderDetail = "WorkOrderDetailCohort20" & Mid(visitType, visitType.IndexOf("20") + 3, 2)
                    End If

                    ' The condition requires a non-blank catalog ID that differs from iTag. On
                    ' this insert path it holds whenever a catalog ID was entered.
                    If LTrim(RTrim(NewCatID.Text)) <> "" And iTag.Text <> NewCatID.Text Then
                        ' This initial SampleInventory row is only passed to saveline and is not
                        ' run against the local database here. Decommissioned is written as "Y" or
                        ' "ACTIVE", unlike the "Y"/"N" used in FixtureList.
                        NewFInsert = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, SurveyVersionID, CLASSIFCATION, sampleDate)VALUES('" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', 'No', 'Yes', 'No', '" & OutOfIssue & "', '" & IssueType & "', '" & SqlLiteral(IssueNotes) & "','" & IIf(Decommissioned.Checked = True, "Y", "ACTIVE") & "', 'Re-Labeling', 'Initial', '" & SqlLiteral(UserName.Text) & "', 'GetID', 'INITIAL-NOT-SAMPLED', '" & Now() & "');"
                        KeepText = "SQL," & NewFInsert
                        saveline(KeepText)

                        If workOrderDetail = "" Then
                            workOrderDetail = "WorkOrderDetailCohort2024"
                        End If
                        ' This work-order row is also only recorded through saveline. Its table
                        ' name comes from the visit type, with the Cohort2024 table as the
                        ' fallback.
                        NewFInsert = "insert into " & workOrderDetail & " (buildingID, FixtureRef, CatalogID, IssueType, Decommissioned, EnteredBy)VALUES('" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', '" & IssueType & "', '" & IIf(Decommissioned.Checked = True, "Y", "N") & "', '" & SqlLiteral(UserName.Text) & "');"
                        KeepText = "SQL," & NewFInsert
                        saveline(KeepText)
                    End If
                Catch ex As Exception
                    MsgBox("The fixture could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    ' Setting dirty keeps the edits flagged as unsaved, and Exit Sub skips the
                    ' read-back, the form reset and all link maintenance.
                    dirty = True
                    Exit Sub
                End Try
            Else
                Dim visitType As String
                Dim workOrderDetail As String
                Dim IssueType As String
                Dim IssueNotes As String
                Dim currentDecom As String
                Dim OutOfIssue As String = "No"
                ' The issue classification repeats the one on the insert path and uses the same
                ' precedence, so both paths produce identical IssueType, IssueNotes and Issue
                ' values.
                currentDecom = IIf(Decommissioned.Checked = True, "Y", "ACTIVE")
                If OutofOrder.Checked = True Then
                    IssueType = "Out Of Order"
                    IssueNotes = OOOReason.Text
                    OutOfIssue = "Yes"
                ElseIf DoesNotExist.Checked = True Then
                    IssueType = "Does Not Exist"
                    IssueNotes = ""
                    OutOfIssue = "Yes"
                ElseIf Inaccessible.Checked = True Then
                    OutOfIssue = "Yes"
                    IssueType = "Inaccessible"
                    IssueNotes = InaccessibleReason.Text
                Else
                    IssueType = "No Issue"
                    IssueNotes = ""
                    OutOfIssue = "No"
                End If


                ' With no new catalog ID entered, only the asset tag, fixture number, modifier and
                ' status fields change. Location, type and catalog columns keep their stored
                ' values.
                If LTrim(RTrim(NewCatID.Text)) = "" Then
                    ' Every update path sets issue to an empty string in the executed statement,
                    ' and that reset is not part of the saveline text.
                    NewFInsert = "UPDATE FixtureList SET AssetTag = '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "', FixtureNumber = '" & Val(FixtureNumber.Text) & "', Decommissioned = '" & IIf(Decommissioned.Checked = True, "Y", "N") & "', OutofOrder = '" & IIf(OutofOrder.Checked = True, "Y", "N") & "', DoesNotExist = '" & IIf(DoesNotExist.Checked = True, "Y", "N") & "', Inaccessible = '" & IIf(Inaccessible.Checked = True, "Y", "N") & "', InaccessibleReason = '" & SqlLiteral(InaccessibleReason.Text) & "', OOOReason = '" & SqlLiteral(OOOReason.Text) & "', issue = '' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    OldFInsert = "UPDATE FixtureList SET AssetTag = '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', FixtureNumber = '" & Val(FixtureNumber.Text) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                ElseIf iTag.Text <> NewCatID.Text And OldCatID.Text = "" Then
                    NewFInsert = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Floor.Text) & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & "', FixtureType = '" & SqlLiteral(FixtureType.Text) & "', FixtureNumber = '" & Val(FixtureNumber.Text) & "', CatalogID = '" & SqlLiteral(NewCatID.Text) & "',  FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) & "', OldCatalogID = '" & SqlLiteral(iTag.Text) & "', AssetTag = '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "', Decommissioned = '" & IIf(Decommissioned.Checked = True, "Y", "N") & "', OutofOrder = '" & IIf(OutofOrder.Checked = True, "Y", "N") & "', DoesNotExist = '" & IIf(DoesNotExist.Checked = True, "Y", "N") & "', Inaccessible = '" & IIf(Inaccessible.Checked = True, "Y", "N") & "', InaccessibleReason = '" & SqlLiteral(InaccessibleReason.Text) & "', OOOReason = '" & SqlLiteral(OOOReason.Text) & "', issue = '' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    OldFInsert = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Floor.Text) & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & "', FixtureType = '" & SqlLiteral(FixtureType.Text) & "', FixtureNumber = '" & Val(FixtureNumber.Text) & "', CatalogID = '" & SqlLiteral(NewCatID.Text) & "',  FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) & "', OldCatalogID = '" & SqlLiteral(iTag.Text) & "', AssetTag = '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                Else
                    ' This branch covers a catalog ID equal to iTag and a change on a row that
                    ' already has an OldCatalogID. Both update every descriptive column but leave
                    ' OldCatalogID alone.
                    NewFInsert = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Floor.Text) & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & "', FixtureType = '" & SqlLiteral(FixtureType.Text) & "', FixtureNumber = '" & Val(FixtureNumber.Text) & "', CatalogID = '" & SqlLiteral(NewCatID.Text) & "', FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) & "', AssetTag = '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "', Decommissioned = '" & IIf(Decommissioned.Checked = True, "Y", "N") & "', OutofOrder = '" & IIf(OutofOrder.Checked = True, "Y", "N") & "', DoesNotExist = '" & IIf(DoesNotExist.Checked = True, "Y", "N") & "', Inaccessible = '" & IIf(Inaccessible.Checked = True, "Y", "N") & "', InaccessibleReason = '" & SqlLiteral(InaccessibleReason.Text) & "', OOOReason = '" & SqlLiteral(OOOReason.Text) & "', issue = '' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    OldFInsert = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Floor.Text) & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") & "', FixtureType = '" & SqlLiteral(FixtureType.Text) & "', FixtureNumber = '" & Val(FixtureNumber.Text) & "', CatalogID = '" & SqlLiteral(NewCatID.Text) & "', FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) & "', AssetTag = '" & SqlLiteral(IIf(AssetTag.Text = "delete", "", AssetTag.Text)) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                End If
                'main survey
                LastInsertID = FixtureList.GetSqlCommand(NewFInsert)
                Try
                    LastInsertID.ExecuteNonQuery()
                    KeepText = "SQL," & OldFInsert
                    saveline(KeepText)

                    visitType = InspectionType.Text
                    workOrderDetail = ""
                    If visitType.IndexOf("Non Program") >= 0 Then
                        workOrderDetail = "WorkOrderDetailNP"
                    ElseIf visitType.IndexOf("20") > 0 Then
                        workOrderDetail = "WorkOrderDetailCohort20" & Mid(visitType, visitType.IndexOf("20") + 3, 2)
                    End If
                    ' The work-order catalog update is recorded only when the catalog ID actually
                    ' changed. It is passed to saveline without being run locally.
                    If LTrim(RTrim(NewCatID.Text)) <> "" And iTag.Text <> NewCatID.Text Then
                        If workOrderDetail = "" Then
                            workOrderDetail = "WorkOrderDetailCohort2024"

                        End If

                        NewFInsert = "UPDATE " & workOrderDetail & " SET CatalogID = '" & SqlLiteral(NewCatID.Text) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                        KeepText = "SQL," & NewFInsert
                        saveline(KeepText)
                    End If
                Catch ex As Exception
                    MsgBox("The fixture could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    dirty = True
                    Exit Sub
                End Try
            End If
        End Using
        ' This call is reached only after the FixtureList write succeeded, because each failure
        ' above leaves the sub first.
        barcodeReaderOff()

        Dim dr As System.Data.SqlServerCe.SqlCeDataReader
        Dim FixtureData As String

        ' The row is read back so the survey entries reflect the status values as stored, not the
        ' checkboxes. The buildingID is the first four characters of FixtureRef.
        FixtureData = "SELECT * FROM FixtureList  WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
        Using thisDatabase As New SQLCEDatabase
            Dim thisDBCommand As System.Data.SqlServerCe.SqlCeCommand
            Dim decomText As String
            Dim issueTypeText As String
            Dim issueNotesText As String
            Dim oochecked As String
            Dim dneChecked As String
            Dim inChecked As String
            Dim inReason As String
            Dim oooReasonText As String
            Dim outOfIssueText As String
            Dim visitType As String
            Dim workOrderDetail As String
            Dim auditType As String

            thisDBCommand = thisDatabase.GetSqlCommand(FixtureData)

            dr = thisDatabase.ExecuteReader(thisDBCommand)

            Using dr
                If dr.Read Then
                    ' Each flag is normalised to "Y" only when the trimmed stored value is exactly
                    ' "Y"; a null or any other value becomes "N".
                    decomText = If(IsDBNull(dr("decommissioned")) = True, "N", If(LTrim(RTrim(dr("decommissioned"))) = "Y", "Y", "N"))
                    oochecked = If(IsDBNull(dr("OutOfOrder")) = True, "N", If(LTrim(RTrim(dr("OutOfOrder"))) = "Y", "Y", "N"))
                    dneChecked = If(IsDBNull(dr("DoesNotExist")) = True, "N", If(LTrim(RTrim(dr("DoesNotExist"))) = "Y", "Y", "N"))
                    inChecked = If(IsDBNull(dr("Inaccessible")) = True, "N", If(LTrim(RTrim(dr("Inaccessible"))) = "Y", "Y", "N"))
                    inReason = If(IsDBNull(dr("InaccessibleReason")) = True, "", LTrim(RTrim(dr("InaccessibleReason"))))
                    oooReasonText = If(IsDBNull(dr("OOOReason")) = True, "", LTrim(RTrim(dr("OOOReason"))))
                    outOfIssueText = "No"
                    ' This applies the same Out Of Order, Does Not Exist, Inaccessible precedence
                    ' as the checkbox version, now to the stored flags.
                    If oochecked = "Y" Then
                        issueTypeText = "Out Of Order"
                        issueNotesText = oooReasonText
                        outOfIssueText = "Yes"
                    ElseIf dneChecked = "Y" Then
                        issueTypeText = "Does Not Exist"
                        issueNotesText = ""
                        outOfIssueText = "Yes"
                    ElseIf inChecked = "Y" Then
                        issueTypeText = "Inaccessible"
                        issueNotesText = inReason
                        outOfIssueText = "Yes"
                    Else
                        issueTypeText = "No Issue"
                        issueNotesText = ""
                        outOfIssueText = "No"
                    End If

                    visitType = InspectionType.Text
                    workOrderDetail = ""
                    If visitType.IndexOf("Non Program") >= 0 Then
                        workOrderDetail = "WorkOrderDetailNP"
                    ElseIf visitType.IndexOf("20") > 0 Then
                        workOrderDetail = "WorkOrderDetailCohort20" & Mid(visitType, visitType.IndexOf("20") + 3, 2)
                    End If

                    ' The table choice is repeated here alongside the audit label. For "Cohort
                    ' 2025 Survey" the label becomes WALKTHROUGH-COHORT2025, and for a Non Program
                    ' visit it becomes WALKTHROUGH-NP.
                    auditType = ""
                    If visitType.IndexOf("Non Program") >= 0 Then
                        workOrderDetail = "WorkOrderDetailNP"
                        auditType = "WALKTHROUGH-NP"
                    ElseIf visitType.IndexOf("20") > 0 Then
                        workOrderDetail = "WorkOrderDetailCohort20" & Mid(visitType, visitType.IndexOf("20") + 3, 2)
                        auditType = "WALKTHROUGH-COHORT20" & Mid(visitType, visitType.IndexOf("20") + 3, 2)
                    End If
                    ' A change to Replaced-By overrides the walkthrough label. A new non-empty
                    ' value gives REPLACED, and clearing the field gives UNDO-REPLACED.
                    ' OrgReplacedBy still holds the pre-save value here, because it is updated
                    ' only in the link block below.
                    If ReplacedBy.Text <> OrgReplacedBy Then
                        If ReplacedBy.Text <> "" Then
                            auditType = "REPLACED"
                        Else
                            auditType = "UNDO-REPLACED"
                        End If
                    End If

                    If workOrderDetail = "" Then
                        workOrderDetail = "WorkOrderDetailCohort2024"
                    End If
                    ' When no new catalog was entered, the current iTag is used so the
                    ' SampleInventory row always names a catalog. iTag still holds its value from
                    ' before the save at this point.
                    If NewCatID.Text = "" Then
                        NewCatID.Text = iTag.Text
                    End If
                    ' A visit type that matches neither pattern and has no replacement change
                    ' falls back to the "-Update-" label.
                    If auditType = "" Then
                        auditType = "-Update-"
                    End If
                    ' Rows flagged as new records skip the walkthrough entries. NewRecord is reset
                    ' to "N" further down, so the next save of the same fixture does record them.
                    If NewRecord.Text <> "Y" Then
                        ' The walkthrough SampleInventory row and the work-order update below are
                        ' only recorded through saveline. The work-order update stamps
                        ' dateCompletion with the current time and uses the stored decommission
                        ' flag, not the checkbox.
                        NewFInsert = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)VALUES('" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', 'No', 'Yes', 'No', '" & outOfIssueText & "', '" & issueTypeText & "', '" & SqlLiteral(issueNotesText) & "','" & IIf(Decommissioned.Checked = True, "Y", "ACTIVE") & "', 'Re-Labeling', 'WalkThr', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(auditType) & "', '" & Now() & "');"

                        KeepText = "SQL," & NewFInsert
                        saveline(KeepText)
                        If workOrderDetail = "" Then
                            workOrderDetail = "WorkOrderDetailCohort2024"
                        End If
                        NewFInsert = "UPDATE " & workOrderDetail & " SET DECOMMISSIONED = '" & decomText & "', IssueType = '" & issueTypeText & "', dateCompletion = '" & Now() & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                        KeepText = "SQL," & NewFInsert
                        saveline(KeepText)
                    End If
                    ' OldCatID and iTag are refreshed from the stored row. This keeps the branch
                    ' choice on the next save consistent with what the database now holds.
                    OldCatID.Text = IIf(IsDBNull(dr("OldCatalogID")) = True, "", dr("OldCatalogID"))
                    iTag.Text = dr("CatalogID")
                End If
            End Using
        End Using

        ' These lines put the form in its saved state. Highlights are cleared, dirty is reset,
        ' Save is disabled and the second button offers "Replace". A link failure below can
        ' re-enable Save and set dirty again.
        LogOffButton.Text = "Back"
        iTag.BackColor = System.Drawing.Color.White
        NewCatID.BackColor = System.Drawing.Color.White
        Floor.BackColor = System.Drawing.Color.White
        FixtureNumber.BackColor = System.Drawing.Color.White
        FunctionalSpace.BackColor = System.Drawing.Color.White
        ClosetRoom.BackColor = System.Drawing.Color.White
        FixtureType.BackColor = System.Drawing.Color.White
        AssetTag.BackColor = System.Drawing.Color.White
        If AssetTag.Text = "delete" Then
            AssetTag.Text = ""
        End If
        dirty = False
        AssetTag.Focus()
        SaveButton.Enabled = False
        SaveCloseButton.Text = "Replace"
        SaveCloseButton.Enabled = True
        ' Samples stay unavailable for a Re-labeling visit and are offered for every other visit
        ' type.
        If InspectionType.Text = "Re-labeling" Then
            SamplesButton.Enabled = False
        Else
            SamplesButton.Enabled = True

        End If
        ' After this, iTag holds the catalog ID now in effect, and the link statements below write
        ' that value onto the counterpart fixtures.
        If NewCatID.Text <> "" Then
            iTag.Text = NewCatID.Text
        End If
        NewCatID.Text = ""


        Using FixtureRecord As New SQLCEDatabase
            ' Comparing against the value loaded with the form means the link is rewritten only
            ' when the user changed it.
            If ReplacedBy.Text <> OrgReplacedBy Then
                OldFInsert = "Update fixtureList SET ReplacedBy = '" & SqlLiteral(ReplacedBy.Text) & "' WHERE FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"

                Dim LastInsertID2 As System.Data.SqlServerCe.SqlCeCommand
                Dim replacedByFailed As Boolean = False

                LastInsertID2 = FixtureRecord.GetSqlCommand(OldFInsert)
                Try
                    LastInsertID2.ExecuteNonQuery()
                    KeepText = "SQL," & OldFInsert
                    saveline(KeepText)

                Catch ex As Exception
                    MsgBox("The Replaced-By link could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    replacedByFailed = True
                    dirty = True
                    SaveButton.Enabled = True
                End Try
                Dim ReplacedByRef As String = ""
                ' The counterpart's FixtureRef is derived from the first four and last three
                ' characters of the catalog ID, for example "ABCD-XY-123" gives "ABCD123". The new
                ' value is used when it is long enough, and otherwise the original value is used,
                ' so clearing the field still reaches the old counterpart. Values of six
                ' characters or fewer give no reference, and the counterpart is left untouched.
                If Len(ReplacedBy.Text) > 6 Then
                    ReplacedByRef = Strings.Left(ReplacedBy.Text, 4) & Strings.Right(ReplacedBy.Text, 3)
                ElseIf Len(OrgReplacedBy) > 6 Then
                    ReplacedByRef = Strings.Left(OrgReplacedBy, 4) & Strings.Right(OrgReplacedBy, 3)
                End If
                If ReplacedByRef <> "" Then
                    ' Clearing Replaced-By blanks ReplacedFrom on the counterpart. Otherwise the
                    ' counterpart is pointed back at this fixture's current catalog ID, keeping
                    ' the link two-way.
                    If ReplacedBy.Text = "" Then
                        OldFInsert = "Update fixtureList SET ReplacedFrom = '' WHERE FixtureRef = '" & SqlLiteral(ReplacedByRef) & "';"
                    Else
                        OldFInsert = "Update fixtureList SET ReplacedFrom = '" & SqlLiteral(iTag.Text) & "' WHERE FixtureRef = '" & SqlLiteral(ReplacedByRef) & "';"
                    End If
                    LastInsertID2 = FixtureRecord.GetSqlCommand(OldFInsert)
                    Try
                        LastInsertID2.ExecuteNonQuery()
                        KeepText = "SQL," & OldFInsert
                        saveline(KeepText)

                    Catch ex As Exception
                        MsgBox("The Replaced-By link could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                        replacedByFailed = True
                        dirty = True
                        SaveButton.Enabled = True
                    End Try


                End If
                ' The stored original is updated, unless the link update failed, so another save
                ' without further edits does not rewrite the links.
                If replacedByFailed = False Then
                    OrgReplacedBy = ReplacedBy.Text
                End If

            End If

            ' This mirrors the Replaced-By block. This fixture's ReplacedFrom is set, and the
            ' predecessor's ReplacedBy is pointed at this fixture or cleared.
            If ReplacedFrom.Text <> OrgReplacedFrom Then
                Dim replacedFromFailed As Boolean = False
                OldFInsert = "Update fixtureList SET ReplacedFrom = '" & SqlLiteral(ReplacedFrom.Text) & "' WHERE FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"

                Dim LastInsertID2 As System.Data.SqlServerCe.SqlCeCommand

                LastInsertID2 = FixtureRecord.GetSqlCommand(OldFInsert)
                Try
                    LastInsertID2.ExecuteNonQuery()
                    KeepText = "SQL," & OldFInsert
                    saveline(KeepText)

                Catch ex As Exception
                    MsgBox("The Replaced-From link could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                    replacedFromFailed = True
                    dirty = True
                    SaveButton.Enabled = True
                End Try
                Dim ReplacedFromRef As String = ""
                If Len(ReplacedFrom.Text) > 6 Then
                    ReplacedFromRef = Strings.Left(ReplacedFrom.Text, 4) & Strings.Right(ReplacedFrom.Text, 3)
                ElseIf Len(OrgReplacedFrom) > 6 Then
                    ReplacedFromRef = Strings.Left(OrgReplacedFrom, 4) & Strings.Right(OrgReplacedFrom, 3)
                End If
                If ReplacedFromRef <> "" Then
                    If ReplacedFrom.Text = "" Then
                        OldFInsert = "Update fixtureList SET ReplacedBy = '' WHERE FixtureRef = '" & SqlLiteral(ReplacedFromRef) & "';"
                    Else
                        OldFInsert = "Update fixtureList SET ReplacedBy = '" & SqlLiteral(iTag.Text) & "' WHERE FixtureRef = '" & SqlLiteral(ReplacedFromRef) & "';"
                    End If
                    LastInsertID2 = FixtureRecord.GetSqlCommand(OldFInsert)
                    Try
                        LastInsertID2.ExecuteNonQuery()
                        KeepText = "SQL," & OldFInsert
                        saveline(KeepText)

                    Catch ex As Exception
                        MsgBox("The Replaced-From link could not be saved: " & ex.Message, MsgBoxStyle.Critical)
                        replacedFromFailed = True
                        dirty = True
                        SaveButton.Enabled = True
                    End Try
                    ' SetDNE is called with the predecessor's derived FixtureRef, and only when a
                    ' predecessor is named, not when the link is being cleared.
                    If ReplacedFrom.Text <> "" Then
                        SetDNE(ReplacedFromRef)

                    End If
                End If

                If replacedFromFailed = False Then
                    OrgReplacedFrom = ReplacedFrom.Text
                End If
            End If
            ' NewRecord goes back to "N" whether or not the link writes succeeded.
            NewRecord.Text = "N"
            If ReplacedBy.Text = "" Then
                SaveCloseButton.Text = "Replace"
                SaveCloseButton.Enabled = True
            End If
            ' The flag is cleared first and set again when a write fails, so the block runs again
            ' on the next save. The predecessor is matched by catalogID rather than by FixtureRef.
            If inReplace = True Then
                inReplace = False
                ' The predecessor row is found by its catalogID column, so ReplacedFrom must hold
                ' the full catalog ID here, not the derived FixtureRef.
                OldFInsert = "update fixtureList set replacedBy = '" & SqlLiteral(iTag.Text) & "'  WHERE catalogID = '" & SqlLiteral(ReplacedFrom.Text) & "';"

                Dim LastInsertID2 As System.Data.SqlServerCe.SqlCeCommand

                LastInsertID2 = FixtureRecord.GetSqlCommand(OldFInsert)
                Try
                    LastInsertID2.ExecuteNonQuery()
                    KeepText = "SQL," & OldFInsert
                    saveline(KeepText)
                Catch ex As Exception
                    MsgBox("The replaced fixture could not be updated: " & ex.Message, MsgBoxStyle.Critical)
                    inReplace = True
                    dirty = True
                    SaveButton.Enabled = True
                End Try

                ' fRef uses the same four-plus-three derivation as the link blocks. It is computed
                ' without a length check, so a short ReplacedFrom gives overlapping or shorter
                ' text.
                Dim fRef = Strings.Left(ReplacedFrom.Text, 4) & Strings.Right(ReplacedFrom.Text, 3)
                ' This SampleInventory row, run locally, records the predecessor as replaced. It
                ' runs even if the replacedBy update above failed, and either failure restores
                ' inReplace.
                OldFInsert = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, SurveyVersionID, CLASSIFCATION, sampleDate)VALUES('" & SqlLiteral(fRef) & "', '" & SqlLiteral(ReplacedFrom.Text) & "', 'Yes', 'Yes', 'No', 'Does Not Exist', '" & "REPLACED" & "', ''," & "'" & IIf(Decommissioned.Checked = True, "Y", "ACTIVE") & "', 'Replaced', 'Initial', '" & SqlLiteral(UserName.Text) & "', 'GetID', 'REPLACED', '" & Now() & "');"

                LastInsertID2 = FixtureRecord.GetSqlCommand(OldFInsert)
                Try
                    LastInsertID2.ExecuteNonQuery()
                    KeepText = "SQL," & OldFInsert
                    saveline(KeepText)
                Catch ex As Exception
                    MsgBox("The replaced fixture could not be updated: " & ex.Message, MsgBoxStyle.Critical)
                    inReplace = True
                    dirty = True
                    SaveButton.Enabled = True
                End Try

            End If
        End Using
        ' The lookups are re-enabled even after a failed link write, so the user can correct the
        ' link and save again.
        ReplacedByLookup.Enabled = True
        ReplacedFromLookup.Enabled = True

    End Sub

    ''' <summary>
    ''' Converts the value with CStr and doubles each apostrophe so it can sit inside a
    ''' single-quoted SQL literal. For example, "Joe's" becomes "Joe''s".
    ''' </summary>
    Private Function SqlLiteral(ByVal value As Object) As String
        Return Replace(CStr(value), "'", "''")
    End Function
End Class
