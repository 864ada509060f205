' On load, the form deletes blank fixture rows, selects an audio device, loads the current
' building's fixtures into the grid, resets the entry fields, styles the grid and turns on the
' barcode reader. GetCurrentSurvey reads the building code from settings and shows the building's
' name. It then makes sure that building has a placeholder fixture row with an empty FixtureRef,
' and fills the grid and every lookup table. RefreshAfterUpdate refills the grid through one of
' three adapter queries, chosen by the view options, using the filter fields. It then refills the
' lookups and puts the typed filter text back. The load order matters: the delete runs first, so
' GetCurrentSurvey leaves the current building with one placeholder row.
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.WindowsCE.Forms
Imports HandHeldProducts.Embedded.SignatureUserControl

Partial Public Class WalkThroughSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in a fixed order: the database is cleaned up, the data is loaded, the fields
    ''' are cleared and the grid is styled. Only after that are the scanner enabled, the
    ''' initializing flag cleared and the buttons re-evaluated.
    ''' </summary>
    Private Sub SurveyEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'delete the empty FixtureRecords
        Dim CommandString As String = "DELETE FROM FixtureList WHERE FixtureRef = ''"

        ' The delete has no building filter, so it removes blank-FixtureRef rows for every
        ' building, not only the current one.
        Using CMD_DEM As New SQLCEDatabase
            ' Create the command object
            Dim cmdDEM As SqlCeCommand = CMD_DEM.GetSqlCommand(CommandString)
            ' A failed delete is ignored so that the form still opens.
            Try
                CMD_DEM.ExecuteNonQuery(cmdDEM)
            Catch ex As Exception
            End Try

        End Using

        'initialize audio
        Try
            ' Get a device ID via "Select"
            Dim aDevice As Symbol.Audio.Device = CType(Symbol.StandardForms.SelectDevice.[Select](Symbol.Audio.Controller.Title, Symbol.Audio.Device.AvailableDevices), Symbol.Audio.Device)

            ' Create the QuickAudio object
            Select Case (aDevice.AudioType)
                ' Any other AudioType leaves MyAudioController unchanged. If the selection yields
                ' no device, reading AudioType throws, and the empty catch leaves audio
                ' uninitialized.
                Case Symbol.Audio.AudioType.StandardAudio
                    Me.MyAudioController = New Symbol.Audio.StandardAudio(aDevice)
                Case Symbol.Audio.AudioType.SimulatedAudio
                    Me.MyAudioController = New Symbol.Audio.SimulatedAudio(aDevice)
            End Select
        Catch ex As Exception
        End Try

        ' This runs after the delete above, so the placeholder row it inserts for the current
        ' building is not removed again.
        GetCurrentSurvey()

        ' The clear handler is reused, with the load's own sender and event args, to reset the
        ' entry fields.
        ClearButton_Click(sender, e)

        ' resize and add key actions
        ChangeGridView()

        ' This is called once, from load. The style decides which columns the grid shows and in
        ' what order.
        AddDataGridTableStyle1()

        Me.NewButton.Enabled() = True
        barcodeReaderOn()
        ' The flag is cleared only after the grid, buttons and scanner are set up.
        initializing = False

        validateButtons()
        refreshDeleteButton()

    End Sub

    ''' <summary>
    ''' The grid shows nine columns in the order they are added. Widths are in pixels, and each
    ''' MappingName must match a column of the bound list exactly, or that column stays empty.
    ''' </summary>
    Private Sub AddDataGridTableStyle1()
        Dim DataGridTableStyle1 As New DataGridTableStyle()
        ' The style is picked up only if this name matches the name of the list the grid shows:
        ' FixtureListGrid on .NET, while Mono names a BindingSource's list after its item type.
        DataGridTableStyle1.MappingName = FixtureListGridBindingSource.GetListName(Nothing)

        Dim BuildingID As New DataGridTextBoxColumn

        Dim CatalogID As New DataGridTextBoxColumn
        With CatalogID
            .MappingName = "CatalogID"
            .HeaderText = "CatalogID"
            .Width = 300
        End With
        DataGridTableStyle1.GridColumnStyles.Add(CatalogID)

        Dim Floor As New DataGridTextBoxColumn
        With Floor
            .MappingName = "Floor"
            .HeaderText = "Flr"
            .Width = 40
        End With
        DataGridTableStyle1.GridColumnStyles.Add(Floor)

        Dim ClosetRoom As New DataGridTextBoxColumn
        With ClosetRoom
            .MappingName = "ClosetRoom"
            .HeaderText = "Cl/Rm."
            .Width = 100
        End With
        DataGridTableStyle1.GridColumnStyles.Add(ClosetRoom)

        Dim FunctionSpace As New DataGridTextBoxColumn
        With FunctionSpace
            .MappingName = "FunctionSpace"
            .HeaderText = "F/Space"
            .Width = 220
        End With
        DataGridTableStyle1.GridColumnStyles.Add(FunctionSpace)

        Dim FixtureRef As New DataGridTextBoxColumn
        With FixtureRef
            .MappingName = "FixtureRef"
            .HeaderText = "F/Ref"
            .Width = 100
        End With
        DataGridTableStyle1.GridColumnStyles.Add(FixtureRef)

        Dim OldCatalogID As New DataGridTextBoxColumn
        With OldCatalogID
            .MappingName = "OldCatalogID"
            .HeaderText = "OldCatID"
            .Width = 300
        End With
        DataGridTableStyle1.GridColumnStyles.Add(OldCatalogID)

        Dim AssetTag As New DataGridTextBoxColumn
        With AssetTag
            .MappingName = "AssetTag"
            .HeaderText = "A/Tag"
            .Width = 120
        End With
        DataGridTableStyle1.GridColumnStyles.Add(AssetTag)

        Dim ReplacedFrom As New DataGridTextBoxColumn
        With ReplacedFrom
            .MappingName = "ReplacedFrom"
            .HeaderText = "Replaced From"
            .Width = 300
        End With
        DataGridTableStyle1.GridColumnStyles.Add(ReplacedFrom)

        Dim ReplacedBy As New DataGridTextBoxColumn
        With ReplacedBy
            .MappingName = "ReplacedBy"
            .HeaderText = "Replaced By"
            .Width = 300
        End With
        DataGridTableStyle1.GridColumnStyles.Add(ReplacedBy)

        ' The style takes effect only when it is added to the grid's TableStyles.
        SurveyDataGrid.TableStyles.Add(DataGridTableStyle1)

        BuildingID.Dispose()

    End Sub


    ''' <summary>
    ''' While doubleClickRunning is set, the method returns at once. The building label, grid and
    ''' lookups then keep their current contents.
    ''' </summary>
    Private Sub GetCurrentSurvey()

        If doubleClickRunning Then
            Exit Sub
        End If

        ' The text box set here supplies the building parameter for every query and fill that
        ' follows, including those in RefreshAfterUpdate.
        Me.CurrentBLDG.Text = Settings.GetString("CurrentBLDG")

        Dim CommandString As String

        CommandString = "select BNAME from ActiveBuildings where BLDG = @BLDG;"

        ' Create the command object
        Using cmdSSet As New SQLCEDatabase
            ' The building code is passed as a parameter, not joined into the SQL string.
            Dim cmdSS As SqlCeCommand = cmdSSet.GetSqlCommand(CommandString)
            cmdSS.Parameters.Add(New SqlCeParameter("@BLDG", Me.CurrentBLDG.Text))

            ' Do a reader to get the value from the table
            Using readerObjSS As SqlCeDataReader = cmdSSet.ExecuteReader(cmdSS)
                ' get the survey we are working on

                If readerObjSS.Read Then

                    ' If the building has no row in ActiveBuildings, the name label keeps its
                    ' previous text. A NULL BNAME shows as an empty string.
                    Me.BUILDINGNAME.Text = If(IsDBNull(readerObjSS("BNAME")), "", readerObjSS("BNAME"))

                End If
            End Using

        End Using
        'add something into the the survey grid if it is empty
        CommandString = "select BuildingID from FixtureList where BuildingID = @BLDG AND FixtureRef = '';"

        ' The grid is meant to contain at least one row for the building. A fixture row with an
        ' empty FixtureRef acts as a placeholder, and one is inserted only when none exists for
        ' the building.
        Using CMD_CREATE As New SQLCEDatabase
            ' Create the command object
            Dim cmdc As SqlCeCommand = CMD_CREATE.GetSqlCommand(CommandString)
            cmdc.Parameters.Add(New SqlCeParameter("@BLDG", Me.CurrentBLDG.Text))

            ' Do a reader to get the value from the table
            Using readerObjC As SqlCeDataReader = CMD_CREATE.ExecuteReader(cmdc)
                ' make sure the Current buuilding record is there
                If Not (readerObjC.Read) Then
                    ' Every listed text column is set to an empty string. ReplacedFrom and
                    ' ReplacedBy are not listed, so they take their column defaults.
                    CommandString = "INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag)  VALUES (@BLDG, '', '', '', '', '', '', '', '', '', '')"

                    Using CMD_INSERT As New SQLCEDatabase
                        ' Create the command object
                        Dim cmd As SqlCeCommand = CMD_INSERT.GetSqlCommand(CommandString)
                        cmd.Parameters.Add(New SqlCeParameter("@BLDG", Me.CurrentBLDG.Text))
                        ' A failed insert is ignored, and the grid is then filled without a
                        ' placeholder row.
                        Try
                            CMD_INSERT.ExecuteNonQuery(cmd)
                        Catch ex As Exception

                        End Try
                    End Using
                End If
            End Using
        End Using

        'load the survey grid
        Me.FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, "0", "0", "0", "0", "0", "0", "0", "N", "N")

        ' Each lookup list is limited to the current building. RefreshAfterUpdate refills the same
        ' eight tables.
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, Me.CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, Me.CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, Me.CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, Me.CurrentBLDG.Text)

        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, Me.CurrentBLDG.Text)

        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, Me.CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, Me.CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, Me.CurrentBLDG.Text)

        'refresh the delete button
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Two sets of values are kept. The "1" variables hold the raw control text so it can be
    ''' restored. The "2" variables hold the filter arguments, in which a blank field becomes "0",
    ''' the value GetCurrentSurvey passes for every filter.
    ''' </summary>
    Private Sub RefreshAfterUpdate()

        Dim floor1 As String
        Dim functionalSpace1 As String
        Dim closestRoom1 As String
        Dim fixtureType1 As String
        Dim catID1 As String
        Dim oldCatID1 As String
        Dim fixtureNumber1 As String
        Dim assetTag1 As String
        Dim replacedFrom1 As String
        Dim replacedBy1 As String

        Dim floor2 As String
        Dim functionalSpace2 As String
        Dim closestRoom2 As String
        Dim fixtureType2 As String
        Dim catID2 As String
        Dim oldCatID2 As String
        Dim fixtureNumber2 As String
        Dim assetTag2 As String

        floor2 = If(LTrim(RTrim(Me.Floor.Text)) = "", "0", Me.Floor.Text)
        ' Mid with start 4 drops the first three characters, so "01 Kitchen" becomes "Kitchen". A
        ' value of three characters or fewer becomes an empty string, not "0".
        functionalSpace2 = If(LTrim(RTrim(Me.FunctionalSpace.Text)) = "", "0", Mid(Me.FunctionalSpace.Text, 4))
        ' Mid with start 9 drops the first eight characters of the closet/room text before it is
        ' used as a filter.
        closestRoom2 = If(LTrim(RTrim(Me.ClosestRoom.Text)) = "", "0", Mid(Me.ClosestRoom.Text, 9))
        fixtureType2 = If(LTrim(RTrim(Me.FixtureType.Text)) = "", "0", Me.FixtureType.Text)
        ' The fixture number filter is prefixed with the trimmed building code, so building " B12
        ' " and number "007" give "B12007".
        fixtureNumber2 = If(LTrim(RTrim(Me.FixtureNumber.Text)) = "", "0", LTrim(RTrim(Me.CurrentBLDG.Text)) + Me.FixtureNumber.Text)
        catID2 = If(LTrim(RTrim(Me.CatID.Text)) = "", "0", Me.CatID.Text)
        oldCatID2 = If(LTrim(RTrim(Me.OldCatID.Text)) = "", "0", Me.OldCatID.Text)
        assetTag2 = If(LTrim(RTrim(Me.AssetTag.Text)) = "", "0", Me.AssetTag.Text)

        floor1 = Me.Floor.Text
        functionalSpace1 = Me.FunctionalSpace.Text
        closestRoom1 = Me.ClosestRoom.Text
        fixtureType1 = Me.FixtureType.Text
        fixtureNumber1 = Me.FixtureNumber.Text
        catID1 = Me.CatID.Text
        oldCatID1 = Me.OldCatID.Text
        assetTag1 = Me.AssetTag.Text
        ' The check boxes always pass "Y" or "N", never "0". Unchecked therefore sends "N", the
        ' same value the initial fill uses.
        replacedFrom1 = IIf(Me.ReplacedFrom.Checked, "Y", "N")
        replacedBy1 = IIf(Me.ReplacedBy.Checked, "Y", "N")

        ' ViewAll takes priority, so if both options are checked the full query runs. If neither
        ' is checked, the unverified query runs.
        If Me.ViewAll.Checked Then
            FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, floor2, functionalSpace2, closestRoom2, fixtureType2, fixtureNumber2, oldCatID2, assetTag2, replacedFrom1, replacedBy1)
        Else
            If Me.TaggedOnly.Checked Then
                FixtureListGridTableAdapter.FillWalkThroughVerified(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, floor2, functionalSpace2, closestRoom2, fixtureType2, fixtureNumber2, oldCatID2, assetTag2, replacedFrom1, replacedBy1)
            Else
                FixtureListGridTableAdapter.FillWalkThoughUnverified(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, floor2, functionalSpace2, closestRoom2, fixtureType2, fixtureNumber2, oldCatID2, assetTag2, replacedFrom1, replacedBy1)

            End If
        End If

        ' The lookups are refilled after the grid so that their lists reflect any fixture data
        ' changed by the update.
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, Me.CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, Me.CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, Me.CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, Me.CurrentBLDG.Text)

        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, Me.CurrentBLDG.Text)

        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, Me.CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, Me.CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, Me.CurrentBLDG.Text)

        ' The captured text is written back after all the fills, so the filter values the user
        ' typed stay on screen. The two check boxes are not touched here.
        Me.Floor.Text = floor1
        Me.FunctionalSpace.Text = functionalSpace1
        Me.ClosestRoom.Text = closestRoom1
        Me.FixtureType.Text = fixtureType1
        Me.FixtureNumber.Text = fixtureNumber1
        Me.CatID.Text = catID1
        Me.OldCatID.Text = oldCatID1
        Me.AssetTag.Text = assetTag1

    End Sub

End Class
