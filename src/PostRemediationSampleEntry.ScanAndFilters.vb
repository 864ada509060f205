' A form that lists one building's fixtures in a grid and narrows the list by floor, functional
' space, closest room, fixture type, fixture number, old catalog ID, asset tag and two replaced
' flags, or jumps to a fixture when a barcode is scanned. Changes to the filter boxes call
' validateButtons, which turns each box into a query parameter ("0" for a blank box) and refills
' SampleListGrid with the adapter query chosen by the view radio buttons. RefreshAfterUpdate does
' the same refill, then reloads every lookup list for CurrentBLDG and puts back the text the user
' had typed. A scan is checked against FixtureList in a fixed order; a match in the current
' building puts a CatalogID in iTag and calls FixtureGet. Barcode_Login's scanner is switched on
' and off here, and log-off turns it off before closing.
Imports System.Data.SqlServerCe

Partial Public Class PostRemediationSampleEntry
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Refills the grid from the current filter boxes in the same way as validateButtons. It then
    ''' reloads the eight lookup tables for CurrentBLDG and finally restores each box's raw text,
    ''' which is saved before any query runs.
    ''' </summary>
    Private Sub RefreshAfterUpdate()
        Dim strFl As String
        Dim strFSp As String
        Dim strGeo As String
        Dim strFtype As String
        Dim strFNum As String
        Dim strcatID As String
        Dim stroldcatID As String
        Dim strassetTag As String

        Dim strFlsv As String
        Dim strFSpsv As String
        Dim strGeosv As String
        Dim strFtypesv As String
        Dim strFNumsv As String
        Dim strcatIDsv As String
        Dim stroldcatIDsv As String
        Dim strassetTagsv As String
        Dim sf As String
        Dim strFRM, strFRB As String

        ' A blank or whitespace-only box becomes "0". Any other value is used as typed, without
        ' trimming, except that the space, room and fixture-number boxes are reshaped on the lines
        ' below.
        strFl = If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text)
        ' Mid is 1-based, so this drops the first three characters. For example, "01-Lobby"
        ' becomes "Lobby".
        strFSp = If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Mid(FunctionalSpace.Text, 4))
        ' Drops the first eight characters. For example, "ABCDEFGH101" becomes "101".
        strGeo = If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Mid(ClosestRoom.Text, 9))
        strFtype = If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text)
        ' The fixture-number parameter is prefixed with the trimmed building code. For example,
        ' CurrentBLDG " B12 " with FixtureNumber "007" gives "B12007".
        strFNum = If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) & FixtureNumber.Text)
        strcatID = If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text)
        stroldcatID = If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text)
        strassetTag = If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text)

        ' The untransformed text is saved so that the restore after the lookup reloads gives back
        ' exactly what the user saw, not the stripped parameter form.
        strFlsv = Floor.Text
        strFSpsv = FunctionalSpace.Text
        strGeosv = ClosestRoom.Text
        strFtypesv = FixtureType.Text
        strFNumsv = FixtureNumber.Text
        strcatIDsv = CatID.Text
        stroldcatIDsv = OldCatID.Text
        strassetTagsv = AssetTag.Text

        sf = "All"
        ' IIf returns an Object, which is narrowed into a String here, so each flag is "Y" or "N".
        strFRM = IIf(Me.ReplacedFrom.Checked = True, "Y", "N")
        strFRB = IIf(Me.ReplacedBy.Checked = True, "Y", "N")

        ' ViewAll uses the full-list queries, SampledOnly uses the FullAssetTag queries, and any
        ' other choice uses the BlankAssetTag queries. Every query takes the same eleven arguments
        ' in one order: the target table, building, floor, space, room, type, fixture number, old
        ' catalog ID, asset tag, then the two replaced flags.
        If (ViewAll.Checked) Then
            If sf = "All" Then
                Me.SampleListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            ElseIf sf = "Scope" Then
                Me.SampleListGridTableAdapter.FillScope(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            Else
                Me.SampleListGridTableAdapter.FillOOS(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            End If


        ElseIf (SampledOnly.Checked) Then
            If sf = "All" Then
                Me.SampleListGridTableAdapter.FillFullAssetTag(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            ElseIf sf = "Scope" Then
                Me.SampleListGridTableAdapter.FillFullAssetTagScope(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            Else
                Me.SampleListGridTableAdapter.FillFullAssetTagOOS(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            End If

        Else
            'shows only the fixtures that are capable of sampling, no assettag yet
            If (sf) = "All" Then
                Me.SampleListGridTableAdapter.FillBlankAssetTag(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            ElseIf (sf) = "Scope" Then
                Me.SampleListGridTableAdapter.FillBlankAssetTagScope(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            Else
                Me.SampleListGridTableAdapter.FillBlankAssetTagOOS(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, stroldcatID, strassetTag, strFRM, strFRB)
            End If
        End If

        'refresh the combobox fill results 
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, CurrentBLDG.Text)
        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, CurrentBLDG.Text)

        'get current values of the drop down list back
        Floor.Text = strFlsv
        ' The restore runs only after every lookup Fill, with Floor restored on the line above, so
        ' no later reload can overwrite the restored text.
        FunctionalSpace.Text = strFSpsv
        ClosestRoom.Text = strGeosv
        FixtureType.Text = strFtypesv
        FixtureNumber.Text = strFNumsv
        CatID.Text = strcatIDsv
        OldCatID.Text = stroldcatIDsv
        AssetTag.Text = strassetTagsv

    End Sub

    ''' <summary>
    ''' Handles a scan. It tries four lookups in a fixed order: AssetTag, CatalogID, OldCatalogID,
    ''' then a fixtureRef built from the scan. The first match wins and ends the method. A match in
    ''' another building is rejected (case-insensitive), and any exception ends the scan with a
    ''' message.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify()
        ' The whole scan runs inside this Try. Any database error, or a failed conversion such as
        ' a DBNull column assigned to a String, ends the scan with a message instead of leaving
        ' the scan handler.
        Try
            Dim ScannerData As String = Barcode_Login.ReaderData.Text
            Dim ScannerType As String = Barcode_Login.ReaderData.Type
            Dim strSql As String
            If IsDBNull(ScannerData) Then Exit Sub
            ' A blank or whitespace-only scan is ignored silently, before iTag is touched.
            If Len(LTrim(RTrim(ScannerData))) = 0 Then Exit Sub
            ' iTag holds the scanned text and is the parameter for the first three lookups.
            ' Setting it raises iTag.TextChanged, which runs validateButtons and refills the grid.
            iTag.Text = ScannerData

            strSql = "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = @tag;"
            Using _db As New SQLCEDatabase()
                Dim _cmd As SqlCeCommand = _db.GetSqlCommand(strSql)
                _cmd.Parameters.AddWithValue("@tag", iTag.Text)
                Dim _rs As SqlCeDataReader = _db.ExecuteReader(_cmd)
                Using _rs
                    Dim str As String
                    If _rs.Read() Then
                        ' BuildingID and CurrentBLDG are both upper-cased before comparing, so
                        ' "b12" matches "B12".
                        str = _rs("BuildingID")
                        str = UCase(str)
                        If str <> UCase(CurrentBLDG.Text) Then
                            ' The style 16 + 1 shows a critical icon with OK and Cancel buttons;
                            ' the button pressed is not used.
                            MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", 16 + 1)
                            Exit Sub
                        End If
                        ' iTag is set to the matched CatalogID, replacing the scanned tag, before
                        ' FixtureGet runs. The change also triggers another grid refill.
                        iTag.Text = _rs("CatalogID")
                        Call FixtureGet()
                        Exit Sub
                    End If
                End Using
            End Using

            ' This step is reached only when no AssetTag matched, so iTag still holds the raw
            ' scan, now tried as a CatalogID.
            strSql = "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = @tag;"
            Using _db As New SQLCEDatabase()
                Dim _cmd As SqlCeCommand = _db.GetSqlCommand(strSql)
                _cmd.Parameters.AddWithValue("@tag", iTag.Text)
                Dim _rs As SqlCeDataReader = _db.ExecuteReader(_cmd)
                Using _rs
                    Dim str As String
                    If _rs.Read() Then
                        str = _rs("BuildingID")
                        str = UCase(str)
                        If str <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", 16 + 1)
                            Exit Sub
                        End If
                        ' A CatalogID match without an asset tag only warns. FixtureGet runs only
                        ' when a tag is present, and iTag keeps the scanned CatalogID either way.
                        If _rs("assetTag") = "" Then
                            MsgBox("No Asset Tag! You must install an asset tag before sampling this fixture " & vbCrLf & "CatalogID:" & vbCrLf & iTag.Text, 16 + 1)
                        Else
                            Call FixtureGet()
                        End If
                        ' Ends the scan whether or not FixtureGet ran, so a CatalogID match never
                        ' falls through to the old-ID or fixtureRef lookups.
                        Exit Sub
                    End If
                End Using
            End Using

            ' This step is reached only when the scan matched neither an AssetTag nor a CatalogID.
            strSql = "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = @tag;"
            Using _db As New SQLCEDatabase()
                Dim _cmd As SqlCeCommand = _db.GetSqlCommand(strSql)
                _cmd.Parameters.AddWithValue("@tag", iTag.Text)
                Dim _rs As SqlCeDataReader = _db.ExecuteReader(_cmd)
                Using _rs
                    Dim str As String
                    If _rs.Read() Then
                        str = _rs("BuildingID")
                        str = UCase(str)
                        If str <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", 16 + 1)
                            Exit Sub
                        End If

                        ' The style 4 + 16 shows Yes and No buttons with a critical icon. If the
                        ' first prompt is answered No, a shorter second prompt asks again. Yes on
                        ' either prompt swaps iTag to the current CatalogID and loads the fixture;
                        ' No on both leaves iTag as scanned.
                        If _rs("assetTag") <> "" Then
                            If MsgBox("This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & _rs("CatalogID") & _
                                      "and assigned AssetTag #" & _rs("assetTag") & vbCrLf & " Do you want to select anyway?", 4 + 16) = vbYes Then
                                iTag.Text = _rs("CatalogID")
                                Call FixtureGet()
                            ElseIf MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & _rs("CatalogID") & " Do you want to select anyway?", 4 + 16) = vbYes Then
                                iTag.Text = _rs("CatalogID")
                                Call FixtureGet()
                            End If
                        Else
                            MsgBox("No Asset Tag! You must install an asset tag before sampling this fixture " & vbCrLf & "Old CatalogID:" & vbCrLf & iTag.Text, 16 + 1)
                        End If
                        Exit Sub
                    End If
                End Using
            End Using

            ' This is the last lookup and runs only when the scan matched no AssetTag, CatalogID
            ' or OldCatalogID.
            strSql = "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = @ref;"

            Using _db As New SQLCEDatabase()
                Dim _cmd As SqlCeCommand = _db.GetSqlCommand(strSql)
                ' The fixtureRef is the first four and the last three characters of the scan. For
                ' example, "B12X-00045" gives "B12X" & "045" = "B12X045". Left and Right return
                ' the whole string when it is shorter, so "AB" gives "ABAB".
                _cmd.Parameters.AddWithValue("@ref", Strings.Left(iTag.Text, 4) & Strings.Right(iTag.Text, 3))
                Dim _rs As SqlCeDataReader = _db.ExecuteReader(_cmd)
                Using _rs
                    Dim str As String
                    If _rs.Read() Then

                        str = _rs("BuildingID")
                        str = UCase(str)
                        If str <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " _
                                   & CurrentBLDG.Text & " Selected!", 16 + 1)
                            Exit Sub
                        End If
                        ' This follows the same two-prompt pattern as the old-CatalogID step: Yes
                        ' on either prompt loads the row's CatalogID.
                        If _rs("assetTag") <> "" Then
                            If MsgBox("This is not a known CatalogID for fixture" & _rs("CatalogID") & vbCrLf & _
                                      "This fixture has already beed assigned Tag #" & _rs("assetTag") & vbCrLf & " Do you want to select anyway?", 4 + 16) = vbYes Then
                                iTag.Text = _rs("CatalogID")
                                Call FixtureGet()
                            ElseIf MsgBox("This is not a known CatalogID for fixture" & _rs("CatalogID") & vbCrLf & " Do you want to select anyway?", 4 + 16) = vbYes Then
                                iTag.Text = _rs("CatalogID")
                                Call FixtureGet()
                            End If
                        Else
                            MsgBox("This is not a known CatalogID for this fixture and it has no asset tag." & vbCrLf & "CatID: " & _rs("CatalogID") & vbCrLf _
                                   & "Assign a tag before proceeding", 16)
                            Exit Sub
                        End If
                    Else
                        ' Reached only when none of the four lookups found a row.
                        MsgBox("Unknown Barcode -" & vbCrLf & ScannerData, 16 + 1)
                    End If
                End Using
            End Using

        Catch ex As Exception
            ' The OK/Cancel choice is not used; the scan simply ends.
            MsgBox("Error! Scan could not be processed -" & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Any error while disposing the audio controller is swallowed, including a
    ''' NullReferenceException if it is already Nothing. Clearing the field afterwards stops a
    ''' second log-off from using a disposed object. Setting DialogResult closes the form when it is
    ''' shown with ShowDialog.
    ''' </summary>
    Private Sub LogOffButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click

        Try
            MyAudioController.Dispose()
            MyAudioController = Nothing

        Catch ex As Exception

        End Try

        barcodeReaderOff()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        clearButtonExecute()
    End Sub
    ''' <summary>
    ''' Clears iTag and every filter box, setting each list box back to its first item. On an empty
    ''' list, SelectedIndex = 0 throws ArgumentOutOfRangeException. The first five boxes are not
    ''' guarded, while CatID, OldCatID and AssetTag each have their own Try, so one failure there
    ''' does not skip the others. Each cleared box whose change handler calls validateButtons can
    ''' trigger a separate grid refill.
    ''' </summary>
    Private Sub clearButtonExecute()
        iTag.Text = ""
        Floor.Text = ""
        Floor.SelectedIndex = 0
        FunctionalSpace.Text = " "
        FunctionalSpace.SelectedIndex = 0
        FixtureType.Text = " "
        FixtureType.SelectedIndex = 0
        ClosestRoom.Text = " "
        ClosestRoom.SelectedIndex = 0
        FixtureNumber.Text = ""
        FixtureNumber.SelectedIndex = 0

        Try

            CatID.Text = ""
            CatID.SelectedIndex = 0
            FixtureNumber.SelectedIndex = 0

        Catch ex As Exception

        End Try
        Try
            OldCatID.Text = ""
            OldCatID.SelectedIndex = 0

        Catch ex As Exception

        End Try
        Try
            AssetTag.Text = ""
            AssetTag.SelectedIndex = 0

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Toggles between two layouts: a short grid at top 340 with height 190 (bottom 530) and a tall
    ''' grid at top 110 with height 432 (bottom 542). Any Top other than exactly 340 switches to the
    ''' short layout. The button always moves to the grid's top.
    ''' </summary>
    Private Sub MaxMinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxMinButton.Click

        If SampleDataGrid.Top = 340 Then
            SampleDataGrid.Top = 110
            MaxMinButton.Top = 110
            SampleDataGrid.Height = 432
        Else
            SampleDataGrid.Top = 340
            MaxMinButton.Top = 340
            SampleDataGrid.Height = 190
        End If
        ChangeGridView()
    End Sub

    Public Sub ChangeGridView()

        If ViewAll.Checked Or SampleDataGrid.Top = 300 Then
        End If
    End Sub

    ''' <summary>
    ''' Any error while disabling the scanner is ignored, so log-off always goes on to set
    ''' DialogResult.
    ''' </summary>
    Private Sub barcodeReaderOff()
        Try
            Barcode_Login.EnableScanner = False

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Enables the reader, sets the I2OF5 decoder to accept lengths 2 to 55, then applies the
    ''' settings with SetParameters. Any exception is swallowed, leaving the scanner in whatever
    ''' state it had reached.
    ''' </summary>
    Private Sub barcodeReaderOn()
        Try
            Barcode_Login.EnableScanner = True
            Barcode_Login.Reader.Actions.Enable()
            Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
            Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
            Barcode_Login.Reader.Actions.SetParameters()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each of the change handlers below forwards to validateButtons, so the grid is requeried as
    ''' soon as any of these boxes changes.
    ''' </summary>
    Private Sub Tag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iTag.TextChanged
        validateButtons()
    End Sub


    Private Sub FuctionalSpace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub Floor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        validateButtons()
    End Sub

    ''' <summary>
    ''' Despite its name, this method refills SampleListGrid from the filter boxes. It returns
    ''' without querying while initializing or doubleClickRunning is True, so boxes set from code
    ''' during those phases do not trigger a refill. Unlike RefreshAfterUpdate, it neither reloads
    ''' the lookups nor restores any text.
    ''' </summary>
    Private Sub validateButtons()
        Dim strFl As String
        Dim strFSp As String
        Dim strGeo As String
        Dim strFtype As String
        Dim strFNum As String
        Dim strCatID As String
        Dim strOldCatID As String
        Dim strAssetTag As String

        If initializing Then Exit Sub
        If (doubleClickRunning) Then Exit Sub
        ' The parameter mapping matches RefreshAfterUpdate, including "0" for a blank box, Mid
        ' offsets 4 and 9, and the building prefix on the fixture number. Both methods must be
        ' changed together for the two refreshes to return the same rows.
        strFl = If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text)
        strFSp = If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Mid(FunctionalSpace.Text, 4))
        strGeo = If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Mid(ClosestRoom.Text, 9))
        strFtype = If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text)
        strFNum = If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) & FixtureNumber.Text)
        strCatID = If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text)
        strOldCatID = If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text)
        strAssetTag = If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text)
        Dim viewMode As String
        Dim strFRM, strFRB As String

        viewMode = "All"
        strFRM = IIf(Me.ReplacedFrom.Checked = True, "Y", "N")
        strFRB = IIf(Me.ReplacedBy.Checked = True, "Y", "N")

        ' The same radio-button branching as RefreshAfterUpdate chooses the query.
        If (ViewAll.Checked) Then
            If viewMode = "All" Then
                Me.SampleListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            ElseIf viewMode = "Scope" Then
                Me.SampleListGridTableAdapter.FillScope(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            Else
                Me.SampleListGridTableAdapter.FillOOS(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            End If

        ElseIf (SampledOnly.Checked) Then
            If viewMode = "All" Then

                Me.SampleListGridTableAdapter.FillFullAssetTag(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            ElseIf viewMode = "Scope" Then
                Me.SampleListGridTableAdapter.FillFullAssetTagScope(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            Else
                Me.SampleListGridTableAdapter.FillFullAssetTagOOS(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            End If

        Else
            'shows only the fixtures that are capable of sampling, no assettag yet
            If viewMode = "All" Then
                Me.SampleListGridTableAdapter.FillBlankAssetTag(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            ElseIf viewMode = "Scope" Then
                Me.SampleListGridTableAdapter.FillBlankAssetTagScope(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            Else
                Me.SampleListGridTableAdapter.FillBlankAssetTagOOS(Me.DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, strFl, strFSp, strGeo, strFtype, strFNum, strOldCatID, strAssetTag, strFRM, strFRB)
            End If
        End If
    End Sub


    ''' <summary>
    ''' A FixtureType selection requeries the grid, like the Floor and FunctionalSpace handlers
    ''' above.
    ''' </summary>
    Private Sub Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        validateButtons()
    End Sub


End Class
