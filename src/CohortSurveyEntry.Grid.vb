' Prepares and refreshes the fixture survey screen for the building stored in settings. On load
' the form deletes FixtureList rows with an empty FixtureRef and picks an audio device.
' GetCurrentSurvey then reads the building name, adds back one blank FixtureList row for the
' current building, and fills the grid table and every lookup table. AddDataGridTableStyle1 sets
' which columns the grid shows and how wide they are. RefreshAfterUpdate refills the same tables.
' It turns the form's filter fields into query arguments and picks one of three grid fills from
' the ViewAll and TaggedOnly options, keeping what the user typed in those fields.
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.Runtime.InteropServices
Imports Symbol.Audio

Partial Public Class CohortSurveyEntry
    Inherits System.Windows.Forms.Form

    Private Sub SurveyEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Deletes blank-reference rows for every building, not just the current one.
        ' GetCurrentSurvey later inserts one for the current building, so after a successful
        ' delete only that building can have such a row.
        Dim queryString As Object = "DELETE FROM FixtureList WHERE FixtureRef = ''"

        Using dbconn As New SQLCEDatabase

            Dim MyCommand As SqlCeCommand = dbconn.GetSqlCommand(queryString)

            Try
                ' A failed delete is ignored so the form still loads.
                dbconn.ExecuteNonQuery(MyCommand)

            Catch ex As Exception

            End Try

        End Using

        'Get the audio device.
        Try
            Dim myAudioDevice As Symbol.Audio.Device = _
                CType(Symbol.StandardForms.SelectDevice.Select(Symbol.Audio.Controller.Title, Symbol.Audio.Device.AvailableDevices), Symbol.Audio.Device)
            ' A Standard device gets a StandardAudio controller and a Simulated one gets a
            ' SimulatedAudio controller. Any other type leaves myAudioController as it was, and
            ' any exception from selection or construction is ignored.
            Select Case myAudioDevice.AudioType
                Case Symbol.Audio.AudioType.Standard
                    myAudioController = New Symbol.Audio.StandardAudio(myAudioDevice)
                Case Symbol.Audio.AudioType.Simulated  'not supported on some other devices. If you want to run App in emulator, load as simulated
                    myAudioController = New Symbol.Audio.SimulatedAudio(myAudioDevice)
            End Select
        Catch ex As Exception

        End Try
        ' GetCurrentSurvey runs first because it fills the data the grid shows. initializing is
        ' cleared only after the fills, clearing, grid style and scanner setup are done, and just
        ' before the buttons are validated.
        GetCurrentSurvey()
        ClearButton_Click(sender, e)
        ChangeGridView()
        AddDataGridTableStyle1()
        NewButton.Enabled = True
        barcodeReaderOn()
        initializing = False

        validateButtons()

        refreshDeleteButton()

    End Sub

    Private Sub AddDataGridTableStyle1()
        'This method sets up the table style for the
        'FixtureListGrid table to be displayed in the dataGrid.
        Dim MyTablestyle As DataGridTableStyle
        MyTablestyle = New DataGridTableStyle()
        ' The style is applied only while MappingName matches the name of the list the grid shows:
        ' FixtureListGrid on .NET, while Mono names a BindingSource's list after its item type.
        ' Columns show in the order they are added, and widths are in pixels.
        MyTablestyle.MappingName = FixtureListGridBindingSource.GetListName(Nothing)

        Dim BldgColumn As DataGridTextBoxColumn
        BldgColumn = New DataGridTextBoxColumn()

        Dim CatalogIDColumn As DataGridTextBoxColumn
        CatalogIDColumn = New DataGridTextBoxColumn()
        ' The nine column widths are 300, 40, 100, 220, 100, 300, 120, 300 and 300, which sum to
        ' 1780 pixels. Each MappingName must name a column of the bound list for that column to
        ' show data.
        CatalogIDColumn.MappingName = "CatalogID"
        CatalogIDColumn.HeaderText = "CatalogID"
        CatalogIDColumn.Width = 300
        MyTablestyle.GridColumnStyles.Add(CatalogIDColumn)

        Dim FloorColumn As DataGridTextBoxColumn
        FloorColumn = New DataGridTextBoxColumn()
        FloorColumn.MappingName = "Floor"
        FloorColumn.HeaderText = "Flr"
        FloorColumn.Width = 40
        MyTablestyle.GridColumnStyles.Add(FloorColumn)

        Dim ClosetRoomColumn As DataGridTextBoxColumn
        ClosetRoomColumn = New DataGridTextBoxColumn()
        ClosetRoomColumn.MappingName = "ClosetRoom"
        ClosetRoomColumn.HeaderText = "Cl/Rm."
        ClosetRoomColumn.Width = 100
        MyTablestyle.GridColumnStyles.Add(ClosetRoomColumn)

        Dim FunctionSpaceColumn As DataGridTextBoxColumn
        FunctionSpaceColumn = New DataGridTextBoxColumn()
        FunctionSpaceColumn.MappingName = "FunctionSpace"
        FunctionSpaceColumn.HeaderText = "F/Space"  'change when recreating labels
        FunctionSpaceColumn.Width = 220
        MyTablestyle.GridColumnStyles.Add(FunctionSpaceColumn)

        Dim FixtureRefColumn As DataGridTextBoxColumn
        FixtureRefColumn = New DataGridTextBoxColumn()
        FixtureRefColumn.MappingName = "FixtureRef"
        FixtureRefColumn.HeaderText = "F/Ref"
        FixtureRefColumn.Width = 100
        MyTablestyle.GridColumnStyles.Add(FixtureRefColumn)

        Dim OldCatalogIDColumn As DataGridTextBoxColumn
        OldCatalogIDColumn = New DataGridTextBoxColumn()
        OldCatalogIDColumn.MappingName = "OldCatalogID"
        OldCatalogIDColumn.HeaderText = "OldCatID"
        OldCatalogIDColumn.Width = 300
        MyTablestyle.GridColumnStyles.Add(OldCatalogIDColumn)

        Dim AssetTagColumn As DataGridTextBoxColumn
        AssetTagColumn = New DataGridTextBoxColumn()
        AssetTagColumn.MappingName = "AssetTag"
        AssetTagColumn.HeaderText = "A/Tag"
        AssetTagColumn.Width = 120
        MyTablestyle.GridColumnStyles.Add(AssetTagColumn)

        Dim ReplFromColumn As DataGridTextBoxColumn
        ReplFromColumn = New DataGridTextBoxColumn()
        ReplFromColumn.MappingName = "ReplacedFrom"
        ReplFromColumn.HeaderText = "Replaced From"
        ReplFromColumn.Width = 300
        MyTablestyle.GridColumnStyles.Add(ReplFromColumn)

        Dim ReplByColumn As DataGridTextBoxColumn
        ReplByColumn = New DataGridTextBoxColumn()
        ReplByColumn.MappingName = "ReplacedBy"
        ReplByColumn.HeaderText = "Replaced By"
        ReplByColumn.Width = 300
        MyTablestyle.GridColumnStyles.Add(ReplByColumn)

        ' The style only takes effect once it is in the grid's TableStyles collection.
        SurveyDataGrid.TableStyles.Add(MyTablestyle)
        BldgColumn.Dispose()

    End Sub

    Private Sub GetCurrentSurvey()
        If doubleClickRunning Then

            'until samsung fixes the do-ubleclick bug we just can not refresh..

            Exit Sub

        End If
        ' The building code comes from stored settings, and every query and fill below uses it as
        ' the key.
        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")
        ' If doubleClickRunning is set, nothing below runs, so the building labels, grid and
        ' lookups keep their old contents.
        Dim query As String = "select BNAME from ActiveBuildings where BLDG = @BLDG;"
        Dim bnName As String
        Using dbconn As New SQLCEDatabase
            Dim MyCommand As SqlCeCommand = dbconn.GetSqlCommand(query)
            MyCommand.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)

            Using dr As SqlCeDataReader = dbconn.ExecuteReader(MyCommand)

                If dr.Read() Then

                    ' A NULL name is shown as empty. If no ActiveBuildings row matches,
                    ' BUILDINGNAME keeps whatever text it already had.
                    bnName = If(IsDBNull(dr("BNAME")), "", dr("BNAME"))
                    BUILDINGNAME.Text = bnName

                End If

            End Using
        End Using

        'make sure there is always the blank record

        query = "select BuildingID from FixtureList where BuildingID = @BuildingID AND FixtureRef = '';"
        Using dbconn2 As New SQLCEDatabase 'the embedded connection conflicts with parent connection
            Dim MyCommand As SqlCeCommand = dbconn2.GetSqlCommand(query)
            MyCommand.Parameters.AddWithValue("@BuildingID", CurrentBLDG.Text)

            Using dr2 As SqlCeDataReader = dbconn2.ExecuteReader(MyCommand)

                ' The insert runs only when the current building has no row with an empty
                ' FixtureRef, so repeated calls do not add a second one. Every other listed column
                ' is set to an empty string.
                If Not dr2.Read() Then

                    query = "INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag) " & _
                    " VALUES (@BuildingID, '', '', '', '', '', '', '', '', '', '')"

                    Using dbconn3 As New SQLCEDatabase 'the embedded connection conflicts with parent connection

                        Dim MyCommand2 As SqlCeCommand = dbconn3.GetSqlCommand(query)
                        MyCommand2.Parameters.AddWithValue("@BuildingID", CurrentBLDG.Text)

                        Try
                            ' A failed insert is ignored and the table fills below still run.
                            dbconn3.ExecuteNonQuery(MyCommand2)
                        Catch ex As Exception

                        End Try

                    End Using

                End If

            End Using

        End Using
        ' The first fill passes "0" for every filter field and "N" for both replacement flags.
        ' These are the same arguments RefreshAfterUpdate passes when ViewAll is checked, every
        ' field is blank and neither replacement box is checked.
        Me.FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, _
                                            "0", "0", "0", "0", "0", "0", "0", "N", "N")
        ' Each lookup table is filled for the current building only, from the same code used for
        ' the grid.
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, Me.CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, Me.CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, Me.CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, Me.CurrentBLDG.Text)
        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, Me.CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, Me.CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, Me.CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, Me.CurrentBLDG.Text)
        ' The delete button state is recomputed after the grid data has been reloaded.
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Refills the grid with the form's filter fields as query arguments, then refills every lookup
    ''' table for the current building.
    ''' </summary>
    Private Sub RefreshAfterUpdate()

        ' A field that is empty or only spaces becomes "0", the value GetCurrentSurvey uses for an
        ' unfiltered field. Other values are passed untrimmed, apart from the special cases below.
        Dim blankFloor As String = If(Trim(RTrim(Me.Floor.Text)) = "", "0", Me.Floor.Text)
        ' Functional space loses its first three characters and closest room its first eight. For
        ' example, "XYZ101" gives "101", and closest room text of eight characters or fewer gives
        ' an empty string.
        Dim blankFunctionalSpace As String = If(Trim(RTrim(Me.FunctionalSpace.Text)) = "", "0", Mid(Me.FunctionalSpace.Text, 4))
        Dim blankClosestRoom As String = If(Trim(RTrim(Me.ClosestRoom.Text)) = "", "0", Mid(Me.ClosestRoom.Text, 9))
        Dim blankFixtureType As String = If(Trim(RTrim(Me.FixtureType.Text)) = "", "0", Me.FixtureType.Text)
        ' The fixture number is prefixed with the trimmed building code, so building "B12 " and
        ' number "7" give "B127".
        Dim blankFixtureNumber As String = If(Trim(RTrim(Me.FixtureNumber.Text)) = "", "0", Trim(RTrim(Me.CurrentBLDG.Text)) & Me.FixtureNumber.Text)
        Dim blankCatalogID As String = If(Trim(RTrim(Me.CatID.Text)) = "", "0", Me.CatID.Text)
        Dim blankOldCatalogID As String = If(Trim(RTrim(Me.OldCatID.Text)) = "", "0", Me.OldCatID.Text)
        Dim blankAssetTag As String = If(Trim(RTrim(Me.AssetTag.Text)) = "", "0", Me.AssetTag.Text)

        ' Each field's text is captured before the fills so it can be written back afterwards.
        Dim FlooRTXT As String = Me.Floor.Text
        Dim FSpaceTXT As String = Me.FunctionalSpace.Text
        Dim CLROOMTXT As String = Me.ClosestRoom.Text
        Dim FixtureTypeTXT As String = Me.FixtureType.Text
        Dim FixtureNumberTXT As String = Me.FixtureNumber.Text
        Dim CatIDTXT As String = Me.CatID.Text
        Dim OldCatIDTXT As String = Me.OldCatID.Text
        Dim AssetTagTXT As String = Me.AssetTag.Text

        ' A checked box becomes "Y" and an unchecked one becomes "N", the same form as the "N"
        ' literals in GetCurrentSurvey.
        Dim ReplacedFrom As String = If(Me.ReplacedFrom.Checked, "Y", "N")
        Dim ReplacedBy As String = If(Me.ReplacedBy.Checked, "Y", "N")
        ' ViewAll takes priority over TaggedOnly. If neither is checked, the FillBlankAssetTag
        ' query is used.
        If Me.ViewAll.Checked Then
            Me.FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, blankFloor, blankFunctionalSpace, blankClosestRoom, blankFixtureType, blankFixtureNumber, blankOldCatalogID, blankAssetTag, ReplacedFrom, ReplacedBy)
        Else
            If Me.TaggedOnly.Checked Then
                Me.FixtureListGridTableAdapter.FillFullAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, blankFloor, blankFunctionalSpace, blankClosestRoom, blankFixtureType, blankFixtureNumber, blankOldCatalogID, blankAssetTag, ReplacedFrom, ReplacedBy)
            Else
                Me.FixtureListGridTableAdapter.FillBlankAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, blankFloor, blankFunctionalSpace, blankClosestRoom, blankFixtureType, blankFixtureNumber, blankOldCatalogID, blankAssetTag, ReplacedFrom, ReplacedBy)
            End If
        End If
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, Me.CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, Me.CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, Me.CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, Me.CurrentBLDG.Text)
        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, Me.CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, Me.CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, Me.CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, Me.CurrentBLDG.Text)

        ' Writing the saved text back keeps the user's filter entries, whatever the lookup refills
        ' did to these controls.
        Me.Floor.Text = FlooRTXT
        Me.FunctionalSpace.Text = FSpaceTXT
        Me.ClosestRoom.Text = CLROOMTXT
        Me.FixtureType.Text = FixtureTypeTXT
        Me.FixtureNumber.Text = FixtureNumberTXT
        Me.CatID.Text = CatIDTXT
        Me.OldCatID.Text = OldCatIDTXT
        Me.AssetTag.Text = AssetTagTXT
    End Sub

End Class
