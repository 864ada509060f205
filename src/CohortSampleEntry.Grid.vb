' Loads the sample-entry form for the building code stored in settings. It fills the sample grid
' and lookup lists from the local SQL Server CE database. On load, the form deletes
' blank-reference fixture rows, picks an audio controller, refreshes data through GetCurrentSurvey
' and then sets the grid's column styles. GetCurrentSurvey re-adds a blank-reference row for the
' current building when none exists. It reads the filter boxes, scope radios and replaced check
' boxes on every call, and does nothing while doubleClickRunning is set.
Imports System.Text
Imports System.Data.SqlServerCe
Imports HandHeldProducts.Embedded.SignatureUserControl
Imports Symbol.Barcode
Imports Symbol.Audio
Imports Symbol.StandardForms


Partial Public Class CohortSampleEntry
    Inherits System.Windows.Forms.Form

    Private Sub SampleEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Removes every row with an empty FixtureRef for all buildings; GetCurrentSurvey, called
        ' below, re-inserts one only for the current building. Errors from the delete are ignored,
        ' so loading goes on even if it fails.
        Dim SqlToExecute As Object = "DELETE FROM FixtureList WHERE FixtureRef = ''"
        Using myDB As New SQLCEDatabase
            Dim cmd As SqlCeCommand = myDB.GetSqlCommand(SqlToExecute)
            Try
                myDB.ExecuteNonQuery(cmd)
            Catch ex As Exception
            End Try
        End Using


        Try
            ' Any exception while choosing a device is swallowed, and an audio type other than
            ' Standard or Simulated leaves MyAudioController as it was, so later code cannot count
            ' on it being set here.
            Dim device As Symbol.Audio.Device = SelectDevice.Select(Symbol.Audio.Controller.Title, Symbol.Audio.Device.AvailableDevices)
            Select Case device.AudioType
                Case Symbol.Audio.AudioType.Standard
                    MyAudioController = New Symbol.Audio.StandardAudio(device)
                Case Symbol.Audio.AudioType.Simulated
                    MyAudioController = New Symbol.Audio.SimulatedAudio(device)
                Case Else

            End Select
        Catch ex As Exception

        End Try
        ' The grid is filled before ClearButton_Click runs, so this first query uses whatever the
        ' filter boxes hold at load.
        GetCurrentSurvey()
        Call ClearButton_Click(sender, e)
        ChangeGridView()
        AddDataGridTableStyle1()
        Me.NewButton.Enabled = True

        ' initializing is cleared only after the scanner is started and every setup call above has
        ' run.
        barcodeReaderOn()
        initializing = False
        validateButtons()
        refreshDeleteButton()

    End Sub
    ''' <summary>
    ''' Builds one table style for the sample grid; columns appear in the order they are added here,
    ''' each with a fixed width in pixels.
    ''' </summary>
    Private Sub AddDataGridTableStyle1()
        Dim ts1 As New DataGridTableStyle
        ' This must equal the name of the list the grid shows (the DataTable's, SampleListGrid, on
        ' .NET, while Mono names a BindingSource's list after its item type), and each column
        ' MappingName must equal a SampleListGrid column. A name that does not match is not applied
        ' to the grid.
        ts1.MappingName = SampleListGridBindingSource.GetListName(Nothing)
        Dim guidCol As New DataGridTextBoxColumn

        Dim catalogIDCOL As New DataGridTextBoxColumn
        With catalogIDCOL
            .MappingName = "CatalogID"
            .HeaderText = "CatalogID"
            .Width = 300

        End With
        ts1.GridColumnStyles.Add(catalogIDCOL)


        Dim floorCOL As New DataGridTextBoxColumn
        With floorCOL
            .MappingName = "Floor"
            .HeaderText = "Flr"
            .Width = 40

        End With
        ts1.GridColumnStyles.Add(floorCOL)


        Dim closetroomCOL As New DataGridTextBoxColumn
        With closetroomCOL
            .MappingName = "ClosetRoom"
            .HeaderText = "Cl/Rm."
            .Width = 100

        End With
        ts1.GridColumnStyles.Add(closetroomCOL)


        Dim functionSpaceCOL As New DataGridTextBoxColumn
        With functionSpaceCOL
            .MappingName = "FunctionSpace"
            .HeaderText = "F/Space"
            .Width = 220

        End With
        ts1.GridColumnStyles.Add(functionSpaceCOL)

        Dim fixtureRefCol As New DataGridTextBoxColumn
        With fixtureRefCol
            .MappingName = "FixtureRef"
            .HeaderText = "F/Ref"
            .Width = 100

        End With
        ts1.GridColumnStyles.Add(fixtureRefCol)

        Dim OldCatalogIDCOL As New DataGridTextBoxColumn
        With OldCatalogIDCOL
            .MappingName = "OldCatalogID"
            .HeaderText = "OldCatID"
            .Width = 300


        End With
        ts1.GridColumnStyles.Add(OldCatalogIDCOL)

        Dim AssetTagCol As New DataGridTextBoxColumn
        With AssetTagCol
            .MappingName = "AssetTag"
            .HeaderText = "A/Tag"
            .Width = 120
        End With
        ts1.GridColumnStyles.Add(AssetTagCol)


        Dim SampleIDColumn As New DataGridTextBoxColumn
        With SampleIDColumn
            ' The mapping is WELDALIASampleID while the header shows SampleID; only the mapping
            ' has to match the SampleListGrid column.
            .MappingName = "WELDALIASampleID"
            .HeaderText = "SampleID"
            .Width = 120
        End With
        ts1.GridColumnStyles.Add(SampleIDColumn)

        Dim SampleSequenceNumberColumn As New DataGridTextBoxColumn
        With SampleSequenceNumberColumn
            .MappingName = "SampleSequenceNumber"
            .HeaderText = "Sequence"
            .Width = 120
        End With
        ts1.GridColumnStyles.Add(SampleSequenceNumberColumn)

        Dim SampleTypeCol As New DataGridTextBoxColumn
        With SampleTypeCol
            .MappingName = "SampleType"
            .HeaderText = "Type"
            .Width = 120
        End With
        ts1.GridColumnStyles.Add(SampleTypeCol)


        Dim ReplacedFromCol As New DataGridTextBoxColumn
        With ReplacedFromCol
            .MappingName = "ReplacedFrom"
            .HeaderText = "Replaced From"
            .Width = 300
        End With
        ts1.GridColumnStyles.Add(ReplacedFromCol)


        Dim ReplacedByCol As New DataGridTextBoxColumn
        With ReplacedByCol
            .MappingName = "ReplacedBy"
            .HeaderText = "Replaced By"
            .Width = 300
        End With
        ts1.GridColumnStyles.Add(ReplacedByCol)

        ' Adding the style to TableStyles is what applies it, and once a matching style is in
        ' place the grid shows only the columns styled above.
        SampleDataGrid.TableStyles.Add(ts1)

        guidCol.Dispose()
    End Sub

    ''' <summary>
    ''' Reloads the grid and every lookup list for the building code saved under CurrentBLDG,
    ''' filtered by the form's current field values; it returns at once while doubleClickRunning is
    ''' set.
    ''' </summary>
    Private Sub GetCurrentSurvey()
        If doubleClickRunning Then
            Exit Sub
        End If

        Me.CurrentBLDG.Text = [Global].Settings.GetString("CurrentBLDG")

        Dim strSql As String = "select BNAME from ActiveBuildings where BLDG = @BLDG;"
        Using myDB As New SQLCEDatabase
            Dim cmd As SqlCeCommand = myDB.GetSqlCommand(strSql)
            cmd.Parameters.AddWithValue("@BLDG", Me.CurrentBLDG.Text)
            Using DR As SqlCeDataReader = myDB.ExecuteReader(cmd)

                ' If the building code has no ActiveBuildings row, BUILDINGNAME keeps its previous
                ' text; a NULL name is shown as empty.
                If DR.Read Then
                    Me.BUILDINGNAME.Text = If(IsDBNull(DR!BNAME), "", DR!BNAME)
                End If
            End Using
        End Using

        ' Ensures the current building has one row whose FixtureRef and other columns are empty;
        ' the insert runs only when this select finds none, so repeated calls add at most one, and
        ' insert errors are ignored.
        strSql = "select BuildingID from FixtureList where BuildingID = @BLDG AND FixtureRef = '';"
        Using myDB As New SQLCEDatabase
            Dim cmd As SqlCeCommand = myDB.GetSqlCommand(strSql)
            cmd.Parameters.AddWithValue("@BLDG", Me.CurrentBLDG.Text)
            Using DR As SqlCeDataReader = myDB.ExecuteReader(cmd)
                If DR.Read Then
                Else
                    strSql = "INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, " +
                            "CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag) "
                    strSql += " VALUES (@BLDG, '', '', '', '', '', '', '', '', '', '')"
                    ' A second connection is opened for the insert while the reader on the first
                    ' one is still open.
                    Using myDBinsert As New SQLCEDatabase
                        Dim cmdinsert As SqlCeCommand = myDBinsert.GetSqlCommand(strSql)
                        cmdinsert.Parameters.AddWithValue("@BLDG", Me.CurrentBLDG.Text)
                        Try
                            myDBinsert.ExecuteNonQuery(cmdinsert)
                        Catch ex As Exception
                        End Try
                    End Using
                End If
            End Using
        End Using

        ' Each filter value becomes "0" when its box is blank or only spaces; otherwise the
        ' untrimmed text is passed, since the trim serves only the blank test.
        Dim Floor As String = If(LTrim(RTrim(Me.Floor.Text)) = "", "0", Me.Floor.Text)

        ' Mid from position 4 drops the first three characters, so "ABCxyz" gives "xyz"; a
        ' non-blank text of three characters or fewer gives an empty string.
        Dim FunctionSpace As String = If(LTrim(RTrim(Me.FunctionalSpace.Text)) = "", "0",
            Mid(Me.FunctionalSpace.Text, 4))

        ' Drops the first eight characters in the same way, so "12345678R1" gives "R1".
        Dim ClosetRoom As String = If(LTrim(RTrim(Me.ClosestRoom.Text)) = "", "0",
                Mid(Me.ClosestRoom.Text, 9))

        Dim FixtureType As String = If(LTrim(RTrim(Me.FixtureType.Text)) = "", "0",
                Me.FixtureType.Text)

        ' Prefixes the trimmed building code, so building " B7 " with fixture number "015" gives
        ' "B7015".
        Dim FixtureNum As String = If(LTrim(RTrim(Me.FixtureNumber.Text)) = "", "0",
                     LTrim(RTrim(Me.CurrentBLDG.Text)) & Me.FixtureNumber.Text)
        Dim CatID As String = If(LTrim(RTrim(Me.CatID.Text)) = "", "0", Me.CatID.Text)

        Dim OldCatID As String = If(LTrim(RTrim(Me.OldCatID.Text)) = "", "0",
                                       Me.OldCatID.Text)

        Dim AssetTag As String = If(LTrim(RTrim(Me.AssetTag.Text)) = "", "0",
                                       Me.AssetTag.Text)

        Dim fnwFloor As String
        Dim fnwFunctionSpace As String
        Dim fnwCloessetRoom As String
        Dim fnwFixtureType As String
        Dim fnwFixtureNum As String
        Dim fnwCatID As String
        Dim fnwOldCatID As String
        Dim fnwAssetTag As String

        fnwFloor = Me.Floor.Text
        fnwFunctionSpace = Me.FunctionalSpace.Text
        fnwCloessetRoom = Me.ClosestRoom.Text
        fnwFixtureType = Me.FixtureType.Text
        fnwFixtureNum = Me.FixtureNumber.Text
        fnwCatID = Me.CatID.Text
        fnwOldCatID = Me.OldCatID.Text
        fnwAssetTag = Me.AssetTag.Text
        Dim strScope As String
        ' Scope falls to "OOS" whenever neither AllScope nor ScopeOnly is checked.
        If Me.AllScope.Checked Then
            strScope = "All"
        ElseIf Me.ScopeOnly.Checked Then
            strScope = "Scope"
        Else
            strScope = "OOS"
        End If
        ' IIf returns an Object, which is converted to the "Y" or "N" string passed to every fill
        ' method below.
        Dim strReplacedFrom As String = IIf(Me.ReplacedFrom.Checked, "Y", "N")
        Dim strReplacedTo As String = IIf(Me.ReplacedBy.Checked, "Y", "N")
        ' The view option and the scope select one of nine adapter methods. All of them take the
        ' same eleven arguments. ViewAll uses the Fill family, SampledOnly the FullAssetTag
        ' family, and any other view the BlankAssetTag family, each with no suffix, a Scope suffix
        ' or an OOS suffix. For example, SampledOnly with scope "Scope" calls
        ' FillFullAssetTagScope.
        If Me.ViewAll.Checked = True Then
            If strScope = "All" Then
                Me.SampleListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.SampleListGrid,
                Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            ElseIf strScope = "Scope" Then
                Me.SampleListGridTableAdapter.FillScope(Me.DeviceLeadWaterDataSet.SampleListGrid,
                Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            Else
                Me.SampleListGridTableAdapter.FillOOS(Me.DeviceLeadWaterDataSet.SampleListGrid,
                Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            End If
        ElseIf Me.SampledOnly.Checked Then
            If strScope = "All" Then
                Me.SampleListGridTableAdapter.FillFullAssetTag(Me.DeviceLeadWaterDataSet.SampleListGrid,
                        Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            ElseIf strScope = "Scope" Then
                Me.SampleListGridTableAdapter.FillFullAssetTagScope(Me.DeviceLeadWaterDataSet.SampleListGrid,
                        Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            Else
                Me.SampleListGridTableAdapter.FillFullAssetTagOOS(Me.DeviceLeadWaterDataSet.SampleListGrid,
                         Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            End If
        Else
            If strScope = "All" Then
                Me.SampleListGridTableAdapter.FillBlankAssetTag(Me.DeviceLeadWaterDataSet.SampleListGrid,
                    Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                    FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            ElseIf strScope = "Scope" Then
                Me.SampleListGridTableAdapter.FillBlankAssetTagScope(Me.DeviceLeadWaterDataSet.SampleListGrid,
                    Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                    FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            Else
                Me.SampleListGridTableAdapter.FillBlankAssetTagOOS(Me.DeviceLeadWaterDataSet.SampleListGrid,
                    Me.CurrentBLDG.Text, Floor, FunctionSpace, ClosetRoom, FixtureType,
                    FixtureNum, OldCatID, AssetTag, strReplacedFrom, strReplacedTo)
            End If
        End If

        ' The lookup tables are filtered by building code only, not by the filter values used for
        ' the grid.
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, Me.CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, Me.CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, Me.CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, Me.CurrentBLDG.Text)
        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, Me.CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, Me.CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, Me.CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, Me.CurrentBLDG.Text)

        ' Called here because the grid contents have just changed; Load calls it again after its
        ' own setup.
        Me.refreshDeleteButton()

    End Sub
End Class
