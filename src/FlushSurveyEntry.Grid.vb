' Loads and shows one building's fixture survey on a handheld form. On load it deletes every
' FixtureList row with an empty FixtureRef, lets the user pick an audio device, then calls
' GetCurrentSurvey, which puts back one blank seed row for the current building and fills the grid
' and lookup tables. AddDataGridTableStyle1 then sets which grid columns show. RefreshAfterUpdate
' refills the same tables, filtering the grid by the entry fields and the chosen view. It then
' restores the field text it saved before the refills.
Imports System.Data.SqlServerCe
Imports Symbol.Audio

Partial Public Class FlushSurveyEntry
    Inherits System.Windows.Forms.Form

    Private Sub SurveyEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Need to cleanup bad FixtureList records ie bad or empty fixtureref put in for a previous build. 
        Dim q As String = "DELETE FROM FixtureList WHERE FixtureRef = ''"

        ' The Using block disposes the database wrapper at End Using, even when the delete throws.
        Using db As SQLCEDatabase = New SQLCEDatabase()

            Dim cmd As SqlCeCommand = db.GetSqlCommand(q)
            ' A failed cleanup is swallowed so loading still goes on.
            Try
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception
            End Try
        End Using

        ' audio startup
        Try
            ' The Catch below handles a device list or selection that throws, or a Nothing result
            ' whose AudioType read throws; MyAudioController then stays as it was.
            Dim audioDevice As Symbol.Audio.Device = CType(Symbol.StandardForms.SelectDevice.Select(Symbol.Audio.Controller.Title, Symbol.Audio.Device.AvailableDevices), Symbol.Audio.Device)
            ' Any other AudioType leaves MyAudioController unassigned.
            Select Case audioDevice.AudioType
                Case AudioType.Standard
                    MyAudioController = New StandardAudio(audioDevice)
                Case AudioType.Simulated
                    MyAudioController = New SimulatedAudio(audioDevice)

            End Select

        Catch ex As Exception

        End Try

        ' This must run after the cleanup delete above, because it re-inserts the one blank seed
        ' row that the delete removes.
        GetCurrentSurvey()

        ClearButton_Click(sender, e)

        ChangeGridView()
        AddDataGridTableStyle1()
        NewButton.Enabled = True

        barcodeReaderOn()

        ' Cleared only after the data, grid style and scanner are set up, so code reading
        ' initializing sees True through all the steps above.
        initializing = False

        validateButtons()

        refreshDeleteButton()

    End Sub

    ''' <summary>
    ''' Builds the grid's single table style. Columns appear in the order they are added, and once
    ''' the style applies, dataset columns without a column style here are not shown.
    ''' </summary>
    Private Sub AddDataGridTableStyle1()
        ' Add a DataGridTableStyle.
        Dim ts1 As New System.Windows.Forms.DataGridTableStyle()
        ' The style applies only while this name matches the name of the list the grid shows (the data
        ' table's, FixtureListGrid, on .NET, while Mono names a BindingSource's list after its item type).
        ' Each column's MappingName must match a column name exactly, as with "ClosetRoom".
        ts1.MappingName = FixtureListGridBindingSource.GetListName(Nothing)

        Dim colFloor As New DataGridTextBoxColumn()

        Dim colCatalogID As New DataGridTextBoxColumn()
        ' Widths are in pixels; the wide ID columns will likely need horizontal scrolling on a
        ' small screen.
        colCatalogID.MappingName = "CatalogID"
        colCatalogID.HeaderText = "CatalogID"
        colCatalogID.Width = 300
        ts1.GridColumnStyles.Add(colCatalogID)


        Dim colFloor1 As New DataGridTextBoxColumn()
        colFloor1.MappingName = "Floor"
        colFloor1.HeaderText = "Flr"
        colFloor1.Width = 40
        ' Add the DataGridColumnStyle to the DataGridTableStyle.
        ts1.GridColumnStyles.Add(colFloor1)


        Dim colClosestRoom As New DataGridTextBoxColumn()
        colClosestRoom.MappingName = "ClosetRoom"
        colClosestRoom.HeaderText = "Cl/Rm."
        colClosestRoom.Width = 100
        ts1.GridColumnStyles.Add(colClosestRoom)

        Dim colFunctionalSpace As New DataGridTextBoxColumn()
        colFunctionalSpace.MappingName = "FunctionSpace"
        colFunctionalSpace.HeaderText = "F/Space"
        colFunctionalSpace.Width = 220
        ts1.GridColumnStyles.Add(colFunctionalSpace)


        Dim colFixtureRef As New DataGridTextBoxColumn()
        colFixtureRef.MappingName = "FixtureRef"
        colFixtureRef.HeaderText = "F/Ref"
        colFixtureRef.Width = 100
        ts1.GridColumnStyles.Add(colFixtureRef)


        Dim colCatID As New DataGridTextBoxColumn()
        colCatID.MappingName = "OldCatalogID"
        colCatID.HeaderText = "OldCatID"
        colCatID.Width = 300
        ts1.GridColumnStyles.Add(colCatID)

        'AssetTag
        Dim colAssetTag As New DataGridTextBoxColumn()
        colAssetTag.MappingName = "AssetTag"
        colAssetTag.HeaderText = "A/Tag"
        colAssetTag.Width = 120
        ts1.GridColumnStyles.Add(colAssetTag)


        Dim colReplacedFrom As New DataGridTextBoxColumn()
        colReplacedFrom.MappingName = "ReplacedFrom"
        colReplacedFrom.HeaderText = "Replaced From"
        colReplacedFrom.Width = 300
        ts1.GridColumnStyles.Add(colReplacedFrom)

        Dim colReplacedBy As New DataGridTextBoxColumn()
        colReplacedBy.MappingName = "ReplacedBy"
        colReplacedBy.HeaderText = "Replaced By"
        colReplacedBy.Width = 300
        ts1.GridColumnStyles.Add(colReplacedBy)

        ' Add the DataGridTableStyle to the DataGrid.
        SurveyDataGrid.TableStyles.Add(ts1)
        colFloor.Dispose()

    End Sub

    ''' <summary>
    ''' Reads the current building from settings, shows its name, makes sure a blank seed row
    ''' exists, and loads the grid unfiltered plus every lookup table for that building.
    ''' </summary>
    Private Sub GetCurrentSurvey()

        ' While a double-click handler is running, the whole reload is skipped, so fields and grid
        ' keep their current state.
        If doubleClickRunning Then
            Exit Sub
        End If


        ' Every query and Fill below keys on this text, so the settings value decides which
        ' building is loaded.
        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")

        Dim q As String = "select BNAME from ActiveBuildings where BLDG = @BLDG;"
        Using db As SQLCEDatabase = New SQLCEDatabase()

            Dim cmd As SqlCeCommand = db.GetSqlCommand(q)
            cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
            Using reader As SqlCeDataReader = db.ExecuteReader(cmd)
                If reader.Read Then
                    ' A null name shows as empty. If no row matches, BUILDINGNAME keeps whatever
                    ' text it had before.
                    BUILDINGNAME.Text = If(IsDBNull(reader("BNAME")), "", reader("BNAME"))
                End If

            End Using

        End Using

        'The next statement seeds the data tables with a blank so as to be able to initialize a new LeadWater survey
        q = "select BuildingID from FixtureList where BuildingID = @BLDG AND FixtureRef = '';"
        Using db As SQLCEDatabase = New SQLCEDatabase()

            Dim cmd As SqlCeCommand = db.GetSqlCommand(q)
            cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
            Using reader As SqlCeDataReader = db.ExecuteReader(cmd)

                ' Inserts only when no blank-FixtureRef row exists for this building, so repeated
                ' calls add at most one seed row.
                If Not reader.Read Then
                    q = "INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag) " & _
                         " VALUES (@BLDG, '', '', '', '', '', '', '', '', '', '')"

                    ' A second database object runs the insert while the first one's reader is
                    ' still open.
                    Using db2 As SQLCEDatabase = New SQLCEDatabase()

                        Dim cmd2 As SqlCeCommand = db2.GetSqlCommand(q)
                        cmd2.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)

                        ' A failed seed insert is ignored, so the grid may then load without a
                        ' blank row.
                        Try
                            db2.ExecuteNonQuery(cmd2)
                        Catch ex As Exception
                        End Try

                    End Using

                End If

            End Using

        End Using


        ' "0" for each of the seven field filters and "N" for both replaced flags match what
        ' RefreshAfterUpdate sends for empty fields and unchecked boxes. This call is therefore
        ' its ViewAll case with nothing entered.
        FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, "0", "0", "0", "0", "0", "0", "0", "N", "N")
        ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, CurrentBLDG.Text)
        FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, CurrentBLDG.Text)
        FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, CurrentBLDG.Text)
        FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, CurrentBLDG.Text)
        FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, CurrentBLDG.Text)
        CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, CurrentBLDG.Text)
        AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, CurrentBLDG.Text)

        ' Run after the Fill so the delete button reflects the rows just loaded.
        refreshDeleteButton()



    End Sub

    ''' <summary>
    ''' Re-queries the grid using the entry fields as filters, reloads the lookups, then puts the
    ''' typed field text back.
    ''' </summary>
    Private Sub RefreshAfterUpdate()


        Dim SaveFloor As String
        Dim SaveFunctionalSpace As String
        Dim SaveClosestRoom As String
        Dim SaveFixtureType As String
        Dim SaveFixtureNumber As String
        Dim SaveCatID As String
        Dim SaveOldCatID As String
        Dim SaveAssetTag As String
        Dim vReplacedFrom As String
        Dim vReplacedBy As String

        ' Text that is empty or only spaces becomes "0", the no-filter value. Other text passes
        ' through untrimmed.
        Dim vFloor As String = If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text)
        ' Mid from position 4 drops the first three characters; for example, "12 Lab" sends "Lab".
        Dim vFunctionSpace As String = If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Mid(FunctionalSpace.Text, 4))
        ' Mid from position 9 drops the first eight characters before the value is used as a
        ' filter.
        Dim vClosestRoom As String = If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Mid(ClosestRoom.Text, 9))
        Dim vFixtureType As String = If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text)
        ' The number is prefixed with the trimmed building code; for example, building "B12 " and
        ' number "7" send "B127".
        Dim vFixtureNumber As String = If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) & FixtureNumber.Text)
        Dim vCatID As String = If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text)
        Dim vOldCatID As String = If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text)
        Dim vAssetTagId As String = If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text)

        ' The raw text, untrimmed and unprefixed, is kept so each field shows exactly what the
        ' user had after the refills below.
        SaveFloor = Floor.Text
        SaveFunctionalSpace = FunctionalSpace.Text
        SaveClosestRoom = ClosestRoom.Text
        SaveFixtureType = FixtureType.Text
        SaveFixtureNumber = FixtureNumber.Text
        SaveCatID = CatID.Text
        SaveOldCatID = OldCatID.Text
        SaveAssetTag = AssetTag.Text

        ' IIf evaluates both branches and returns Object, so CStr turns the "Y"/"N" result back
        ' into a String.
        vReplacedFrom = CStr(IIf(ReplacedFrom.Checked = True, "Y", "N"))
        vReplacedBy = CStr(IIf(ReplacedBy.Checked = True, "Y", "N"))

        ' ViewAll, then TaggedOnly, is checked in that order; any other state uses the unverified
        ' query. All three queries take the same ten arguments.
        If ViewAll.Checked = True Then
            FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, vFloor, vFunctionSpace, vClosestRoom, vFixtureType, vFixtureNumber, vOldCatID, vAssetTagId, vReplacedFrom, vReplacedBy)
        ElseIf TaggedOnly.Checked = True Then
            FixtureListGridTableAdapter.FillWalkThroughVerified(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, vFloor, vFunctionSpace, vClosestRoom, vFixtureType, vFixtureNumber, vOldCatID, vAssetTagId, vReplacedFrom, vReplacedBy)
        Else
            FixtureListGridTableAdapter.FillWalkThoughUnverified(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, vFloor, vFunctionSpace, vClosestRoom, vFixtureType, vFixtureNumber, vOldCatID, vAssetTagId, vReplacedFrom, vReplacedBy)
        End If

        ' The lookup tables are always reloaded for the whole building, whatever the grid filters
        ' or view are.
        ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, CurrentBLDG.Text)
        FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, CurrentBLDG.Text)
        FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, CurrentBLDG.Text)
        FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, CurrentBLDG.Text)
        FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, CurrentBLDG.Text)
        CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, CurrentBLDG.Text)
        AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, CurrentBLDG.Text)

        ' Restored in the same order as saved, overwriting whatever the refills left in these
        ' controls.
        Floor.Text = SaveFloor
        FunctionalSpace.Text = SaveFunctionalSpace
        ClosestRoom.Text = SaveClosestRoom
        FixtureType.Text = SaveFixtureType
        FixtureNumber.Text = SaveFixtureNumber
        CatID.Text = SaveCatID
        OldCatID.Text = SaveOldCatID
        AssetTag.Text = SaveAssetTag


    End Sub

End Class
