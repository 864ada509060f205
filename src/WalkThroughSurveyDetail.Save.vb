' Saves the walk-through edits of one fixture. It writes the fixture row to the local SQL CE
' database, then passes each statement to saveline with a "SQL," prefix, along with
' sample-inventory and work-order statements that are not run locally. A new row is inserted when
' iTag is blank. Otherwise the existing row is updated, keyed by the first four characters of the
' fixture reference plus the full reference. The stored row is then read back so the issue status
' and label come from what was saved, and last the replacement links are written in both
' directions, with the OrgReplacedBy/OrgReplacedFrom fields and the dirty flag recording what has
' been saved.
Imports System.Data.SqlServerCe

Partial Public Class WalkThroughSurveyDetail
    Inherits Form


    ''' <summary>
    ''' A matching replacement pair returns before anything is written. A failed fixture-row write
    ''' returns before dirty is cleared or the save buttons are disabled. A failed fixture-number
    ''' check writes nothing and only marks the form dirty.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The check applies only when both fields are non-empty, so one or two empty fields pass.
        If ReplacedFrom.Text <> "" And ReplacedBy.Text <> "" Then
            If ReplacedFrom.Text = ReplacedBy.Text Then
                MsgBox("Replaced-From and Replaced-By cannot be the same!", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        Dim CommandText As String
        ' Each part is padded to two digits by prefixing "0" and keeping the rightmost two
        ' characters: month 3 gives "03", and hour 12 gives "12".
        Dim yr As String = DateAndTime.Year(Now)
        Dim mon As String = Strings.Right("0" & DateAndTime.Month(Now), 2)
        Dim day As String = Strings.Right("0" & DateAndTime.Day(Now), 2)
        Dim hr As String = Strings.Right("0" & DateAndTime.Hour(Now), 2)
        Dim min As String
        Dim sec As String
        min = Strings.Right("0" & DateAndTime.Minute(Now), 2)
        sec = Strings.Right("0" & DateAndTime.Second(Now), 2)
        Dim dt As String
        Dim dne As String
        Dim oors As String
        Dim issueNotes As String
        Dim issueType As String
        Dim managementLabel As String
        ' dt has the form yyyy-MM-dd HH:mm:ss on a 24-hour clock and fills WalkThroughDTG. The
        ' sample dates below use Now's default string form instead.
        dt = yr & "-" & mon & "-" & day & " " & hr & ":" & min & ":" & sec
        ' dne is "Yes" whenever an issue flag is set and "No" otherwise. It becomes the Issue
        ' value of the sample-inventory line.
        dne = "No"
        ' Defaulting NewCatID to iTag makes the later "iTag <> NewCatID" tests false when no new
        ' catalog ID was typed, so no re-labeling lines are produced in that case.
        If NewCatID.Text = "" Then
            NewCatID.Text = iTag.Text
        End If
        Dim wo As String = ""
        managementLabel = ""
        issueType = InspectionType.Text
        ' "Non Program" anywhere wins over a cohort year. IndexOf is zero-based and Mid is
        ' one-based, so Mid(s, i + 3, 2) takes the two characters after "20". For "Cohort 2025", i
        ' is 7 and Mid(s, 10, 2) gives "25", naming WorkOrderDetailCohort2025. The "> 0" test
        ' ignores a "20" at the very start of the text.
        If issueType.IndexOf("Non Program") >= 0 Then
            wo = "WorkOrderDetailNP"
            managementLabel = "WALKTHROUGH-NP"
        ElseIf issueType.IndexOf("20") > 0 Then
            wo = "WorkOrderDetailCohort20" & Mid(issueType, issueType.IndexOf("20") + 3, 2)
            managementLabel = "WALKTHROUGH-COHORT20" & Mid(issueType, issueType.IndexOf("20") + 3, 2)
        End If
        ' When the number is not unique, nothing is written and the Else at the end only marks the
        ' form dirty.
        If testForUniqueFixtureNumber() Then
            'test to make sure the fixture number is unique.
            Dim sqlLine As String = ""
            Dim sqlOnly As String
            Dim compdb As SQLCEDatabase
            compdb = New SQLCEDatabase
            Try
                ' An empty NewRecord is stored as "N". After the read-back, only a value other
                ' than "Y" produces the sample and work-order lines.
                If NewRecord.Text = "" Then
                    NewRecord.Text = "N"
                End If
                ' A blank or whitespace-only iTag means the fixture has no catalog ID yet, so a
                ' row is inserted. Otherwise the existing row is updated.
                If LTrim(RTrim(iTag.Text)) = "" Then
                    'new record
                    CommandText = "insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, AssetTag, ModifiedBy, NewRecord, decommissioned, outoforder, doesnotexist, Inaccessible, InaccessibleReason, OOOReason, fixtureNumber, WalkThrough, WalkThroughDTG)" _
                        & "VALUES('" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(Me.Floor.Text) & "', '" & Replace(ClosetRoom.Text, "'", "") & "', '" & SqlLiteral(FixtureType.Text) & "', '" & SqlLiteral(NewCatID.Text) _
                        & "', '" & SqlLiteral(FunctionalSpace.Text) & "', '" & SqlLiteral(spaceCode.Text) & "', '" & SqlLiteral(If(Me.AssetTag.Text = "delete", "", Me.AssetTag.Text)) & "', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(NewRecord.Text) _
                        & "', '" & If(Decommissioned.Checked, "Y", "N") _
                        & "', '" & If(OutofOrder.Checked, "Y", "N") _
                        & "', '" & If(DoesNotExist.Checked, "Y", "N") _
                        & "', '" & If(Inaccessible.Checked, "Y", "N") _
                        & "', '" & SqlLiteral(InaccessibleReason.Text) _
                        & "', '" & SqlLiteral(OOOReason.Text) _
                        & "', '" & Val(FixtureNumber.Text) _
                        & "', 'Y', '" & dt & "');"

                    ' The executed insert also sets the four status flags, both reasons and the
                    ' walk-through columns. The logged copy carries only the location, catalog and
                    ' asset columns. In both, ClosetRoom has its quotes removed rather than
                    ' doubled, and an asset tag of "delete" is stored as empty. Val turns a
                    ' non-numeric fixture number into 0 and "12a" into 12.
                    sqlOnly = "insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, AssetTag, ModifiedBy, NewRecord, fixtureNumber)" _
                        & "VALUES('" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(Me.Floor.Text) & "', '" & Replace(ClosetRoom.Text, "'", "") & "', '" & SqlLiteral(FixtureType.Text) & "', '" & SqlLiteral(NewCatID.Text) _
                        & "', '" & SqlLiteral(FunctionalSpace.Text) & "', '" & SqlLiteral(spaceCode.Text) & "', '" & SqlLiteral(If(Me.AssetTag.Text = "delete", "", Me.AssetTag.Text)) & "', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(NewRecord.Text) _
                        & "', '" & Val(FixtureNumber.Text) _
                        & "');"
                    ' Only this insert runs locally. Its log line is written after it succeeds, so
                    ' a failed insert leaves no log line, skips the sample and work-order lines
                    ' below, and is reported without marking the form saved.
                    Dim insertCmd = compdb.GetSqlCommand(CommandText)
                    Try
                        insertCmd.ExecuteNonQuery()
                        sqlLine = "SQL," & sqlOnly
                        saveline(sqlLine)
                        Dim newStatus As String = If(Decommissioned.Checked, "Y", "ACTIVE")
                        ' The flags are tested in a fixed priority. With both Out Of Order and
                        ' Inaccessible checked, the issue is Out Of Order and its notes are the
                        ' out-of-order reason.
                        If OutofOrder.Checked Then
                            oors = "Out Of Order"
                            issueNotes = OOOReason.Text
                            dne = "Yes"
                        ElseIf DoesNotExist.Checked Then
                            oors = "Does Not Exist"
                            issueNotes = ""
                            dne = "Yes"
                        ElseIf Inaccessible.Checked Then
                            dne = "Yes"
                            oors = "Inaccessible"
                            issueNotes = InaccessibleReason.Text
                        Else
                            oors = "No Issue"
                            issueNotes = ""
                            dne = "No"
                        End If
                        ' In this branch iTag is blank, so the test passes whenever a non-blank
                        ' new catalog ID was entered. The two lines built here go only to
                        ' saveline.
                        If LTrim(RTrim(NewCatID.Text)) <> "" And iTag.Text <> NewCatID.Text Then
                            ' The classification is fixed to INITIAL-NOT-SAMPLED here, unlike the
                            ' label chosen after the read-back.
                            CommandText = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)" &
                                "VALUES('" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', 'No', 'Yes', 'No', '" & dne & "', '" & oors & "', '" & SqlLiteral(issueNotes) & "','" & If(Decommissioned.Checked, "Y", "ACTIVE") & "', 'Re-Labeling', 'WalkThr', '" & SqlLiteral(UserName.Text) & "', 'INITIAL-NOT-SAMPLED', '" & Now & "');"
                            sqlLine = "SQL," & CommandText
                            saveline(sqlLine)
                            ' When the inspection type names neither a non-program nor a cohort
                            ' year, the line targets WorkOrderDetailCohort2024.
                            If wo = "" Then
                                wo = "WorkOrderDetailCohort2024"
                            End If
                            CommandText = "insert into " & wo & " (buildingID, FixtureRef, CatalogID, IssueType, Decommissioned, EnteredBy)" &
                                "VALUES('" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "', '" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', '" & oors & "', '" &
                                If(Decommissioned.Checked, "Y", "N") & "', '" & SqlLiteral(UserName.Text) & "');"
                            sqlLine = "SQL," & CommandText
                            saveline(sqlLine)

                        End If
                    Catch ex As Exception
                        ' Exit Sub still runs the outer Finally, so the connection is disposed,
                        ' but the form is not reset.
                        MsgBox("Save Fail" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try
                Else
                    'update
                    Dim updateStatus As String = If(Decommissioned.Checked, "Y", "ACTIVE")
                    ' The priority is the same as in the insert branch. These values are not used
                    ' by the update itself; they are recomputed from the stored row after the
                    ' read-back.
                    If OutofOrder.Checked Then
                        oors = "Out Of Order"
                        issueNotes = OOOReason.Text
                        dne = "Yes"
                    ElseIf DoesNotExist.Checked Then
                        oors = "Does Not Exist"
                        issueNotes = ""
                        dne = "Yes"
                    ElseIf Inaccessible.Checked Then
                        dne = "Yes"
                        oors = "Inaccessible"
                        issueNotes = InaccessibleReason.Text
                    Else
                        oors = "No Issue"
                        issueNotes = ""
                        dne = "No"
                    End If

                    ' NewCatID was defaulted to iTag, so this first case is reached only when
                    ' NewCatID holds spaces. It updates the tag, number, status flags and
                    ' walk-through columns but leaves the location and catalog columns alone.
                    If LTrim(RTrim(NewCatID.Text)) = "" Then
                        CommandText = "UPDATE FixtureList SET AssetTag = '" & SqlLiteral(If(AssetTag.Text = "delete", "", AssetTag.Text)) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "', FixtureNumber = '" & Val(FixtureNumber.Text) _
                                        & "', Decommissioned = '" & If(Decommissioned.Checked, "Y", "N") _
                                        & "', OutofOrder = '" & If(OutofOrder.Checked, "Y", "N") _
                                        & "', DoesNotExist = '" & If(DoesNotExist.Checked, "Y", "N") _
                                        & "', Inaccessible = '" & If(Inaccessible.Checked, "Y", "N") _
                                        & "', InaccessibleReason = '" & SqlLiteral(InaccessibleReason.Text) _
                                        & "', OOOReason = '" & SqlLiteral(OOOReason.Text) _
                                        & "', issue = '', WalkThrough = 'Y', WalkThroughDTG = '" & dt _
                                        & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                        ' Each logged copy of an update leaves out the status flags, reasons and
                        ' walk-through columns that the executed statement sets.
                        sqlOnly = "UPDATE FixtureList SET AssetTag = '" & SqlLiteral(If(AssetTag.Text = "delete", "", AssetTag.Text)) & "', FixtureNumber = '" & Val(FixtureNumber.Text) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    ElseIf iTag.Text <> NewCatID.Text And OldCatID.Text = "" Then
                        CommandText = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Me.Floor.Text) _
                                        & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") _
                                        & "', FixtureType = '" & SqlLiteral(FixtureType.Text) _
                                        & "', FixtureNumber = '" & Val(FixtureNumber.Text) _
                                        & "', CatalogID = '" & SqlLiteral(NewCatID.Text) _
                                        & "',  FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) _
                                        & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) _
                                        & "', OldCatalogID = '" & SqlLiteral(iTag.Text) _
                                        & "', AssetTag = '" & SqlLiteral(If(AssetTag.Text = "delete", "", AssetTag.Text)) _
                                        & "', ModifiedBy = '" & SqlLiteral(UserName.Text) _
                                        & "', Decommissioned = '" & If(Decommissioned.Checked, "Y", "N") _
                                        & "', OutofOrder = '" & If(OutofOrder.Checked, "Y", "N") _
                                        & "', DoesNotExist = '" & If(DoesNotExist.Checked, "Y", "N") _
                                        & "', Inaccessible = '" & If(Inaccessible.Checked, "Y", "N") _
                                        & "', InaccessibleReason = '" & SqlLiteral(InaccessibleReason.Text) _
                                        & "', OOOReason = '" & SqlLiteral(OOOReason.Text) _
                                        & "', issue = '', WalkThrough = 'Y', WalkThroughDTG = '" & dt _
                                        & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                        'update statement w/o decommission
                        sqlOnly = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Me.Floor.Text) _
                          & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") _
                          & "', FixtureType = '" & SqlLiteral(FixtureType.Text) _
                          & "', FixtureNumber = '" & Val(FixtureNumber.Text) _
                          & "', CatalogID = '" & SqlLiteral(NewCatID.Text) _
                          & "',  FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) _
                          & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) _
                          & "', OldCatalogID = '" & SqlLiteral(iTag.Text) _
                          & "', AssetTag = '" & SqlLiteral(If(AssetTag.Text = "delete", "", AssetTag.Text)) _
                                        & "', ModifiedBy = '" & SqlLiteral(UserName.Text) _
                                        & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    Else
                        ' This case covers an unchanged catalog ID (NewCatID equal to iTag) and a
                        ' change on a fixture that already has an OldCatalogID. It writes every
                        ' column except OldCatalogID.
                        CommandText = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Floor.Text) _
                        & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") _
                        & "', FixtureType = '" & SqlLiteral(FixtureType.Text) _
                        & "', FixtureNumber = '" & Val(FixtureNumber.Text) _
                        & "', CatalogID = '" & SqlLiteral(NewCatID.Text) _
                        & "', FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) _
                        & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) _
                        & "', AssetTag = '" & SqlLiteral(If(AssetTag.Text = "delete", "", AssetTag.Text)) _
                        & "', ModifiedBy = '" & SqlLiteral(UserName.Text) _
                        & "', Decommissioned = '" & If(Decommissioned.Checked, "Y", "N") _
                        & "', OutofOrder = '" & If(OutofOrder.Checked, "Y", "N") _
                        & "', DoesNotExist = '" & If(DoesNotExist.Checked, "Y", "N") _
                        & "', Inaccessible = '" & If(Inaccessible.Checked, "Y", "N") _
                        & "', InaccessibleReason = '" & SqlLiteral(InaccessibleReason.Text) _
                        & "', OOOReason = '" & SqlLiteral(OOOReason.Text) _
                        & "', issue = '', WalkThrough = 'Y', WalkThroughDTG = '" & dt _
                        & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                        sqlOnly = "UPDATE FixtureList SET Floor = '" & SqlLiteral(Floor.Text) _
                        & "', ClosetRoom = '" & Replace(ClosetRoom.Text, "'", "") _
                        & "', FixtureType = '" & SqlLiteral(FixtureType.Text) _
                        & "', FixtureNumber = '" & Val(FixtureNumber.Text) _
                        & "', CatalogID = '" & SqlLiteral(NewCatID.Text) _
                        & "', FunctionSpace = '" & SqlLiteral(FunctionalSpace.Text) _
                        & "', SpaceUseCode  = '" & SqlLiteral(spaceCode.Text) _
                        & "', AssetTag = '" & SqlLiteral(If(AssetTag.Text = "delete", "", AssetTag.Text)) _
                        & "', ModifiedBy = '" & SqlLiteral(UserName.Text) _
                        & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    End If


                    ' The update matches on the first four characters of fixtureRef plus the full
                    ' reference. A reference shorter than four characters is used whole as the
                    ' building ID.
                    Dim buildingCmd = compdb.GetSqlCommand(CommandText)
                    Try
                        buildingCmd.ExecuteNonQuery()
                        ' Its logged copy is written only after the local update succeeds. On an
                        ' exception, neither it nor the work-order line is logged.
                        sqlLine = "SQL," & sqlOnly
                        saveline(sqlLine)
                        ' A catalog change re-points the existing work-order line to the new ID,
                        ' and this statement goes only to saveline.
                        If LTrim(RTrim(NewCatID.Text)) <> "" And iTag.Text <> NewCatID.Text Then
                            If wo = "" Then
                                wo = "WorkOrderDetailCohort2024"
                            End If
                            CommandText = "UPDATE " & wo & " SET CatalogID = '" & SqlLiteral(NewCatID.Text) & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                            sqlLine = "SQL," & CommandText
                            saveline(sqlLine)
                        End If
                    Catch ex As Exception
                        MsgBox("Save Fail" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try
                End If

            Finally
                ' Dispose runs on every path out of the Try, including the early Exit Sub after a
                ' failed write.
                If compdb IsNot Nothing Then
                    DirectCast(compdb, IDisposable).Dispose()
                End If
            End Try
            barcodeReaderOff()
            ' The row is read back by the same key so the status sent with the sample line
            ' reflects what is stored. If no row matches, everything in the If below is skipped,
            ' including the sample line and the refresh of OldCatID and iTag.
            CommandText = "SELECT * FROM FixtureList " _
                    & " WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "'" _
                    & " AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
            Dim db As SQLCEDatabase
            db = New SQLCEDatabase
            Dim cmd As SqlCeCommand
            Dim dr As SqlCeDataReader
            Dim dne1 As String
            Try
                cmd = db.GetSqlCommand(CommandText)
                dr = db.ExecuteReader(cmd)
                Dim trip As String
                Dim oorsReason As String
                Dim inaFlag As String
                Dim inaReason As String
                Dim ooorReason As String
                Using dr
                    If dr.Read Then
                        ' A null, or any value other than a trimmed "Y", counts as "N". dne1 keeps
                        ' the stored decommissioned flag for the work-order update.
                        dne1 = If(IsDBNull(dr.Item("decommissioned")), "N", If(LTrim(RTrim(dr.Item("decommissioned"))) = "Y", "Y", "N"))
                        oorsReason = If(IsDBNull(dr.Item("OutOfOrder")), "N", If(LTrim(RTrim(dr.Item("OutOfOrder"))) = "Y", "Y", "N"))
                        trip = If(IsDBNull(dr.Item("DoesNotExist")), "N", If(LTrim(RTrim(dr.Item("DoesNotExist"))) = "Y", "Y", "N"))
                        inaFlag = If(IsDBNull(dr.Item("Inaccessible")), "N", If(LTrim(RTrim(dr.Item("Inaccessible"))) = "Y", "Y", "N"))
                        inaReason = If(IsDBNull(dr.Item("InaccessibleReason")), "", LTrim(RTrim(dr.Item("InaccessibleReason"))))
                        ooorReason = If(IsDBNull(dr.Item("OOOReason")), "", LTrim(RTrim(dr.Item("OOOReason"))))
                        ' The same priority order is applied again, this time to the stored flags
                        ' and reasons.
                        If oorsReason = "Y" Then
                            oors = "Out Of Order"
                            issueNotes = ooorReason
                            dne = "Yes"
                        ElseIf (trip = "Y") Then
                            oors = "Does Not Exist"
                            issueNotes = ""
                            dne = "Yes"
                        ElseIf inaFlag = "Y" Then
                            oors = "Inaccessible"
                            issueNotes = inaReason
                            dne = "Yes"
                        Else
                            oors = "No Issue"
                            issueNotes = ""
                            dne = "No"
                        End If
                        issueType = InspectionType.Text
                        wo = ""
                        If issueType.IndexOf("Non Program") >= 0 Then
                            wo = "WorkOrderDetailNP"
                        ElseIf issueType.IndexOf("20") > 0 Then
                            wo = "WorkOrderDetailCohort20" & Mid(issueType, issueType.IndexOf("20") + 3, 2)
                        End If
                        ' This block repeats the table choice made just above and also sets the
                        ' label. A changed ReplacedBy may then override the label.
                        managementLabel = ""
                        If issueType.IndexOf("Non Program") >= 0 Then
                            wo = "WorkOrderDetailNP"
                            managementLabel = "WALKTHROUGH-NP"
                        ElseIf issueType.IndexOf("20") > 0 Then
                            wo = "WorkOrderDetailCohort20" & Mid(issueType, issueType.IndexOf("20") + 3, 2)
                            managementLabel = "WALKTHROUGH-COHORT20" & Mid(issueType, issueType.IndexOf("20") + 3, 2)
                        End If
                        ' OrgReplacedBy holds the last saved value. A change gives REPLACED when a
                        ' replacement is now set and UNDO-REPLACED when it was cleared, replacing
                        ' any cohort or non-program label.
                        If ReplacedBy.Text <> OrgReplacedBy Then
                            If ReplacedBy.Text <> "" Then
                                managementLabel = "REPLACED"
                            Else
                                managementLabel = "UNDO-REPLACED"
                            End If
                        End If
                        If wo = "" Then
                            wo = "WorkOrderDetailCohort2024"
                        End If
                        ' When no new ID was given, the sample line carries iTag as its catalog
                        ' ID.
                        If NewCatID.Text = "" Then
                            NewCatID.Text = iTag.Text
                        End If
                        ' With no cohort, non-program or replacement label, the sample line is
                        ' classified "-Update-".
                        If managementLabel = "" Then
                            managementLabel = "-Update-"
                        End If
                        ' Rows whose NewRecord is "Y" skip both lines. The work-order update marks
                        ' the line completed with Now, the stored decommissioned flag and the
                        ' stored issue type.
                        If NewRecord.Text <> "Y" Then
                            CommandText = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)" &
                                "VALUES('" & SqlLiteral(fixtureRef.Text) & "', '" & SqlLiteral(NewCatID.Text) & "', 'No', 'Yes', 'No', '" & dne & "', '" & oors & "', '" & SqlLiteral(issueNotes) & "','" & If(Decommissioned.Checked, "Y", "ACTIVE") & "', 'Re-Labeling', 'WalkThr', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(managementLabel) & "', '" & Now & "');"
                            sqlLine = "SQL," & CommandText
                            saveline(sqlLine)
                            If wo = "" Then
                                wo = "WorkOrderDetailCohort2024"
                            End If
                            CommandText = "UPDATE " & wo & " SET DECOMMISSIONED = '" & dne1 & "', IssueType = '" & oors & "', dateCompletion = '" & Now & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                            sqlLine = "SQL," & CommandText
                            saveline(sqlLine)
                        End If
                        ' OldCatID and iTag are refreshed from the stored row, so the next save
                        ' compares against what is in the database.
                        OldCatID.Text = If(IsDBNull(dr.Item("OldCatalogID")), "", dr.Item("OldCatalogID"))
                        iTag.Text = dr.Item("CatalogID")
                    End If
                End Using
            Finally
                If db IsNot Nothing Then
                    DirectCast(db, IDisposable).Dispose()
                End If
            End Try

            ' From here the form is shown as saved: highlights and a "delete" asset tag are
            ' cleared, dirty is off and both save buttons are disabled, until the link updates
            ' below report a failure.
            LogOffButton.Text = "Back"
            iTag.BackColor = Color.White
            NewCatID.BackColor = Color.White
            Floor.BackColor = Color.White
            FixtureNumber.BackColor = Color.White
            FunctionalSpace.BackColor = Color.White
            ClosetRoom.BackColor = Color.White
            FixtureType.BackColor = Color.White
            AssetTag.BackColor = Color.White
            If AssetTag.Text = "delete" Then
                AssetTag.Text = ""
            End If
            dirty = False

            AssetTag.Focus()
            SaveButton.Enabled = False
            SaveCloseButton.Enabled = False

            ' iTag takes the saved catalog ID and NewCatID is emptied, so the link updates below
            ' write the current catalog ID into the other fixture.
            If NewCatID.Text <> "" Then iTag.Text = NewCatID.Text
            NewCatID.Text = "" 'clear out the NewCatId string

            Dim linkFailed As Boolean = False
            Dim rbdb As SQLCEDatabase
            rbdb = New SQLCEDatabase
            Try

                ' These link statements match on FixtureRef alone, without the building ID, and
                ' run only when the value changed since the last save.
                If ReplacedBy.Text <> OrgReplacedBy Then
                    CommandText = "Update fixtureList SET ReplacedBy = '" & SqlLiteral(ReplacedBy.Text) & "' WHERE FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    Dim cmdRB = rbdb.GetSqlCommand(CommandText)
                    Try
                        cmdRB.ExecuteNonQuery()
                        sqlLine = "SQL," & CommandText
                        saveline(sqlLine)
                    Catch ex As Exception
                        MsgBox("Save Fail" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                        linkFailed = True
                    End Try
                    Dim rb As String = ""
                    ' The other fixture's reference is the first four plus the last three
                    ' characters of the link value, so "AAAA99BBB" gives "AAAABBB". When the new
                    ' value is cleared, the old one is used so the back-link on the previously
                    ' linked fixture can be blanked. Values of six characters or fewer produce no
                    ' back-link update.
                    If Len(ReplacedBy.Text) > 6 Then
                        rb = Strings.Left(ReplacedBy.Text, 4) & Strings.Right(ReplacedBy.Text, 3)
                    ElseIf Len(OrgReplacedBy) > 6 Then
                        rb = Strings.Left(OrgReplacedBy, 4) & Strings.Right(OrgReplacedBy, 3)
                    End If
                    If rb <> "" Then
                        ' A cleared link blanks the other fixture's ReplacedFrom. Otherwise that
                        ' field points back to this fixture by its catalog ID.
                        If ReplacedBy.Text = "" Then
                            CommandText = "Update fixtureList SET ReplacedFrom = '' WHERE FixtureRef = '" & SqlLiteral(rb) & "';"
                        Else
                            CommandText = "Update fixtureList SET ReplacedFrom = '" & SqlLiteral(iTag.Text) & "' WHERE FixtureRef = '" & SqlLiteral(rb) & "';"
                        End If
                        cmdRB = rbdb.GetSqlCommand(CommandText)
                        Try
                            cmdRB.ExecuteNonQuery()
                            sqlLine = "SQL," & CommandText
                            saveline(sqlLine)
                        Catch ex As Exception
                            MsgBox("Line 1096 Save Fail" & vbCrLf & ex.Message)
                            linkFailed = True
                        End Try
                    End If
                    ' This is not set after a failed update of this fixture, so a repeat save runs
                    ' the statements again.
                    If Not linkFailed Then OrgReplacedBy = ReplacedBy.Text
                End If
                ' This mirrors the block above: this fixture's ReplacedFrom is written, then the
                ' other fixture's ReplacedBy is set to this catalog ID or blanked.
                If ReplacedFrom.Text <> OrgReplacedFrom Then
                    CommandText = "Update fixtureList SET ReplacedFrom = '" & SqlLiteral(ReplacedFrom.Text) & "' WHERE FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                    Dim cmdRF = rbdb.GetSqlCommand(CommandText)
                    Try
                        cmdRF.ExecuteNonQuery()
                        sqlLine = "SQL," & CommandText
                        saveline(sqlLine)
                    Catch ex As Exception
                        MsgBox("Save Fail" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                        linkFailed = True
                    End Try
                    Dim rf As String = ""
                    If Len(ReplacedFrom.Text) > 6 Then
                        rf = Strings.Left(ReplacedFrom.Text, 4) & Strings.Right(ReplacedFrom.Text, 3)
                    ElseIf Len(OrgReplacedFrom) > 6 Then
                        rf = Strings.Left(OrgReplacedFrom, 4) & Strings.Right(OrgReplacedFrom, 3)
                    End If
                    If rf <> "" Then
                        If ReplacedFrom.Text = "" Then
                            CommandText = "Update fixtureList SET ReplacedBy = '' WHERE FixtureRef = '" & SqlLiteral(rf) & "';"
                        Else
                            CommandText = "Update fixtureList SET ReplacedBy = '" & SqlLiteral(iTag.Text) & "' WHERE FixtureRef = '" & SqlLiteral(rf) & "';"
                        End If
                        cmdRF = rbdb.GetSqlCommand(CommandText)
                        Try
                            cmdRF.ExecuteNonQuery()
                            sqlLine = "SQL," & CommandText
                            saveline(sqlLine)
                        Catch ex As Exception
                            MsgBox("Save Fail" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                            linkFailed = True
                        End Try
                    End If
                    ' SetDNE is called whenever ReplacedFrom is non-empty, even if the updates
                    ' above failed. It receives an empty string when neither value is longer than
                    ' six characters.
                    If ReplacedFrom.Text <> "" Then SetDNE(rf)
                    If Not linkFailed Then OrgReplacedFrom = ReplacedFrom.Text
                End If
            Finally
                If rbdb IsNot Nothing Then
                    DirectCast(rbdb, IDisposable).Dispose()
                End If
            End Try
            ' A failure in any link update reopens the form for saving, so the unsaved link
            ' changes can be retried.
            If linkFailed Then
                dirty = True
                SaveButton.Enabled = True
                SaveCloseButton.Enabled = True
            End If
            ' After a save the fixture counts as existing, so a repeat save also produces the
            ' sample and work-order lines after the read-back.
            NewRecord.Text = "N"
            ReplacedByLookup.Enabled = True
            ReplacedFromLookup.Enabled = True
        Else
            ' dirty stays set, so the form still counts as unsaved.
            dirty = True
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value fits inside a quoted SQL literal: "Room's" becomes
    ''' "Room''s". Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
