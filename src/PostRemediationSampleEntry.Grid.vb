' Prepares the sample entry form for the building stored in Settings under CurrentBLDG and loads
' the sample grid and its filter lookups for it. On load, rows with a blank FixtureRef are
' deleted, an audio device is chosen, and GetCurrentSurvey runs. GetCurrentSurvey reads the
' building name, re-adds one blank-FixtureRef row for the building, and then fills SampleListGrid
' through one of several table adapter queries chosen by the radio buttons. AddDataGridTableStyle1
' sets the grid's columns once the data is bound. The initializing flag stays set until every step
' has run, and GetCurrentSurvey does nothing while doubleClickRunning is True.
Imports Symbol.Barcode
Imports Symbol.Audio
Imports Symbol.StandardForms

Partial Public Class PostRemediationSampleEntry
    Inherits System.Windows.Forms.Form

    Private Sub SampleEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim query As Object
        ' Every building's blank-FixtureRef rows are removed here, and GetCurrentSurvey then adds
        ' one back for the current building only. Any database error is swallowed so the form
        ' still opens.
        Query = "DELETE FROM FixtureList WHERE FixtureRef = ''"

        Using db As New SQLCEDatabase
            Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(Query)
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception
            End Try
        End Using


        Try
            ' SelectDevice.Select picks from Device.AvailableDevices under the controller's title.
            ' An exception, or an AudioType that is neither listed case, leaves MyAudioController
            ' as it was.
            Dim tempdefaultAudioDevice As Device = CType(SelectDevice.Select(Controller.Title, Device.AvailableDevices), Device)
            Select Case tempdefaultAudioDevice.AudioType
                Case AudioType.StandardAudio
                    MyAudioController = New StandardAudio(tempdefaultAudioDevice)

                Case AudioType.SimulatedAudio
                    MyAudioController = New SimulatedAudio(tempdefaultAudioDevice)
            End Select
        Catch ex As System.Exception
        End Try


        ' The grid and lookups are filled before the Clear handler runs, which gets the load
        ' event's own sender and arguments.
        GetCurrentSurvey()
        ClearButton_Click(sender, e)

        ChangeGridView()


        ' The table style is built after the first fill, and its mapping name is read from the
        ' binding source at that point.
        AddDataGridTableStyle1()

        Me.NewButton.Enabled = True
        Call barcodeReaderOn()
        ' The flag is cleared only after the grid, lookups, style and barcode reader are all set
        ' up, and before the button states are worked out.
        initializing = False

        validateButtons()
        refreshDeleteButton()

    End Sub

    ''' <summary>
    ''' Builds one table style with twelve text columns, shown left to right in the order they are
    ''' added, with widths in pixels. Each MappingName must match a column of the bound
    ''' SampleListGrid table.
    ''' </summary>
    Private Sub AddDataGridTableStyle1()
        Dim TableStyle As New DataGridTableStyle
        ' This must match the name of the bound list exactly (the table's, SampleListGrid, on .NET,
        ' while Mono names a BindingSource's list after its item type), or the grid ignores the
        ' style and shows its default columns.
        TableStyle.MappingName = SampleListGridBindingSource.GetListName(Nothing)

        Dim StatusColumn As New DataGridTextBoxColumn
        Dim CatalogIDColumn As New DataGridTextBoxColumn
        CatalogIDColumn.MappingName = "CatalogID"
        CatalogIDColumn.HeaderText = "CatalogID"
        CatalogIDColumn.Width = 300
        TableStyle.GridColumnStyles.Add(CatalogIDColumn)

        Dim FloorColumn As New DataGridTextBoxColumn
        FloorColumn.MappingName = "Floor"
        FloorColumn.HeaderText = "Flr"
        FloorColumn.Width = 40
        TableStyle.GridColumnStyles.Add(FloorColumn)

        Dim ClosetRoomColumn As New DataGridTextBoxColumn
        ClosetRoomColumn.MappingName = "ClosetRoom"
        ClosetRoomColumn.HeaderText = "Cl/Rm."
        ClosetRoomColumn.Width = 100
        TableStyle.GridColumnStyles.Add(ClosetRoomColumn)

        Dim FunctionSpaceColumn As New DataGridTextBoxColumn
        FunctionSpaceColumn.MappingName = "FunctionSpace"
        FunctionSpaceColumn.HeaderText = "F/Space"
        FunctionSpaceColumn.Width = 220
        TableStyle.GridColumnStyles.Add(FunctionSpaceColumn)

        Dim FixtureRefColumn As New DataGridTextBoxColumn
        FixtureRefColumn.MappingName = "FixtureRef"
        FixtureRefColumn.HeaderText = "F/Ref"
        FixtureRefColumn.Width = 100
        TableStyle.GridColumnStyles.Add(FixtureRefColumn)

        Dim OldCatalogIDColumn As New DataGridTextBoxColumn
        OldCatalogIDColumn.MappingName = "OldCatalogID"
        OldCatalogIDColumn.HeaderText = "OldCatID"
        OldCatalogIDColumn.Width = 300
        TableStyle.GridColumnStyles.Add(OldCatalogIDColumn)

        Dim AssetTagColumn As New DataGridTextBoxColumn
        AssetTagColumn.MappingName = "AssetTag"
        AssetTagColumn.HeaderText = "A/Tag"
        AssetTagColumn.Width = 120
        TableStyle.GridColumnStyles.Add(AssetTagColumn)

        Dim SampleIDColumn As New DataGridTextBoxColumn
        ' The header reads SampleID, but the data comes from the WELDALIASampleID column, so
        ' search by mapping name when tracing this field.
        SampleIDColumn.MappingName = "WELDALIASampleID"
        SampleIDColumn.HeaderText = "SampleID"
        SampleIDColumn.Width = 120
        TableStyle.GridColumnStyles.Add(SampleIDColumn)

        Dim SampleSequenceNumberColumn As New DataGridTextBoxColumn
        SampleSequenceNumberColumn.MappingName = "SampleSequenceNumber"
        SampleSequenceNumberColumn.HeaderText = "Sequence"
        SampleSequenceNumberColumn.Width = 120
        TableStyle.GridColumnStyles.Add(SampleSequenceNumberColumn)

        Dim SampleTypeColumn As New DataGridTextBoxColumn
        SampleTypeColumn.MappingName = "SampleType"
        SampleTypeColumn.HeaderText = "Type"
        SampleTypeColumn.Width = 120
        TableStyle.GridColumnStyles.Add(SampleTypeColumn)

        Dim ReplacedFromColumn As New DataGridTextBoxColumn
        ReplacedFromColumn.MappingName = "ReplacedFrom"
        ReplacedFromColumn.HeaderText = "Replaced From"
        ReplacedFromColumn.Width = 300
        TableStyle.GridColumnStyles.Add(ReplacedFromColumn)

        Dim ReplacedByColumn As New DataGridTextBoxColumn
        ReplacedByColumn.MappingName = "ReplacedBy"
        ReplacedByColumn.HeaderText = "Replaced By"
        ReplacedByColumn.Width = 300
        TableStyle.GridColumnStyles.Add(ReplacedByColumn)


        ' A style is added each time this runs, so it is called once, from the Load handler.
        SampleDataGrid.TableStyles.Add(TableStyle)

        StatusColumn.Dispose()
    End Sub

    ''' <summary>
    ''' Reloads the current building's name, grid rows and lookup lists from the form's filter
    ''' controls. It returns at once, changing nothing, while doubleClickRunning is True.
    ''' </summary>
    Private Sub GetCurrentSurvey()
        Dim query As String
        If doubleClickRunning = True Then
            Exit Sub
        End If
        ' The building code always comes from Settings, so any value typed into CurrentBLDG is
        ' replaced before each query.
        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")
        query = "select BNAME from ActiveBuildings where BLDG = @BLDG;"
        Using db As New SQLCEDatabase
            Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(query)
            cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
            Dim dr As SqlServerCe.SqlCeDataReader
            dr = db.ExecuteReader(cmd)
            Using dr
                ' Only the first matching row is used. If the building has no ActiveBuildings row,
                ' BUILDINGNAME keeps its old text.
                While dr.Read()
                    BUILDINGNAME.Text = If(IsDBNull(dr("BNAME")), "", dr("BNAME"))
                    Exit While
                End While ' Read
            End Using ' using drop
        End Using 'using drop

        ' This check makes sure the building has exactly one blank-FixtureRef row after this block
        ' runs. After Load's delete, the insert below always runs on startup.
        query = "select BuildingID from FixtureList where BuildingID = @BLDG AND FixtureRef = '';"
        Using db As New SQLCEDatabase
            Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(query)
            cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
            Dim dr As SqlServerCe.SqlCeDataReader
            dr = db.ExecuteReader(cmd)
            Using dr
                If dr.Read() = False Then
                    query = "INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag) " & _
                           " VALUES (@BLDG, '', '', '', '', '', '', '', '', '', '')"
                    ' A second connection does the insert while the first connection's reader is
                    ' still open.
                    Using db6 As New SQLCEDatabase
                        Dim cmd6 As SqlServerCe.SqlCeCommand = db6.GetSqlCommand(query)
                        cmd6.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
                        Try
                            db6.ExecuteNonQuery(cmd6)
                        Catch ex As Exception

                        End Try
                    End Using 'using drop
                End If
            End Using ' using drop
        End Using 'using drop


        'Get filter values and save to local variables for passing as query parameters
        Dim FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, CatIDValue, OldCatValue, AssetTagValue, AuditType, ReplacedFromValue, ReplacedByValue As String
        Dim FloorText, FunctionSpaceText, ClosetRoomText, FixtureTypeText, FixtureNumberText, CatIDText, OldCatText, AssetTagText As String
        ' Whitespace-only filters become the string "0", which every Fill query below receives in
        ' place of a value. Non-blank text is passed untrimmed, so " 2" stays " 2".
        FloorValue = If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text)
        ' Mid from position 4 drops the first three characters, so "AB-Kitchen" is sent as
        ' "Kitchen".
        FunctionSpaceValue = If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Mid(FunctionalSpace.Text, 4))
        ' Mid from position 9 drops the first eight characters, so "ABCDEFGHRm101" is sent as
        ' "Rm101".
        ClosetRoomValue = If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Mid(ClosestRoom.Text, 9))
        FixtureTypeValue = If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text)
        ' The fixture number is prefixed with the trimmed building code. For example, building
        ' "B12 " and number "7" give "B127".
        FixtureNumberValue = If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) & FixtureNumber.Text)
        CatIDValue = If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text)
        OldCatValue = If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text)
        AssetTagValue = If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text)

        FloorText = Floor.Text
        FunctionSpaceText = FunctionalSpace.Text
        ClosetRoomText = ClosestRoom.Text
        FixtureTypeText = FixtureType.Text
        FixtureNumberText = FixtureNumber.Text
        CatIDText = CatID.Text
        OldCatText = OldCatID.Text
        AssetTagText = AssetTag.Text
        ' Because AuditType is set to "All" just above, each radio branch below calls its All
        ' query rather than its Scope or OOS variant.
        AuditType = "All"
        ' Checked boxes send "Y" and unchecked boxes send "N".
        ReplacedFromValue = IIf(ReplacedFrom.Checked = True, "Y", "N")
        ReplacedByValue = IIf(ReplacedBy.Checked = True, "Y", "N")
        ' ViewAll selects the Fill queries and SampledOnly selects the FillFullAssetTag queries;
        ' any other selection falls through to the FillBlankAssetTag queries. All of them take the
        ' same eleven arguments in the same order.
        If ViewAll.Checked = True Then
            If AuditType = "All" Then
                SampleListGridTableAdapter.Fill(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            ElseIf AuditType = "Scope" Then
                SampleListGridTableAdapter.FillScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            Else
                SampleListGridTableAdapter.FillOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            End If
        ElseIf SampledOnly.Checked = True Then
            If AuditType = "All" Then
                SampleListGridTableAdapter.FillFullAssetTag(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            ElseIf AuditType = "Scope" Then
                SampleListGridTableAdapter.FillFullAssetTagScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            Else
                SampleListGridTableAdapter.FillFullAssetTagOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            End If
        Else
            If AuditType = "All" Then
                SampleListGridTableAdapter.FillBlankAssetTag(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            ElseIf AuditType = "Scope" Then
                SampleListGridTableAdapter.FillBlankAssetTagScope(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            Else
                SampleListGridTableAdapter.FillBlankAssetTagOOS(DeviceLeadWaterDataSet.SampleListGrid, CurrentBLDG.Text, FloorValue, FunctionSpaceValue, ClosetRoomValue, FixtureTypeValue, FixtureNumberValue, OldCatValue, AssetTagValue, ReplacedFromValue, ReplacedByValue)
            End If
        End If

        ' The lookup lists are filtered only by building, not by the values above, so every choice
        ' for the building stays available.
        ClosestRoomLookupTableAdapter.Fill(DeviceLeadWaterDataSet.ClosestRoomLookup, CurrentBLDG.Text)
        FixtureTypeLookupTableAdapter.Fill(DeviceLeadWaterDataSet.FixtureTypeLookup, CurrentBLDG.Text)
        FSpaceLookupTableAdapter.Fill(DeviceLeadWaterDataSet.FSpaceLookup, CurrentBLDG.Text)
        FloorLookupTableAdapter.Fill(DeviceLeadWaterDataSet.FloorLookup, CurrentBLDG.Text)
        FixtureNumberLookupTableAdapter.Fill(DeviceLeadWaterDataSet.FixtureNumberLookup, CurrentBLDG.Text)
        CatalogIDLookupTableAdapter.Fill(DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        OldCatalogIDLookupTableAdapter.Fill(DeviceLeadWaterDataSet.OldCatalogIDLookup, CurrentBLDG.Text)
        AssetTagLookupTableAdapter.Fill(DeviceLeadWaterDataSet.AssetTagLookup, CurrentBLDG.Text)

        ' Runs after the grid is refilled, so it sees the new rows. Load calls it again after
        ' validateButtons.
        refreshDeleteButton()
    End Sub

End Class
