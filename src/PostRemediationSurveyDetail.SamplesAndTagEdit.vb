' Handles the fixture samples dialog and manual asset tag edits on the post-remediation survey
' detail form. SamplesButton_Click joins the building code to the last three characters of the tag
' to form a fixture reference. It looks up the initial and 30-second sample records for that
' reference, loads the FixtureList row by CatalogID and fills a modal sample-detail form. After
' that form closes, it re-reads the row by fixture reference and refreshes this form's fields,
' with inStartup raised and the barcode reader off for the whole exchange. Editing AssetTag locks
' the other inputs until ExecuteManualButton runs the tag scan or delete and unlocks them.
Imports System.Data.SqlServerCe
Imports System.Math
Imports Symbol.Barcode

Partial Public Class PostRemediationSurveyDetail
    Inherits System.Windows.Forms.Form

    Private Sub SamplesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SamplesButton.Click
        ' fixtureRef is untyped, so it holds an Object. For example, CurrentBLDG " B123 " and iTag
        ' "CAT00457" give "B123" & "457" = "B123457". A tag shorter than three characters is used
        ' whole.
        Dim fixtureRef
        fixtureRef = LTrim(RTrim(CurrentBLDG.Text)) & Microsoft.VisualBasic.Right(LTrim(RTrim(iTag.Text)), 3)
        Dim myQuery As String
        Dim initSampleRef As String = ""
        Dim _30secSampleRef As String = ""
        Dim initSampleNumber As String = ""
        Dim _30secSampleNumber As String = ""


        'Buildout the sample detail record and display it


        'Get the sample reference and sample number 
        myQuery = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @fixtureRef AND SampleType = 'initial';"
        ' Only the first matching 'initial' row is read. If none exists, initSampleRef and
        ' initSampleNumber stay "", so the dialog shows them blank.
        Using sampleDB As New SQLCEDatabase
            Dim sampleComm As SqlCeCommand = sampleDB.GetSqlCommand(myQuery)
            sampleComm.Parameters.Add(New SqlCeParameter("@fixtureRef", fixtureRef))
            Dim samplerdr As SqlCeDataReader = sampleDB.ExecuteReader(sampleComm)
            Using samplerdr
                If samplerdr.Read Then
                    initSampleRef = samplerdr("WELDALIASampleID")
                    ' Only the sequence number is checked for DBNull and turned into "". The
                    ' sample ID is assigned as read.
                    initSampleNumber = If(IsDBNull(samplerdr("SampleSequenceNumber")), "", samplerdr("SampleSequenceNumber"))
                End If
            End Using
        End Using

        ' Same lookup on its own connection for the '30 second' sample type, filling the second
        ' pair of strings.
        myQuery = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @fixtureRef AND SampleType = '30 second';"
        Using _30secSampleDB As New SQLCEDatabase
            Dim sampleComm As SqlCeCommand = _30secSampleDB.GetSqlCommand(myQuery)
            sampleComm.Parameters.Add(New SqlCeParameter("@fixtureRef", fixtureRef))
            Dim samplerdr As SqlCeDataReader = _30secSampleDB.ExecuteReader(sampleComm)
            Using samplerdr
                If samplerdr.Read Then
                    _30secSampleRef = samplerdr("WELDALIASampleID")
                    _30secSampleNumber = If(IsDBNull(samplerdr("SampleSequenceNumber")), "", samplerdr("SampleSequenceNumber"))
                End If
            End Using
        End Using

        ' Unlike the sample queries keyed on fixtureRef, this lookup matches CatalogID against the
        ' untrimmed iTag text. With no row, the Else branch shows an error and no dialog opens.
        myQuery = "SELECT * from FixtureList WHERE CatalogID = @CatalogID;"
        Using Ftrdb As New SQLCEDatabase
            Dim Ftrcomm As SqlCeCommand = Ftrdb.GetSqlCommand(myQuery)
            Ftrcomm.Parameters.Add(New SqlCeParameter("@CatalogID", iTag.Text))
            Dim Ftrrdr As SqlCeDataReader = Ftrdb.ExecuteReader(Ftrcomm)
            Using Ftrrdr
                If Ftrrdr.Read Then

                    Using sampleDetailForm As New PostRemediationSampleDetail

                        ' Scanning is stopped while the dialog holds input. It is switched back on
                        ' only after this form has been refreshed from the database below.
                        barcodeReaderOff()

                        ' Owner ties the dialog to this form so it stays above it while shown.
                        sampleDetailForm.Owner = Me

                        'Moved from the Post Remediation Inventory Default Settings screen
                        sampleDetailForm.UserName.Text = UserName.Text
                        sampleDetailForm.Version.Text = Version.Text

                        sampleDetailForm.CurrentBLDG.Text = CurrentBLDG.Text
                        sampleDetailForm.BUILDINGNAME.Text = BUILDINGNAME.Text

                        sampleDetailForm.SampleInitial.Text = initSampleRef
                        sampleDetailForm.Sample30Second.Text = _30secSampleRef

                        sampleDetailForm.SampleNumberInitial.Text = initSampleNumber
                        sampleDetailForm.SampleNumber30Second.Text = _30secSampleNumber

                        ' GetNextSample receives the untrimmed building text and compares it with
                        ' the first four characters of FixtureRef. Surrounding spaces would
                        ' therefore find no rows, and it returns 1.
                        sampleDetailForm.nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

                        Try
                            ' A null newRecord, or any value other than "Y", gives "N". Each field
                            ' is copied in its own Try, so a missing column or a DBNull that
                            ' cannot convert leaves only that control at its default while the
                            ' others still load.
                            sampleDetailForm.NewRecord.Text = If(IsDBNull(Ftrrdr("newRecord")), "N", If(Ftrrdr("newRecord") = "Y", "Y", "N"))
                        Catch ex As Exception
                            'now way to get the value can remain blank
                        End Try

                        Try
                            sampleDetailForm.OldCatID.Text = Ftrrdr("OldCatalogID")
                        Catch ex As Exception
                            'now way to get the value can remain blank
                        End Try

                        Try
                            sampleDetailForm.AssetTag.Text = Ftrrdr("AssetTag")
                        Catch ex As Exception
                            'now way to get the value can remain blank
                        End Try

                        Try
                            sampleDetailForm.fixtureRef.Text = Ftrrdr("fixtureref")
                        Catch ex As Exception
                            'can't but the value can remain nothing 
                        End Try

                        Try
                            sampleDetailForm.InaccessibleReason.Text = Ftrrdr("InaccessibleReason")
                        Catch ex As Exception
                            'can't but the value can remain nothing 
                        End Try

                        Try
                            sampleDetailForm.OOOReason.Text = Ftrrdr("OOOReason")
                        Catch ex As Exception
                            'can't but the value can remain nothing 
                        End Try

                        Try
                            ' A flag is checked when its trimmed value is "Y". For example, " Y "
                            ' trims to "Y" and yields 1, which converts to True. Null or any other
                            ' text yields 0, which is False.
                            sampleDetailForm.Decommissioned.Checked = If(Not IsDBNull(Ftrrdr("Decommissioned")), If(LTrim(RTrim(Ftrrdr("Decommissioned"))) = "Y", 1, 0), 0)
                        Catch ex As Exception
                            'now way to get the value can remain unchecked
                        End Try

                        Try
                            sampleDetailForm.OutofOrder.Checked = If(Not IsDBNull(Ftrrdr("OutofOrder")), If(LTrim(RTrim(Ftrrdr("OutofOrder"))) = "Y", 1, 0), 0)
                        Catch ex As Exception
                            'now way to get the value can remain unchecked
                        End Try

                        Try
                            sampleDetailForm.DoesNotExist.Checked = If(Not IsDBNull(Ftrrdr("DoesNotExist")), If(LTrim(RTrim(Ftrrdr("DoesNotExist"))) = "Y", 1, 0), 0)
                        Catch ex As Exception
                            'now way to get the value can remain unchecked
                        End Try

                        Try
                            sampleDetailForm.Inaccessible.Checked = If(Not IsDBNull(Ftrrdr("Inaccessible")), If(LTrim(RTrim(Ftrrdr("Inaccessible"))) = "Y", 1, 0), 0)
                        Catch ex As Exception
                            'now way to get the value can remain unchecked
                        End Try

                        ' iTag is set before RefreshList is called, and InspectionType only after
                        ' it.
                        sampleDetailForm.iTag.Text = iTag.Text 'set the hidden field in sampleDetailForm
                        sampleDetailForm.RefreshList()

                        sampleDetailForm.InspectionType.Text = InspectionType.Text


                        ' ShowDialog blocks until the user leaves the sample form. Everything
                        ' below runs after that.
                        sampleDetailForm.ShowDialog()
                        sampleDetailForm.Close()
                        sampleDetailForm.Dispose()


                        'Is grabbing bad data from the original record and wiping out the correct data from the sampleDetailForm record


                        inStartup = True
                        ' The reload goes by fixtureRef rather than CatalogID and overwrites this
                        ' form's fields with the stored row. inStartup stays True for the whole
                        ' refill and is cleared just before scanning resumes.
                        myQuery = "SELECT * from FixtureList WHERE fixtureref = @fixtureRef;"
                        Using rdb As New SQLCEDatabase
                            Dim rcom As SqlCeCommand = rdb.GetSqlCommand(myQuery)
                            rcom.Parameters.Add(New SqlCeParameter("@fixtureRef", fixtureRef))
                            Dim rrdr As SqlCeDataReader = rdb.ExecuteReader(rcom)
                            Using rrdr
                                If rrdr.Read Then

                                    Try
                                        OldCatID.Text = rrdr("OldCatalogID")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        AssetTag.Text = rrdr("AssetTag")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        Floor.Text = rrdr("floor")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        FunctionalSpace.Text = rrdr("FunctionSpace")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        FixtureNumber.Text = rrdr("FixtureNumber")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        ClosetRoom.Text = rrdr("ClosetRoom")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        FixtureType.Text = rrdr("FixtureType")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        InaccessibleReason.Text = rrdr("InaccessibleReason")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        OOOReason.Text = rrdr("OOOReason")
                                    Catch ex As Exception
                                        'now way to get the value can remain blank
                                    End Try

                                    Try
                                        Decommissioned.Checked = If(Not IsDBNull(rrdr("Decommissioned")), If(LTrim(RTrim(rrdr("Decommissioned"))) = "Y", 1, 0), 0)
                                    Catch ex As Exception
                                        'now way to get the value can remain unchecked
                                    End Try

                                    Try
                                        OutofOrder.Checked = If(Not IsDBNull(rrdr("OutofOrder")), If(LTrim(RTrim(rrdr("OutofOrder"))) = "Y", 1, 0), 0)
                                        ' OOOReason is shown only while OutofOrder is checked. If
                                        ' reading the column throws, the Catch skips this line, so
                                        ' visibility keeps its earlier state.
                                        OOOReason.Visible = OutofOrder.Checked
                                    Catch ex As Exception
                                        'now way to get the value can remain unchecked
                                    End Try

                                    Try
                                        Inaccessible.Checked = If(Not IsDBNull(rrdr("Inaccessible")), If(LTrim(RTrim(rrdr("Inaccessible"))) = "Y", 1, 0), 0)
                                        ' InaccessibleReason visibility follows the Inaccessible
                                        ' box in the same way.
                                        InaccessibleReason.Visible = Inaccessible.Checked
                                    Catch ex As Exception
                                        'now way to get the value can remain unchecked
                                    End Try

                                    Try
                                        DoesNotExist.Checked = If(Not IsDBNull(rrdr("DoesNotExist")), If(LTrim(RTrim(rrdr("DoesNotExist"))) = "Y", 1, 0), 0)
                                    Catch ex As Exception
                                        'now way to get the value can remain unchecked
                                    End Try

                                    Try
                                        ' iTag is replaced with the stored CatalogID. The tag
                                        ' field then reflects the row as the dialog left it, not
                                        ' what was typed or scanned.
                                        iTag.Text = rrdr("CatalogID")
                                    Catch ex As Exception
                                        'can't but the value can remain nothing 
                                    End Try
                                End If
                            End Using

                        End Using
                        ' Cleared only after every control has been refilled. Scanning resumes
                        ' last, so a scan cannot arrive mid-refresh.
                        inStartup = False
                        barcodeReaderOn()
                    End Using
                Else
                    ' Reached when no FixtureList row has this CatalogID. The barcode reader was
                    ' never turned off on this path, so it needs no restoring.
                    MsgBox("Error! CatalogID " & iTag.Text & " Not Found (Select Fixture)", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the highest sample sequence number for the building plus one. For example, a maximum
    ''' of 17 returns "18". MAX over no rows still yields one row holding NULL, which gives 1. An
    ''' exception shows a message and returns "0" from the initial assignment.
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String

        GetNextSample = 0
        Try
            Using sampNumDB As New SQLCEDatabase
                Dim sampNumCmd As SqlCeCommand
                Dim sampNumrdr As SqlCeDataReader

                ' Matches on the first four characters of FixtureRef, the building part that
                ' SamplesButton_Click places at the front of fixtureRef.
                Dim sampNumSQLCmd As String = "SELECT max(SampleSequenceNumber) as NextSampleNumber FROM SampleInventoryFromField  WHERE substring(FixtureRef,1,4) = @CurrentBLDG"

                sampNumCmd = sampNumDB.GetSqlCommand(sampNumSQLCmd)
                sampNumCmd.Parameters.Add(New SqlCeParameter("@CurrentBLDG", CurrentBLDG))
                sampNumrdr = sampNumDB.ExecuteReader(sampNumCmd)

                Using sampNumrdr
                If sampNumrdr.Read Then
                    ' Val parses the stored maximum as a number before adding one. The numeric
                    ' result is then converted to the String return type.
                    GetNextSample = If(IsDBNull(sampNumrdr("NextSampleNumber")), 1, Val(sampNumrdr("NextSampleNumber")) + 1)
                Else
                    GetNextSample = 1
                End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error -- Unspecified -- GetNextSample" & vbCrLf & ex.Message)
        End Try

    End Function

    Private Sub IssueToggleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueToggleButton.Click

        ' Each click flips the Issue control between shown and hidden, with no other state kept.
        Issue.Visible = Not Issue.Visible

    End Sub

    Private Sub ExecuteManualButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteManualButton.Click

        ' Checking the trimmed text means a tag of only spaces counts as blank and takes the
        ' delete path.
        If LTrim(RTrim(AssetTag.Text)) <> "" Then
            ' When executeTagScan reports failure, the field is restored from orgTag so the edited
            ' text is not left in place.
            If executeTagScan(AssetTag.Text) = False Then
                AssetTag.Text = orgTag.Text
            End If
        Else
            'display warning message
            If MsgBox("Do you want to delete the tag?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ' "delete" is passed as the tag value for removal. Answering No does nothing, but
                ' the controls below are still re-enabled and the field stays blank.
                executeTagScan("delete")
            End If

        End If
        ' Focus returns to AssetTag before the button is hidden. The inputs locked by
        ' AssetTag_TextChanged are then unlocked in the same order they were disabled.
        AssetTag.Focus()
        ExecuteManualButton.Visible = False
        'enable Drop Down Boxes
        Floor.Enabled = True
        FunctionalSpace.Enabled = True
        ClosetRoom.Enabled = True
        OutofOrder.Enabled = True
        Decommissioned.Enabled = True
        DoesNotExist.Enabled = True
        SamplesButton.Enabled = True
        FixtureNumber.Enabled = True
        FixtureType.Enabled = True
    End Sub

    Private Sub AssetTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssetTag.TextChanged
        ' Text set by code, such as the refill in SamplesButton_Click or the orgTag restore, does
        ' not lock the form unless the field has focus.
        If AssetTag.Focused Then  'Stops event on startup because control doesn't have the focus at that point 
            ' While the tag is being typed, the execute button appears and the other inputs stay
            ' disabled. They come back only when ExecuteManualButton_Click runs.
            ExecuteManualButton.Visible = True
            'disable Drop Down Boxes
            Floor.Enabled = False
            FunctionalSpace.Enabled = False
            ClosetRoom.Enabled = False
            OutofOrder.Enabled = False
            Decommissioned.Enabled = False
            DoesNotExist.Enabled = False
            SamplesButton.Enabled = False
            FixtureNumber.Enabled = False
            FixtureType.Enabled = False

            'Check to see if any data is in the correct format before allowing them to save
            If ((Len(AssetTag.Text) > 5 And Len(AssetTag.Text) <= 9) Or LTrim(RTrim(AssetTag.Text)) = "") _
                                And Len(Floor.Text) = 2 _
                                And Not Floor.Text = "00" _
                                And Not Len(FixtureNumber.Text) = 0 _
                                And Not Val(FixtureNumber.Text) = 0 _
                                And Not Len(LTrim(RTrim(FunctionalSpace.Text))) = 0 _
                                And Not Len(LTrim(RTrim(ClosetRoom.Text))) = 0 _
                                And Not Len(LTrim(RTrim(FixtureType.Text))) = 0 _
                                And dirty _
                                And CheckForSpecialCharacters(NewCatID.Text) Then
                ' Reached only when every condition holds. The tag must be 6–9 characters or
                ' blank, and Floor must be exactly two characters other than "00". FixtureNumber
                ' must be non-empty with a nonzero Val, and space, closet and type must be
                ' non-blank after trimming. The form must also be dirty and NewCatID must pass
                ' CheckForSpecialCharacters. For example, tag "AB12345" (7 chars), floor "03" and
                ' fixture "12" pass their parts. All parts are evaluated because And does not
                ' short-circuit.
                SaveCloseButton.Enabled = True
                SaveButton.Enabled = True
            Else
                SaveCloseButton.Enabled = False
                SaveButton.Enabled = False
            End If
            SaveCloseButton.Enabled = False
            SaveButton.Enabled = False
        End If
    End Sub


End Class
