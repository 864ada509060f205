' Records water samples for one fixture and lets the user set that fixture's status flags, writing
' to the local SQL CE database and appending each change as a "SQL," line to timestamped CSV
' upload-queue files. Scans arrive through the OnRead handler. When NextTag is shown and no edit
' is pending, a scan selects a fixture through nextAsset, FixtureGet and SelectFixture; otherwise
' testSampleID checks it and saveInitial stores it as the initial sample. Editing a status flag or
' reason sets statusDirty, and setEntryStatus then switches the form to a mode that offers only
' Save or Cancel. SaveButton_Click compares the current flags with the old* snapshot taken the
' last time the form was clean, and queues bulk updates only for flags that changed. inStartup
' makes the change handlers ignore events until Load has finished.
Imports System.IO
Imports System.Data.SqlServerCe


Public Class CohortSampleDetail
    ''' <summary>
    ''' Holds the most recent queued line; SaveButton_Click is the only place it is set, and it
    ''' overwrites it before each saveline call.
    ''' </summary>
    Private xmitdatastring As String
    ''' <summary>
    ''' Load sets this to False once the lookup tables are filled.
    ''' </summary>
    Private noRecalc As Boolean = True
    ''' <summary>
    ''' Stays True until Load has turned the reader on. While it is set, the status, reason and save
    ''' handlers exit at once, so changes made during startup do not mark the form dirty.
    ''' </summary>
    Private inStartup As Boolean = True
    ''' <summary>
    ''' True from the first status or reason edit until a save, a fixture reload or a dialog reload.
    ''' It selects the mode in setEntryStatus, hides NextTag in RefreshList and stops scans from
    ''' selecting a fixture.
    ''' </summary>
    Private statusDirty As Boolean = False
    Private SampleSequenceType As String
    ''' <summary>
    ''' Taken in setEntryStatus's clean branch. SaveButton_Click compares the current checkboxes
    ''' with these values to decide which bulk updates to queue.
    ''' </summary>
    Private oldDecommissioned As Boolean = False
    Private oldDoesNotExist As Boolean = False
    Private oldOutOfOrder As Boolean = False
    Private oldInaccessible As Boolean = False

    Private Sub barcodeReaderOff()
        ' Any error while disabling the scanner is ignored.
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub

    Private Sub barcodeReaderOn()
        ' On Error Resume Next lets each later step run even if an earlier one fails. The decoder
        ' length range is 2 to 55, and SetParameters is called last to apply the new lengths.
        On Error Resume Next
        ' Purpose  : Open the readers
        '-----------------------------------------------------------------------------------
        With Barcode_Login
            .EnableScanner = True
            .Reader.Actions.Enable()
            .Reader.Decoders.I2OF5.MaximumLength = 55
            .Reader.Decoders.I2OF5.MinimumLength = 2
            .Reader.Actions.SetParameters()
        End With
    End Sub

    Private Function SqlText(ByVal value As String) As String
        ' Doubles each single quote so the value can sit inside a '...' SQL literal; for example,
        ' a'b becomes a''b. Every query in this form is built by concatenation and depends on
        ' this.
        Return Replace(value, "'", "''")
    End Function

    Private Sub GetSampleDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Read first because GetNextSample, called at the end of Load, branches on it.
        SampleSequenceType = [Global].Settings.GetString("SampleSequenceType")
        OutletLookupTableAdapter.Fill(DeviceLeadWaterDataSet1.OutletLookup)
        SpaceUseLookupTableAdapter.Fill(DeviceLeadWaterDataSet.SpaceUseLookup)
        noRecalc = False
        barcodeReaderOn()
        ' Cleared before setEntryStatus so that later checkbox and reason edits are handled.
        ' setEntryStatus also takes the first old* snapshot here.
        inStartup = False
        setEntryStatus()
        nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

    End Sub

    ''' <summary>
    ''' Two modes. Dirty mode shows Save and Cancel, hides Back and the Clear buttons, disables
    ''' sample entry and detail view, and turns the reader off. Clean mode restores navigation,
    ''' snapshots the four flags and turns the reader on. Sample entry is enabled only when no
    ''' status flag is set.
    ''' </summary>
    Private Sub setEntryStatus()
        If statusDirty Then
            SaveButton.Visible = True
            CancelButton.Visible = True
            ' disable top buttons; disable all samples; disable manualInital; disable all clear buttons; disable barcode reader
            SaveButton.Focus()
            ClearInitalButton.Visible = False
            Clear30SecondButton.Visible = False
            barcodeReaderOff()
            SampleInitial.Enabled = False
            Sample30Second.Enabled = False
            ManualInitialButton.Enabled = False
            ClearInitalButton.Enabled = False
            Clear30SecondButton.Enabled = False
            BackButton.Visible = False
            ViewDetailButton.Enabled = False

        Else
            ' Each entry into clean mode retakes the snapshot: after Load, after a save, after a
            ' fixture is selected and after the detail dialog closes. Save therefore compares
            ' against the flags as they were at the last clean point.
            oldDecommissioned = Decommissioned.Checked
            oldDoesNotExist = DoesNotExist.Checked
            oldOutOfOrder = OutofOrder.Checked
            oldInaccessible = Inaccessible.Checked

            BackButton.Visible = True
            BackButton.Focus()
            SaveButton.Visible = False
            ClearInitalButton.Visible = True
            Clear30SecondButton.Visible = True
            CancelButton.Visible = False
            ClearInitalButton.Enabled = True
            Clear30SecondButton.Enabled = True
            ViewDetailButton.Enabled = True
            ' Both branches turn the reader on. A flagged fixture keeps scanning available, so the
            ' next fixture can still be scanned even though its sample fields are locked.
            If OutofOrder.Checked Or DoesNotExist.Checked Or Decommissioned.Checked Or Inaccessible.Checked Then
                barcodeReaderOn()
                SampleInitial.Enabled = False
                Sample30Second.Enabled = False
                ManualInitialButton.Enabled = False
            Else
                barcodeReaderOn()
                SampleInitial.Enabled = True
                Sample30Second.Enabled = True
                ManualInitialButton.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the FixtureList row for the current fixtureRef and fills a CohortSurveyDetail dialog
    ''' from it. It shows the dialog modally with the reader off, then re-reads the row into this
    ''' form and returns to clean mode. If no row matches, nothing happens and the reader state is
    ''' left unchanged.
    ''' </summary>
    Private Sub lookupOutlet()
        Dim sql As String
        sql = "SELECT * from FixtureList WHERE fixtureref = '" & SqlText(fixtureRef.Text) & "';"

        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                If rd.Read Then
                    Using mydetail As New CohortSurveyDetail
                        barcodeReaderOff()
                        mydetail.Owner = Me
                        mydetail.UserName.Text = UserName.Text
                        mydetail.SamplesButton.Visible = False
                        mydetail.Version.Text = Version.Text
                        mydetail.CurrentBLDG.Text = CurrentBLDG.Text
                        mydetail.BUILDINGNAME.Text = BUILDINGNAME.Text

                        ' The issue controls are hidden when the column is null or blank, or,
                        ' after trimming and ignoring case, equals "no issue" or "no". Any other
                        ' text shows them.
                        If IsDBNull(rd("issue")) Then
                            mydetail.Issue.Visible = False
                            mydetail.IssueToggleButton.Visible = False
                        ElseIf LTrim(RTrim(rd("issue"))) = "" Then
                            mydetail.Issue.Visible = False
                            mydetail.IssueToggleButton.Visible = False
                        ElseIf LCase(LTrim(RTrim(rd("issue")))) = "no issue" Then
                            mydetail.Issue.Visible = False
                            mydetail.IssueToggleButton.Visible = False
                        ElseIf LCase(LTrim(RTrim(rd("issue")))) = "no" Then
                            mydetail.Issue.Visible = False
                            mydetail.IssueToggleButton.Visible = False
                        Else
                            mydetail.Issue.Visible = True
                            mydetail.IssueToggleButton.Visible = True
                        End If

                        ' Each field has its own Try, so a missing column or a null that cannot be
                        ' assigned leaves that control at its default and loading goes on.
                        Try
                            mydetail.NewRecord.Text = If(IsDBNull(rd("newRecord")), "N", If(rd("newRecord") = "Y", "Y", "N"))
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.Floor.Text = rd("Floor")
                        Catch ex As Exception
                        End Try
                        Try
                            ' For a CatalogID longer than 16 characters, the fixture number comes
                            ' from position 15. A "." there takes the single character at 16. A
                            ' nonzero digit takes the two characters at 15–16, so "12" gives "12".
                            ' A "0" or a non-digit, where Val returns 0, falls back to the
                            ' FixtureNumber column.
                            If Len(rd("catalogID")) > 16 Then
                                If Mid(rd("catalogID"), 15, 1) = "." Then
                                    mydetail.FixtureNumber.Text = Mid(rd("catalogID"), 16, 1)
                                ElseIf Val(Mid(rd("catalogID"), 15, 1)) > 0 Then
                                    mydetail.FixtureNumber.Text = Mid(rd("catalogID"), 15, 2)
                                Else
                                    mydetail.FixtureNumber.Text = rd("FixtureNumber")
                                End If


                            Else
                                mydetail.FixtureNumber.Text = rd("FixtureNumber")
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.FunctionalSpace.Text = rd("FunctionSpace")
                            ' Text is set first; SelectedValue is then assigned the same column
                            ' value, and if that assignment raises, the Catch leaves the combo as
                            ' it is.
                            mydetail.FunctionalSpace.SelectedValue = rd("FunctionSpace")
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.ClosetRoom.Text = rd("ClosetRoom")
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.FixtureType.Text = rd("FixtureType")
                            mydetail.FixtureType.SelectedValue = rd("FixtureType")
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.OldCatID.Text = rd("OldCatalogID")
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.AssetTag.Text = rd("AssetTag")
                        Catch ex As Exception
                        End Try
                        Try
                            ' orgTag is filled from the same AssetTag column as AssetTag.
                            mydetail.orgTag.Text = rd("AssetTag")
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.fixtureRef.Text = rd("fixtureref")
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.Decommissioned.Checked = If(Not IsDBNull(rd("Decommissioned")), If(LTrim(RTrim(rd("Decommissioned"))) = "Y", True, False), False)
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.OutofOrder.Checked = If(Not IsDBNull(rd("OutofOrder")), If(LTrim(RTrim(rd("OutofOrder"))) = "Y", True, False), False)
                        Catch ex As Exception
                        End Try
                        Try
                            mydetail.DoesNotExist.Checked = If(Not IsDBNull(rd("DoesNotExist")), If(LTrim(RTrim(rd("DoesNotExist"))) = "Y", True, False), False)
                        Catch ex As Exception
                        End Try

                        ' A null CatalogID still raises here before the dialog opens, once the
                        ' reader has been turned back on.
                        Try
                            mydetail.iTag.Text = rd("CatalogID")
                        Catch ex As Exception
                            barcodeReaderOn()
                            Throw
                        End Try
                        mydetail.InspectionType.Text = Me.InspectionType.Text

                        ' ShowDialog blocks until the user closes the detail dialog, and only then
                        ' does the reload below run.
                        mydetail.ShowDialog()
                        mydetail.Close()
                        mydetail.Dispose()
                    End Using
                    ' Reads the row again so this form's tags and flags match the row as it stands
                    ' after the dialog.
                    sql = "SELECT * from FixtureList WHERE fixtureref = '" & SqlText(fixtureRef.Text) & "';"
                    Using db2 As New SQLCEDatabase
                        Dim cmd2 As SqlCeCommand = db2.GetSqlCommand(sql)
                        Using rd2 As SqlCeDataReader = db2.ExecuteReader(cmd)
                            If rd2.Read Then
                                ' A null OldCatalogID or AssetTag becomes an empty string.
                                ' Inaccessible is not re-read here, so it keeps its current state.
                                OldCatID.Text = If(IsDBNull(rd2("OldCatalogID")), "", rd2("OldCatalogID"))
                                iTag.Text = rd2("CatalogID")
                                AssetTag.Text = If(IsDBNull(rd2("AssetTag")), "", rd2("AssetTag"))
                                Decommissioned.Checked = If(Not IsDBNull(rd2("Decommissioned")), If(LTrim(RTrim(rd2("Decommissioned"))) = "Y", True, False), False)
                                OutofOrder.Checked = If(Not IsDBNull(rd2("OutofOrder")), If(LTrim(RTrim(rd2("OutofOrder"))) = "Y", True, False), False)
                                DoesNotExist.Checked = If(Not IsDBNull(rd2("DoesNotExist")), If(LTrim(RTrim(rd2("DoesNotExist"))) = "Y", True, False), False)
                            End If
                        End Using
                    End Using
                    ' Returns to clean mode, which also retakes the old* snapshot from the
                    ' reloaded flags.
                    barcodeReaderOn()
                    statusDirty = False
                    setEntryStatus()
                End If

            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Routes each scan. With NextTag visible and no pending edit, the scan selects a fixture and
    ''' the next sample number is recomputed for the building. Otherwise the scan is treated as a
    ''' sample ID.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify() Handles Barcode_Login.OnRead


        Dim barcodeData As String = Barcode_Login.ReaderData.Text
        Dim barcodeType As String = Barcode_Login.ReaderData.Type

        If IsDBNull(barcodeData) Then Exit Sub
        ' Scans that are empty or only whitespace are dropped.
        If Len(LTrim(RTrim(barcodeData))) = 0 Then Exit Sub

        ' RefreshList makes NextTag visible once an initial sample exists or, in clean mode, a
        ' status flag is set. Those are the states in which a scan means "next fixture".
        If NextTag.Visible And Not statusDirty Then
            nextAsset(barcodeData)
            ' reset nextSamenumber
            nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
        Else
            If testSampleID(barcodeData) Then
                ' RefreshList sets index 0 only while SampleInitial is blank, so a scan is saved
                ' only when no initial sample is recorded yet.
                If CollectTypeListBox.SelectedIndex = 0 Then
                    SampleInitial.Text = barcodeData
                    saveInitial()
                Else
                    MsgBox("Samples Already Collected!")
                End If
                ' Runs after a valid ID whether or not it was saved, so the collect step and
                ' NextTag visibility follow the new SampleInitial.
                RefreshList()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Resolves a scanned code by trying, in order, AssetTag, CatalogID, OldCatalogID and finally a
    ''' fixtureRef built from the code. The first table hit ends the search, even if the building
    ''' check then rejects it. Building IDs compare case-insensitively. Any exception ends the
    ''' lookup with a message.
    ''' </summary>
    Private Sub nextAsset(ByVal barcodeData As String)
        Try
            ' NextTag holds the raw scan during the lookups. Branches that select a fixture
            ' overwrite it with the CatalogID first, because FixtureGet reads NextTag.
            NextTag.Text = barcodeData
            Dim sql As String
            sql = "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = '" & SqlText(NextTag.Text) & "';"

            Using db As New SQLCEDatabase
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                    If rd.Read Then
                        Dim BLDG As String = rd("BuildingID")
                        BLDG = UCase(BLDG)
                        If BLDG <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                        Else
                            NextTag.Text = rd("CatalogID")
                            FixtureGet()
                        End If
                        Exit Sub
                    End If
                End Using
            End Using
            ' A CatalogID hit selects the fixture only when its assetTag is not empty. Otherwise
            ' the search ends here with no selection and no message.
            sql = "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = '" & SqlText(NextTag.Text) & "';"
            Using db As New SQLCEDatabase
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                    If rd.Read Then
                        Dim BLDG As String = rd("BuildingID")
                        BLDG = UCase(BLDG)
                        If BLDG <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                        Else
                            If rd("assetTag") <> "" Then
                                FixtureGet()
                            End If
                        End If
                        Exit Sub
                    End If
                End Using
            End Using

            ' An OldCatalogID hit on a row that has an asset tag asks twice. Yes to either prompt
            ' selects the row's current CatalogID. A hit on a row without an asset tag ends
            ' silently.
            sql = "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = '" & SqlText(NextTag.Text) & "';"

            Using db As New SQLCEDatabase
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                    If rd.Read Then
                        Dim BLDG As String = rd("BuildingID")
                        BLDG = UCase(BLDG)
                        If BLDG <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                        Else
                            If rd("assetTag") <> "" Then
                                If MsgBox("This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & rd("CatalogID") & "and assigned AssetTag #" & rd("assetTag") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                                    NextTag.Text = rd("CatalogID")
                                    FixtureGet()
                                ElseIf MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & rd("CatalogID") & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                                    NextTag.Text = rd("CatalogID")
                                    FixtureGet()
                                End If
                            End If
                        End If
                        Exit Sub
                    End If
                End Using
            End Using

            Dim sql2 As String
            ' Last resort: builds a fixtureRef from the first four and last three characters of
            ' the scan, the same derivation SelectFixture uses. For example, "ABCD-0001-123"
            ' becomes "ABCD123".
            sql2 = "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = '" & SqlText(Microsoft.VisualBasic.Left(NextTag.Text, 4) & Microsoft.VisualBasic.Right(NextTag.Text, 3)) & "';"

            Using db2 As New SQLCEDatabase
                Dim cmd2 As SqlCeCommand = db2.GetSqlCommand(sql2)
                Using rd2 As SqlCeDataReader = db2.ExecuteReader(cmd2)
                    If rd2.Read Then
                        Dim BLDG As String = rd2("BuildingID")
                        BLDG = UCase(BLDG)
                        If BLDG <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                        ElseIf rd2("assetTag") <> "" Then
                            If MsgBox("This is not a known CatalogID for fixture" & rd2("CatalogID") & vbCrLf & "This fixture has already beed assigned Tag #" & rd2("assetTag") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                                NextTag.Text = rd2("CatalogID")
                                FixtureGet()
                            ElseIf MsgBox("This is not a known CatalogID for fixture" & rd2("CatalogID") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                                NextTag.Text = rd2("CatalogID")
                                FixtureGet()
                            End If
                        Else
                            If MsgBox("This is not a known CatalogID for fixture" & rd2("CatalogID") & vbCrLf & "Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                                NextTag.Text = rd2("CatalogID")
                                FixtureGet()
                            End If
                        End If
                    Else
                        ' Reached only when none of the four lookups found a row.
                        MsgBox("Unknown Barcode -" & vbCrLf & barcodeData, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                    End If
                End Using
            End Using

        Catch ex As Exception
            ' Any exception in the four lookups, including a value that cannot be converted, ends
            ' the scan here.
            MsgBox("Error! Scan could not be processed -" & Chr(13) & Chr(10) & barcodeData & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub FixtureGet()
        ' Uses whatever NextTag holds, so callers must set it to a CatalogID first.
        SelectFixture(NextTag.Text)
    End Sub

    ''' <summary>
    ''' Derives the fixtureRef from the CatalogID and reads the first initial row and the first "30
    ''' second" row for it. It then loads the FixtureList row by CatalogID. Only when that row
    ''' exists are the sample fields, tags and flags copied onto the form; otherwise an error is
    ''' shown and the form is unchanged.
    ''' </summary>
    Private Sub SelectFixture(ByVal CatalogID As String)

        ' The CatalogID is trimmed, then its first four and last three characters are joined. For
        ' example, " ABCD.01.123 " becomes "ABCD123".
        Dim entryFixtureRef As Object = Microsoft.VisualBasic.Left(LTrim(RTrim(CatalogID)), 4) & Microsoft.VisualBasic.Right(LTrim(RTrim(CatalogID)), 3)

        ' These locals share the control names, so the controls are reached through Me. when the
        ' results are copied.
        Dim Sample30Second As String = ""
        Dim SampleInitial As String = ""
        Dim SampleNumber30Second As String = ""
        Dim SampleNumberInitial As String = ""
        Dim sql As String

        sql = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = '" & SqlText(entryFixtureRef) & "' AND SampleType = 'initial';"
        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                If rd.Read Then
                    SampleInitial = rd("WELDALIASampleID")
                    ' A null sequence number shows as an empty string.
                    SampleNumberInitial = If(IsDBNull(rd("SampleSequenceNumber")), "", rd("SampleSequenceNumber"))
                End If
            End Using
        End Using

        sql = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = '" & SqlText(entryFixtureRef) & "' AND SampleType = '30 second';"

        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                If rd.Read Then
                    Sample30Second = rd("WELDALIASampleID")
                    SampleNumber30Second = If(IsDBNull(rd("SampleSequenceNumber")), "", rd("SampleSequenceNumber"))
                End If
            End Using
        End Using
        sql = "SELECT * from FixtureList WHERE CatalogID = '" & SqlText(CatalogID) & "';"

        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                If rd.Read Then
                    Me.SampleInitial.Text = SampleInitial
                    Me.Sample30Second.Text = Sample30Second
                    Me.SampleNumberInitial.Text = SampleNumberInitial
                    Me.SampleNumber30Second.Text = SampleNumber30Second
                    Try
                        NewRecord.Text = If(IsDBNull(rd("newRecord")), "N", If(rd("newRecord") = "Y", "Y", "N"))
                    Catch ex As Exception
                    End Try
                    Try
                        OldCatID.Text = If(IsDBNull(rd("OldCatalogID")), "", rd("OldCatalogID"))
                    Catch ex As Exception
                    End Try
                    Try
                        AssetTag.Text = If(IsDBNull(rd("AssetTag")), "", rd("AssetTag"))
                    Catch ex As Exception
                    End Try
                    Try
                        fixtureRef.Text = rd("fixtureref")
                    Catch ex As Exception
                    End Try
                    Try
                        Decommissioned.Checked = If(Not IsDBNull(rd("Decommissioned")), If(LTrim(RTrim(rd("Decommissioned"))) = "Y", True, False), False)
                    Catch ex As Exception
                    End Try
                    Try
                        OutofOrder.Checked = If(Not IsDBNull(rd("OutofOrder")), If(LTrim(RTrim(rd("OutofOrder"))) = "Y", True, False), False)
                    Catch ex As Exception
                    End Try
                    Try
                        DoesNotExist.Checked = If(Not IsDBNull(rd("DoesNotExist")), If(LTrim(RTrim(rd("DoesNotExist"))) = "Y", True, False), False)
                    Catch ex As Exception
                    End Try
                    ' Set to the CatalogID as passed, untrimmed, while the sample lookups above
                    ' used the trimmed form.
                    iTag.Text = CatalogID
                    ' As after the detail dialog's reload, the form returns to the clean state,
                    ' which takes the old* snapshot from this fixture's flags.
                    statusDirty = False
                    setEntryStatus()
                    RefreshList()
                    ' Cleared only after a successful selection. When the CatalogID is not found,
                    ' NextTag keeps its value.
                    NextTag.Text = ""
                Else
                    MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Accepts IDs of 4 to 24 characters. It rejects an ID already used by a sample whose
    ''' fixtureRef starts with the same four characters as the current fixture, and an ID equal to
    ''' any fixtureRef. An exception in either query is swallowed and leaves the result as it was,
    ''' so a failed check counts as a pass.
    ''' </summary>
    Private Function testSampleID(ByVal sampleID As String) As Boolean
        testSampleID = True
        Dim sql As String
        If Len(sampleID) < 4 Or Len(sampleID) > 24 Then
            MsgBox(sampleID & " is n a valid sample format. Not Saving.")
            testSampleID = False
        Else
            Try
                If testSampleID Then

                    ' Compares the first four characters of fixtureRef, so the same sample ID
                    ' under a fixture with a different prefix passes.
                    sql = "SELECT fixtureRef FROM SampleInventoryFromField WHERE WELDALIASampleID = '" & SqlText(sampleID) & "' AND substring(fixtureRef,1,4) = '" & SqlText(Microsoft.VisualBasic.Left(fixtureRef.Text, 4)) & "';"

                    Using db As New SQLCEDatabase
                        Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                        Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                            If rd.Read Then
                                MsgBox("Sample  " & sampleID & " is a already assigned to " & rd("fixtureRef") & vbCrLf & "Not Saving.")
                                testSampleID = False
                            Else
                                testSampleID = True
                            End If
                        End Using
                    End Using
                End If
            Catch ex As Exception

            End Try
            Try
                If testSampleID Then
                    ' Catches a fixture label scanned where a sample ID was expected.
                    sql = "SELECT fixtureRef FROM SampleInventoryFromField WHERE fixtureRef = '" & SqlText(sampleID) & "';"
                    Using db As New SQLCEDatabase
                        Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                        Using rd As SqlCeDataReader = db.ExecuteReader(cmd)
                            If rd.Read Then
                                MsgBox("Fixture  " & rd("fixtureRef") & " is a fixture already assigned to " & rd("fixtureRef") & vbCrLf & "Not Saving.")
                                testSampleID = False
                            Else
                                testSampleID = True
                            End If
                        End Using
                    End Using
                End If
            Catch ex As Exception

            End Try
        End If
    End Function
    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        barcodeReaderOff()
        ' A value of 1 is DialogResult.OK, and assigning it closes the modal form.
        Me.DialogResult = 1

    End Sub

    Private Sub ClearInitalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearInitalButton.Click
        ' Does nothing when no initial sample is shown. Otherwise it deletes and queues, then
        ' recomputes the next number because the building's highest sequence may have dropped.
        If LTrim(RTrim(SampleInitial.Text)) <> "" Then
            clearSampleInitial()
            RefreshList()
            ' set nextSampleNumber
            nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
        End If
    End Sub


    Private Sub Clear30SecondButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear30SecondButton.Click
        If LTrim(RTrim(Sample30Second.Text)) <> "" Then
            clearSample30Second()
            RefreshList()
            ' set nextSampleNumber
            nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
        End If
    End Sub

    ''' <summary>
    ''' Derives the collect step from SampleInitial alone: blank means step 0 with manual entry
    ''' allowed; filled means step 1. It then sets NextTag visibility and shows each reason list
    ''' only when its flag is checked.
    ''' </summary>
    Public Sub RefreshList()

        If LTrim(RTrim(SampleInitial.Text)) = "" Then
            Me.CollectTypeListBox.SelectedIndex = 0
            Me.ManualInitialButton.Visible = True
            Me.SampleInitial.ReadOnly = False
            Me.Sample30Second.ReadOnly = True
        Else
            Me.CollectTypeListBox.SelectedIndex = 1
            Me.ManualInitialButton.Visible = False
            Me.SampleInitial.ReadOnly = True
            Me.Sample30Second.ReadOnly = True
        End If
        Me.BackButton.Text = "Back"
        If LTrim(RTrim(SampleInitial.Text)) <> "" Then
            Me.CollectTypeListBox.Visible = True
            Me.NextTagLabel.Visible = True
            Me.NextTag.Visible = True
        Else
            Me.NextTagLabel.Visible = False
            Me.NextTag.Visible = False
        End If
        ' In clean mode, a status flag shows NextTag even without a sample, so a flagged fixture
        ' can be left by scanning the next one.
        If Not statusDirty And (Me.Decommissioned.Checked Or Me.DoesNotExist.Checked Or Me.OutofOrder.Checked Or Me.Inaccessible.Checked) Then
            Me.CollectTypeListBox.Visible = True
            Me.NextTagLabel.Visible = True
            Me.NextTag.Visible = True
        End If
        Me.InaccessibleReason.Visible = Me.Inaccessible.Checked
        Me.OOOReason.Visible = Me.OutofOrder.Checked
    End Sub

    ''' <summary>
    ''' Looks up the user's consultant company, truncated to 25 characters. It inserts the initial
    ''' sample row locally, queues the same INSERT and advances the next sample number. A failed
    ''' consultant lookup shows a message but the save goes on with an empty consultant.
    ''' </summary>
    Private Sub saveInitial()
        Dim sql As String
        Dim consultant As String = ""
        ' get consultantCompany from users table based on user entered

        Try
            Using db As New SQLCEDatabase()
                sql = "SELECT  ConsultantCompany FROM Users WHERE userID = '" & SqlText(UserName.Text) & "'"
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                Dim rd As SqlCeDataReader = db.ExecuteReader(cmd)
                If rd.Read Then
                    consultant = Microsoft.VisualBasic.Left(If(IsDBNull(rd("ConsultantCompany")), "", rd("ConsultantCompany")), 25)
                End If
            End Using
        Catch ex As Exception
            MsgBox("Error -- saveInitial" & vbCrLf & ex.Message)
        End Try

        ' The displayed number is Val of nextSampleNumber, padded to three characters. For
        ' example, "7" becomes "007" and "42" becomes "042".
        SampleNumberInitial.Text = Microsoft.VisualBasic.Right("00" & LTrim(RTrim(Val(nextSampleNumber.Text))), 3)
        Dim queueLine As String = ""
        Dim currentSurvey As String = [Global].Settings.GetString("CurrentSurvey")

        ' Now is converted to text once, so SampleDate and EnteredDTG get identical strings in the
        ' current culture's format.
        Dim timeStamp As String = Now
        sql = "Insert into SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleDate, CONSULTANT, EnteredBy, EnteredDTG, SampleType, sampleSequenceNumber, ProjectNumber) VALUES ('" & SqlText(SampleInitial.Text) & "', '" & SqlText(fixtureRef.Text) & "', '" & timeStamp & "', '" & SqlText(consultant) & "', '" & SqlText(UserName.Text) & "', '" & timeStamp & "', 'initial', '" & SqlText(nextSampleNumber.Text) & "', '" & SqlText(currentSurvey) & "');"

        'Save to db
        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            ' A failed local insert is swallowed, and the statement is still queued below.
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception
            End Try
        End Using

        ' Each queue line is "SQL," followed by one complete statement.
        queueLine = "SQL," & sql

        saveline(queueLine)
        ' set nextSampleNumber
        nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
    End Sub
    ''' <summary>
    ''' In "Sequential SampleIDs" mode, returns the highest numeric sequence for fixtureRefs
    ''' starting with the building code, plus one, padded to three characters. For example, a
    ''' maximum of 41 gives "042". Values past 999 keep only the last three digits, so 1000 gives
    ''' "000". In any other mode, it returns the last three characters of the current fixtureRef.
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String
        If SampleSequenceType = "Sequential SampleIDs" Then
            Dim sql As String
            ' If the query raises, this 0 is what is returned, and it shows as "0".
            GetNextSample = 0

            Try
                Using db As New SQLCEDatabase()
                    sql = "SELECT max(convert(int, SampleSequenceNumber)) as NextSampleNumber FROM SampleInventoryFromField  WHERE substring(FixtureRef,1,4) = '" & SqlText(CurrentBLDG) & "'"
                    Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                    Dim rd As SqlCeDataReader = db.ExecuteReader(cmd)
                    Using rd
                    ' MAX over no matching rows still yields one row with a null, so an empty
                    ' building takes the null path and gets "001".
                    If rd.Read Then
                        GetNextSample = Microsoft.VisualBasic.Right("00" & (If(IsDBNull(rd("NextSampleNumber")), 1, Val(rd("NextSampleNumber")) + 1)), 3)
                    Else
                        GetNextSample = "001"
                    End If
                    End Using
                End Using

            Catch ex As Exception
                MsgBox("Error -- Unspecified -- GetNextSample" & vbCrLf & ex.Message)
            End Try
        Else
            GetNextSample = Microsoft.VisualBasic.Right(fixtureRef.Text, 3)
        End If


    End Function

    ''' <summary>
    ''' Deletes only the row matching this sample ID, fixture and the 'initial' type. A failed
    ''' delete is swallowed, but the fields are still cleared and the DELETE still queued.
    ''' </summary>
    Private Sub clearSampleInitial()
        Dim queueLine As String = ""

        Dim sql = "DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = '" & SqlText(LTrim(RTrim(SampleInitial.Text))) & "' AND fixtureRef = '" & SqlText(fixtureRef.Text) & "' AND SampleType = 'initial';"

        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception
            End Try
        End Using
        SampleInitial.Text = ""
        SampleNumberInitial.Text = ""

        queueLine = "SQL," & sql
        saveline(queueLine)
    End Sub

    ''' <summary>
    ''' The same steps as clearSampleInitial, for the '30 second' sample.
    ''' </summary>
    Private Sub clearSample30Second()
        Dim queueLine As String = ""

        Dim sql = "DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = '" & SqlText(LTrim(RTrim(Sample30Second.Text))) & "' AND fixtureRef = '" & SqlText(fixtureRef.Text) & "' AND SampleType = '30 second';"
        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception
            End Try
        End Using

        Sample30Second.Text = ""
        SampleNumber30Second.Text = ""
        queueLine = "SQL," & sql
        saveline(queueLine)
    End Sub
    ''' <summary>
    ''' Writes one line to a new file named UploadQueue plus a year-to-second stamp plus a -N
    ''' suffix, in a "\my documents" subfolder named by the stamp down to the hour. The folder is
    ''' created on first use.
    ''' </summary>
    Private Sub saveline(ByVal StringData As Object)
        Dim workfile As String
        Dim outFileName As String
        Dim datastream As StreamWriter

        Dim periodID As Object = Year(Now()) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & DateAndTime.Day(Now), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now), 2)
        If Not System.IO.Directory.Exists("\my documents\" & periodID) Then
            System.IO.Directory.CreateDirectory("\my documents\" & periodID)
        End If

        outFileName = Year(Now) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & DateAndTime.Day(Now), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now), 2) & Microsoft.VisualBasic.Right("0" & Minute(Now), 2) & Microsoft.VisualBasic.Right("0" & Second(Now), 2)
        workfile = "\my documents\" & periodID & "\" & "UploadQueue" & outFileName & "-0.csv"

        Dim fileInc As Integer = 1
        ' Calls within the same second find -0 taken and move on to -1, -2 and so on until a name
        ' is free.
        Do While (System.IO.File.Exists(workfile))
            workfile = "\my documents\\" & periodID & "\" & "UploadQueue" & outFileName & "-" & fileInc & ".csv"

            fileInc = fileInc + 1
        Loop

        ' Opened for append, but the name was just chosen as unused, so each file ends up holding
        ' the single line written here.
        datastream = New StreamWriter(workfile, True)
        datastream.WriteLine(StringData)
        datastream.Close()
    End Sub

    Private Sub ManualInitialButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualInitialButton.Click
        ' A typed initial goes through the same validation as a scanned one before it is saved.
        If testSampleID(SampleInitial.Text) Then
            saveInitial()
            RefreshList()
        End If
    End Sub

    Private Sub SampleInitial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SampleInitial.TextChanged
        ' The Focused check means only user typing relabels Back. Text set from code leaves it
        ' alone, and RefreshList sets it back to "Back".
        If SampleInitial.Focused Then
            BackButton.Text = "Cancel"
        End If

    End Sub

    ''' <summary>
    ''' The four status flags are mutually exclusive. Checking one clears the others, whose own
    ''' handlers then run and mark the form dirty too. Reasons reset to "No Issue", and only the
    ''' out-of-order reason stays visible. Unchecking also marks the form dirty.
    ''' </summary>
    Private Sub OutofOrder_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutofOrder.CheckStateChanged
        If inStartup Then Exit Sub
        If OutofOrder.Checked Then
            Decommissioned.Checked = False
            DoesNotExist.Checked = False
            Inaccessible.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = True
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False

        End If
        statusDirty = True
        setEntryStatus()
        RefreshList()

    End Sub

    ''' <summary>
    ''' Same exclusion as the out-of-order handler; both reason lists are reset and hidden.
    ''' </summary>
    Private Sub DoesNotExist_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoesNotExist.CheckStateChanged
        If inStartup Then Exit Sub
        If DoesNotExist.Checked Then
            Decommissioned.Checked = False
            OutofOrder.Checked = False
            Inaccessible.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False

        End If
        statusDirty = True
        setEntryStatus()
        RefreshList()

    End Sub

    ''' <summary>
    ''' Same exclusion; decommissioning hides and resets both reason lists.
    ''' </summary>
    Private Sub Decommissioned_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Decommissioned.CheckStateChanged
        If inStartup Then Exit Sub
        If Decommissioned.Checked Then
            OutofOrder.Checked = False
            DoesNotExist.Checked = False
            Inaccessible.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False
        End If
        statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Closes without writing anything, so pending flag edits are dropped.
        If MsgBox("Do you want to cancel without saving?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            barcodeReaderOff()
            Me.DialogResult = 1
        End If
    End Sub

    ''' <summary>
    ''' Runs the FixtureList status update against the local database. Everything else goes only to
    ''' the upload queue: inventory inserts, the work-order update, and bulk updates for flags that
    ''' differ from the old* snapshot. It ends by returning to clean mode.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        If inStartup Then Exit Sub
        Dim reLabeled As String
        Dim issueNote As String
        Dim issueType As String

        Dim InspectionType As String = ""
        Dim WorkTable As String = ""

        Dim inspectionText As String = Me.InspectionType.Text
        ' Chooses the work table and classification. "Non Program" maps to the NP table.
        ' Otherwise, the two characters after a "20" found past the first position are used: for
        ' "Cohort 2024", IndexOf gives 7, Mid(10, 2) gives "24", and the results are
        ' WorkOrderDetailCohort2024 and WALKTHROUGH-COHORT2024. With no match, both stay empty.
        If inspectionText.IndexOf("Non Program") >= 0 Then
            WorkTable = "WorkOrderDetailNP"
            InspectionType = "WALKTHROUGH-NP"
        ElseIf inspectionText.IndexOf("20") > 0 Then
            WorkTable = "WorkOrderDetailCohort20" & Mid(inspectionText, inspectionText.IndexOf("20") + 3, 2)
            InspectionType = "WALKTHROUGH-COHORT20" & Mid(inspectionText, inspectionText.IndexOf("20") + 3, 2)
        End If

        ' Clears the issue text and matches on both the building code (first four characters of
        ' fixtureRef) and the fixtureRef. A failed update is swallowed.
        Dim sql As String = "UPDATE FixtureList SET  Decommissioned = '" & If(Decommissioned.Checked, "Y", "N") & "', OutofOrder = '" & If(OutofOrder.Checked, "Y", "N") & "', DoesNotExist = '" & If(DoesNotExist.Checked, "Y", "N") & "', Inaccessible = '" & If(Inaccessible.Checked, "Y", "N") & "', InaccessibleReason = '" & SqlText(InaccessibleReason.Text) & "', OOOReason = '" & SqlText(OOOReason.Text) & "', issue = '' WHERE buildingID = '" & SqlText(Microsoft.VisualBasic.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"
        Using db As New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End Using


        ' Precedence is out of order, then does not exist, then inaccessible. Decommissioned alone
        ' gives "No Issue" with reLabeled "No", and reLabeled is what goes into the Issue column.
        If OutofOrder.Checked Then
            issueType = "Out Of Order"
            issueNote = OOOReason.Text
            reLabeled = "Yes"
        ElseIf DoesNotExist.Checked Then
            issueType = "Does Not Exist"
            issueNote = ""
            reLabeled = "Yes"
        ElseIf Inaccessible.Checked Then
            issueType = "Inaccessible"
            issueNote = InaccessibleReason.Text
            reLabeled = "Yes"
        Else
            issueType = "No Issue"
            issueNote = ""
            reLabeled = "No"
        End If


        ' Decommissioned is stored as "Y" or "ACTIVE" here, but as "Y" or "N" in the work-order
        ' and bulk updates.
        sql = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)VALUES('" & SqlText(fixtureRef.Text) & "', '" & SqlText(iTag.Text) & "', 'No', 'Yes', 'No', '" & reLabeled & "', '" & issueType & "', '" & SqlText(issueNote) & "','" & If(Decommissioned.Checked, "Y", "ACTIVE") & "', 'Re-Labeling', 'WalkThr', '" & SqlText(UserName.Text) & "', '" & SqlText(InspectionType) & "', '" & Now & "');"


        xmitdatastring = "SQL," & sql
        saveline(xmitdatastring)


        ' An inspection type matching neither pattern falls back to the 2024 cohort table, while
        ' the classification stays empty.
        If WorkTable = "" Then WorkTable = "WorkOrderDetailCohort2024"
        sql = "UPDATE " & WorkTable & " SET DECOMMISSIONED = '" & If(Decommissioned.Checked, "Y", "N") & "', IssueType = '" & issueType & "', dateCompletion = '" & Now & "', ModifiedBy = '" & SqlText(UserName.Text) & "' WHERE buildingID = '" & SqlText(Microsoft.VisualBasic.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlText(fixtureRef.Text) & "';"
        xmitdatastring = "SQL," & sql
        saveline(xmitdatastring)

        ' update status for all inventory records for this fixture


        If Decommissioned.Checked <> oldDecommissioned Then
            ' Queued only when the decommissioned flag differs from its snapshot; it updates every
            ' row for the fixture with Superceded = 'N'.
            sql = "UPDATE sampleInventory SET  Decommissioned = '" & If(Decommissioned.Checked, "Y", "N") & "' WHERE FixtureRef = '" & SqlText(fixtureRef.Text) & "' AND Superceded = 'N';"
            xmitdatastring = "SQL," & sql
            saveline(xmitdatastring)

        End If

        ' Only out-of-order or does-not-exist changes trigger this block; an inaccessible-only
        ' change does not. issueValue uses "Out-of-Order", unlike issueType's "Out Of Order".
        If OutofOrder.Checked <> oldOutOfOrder Or _
            DoesNotExist.Checked <> oldDoesNotExist Then
            Dim issueValue As String
            issueValue = "No Issue"
            If OutofOrder.Checked Then
                issueValue = "Out-of-Order"
            ElseIf DoesNotExist.Checked Then
                issueValue = "Does Not Exist"
            End If
            sql = "UPDATE sampleInventory SET  issueType = '" & issueValue & "' WHERE FixtureRef = '" & SqlText(fixtureRef.Text) & "' AND Superceded = 'N';"
            xmitdatastring = "SQL," & sql
            saveline(xmitdatastring)

            If WorkTable = "" Then WorkTable = "WorkOrderDetailCohort2024"
            ' Queues an insert and then an update for the same fixture in the work table, both
            ' carrying issueValue and the decommissioned flag.
            sql = "insert into " & WorkTable & " (buildingID, FixtureRef, CatalogID, IssueType, Decommissioned, EnteredBy)VALUES('" & SqlText(Microsoft.VisualBasic.Left(fixtureRef.Text, 4)) & "', '" & SqlText(fixtureRef.Text) & "', '" & SqlText(iTag.Text) & "', '" & issueValue & "', '" & If(Decommissioned.Checked, "Y", "N") & "', '" & SqlText(UserName.Text) & "');"
            xmitdatastring = "SQL," & sql
            saveline(xmitdatastring)
            sql = "update " & WorkTable & " SET IssueType = '" & issueValue & "', Decommissioned = '" & If(Decommissioned.Checked, "Y", "N") & "', EnteredBy = '" & SqlText(UserName.Text) & "' WHERE fixtureRef = '" & SqlText(fixtureRef.Text) & "';"
            xmitdatastring = "SQL," & sql
            saveline(xmitdatastring)
        End If


        ' insert latest inventory record for this fixture
        sql = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)VALUES('" & SqlText(fixtureRef.Text) & "', '" & SqlText(iTag.Text) & "', 'No', 'Yes', 'No', '" & reLabeled & "', '" & issueType & "', '" & SqlText(issueNote) & "','" & If(Decommissioned.Checked, "Y", "ACTIVE") & "', 'Re-Labeling', 'WalkThr', '" & SqlText(UserName.Text) & "', '" & SqlText(InspectionType) & "', '" & Now & "');"

        xmitdatastring = "SQL," & sql
        saveline(xmitdatastring)


        ' Back to clean mode, which retakes the snapshot so the next save compares against these
        ' values.
        statusDirty = False
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub ViewDetailButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDetailButton.Click
        ' Opens the detail dialog for the current fixture; setEntryStatus disables this button
        ' while edits are pending.
        lookupOutlet()
    End Sub

    Private Sub InaccessibleReason_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InaccessibleReason.SelectedIndexChanged
        If inStartup Then Exit Sub
        ' A reason change counts as a pending edit, just like a flag change.
        statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub OOOReason_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OOOReason.SelectedIndexChanged
        If inStartup Then Exit Sub
        statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub Inaccessible_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inaccessible.CheckStateChanged
        If inStartup Then Exit Sub
        ' Same exclusion; only the inaccessible reason list is shown, reset to "No Issue".
        If Inaccessible.Checked Then
            Decommissioned.Checked = False
            DoesNotExist.Checked = False
            OutofOrder.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = True
        End If
        statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub CollectTypeListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CollectTypeListBox.SelectedIndexChanged

    End Sub
End Class
