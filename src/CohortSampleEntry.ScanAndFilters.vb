' Filters and refreshes the sample grid, and resolves scanned barcodes to fixtures for a building
' sampling form. Filter values are read from the combo boxes, with blanks turned into "0". Three
' radio choices then pick one of nine SampleListGrid table adapter queries: the view (all, sampled
' only, or otherwise) and the device scope (all, scope, or out of scope). The scan handler
' searches FixtureList in a fixed order: AssetTag, CatalogID, OldCatalogID, then a reference built
' from the scanned text. It checks the building and the asset tag before calling FixtureGet. The
' initializing and doubleClickRunning flags silence the change handlers while they are set.
Imports System
Imports System.Data.SqlServerCe

Imports Microsoft.WindowsCE.Forms

Imports Symbol
Imports Symbol.Barcode
Imports Symbol.Audio

Partial Public Class CohortSampleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the same grid query choice as validateButtons and also refills the eight lookup tables
    ''' for the current building. It saves the raw combo texts first and writes them back last, so
    ''' the user's current selections survive the reload of the lists behind those combo boxes.
    ''' </summary>
    Private Sub RefreshAfterUpdate()

        ' A blank or all-space field is sent to the queries as "0" rather than as an empty string;
        ' a filled field keeps its untrimmed text.
        Dim FloorText As String = (If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text))
        ' Mid from position 4 drops the first three characters of the shown text, so "ABCDEF" is
        ' passed as "DEF".
        Dim FunctionText As String = (If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Mid(FunctionalSpace.Text, 4)))
        ' Mid from position 9 drops the first eight characters, so "ABCDEFGHIJ" is passed as "IJ".
        Dim ClosestText As String = (If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Mid(ClosestRoom.Text, 9)))
        Dim TypeText As String = (If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text))
        ' The fixture number is prefixed with the trimmed building text, so building " B12 " and
        ' number "045" give "B12045".
        Dim NumberText As String = (If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) & FixtureNumber.Text))
        Dim CatIDText As String = (If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text))
        Dim OldCatIDText As String = (If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text))
        Dim TagText As String = (If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text))

        ' These are the untouched texts, without trimming or "0" substitution, so the restore
        ' below puts back exactly what was shown.
        Dim OTag As String = AssetTag.Text
        Dim OFloor As String = Floor.Text
        Dim OFunction As String = FunctionalSpace.Text
        Dim OClosest As String = ClosestRoom.Text
        Dim OType As String = FixtureType.Text
        Dim ONumber As String = FixtureNumber.Text
        Dim OCatID As String = CatID.Text
        Dim OOldCatID As String = OldCatID.Text


        Dim ReplacedFromText As String
        Dim ReplacedByText As String
        Dim DeviceType As String

        ' IIf returns Object, which is converted back to the "Y"/"N" string each query expects.
        ReplacedFromText = IIf(ReplacedFrom.Checked = True, "Y", "N")
        ReplacedByText = IIf(ReplacedBy.Checked = True, "Y", "N")

        ' AllScope is checked before ScopeOnly; if neither is checked the scope falls through to
        ' "OOS".
        If AllScope.Checked = True Then
            DeviceType = "All"
        ElseIf ScopeOnly.Checked = True Then
            DeviceType = "Scope"
        Else : DeviceType = "OOS"
        End If

        ' ViewAll selects the plain Fill variants, SampledOnly the FullAssetTag variants, and
        ' anything else the BlankAssetTag variants. All nine take the same argument list in the
        ' same order, so a new filter must be added to every call.
        If ViewAll.Checked = True Then
            If DeviceType = "All" Then
                Me.SampleListGridTableAdapter.Fill(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
            ElseIf DeviceType = "Scope" Then
                Me.SampleListGridTableAdapter.FillScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
            Else
                Me.SampleListGridTableAdapter.FillOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
            End If
        Else
            If SampledOnly.Checked = True Then
                If DeviceType = "All" Then
                    Me.SampleListGridTableAdapter.FillFullAssetTag(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                ElseIf DeviceType = "Scope" Then
                    Me.SampleListGridTableAdapter.FillFullAssetTagScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                Else
                    Me.SampleListGridTableAdapter.FillFullAssetTagOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                End If
            Else
                If DeviceType = "All" Then
                    Me.SampleListGridTableAdapter.FillBlankAssetTag(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                ElseIf DeviceType = "Scope" Then
                    Me.SampleListGridTableAdapter.FillBlankAssetTagScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                Else
                    Me.SampleListGridTableAdapter.FillBlankAssetTagOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                End If
            End If
        End If

        ' The lookup lists are filtered by building only, not by the other filter values.
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, CurrentBLDG.Text)
        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, CurrentBLDG.Text)


        ' The restore comes after the lookup fills, so the refilled lists cannot overwrite the
        ' user's selections.
        Floor.Text = OFloor
        FunctionalSpace.Text = OFunction
        ClosestRoom.Text = OClosest
        FixtureType.Text = OType
        FixtureNumber.Text = ONumber
        CatID.Text = OCatID
        OldCatID.Text = OOldCatID
        AssetTag.Text = OTag

    End Sub

    ''' <summary>
    ''' Each stage below opens and disposes its own database object and reads only the first
    ''' matching row. A match in any stage ends the handler, whether or not a fixture gets selected,
    ''' so a later stage runs only when every earlier query found nothing.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify()
        Try
            Dim data As String = Barcode_Login.ReaderData.Text
            Dim dataType As String = Barcode_Login.ReaderData.Type
            ' IsDBNull is true only for DBNull, so empty or all-space scans are caught by the
            ' length check that follows.
            If IsDBNull(data) Then Exit Sub
            If Len(LTrim(RTrim(data))) = 0 Then Exit Sub

            ' Setting iTag raises Tag_TextChanged, which refills the grid through validateButtons
            ' before any lookup runs.
            iTag.Text = data

            Dim sql As String

            ' Stage one treats the scan as an asset tag. On a match iTag is replaced by the
            ' CatalogID, so FixtureGet runs with the catalog ID and not the scanned tag.
            sql = "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = @Tag;"

            Using database As New SQLCEDatabase

                Dim sqlCommand As SqlCeCommand
                sqlCommand = database.GetSqlCommand(sql)
                sqlCommand.Parameters.AddWithValue("@Tag", iTag.Text)

                Dim dr = database.ExecuteReader(sqlCommand)

                Using dr
                    If dr.Read Then
                        Dim Bldgx As String
                        Bldgx = dr("BuildingID")
                        Bldgx = UCase(Bldgx)
                        ' The building match ignores case. On a mismatch the handler stops without
                        ' trying the later stages, whichever button the user presses.
                        If Not UCase(Bldgx) = UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If
                        iTag.Text = dr("CatalogID")
                        FixtureGet()
                        Exit Sub
                    End If
                End Using
            End Using

            ' Stage two treats the scan as a CatalogID, which is already in iTag. The fixture is
            ' selected only if it also has an asset tag.
            sql = "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = @Tag;"

            Using database As New SQLCEDatabase

                Dim sqlCommand As SqlCeCommand
                sqlCommand = database.GetSqlCommand(sql)
                sqlCommand.Parameters.AddWithValue("@Tag", iTag.Text)

                Dim dr = database.ExecuteReader(sqlCommand)

                Using dr
                    If dr.Read Then
                        Dim Bldgx As String
                        Bldgx = dr("BuildingID")
                        Bldgx = UCase(Bldgx)
                        If Not UCase(Bldgx) = UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If
                        If dr("assetTag") = "" Then
                            MsgBox("No Asset Tag! You must install an asset tag before sampling this fixture " & vbCrLf & "CatalogID:" & vbCrLf & iTag.Text, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If
                        FixtureGet()
                        Exit Sub
                    End If
                End Using
            End Using

            ' Stage three treats the scan as an old catalog ID. A selection always replaces iTag
            ' with the fixture's current CatalogID first.
            sql = "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = @Tag;"

            Using database As New SQLCEDatabase

                Dim sqlCommand As SqlCeCommand
                sqlCommand = database.GetSqlCommand(sql)
                sqlCommand.Parameters.AddWithValue("@Tag", iTag.Text)

                Dim dr = database.ExecuteReader(sqlCommand)

                Using dr
                    If dr.Read Then
                        Dim Bldgx As String
                        Bldgx = dr("BuildingID")
                        Bldgx = UCase(Bldgx)
                        If Not UCase(Bldgx) = UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If
                        If dr("assetTag") <> "" Then
                            ' Answering No to the first prompt brings up a second, shorter prompt.
                            ' Yes to either one selects the fixture; No to both leaves nothing
                            ' selected.
                            If MsgBox("This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & dr("CatalogID") & "and assigned AssetTag #" & dr("assetTag") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                iTag.Text = dr("CatalogID")
                                FixtureGet()
                            ElseIf MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & dr("CatalogID") & " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                iTag.Text = dr("CatalogID")
                                FixtureGet()
                            End If
                        Else
                            ' An old catalog ID whose fixture has no asset tag is never selected;
                            ' the user is only told to tag it.
                            MsgBox("No Asset Tag! You must install an asset tag before sampling this fixture " & vbCrLf & "Old CatalogID:" & vbCrLf & iTag.Text, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                        End If
                        Exit Sub
                    End If
                End Using
            End Using

            ' Stage four builds a fixtureRef from the first four and last three characters of the
            ' scan. "ABCD123XYZ" gives "ABCDXYZ". Text shorter than seven characters overlaps, so
            ' "ABCDE" gives "ABCDCDE".
            sql = "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = @Ref;"

            Using database As New SQLCEDatabase

                Dim sqlCommand As SqlCeCommand
                sqlCommand = database.GetSqlCommand(sql)
                sqlCommand.Parameters.AddWithValue("@Ref", Strings.Left(iTag.Text, 4) & Strings.Right(iTag.Text, 3))

                Dim dr = database.ExecuteReader(sqlCommand)

                Using dr
                    If dr.Read Then
                        Dim Bldgx As String
                        Bldgx = dr("BuildingID")
                        Bldgx = UCase(Bldgx)
                        If Not UCase(Bldgx) = UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If
                        ' The same two-prompt pattern as stage three: Yes to either prompt swaps
                        ' iTag to the fixture's CatalogID and calls FixtureGet.
                        If dr("assetTag") <> "" Then
                            If MsgBox("This is not a known CatalogID for fixture" & dr("CatalogID") & vbCrLf & "This fixture has already beed assigned Tag #" & dr("assetTag") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                iTag.Text = dr("CatalogID")
                                FixtureGet()
                            ElseIf MsgBox("This is not a known CatalogID for fixture" & dr("CatalogID") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                iTag.Text = dr("CatalogID")
                                FixtureGet()
                            End If
                        Else
                            MsgBox("This is not a known CatalogID for this fixture and it has no asset tag." & vbCrLf & "CatID: " & dr("CatalogID") & vbCrLf & "Assign a tag before proceeding", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If

                        Exit Sub
                    Else
                        ' Reached only when none of the four queries returned a row. The message
                        ' shows the raw scanned text.
                        MsgBox("Unknown Barcode -" & vbCrLf & data, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                        Exit Sub
                    End If
                End Using
            End Using

        Catch ex As Exception

            ' Any failure during the lookups, such as a database error or a column value that
            ' cannot be converted to a string, ends up here. The scan is then dropped after the
            ' message.
            MsgBox("Error - The barcode could not be looked up." & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Errors while disposing the audio controller are ignored, so logging off still goes ahead if
    ''' the controller is already gone. Setting DialogResult on a modal form closes it and returns
    ''' OK to the caller.
    ''' </summary>
    Private Sub LogOffButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        Try
            MyAudioController.Dispose()
            MyAudioController = Nothing

        Catch ex As Exception

        End Try
        barcodeReaderOff()

        ' Just go back to the parent form
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click

        ' Clear stuff to start fresh
        clearButtonExecute()

    End Sub

    ''' <summary>
    ''' Setting SelectedIndex on Floor, FunctionalSpace and FixtureType raises their
    ''' SelectedIndexChanged handlers, and clearing iTag raises its TextChanged handler. A single
    ''' clear can therefore refill the grid several times, unless the guard flags in validateButtons
    ''' are set.
    ''' </summary>
    Private Sub clearButtonExecute()

        iTag.Text = ""
        Floor.Text = ""
        Floor.SelectedIndex = 0
        ' The blank text is overwritten straight away by item 0 when SelectedIndex is set on the
        ' next line.
        FunctionalSpace.Text = " "
        FunctionalSpace.SelectedIndex = 0
        FixtureType.Text = " "
        FixtureType.SelectedIndex = 0
        ClosestRoom.Text = " "
        ClosestRoom.SelectedIndex = 0
        FixtureNumber.Text = ""
        FixtureNumber.SelectedIndex = 0
        ' The catalog ID, old catalog ID and asset tag resets swallow errors, such as setting
        ' index 0 on an empty list, so the rest of the clear still runs.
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
    ''' Switches the grid between two layouts that share the same bottom edge: top 340 with height
    ''' 190, or top 98 with height 432; both end at 530. The button moves with the grid's top edge.
    ''' Any other Top value is treated as the expanded state and is reset to 340.
    ''' </summary>
    Private Sub MaxMinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxMinButton.Click

        If SampleDataGrid.Top = 340 Then
            SampleDataGrid.Top = 98
            MaxMinButton.Top = 98
            SampleDataGrid.Height = 432
        Else
            SampleDataGrid.Top = 340
            MaxMinButton.Top = 340
            SampleDataGrid.Height = 190
        End If

        Call ChangeGridView()

    End Sub

    Public Sub ChangeGridView()

        If ViewAll.Checked = True Or SampleDataGrid.Top = 300 Then
        End If

    End Sub
    ''' <summary>
    ''' Errors are ignored so logging off can finish even if the scanner is unavailable.
    ''' </summary>
    Private Sub barcodeReaderOff()

        Try
            Barcode_Login.EnableScanner = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The scanner is enabled before its actions are used. The Interleaved 2 of 5 decoder is
    ''' limited to lengths 2 to 55, and SetParameters is called last to apply those limits to the
    ''' reader. Any failure leaves the scanner in whatever state it reached, with no message.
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
    ''' Each scan writes iTag, so each scan also refreshes the grid through this handler.
    ''' </summary>
    Private Sub Tag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iTag.TextChanged
        validateButtons()
    End Sub

    ''' <summary>
    ''' Only a change of selection refreshes the grid; typing into the combo text does not raise
    ''' this event.
    ''' </summary>
    Private Sub FuctionalSpace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub Floor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        validateButtons()
    End Sub

    ''' <summary>
    ''' Refills only the sample grid. Unlike RefreshAfterUpdate, it leaves the lookup lists and the
    ''' combo texts untouched.
    ''' </summary>
    Private Sub validateButtons()

        ' While either flag is set, changes to the watched controls run no query. This lets code
        ' set several control values at once without issuing repeated fills.
        If initializing Then
            Exit Sub
        End If

        If doubleClickRunning Then
            Exit Sub
        End If


        ' Builds the filter values with the same blank-to-"0" and substring rules as
        ' RefreshAfterUpdate. If one copy changes, the other must change too.
        Dim FloorText As String = (If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text))
        Dim FunctionText As String = (If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Mid(FunctionalSpace.Text, 4)))
        Dim ClosestText As String = (If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Mid(ClosestRoom.Text, 9)))
        Dim TypeText As String = (If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text))
        Dim NumberText As String = (If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) & FixtureNumber.Text))
        Dim CatIDText As String = (If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text))
        Dim OldCatIDText As String = (If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text))
        Dim TagText As String = (If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text))
        Dim ReplacedFromText As String
        Dim ReplacedByText As String
        Dim DeviceType As String

        ReplacedFromText = IIf(ReplacedFrom.Checked = True, "Y", "N")
        ReplacedByText = IIf(ReplacedBy.Checked = True, "Y", "N")

        If AllScope.Checked = True Then
            DeviceType = "All"
        ElseIf ScopeOnly.Checked = True Then
            DeviceType = "Scope"
        Else : DeviceType = "OOS"
        End If

        ' This is the same nine-way query choice as in RefreshAfterUpdate, with an identical
        ' argument list.
        If ViewAll.Checked = True Then
            If DeviceType = "All" Then
                Me.SampleListGridTableAdapter.Fill(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
            ElseIf DeviceType = "Scope" Then
                Me.SampleListGridTableAdapter.FillScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
            Else
                Me.SampleListGridTableAdapter.FillOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
            End If
        Else
            If SampledOnly.Checked = True Then
                If DeviceType = "All" Then
                    Me.SampleListGridTableAdapter.FillFullAssetTag(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                ElseIf DeviceType = "Scope" Then
                    Me.SampleListGridTableAdapter.FillFullAssetTagScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                Else
                    Me.SampleListGridTableAdapter.FillFullAssetTagOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                End If
            Else
                If DeviceType = "All" Then
                    Me.SampleListGridTableAdapter.FillBlankAssetTag(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                ElseIf DeviceType = "Scope" Then
                    Me.SampleListGridTableAdapter.FillBlankAssetTagScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                Else
                    Me.SampleListGridTableAdapter.FillBlankAssetTagOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorText, FunctionText, ClosestText, TypeText, NumberText, OldCatIDText, TagText, ReplacedFromText, ReplacedByText)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fixture type changes refresh the grid in the same way as floor and functional space changes.
    ''' </summary>
    Private Sub Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        validateButtons()
    End Sub

End Class
