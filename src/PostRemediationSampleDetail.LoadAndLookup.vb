' Drives the sample-detail form: loading fills two lookup tables, turns the barcode reader on and
' sets which controls are usable. setEntryStatus switches between a dirty mode, where only Save or
' Cancel stays available and the reader is off, and a browse mode, which snapshots the four status
' checkboxes and enables sample entry only when no status flag is set. lookupOutlet reads the
' fixture row for fixtureRef into a modal PostRemediationSurveyDetail dialog, then re-reads that
' row into this form and returns to browse mode. myBarcode2_ScanNotify sends each non-blank scan
' either to next-asset handling or, once testSampleID accepts it, to the initial or 30-second
' sample slot.
Imports System.Data.SqlServerCe

Partial Public Class PostRemediationSampleDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order matters: inStartup is cleared only after the lookups are filled and the reader is
    ''' on, and just before setEntryStatus sets the controls. The next sample number is computed
    ''' last, from the building already in CurrentBLDG.
    ''' </summary>
    Private Sub GetSampleDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SampleSequenceType = GetString("SampleSequenceType")
        Me.OutletLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet1.OutletLookup)
        Me.SpaceUseLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.SpaceUseLookup)
        noRecalc = False
        barcodeReaderOn()
        inStartup = False
        setEntryStatus()
        Me.nextSampleNumber.Text = GetNextSample(Me.CurrentBLDG.Text)

    End Sub

    ''' <summary>
    ''' Reads statusDirty and the four status checkboxes; the scan handler and lookupOutlet both
    ''' rely on the control states it sets.
    ''' </summary>
    Private Sub setEntryStatus()

        ' Dirty mode hides Back, the clear buttons and the collect-type list, and it disables
        ' every entry and scan-choice control, so the only way on is Save or Cancel.
        If statusDirty = True Then
            Me.SaveButton.Visible = True
            Me.CancelButton.Visible = True

            SaveButton.Focus()
            ClearInitalButton.Visible = False
            Clear30SecondButton.Visible = False
            barcodeReaderOff()

            ''''disable things
            Me.SampleInitial.Enabled = False
            Me.Sample30Second.Enabled = False
            Me.ManualInitialButton.Enabled = False
            Me.Manual30SecondButton.Enabled = False
            Me.scanNextTagRadioButton.Enabled = False
            Me.Scan30SecondRadioButton.Enabled = False
            Me.ClearInitalButton.Enabled = False
            Me.Clear30SecondButton.Enabled = False
            Me.BackButton.Visible = False
            Me.ViewDetailButton.Enabled = False
            Me.CollectTypeListBox.Visible = False
        Else
            ' The old* snapshot is taken only in browse mode, so while the form is dirty these
            ' fields keep the status values from before the current edit.
            Me.oldDecommissioned = Me.Decommissioned.Checked
            Me.oldDoesNotExist = Me.DoesNotExist.Checked
            Me.oldOutOfOrder = Me.OutofOrder.Checked
            Me.oldInaccessible = Me.Inaccessible.Checked
            Me.BackButton.Visible = True
            Me.BackButton.Focus()
            Me.SaveButton.Visible = False
            Me.ClearInitalButton.Visible = True
            Me.Clear30SecondButton.Visible = True
            Me.CancelButton.Visible = False
            Me.ClearInitalButton.Enabled = True
            Me.Clear30SecondButton.Enabled = True
            Me.ViewDetailButton.Enabled = True

            ' Any one of the four flags blocks sample entry. The reader is turned on in both
            ' branches, so scans still reach the scan handler when entry is blocked.
            If Me.OutofOrder.Checked = True Or Me.DoesNotExist.Checked = True Or Me.Decommissioned.Checked = True Or Me.Inaccessible.Checked = True Then
                barcodeReaderOn()
                Me.SampleInitial.Enabled = False
                Me.Sample30Second.Enabled = False
                Me.ManualInitialButton.Enabled = False
                Me.Manual30SecondButton.Enabled = False
                Me.scanNextTagRadioButton.Enabled = False
                Me.Scan30SecondRadioButton.Enabled = False

            Else
                barcodeReaderOn()
                Me.SampleInitial.Enabled = True
                Me.Sample30Second.Enabled = True
                Me.ManualInitialButton.Enabled = True
                Me.Manual30SecondButton.Enabled = True
                Me.scanNextTagRadioButton.Enabled = True
                Me.Scan30SecondRadioButton.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' If no FixtureList row matches fixtureRef, nothing happens: no dialog opens, and statusDirty
    ''' and the controls stay as they were.
    ''' </summary>
    Private Sub lookupOutlet()
        Dim selectSQL As String
        selectSQL = "SELECT * from FixtureList WHERE fixtureref = @fixtureref;"
        Using db As SQLCEDatabase = New SQLCEDatabase()
            Dim cmd As SqlCeCommand = db.GetSqlCommand(selectSQL)
            cmd.Parameters.AddWithValue("@fixtureref", Me.fixtureRef.Text)
            Using rdr As SqlCeDataReader = db.ExecuteReader(cmd)
                If rdr.Read Then
                    Using frm As PostRemediationSurveyDetail = New PostRemediationSurveyDetail
                        ' The reader stays off while the dialog is open; both the normal path and
                        ' the CatalogID failure path turn it back on.
                        barcodeReaderOff()
                        frm.Owner = CType(Me, Windows.Forms.Form)
                        frm.UserName.Text = Me.UserName.Text
                        frm.SamplesButton.Visible = False
                        frm.Version.Text = Me.Version.Text
                        frm.CurrentBLDG.Text = Me.CurrentBLDG.Text
                        frm.BUILDINGNAME.Text = Me.BUILDINGNAME.Text
                        ' Issue controls are hidden when the value is null, blank after trimming,
                        ' or "no issue" or "no" in any case. For example "  No " trims and
                        ' lowercases to "no", so they are hidden; "leak" shows them.
                        If IsDBNull(rdr("issue")) Then
                            frm.Issue.Visible = False
                            frm.IssueToggleButton.Visible = False
                        ElseIf LTrim(RTrim(CStr(rdr("issue")))) = "" Then
                            frm.Issue.Visible = False
                            frm.IssueToggleButton.Visible = False
                        ElseIf LCase(LTrim(RTrim(CStr(rdr("issue"))))) = "no issue" Then
                            frm.Issue.Visible = False
                            frm.IssueToggleButton.Visible = False
                        ElseIf LCase(LTrim(RTrim(CStr(rdr("issue"))))) = "no" Then
                            frm.Issue.Visible = False
                            frm.IssueToggleButton.Visible = False
                        Else
                            frm.Issue.Visible = True
                            frm.IssueToggleButton.Visible = True
                        End If
                        ' Each field is copied inside its own Try with an empty Catch, so a
                        ' missing column or a failed conversion leaves only that dialog field
                        ' unset while the rest still load.
                        Try
                            ' Only an exact "Y" gives "Y"; null or any other value, including
                            ' lowercase "y", gives "N".
                            frm.NewRecord.Text = If(IsDBNull(rdr("newRecord")), "N", If(rdr("newRecord") = "Y", "Y", "N"))
                        Catch ex As Exception
                        End Try
                        Try
                            frm.Floor.Text = CStr(rdr("Floor"))
                        Catch ex As Exception
                        End Try

                        Try
                            ' For a catalogID longer than 16 characters, character 15 (1-based)
                            ' decides. If it is ".", character 16 alone is used, so ".3" gives
                            ' "3". If it is a digit 1–9, characters 15–16 are used, so "12" gives
                            ' "12". Otherwise Val returns 0, so "05" or a letter falls back to the
                            ' FixtureNumber column, as do shorter IDs.
                            If Len(rdr("catalogID")) > 16 Then
                                If Mid(CStr(rdr("catalogID")), 15, 1) = "." Then
                                    frm.FixtureNumber.Text = Mid(CStr(rdr("catalogID")), 16, 1)
                                ElseIf Val(Mid(CStr(rdr("catalogID")), 15, 1)) > 0 Then
                                    frm.FixtureNumber.Text = Mid(CStr(rdr("catalogID")), 15, 2)
                                Else
                                    frm.FixtureNumber.Text = CStr(rdr("FixtureNumber"))
                                End If
                            Else
                                frm.FixtureNumber.Text = CStr(rdr("FixtureNumber"))
                            End If
                        Catch ex As Exception
                        End Try

                        Try
                            frm.FunctionalSpace.Text = CStr(rdr("FunctionSpace"))
                            ' Text is set before SelectedValue; if the SelectedValue assignment
                            ' throws, the Text already set stays.
                            frm.FunctionalSpace.SelectedValue = rdr("FunctionSpace")
                        Catch ex As Exception
                        End Try
                        Try
                            frm.ClosetRoom.Text = CStr(rdr("ClosetRoom"))
                        Catch ex As Exception
                        End Try
                        Try
                            frm.FixtureType.Text = CStr(rdr("FixtureType"))
                            frm.FixtureType.SelectedValue = rdr("FixtureType")
                        Catch ex As Exception
                        End Try

                        Try
                            frm.OldCatID.Text = CStr(rdr("OldCatalogID"))
                        Catch ex As Exception
                        End Try
                        Try
                            frm.AssetTag.Text = CStr(rdr("AssetTag"))
                        Catch ex As Exception
                        End Try
                        Try
                            ' orgTag receives the same AssetTag value as AssetTag, so the dialog
                            ' holds the loaded tag next to the editable one.
                            frm.orgTag.Text = CStr(rdr("AssetTag"))
                        Catch ex As Exception
                        End Try
                        Try
                            frm.fixtureRef.Text = CStr(rdr("fixtureref"))
                        Catch ex As Exception
                        End Try
                        Try
                            ' A flag is checked only when the trimmed value is exactly "Y"
                            ' (case-sensitive, unlike the issue test). Null or anything else
                            ' unchecks it; the 0/1 result converts to a Boolean.
                            frm.Decommissioned.Checked = If(Not IsDBNull(rdr("Decommissioned")), If(LTrim(RTrim(CStr(rdr("Decommissioned")))) <> "Y", 0, 1), 0)
                        Catch ex As Exception
                        End Try
                        Try
                            frm.OutofOrder.Checked = If(Not IsDBNull(rdr("OutofOrder")), If(LTrim(RTrim(CStr(rdr("OutofOrder")))) <> "Y", 0, 1), 0)
                        Catch ex As Exception
                        End Try
                        Try
                            frm.DoesNotExist.Checked = If(Not IsDBNull(rdr("DoesNotExist")), If(LTrim(RTrim(CStr(rdr("DoesNotExist")))) <> "Y", 0, 1), 0)
                        Catch ex As Exception
                        End Try
                        ' A null CatalogID still raises here before the dialog opens, once the
                        ' reader has been turned back on.
                        Try
                            frm.iTag.Text = CStr(rdr("CatalogID"))
                        Catch ex As Exception
                            barcodeReaderOn()
                            Throw
                        End Try
                        frm.InspectionType.Text = Me.InspectionType.Text
                        ' ShowDialog blocks until the user closes the dialog, so the re-read below
                        ' runs only afterwards.
                        frm.ShowDialog()
                        frm.Close()
                        frm.Dispose()
                    End Using
                    ' Re-reads the same row on a new connection once the dialog has closed, so
                    ' this form shows the row as it is now rather than as it was before the dialog
                    ' opened.
                    selectSQL = "SELECT * from FixtureList WHERE fixtureref = @fixtureref;"
                    Using db2 As SQLCEDatabase = New SQLCEDatabase()
                        Dim cmd2 As SqlCeCommand = db2.GetSqlCommand(selectSQL)
                        cmd2.Parameters.AddWithValue("@fixtureref", Me.fixtureRef.Text)
                        Using rdr2 As SqlCeDataReader = db2.ExecuteReader(cmd2)
                            If rdr2.Read() Then
                                Me.OldCatID.Text = If(IsDBNull(rdr2("OldCatalogID")), "", CStr(rdr2("OldCatalogID")))
                                Me.iTag.Text = CStr(rdr2("CatalogID"))
                                Me.AssetTag.Text = If(IsDBNull(rdr2("AssetTag")), "", CStr(rdr2("AssetTag")))
                                Me.Decommissioned.Checked = If(Not IsDBNull(rdr2("Decommissioned")), If(LTrim(RTrim(CStr(rdr2("Decommissioned")))) <> "Y", 0, 1), 0)
                                Me.OutofOrder.Checked = If(Not IsDBNull(rdr2("OutofOrder")), If(LTrim(RTrim(CStr(rdr2("OutofOrder")))) <> "Y", 0, 1), 0)
                                Me.DoesNotExist.Checked = If(Not IsDBNull(rdr2("DoesNotExist")), If(LTrim(RTrim(CStr(rdr2("DoesNotExist")))) <> "Y", 0, 1), 0)
                            End If
                        End Using
                    End Using
                    ' Clearing statusDirty makes setEntryStatus take the browse branch, which also
                    ' snapshots the status flags just loaded into the old* fields.
                    barcodeReaderOn()
                    Me.statusDirty = False
                    setEntryStatus()
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Ignores reads that are blank or whitespace only.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify()
        Dim text As String
        Dim typev As String
        text = Barcode_Login.ReaderData.Text
        typev = Barcode_Login.ReaderData.Type

        If IsDBNull(text) Then
            Exit Sub
        End If

        If Len(LTrim(RTrim(text))) = 0 Then
            Exit Sub
        End If
        ' Now have a barcode read
        If Me.NextTag.Visible = True And Me.statusDirty = False Then
            nextAsset(text)
            Me.nextSampleNumber.Text = GetNextSample(Me.CurrentBLDG.Text)
        Else
            If testSampleID((text)) Then
                ' Index 0 fills the initial sample and index 1 the 30-second sample; any other
                ' index, including -1 for no selection, shows the already-collected message. A
                ' failed 30-second save clears the field, and refreshList runs for every accepted
                ' ID.
                If Me.CollectTypeListBox.SelectedIndex = 0 Then
                    Me.SampleInitial.Text = text
                    saveInitial()
                ElseIf Me.CollectTypeListBox.SelectedIndex = 1 Then
                    Me.Sample30Second.Text = text
                    If save30Second() = False Then
                        Me.Sample30Second.Text = ""
                    End If
                Else
                    MsgBox("Samples Already Collected!")
                End If
                refreshList()
            End If
        End If
    End Sub

End Class
