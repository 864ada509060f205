' Loads and refreshes a fixture survey for the building code kept in Settings under "CurrentBLDG".
' The load handler first deletes placeholder FixtureList rows (those with an empty FixtureRef) and
' picks an audio device. GetCurrentSurvey then reads the building name, inserts one new
' placeholder row for the current building if none is present, and fills the grid table and every
' lookup table. After that the handler resets the inputs, attaches the grid style, starts barcode
' reading and updates the buttons. RefreshAfterUpdate re-queries the grid from the filter fields
' and option buttons, refills the lookups, then puts back the filter texts it saved beforehand.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Resources

Imports System.Windows.Forms
Imports HandHeldProducts.Embedded.SignatureUserControl
Imports Microsoft.WindowsCE.Forms


Imports System.Data.SqlServerCe
Imports System.Math

Partial Public Class PostRemediationSurveyEntry
    Inherits System.Windows.Forms.Form

#Region "Loading and Initialization"

    ''' <summary>
    ''' Order matters: the placeholder cleanup runs before GetCurrentSurvey, so its existence check
    ''' normally finds nothing and adds exactly one fresh row for the current building.
    ''' </summary>
    Private Sub SurveyEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Initial DB cleanup
        Dim PwdCmd As Object
        ' Removes empty-FixtureRef rows for every building, not just the current one.
        PwdCmd = "DELETE FROM FixtureList WHERE FixtureRef = ''"

        Using ceDB As New SQLCEDatabase
            Dim selectPWD As SqlCeCommand
            selectPWD = ceDB.GetSqlCommand(PwdCmd)
            ' A failed delete is swallowed so the form still loads.
            Try
                ceDB.ExecuteNonQuery(selectPWD)
            Catch ex As Exception
            End Try
        End Using

        ' Setup beeper/vibrator
        Try
            ' If device selection throws, or the AudioType is neither Standard nor Simulated,
            ' myAudioController keeps whatever value it already had.
            Dim audioDevice As Symbol.Audio.Device = Symbol.StandardForms.SelectDevice.Select( _
            Symbol.Audio.Controller.Title, Symbol.Audio.Device.AvailableDevices)

            Select Case audioDevice.AudioType
                Case Symbol.Audio.AudioType.Standard
                    myAudioController = New Symbol.Audio.StandardAudio(audioDevice)
                Case Symbol.Audio.AudioType.Simulated
                    myAudioController = New Symbol.Audio.SimulatedAudio(audioDevice)
            End Select
        Catch exp As Exception
        End Try

        ' The survey data is loaded before ClearButton_Click, ChangeGridView and the grid style
        ' run.
        GetCurrentSurvey()
        ClearButton_Click(sender, e)
        ChangeGridView()
        AddDataGridTableStyle1()
        NewButton.Enabled = True
        barcodeReaderOn()
        ' initializing stays True through all the setup calls above and is cleared only just
        ' before validateButtons.
        initializing = False
        validateButtons()

        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Builds one table style with eight text columns and adds it to SurveyDataGrid; the columns
    ''' appear in the order they are added to GridColumnStyles.
    ''' </summary>
    Private Sub AddDataGridTableStyle1()

        Dim ts1 As New DataGridTableStyle
        ' The MappingName must equal the name of the list the grid shows (the DataTable's, on .NET, while
        ' Mono names a BindingSource's list after its item type), or the grid ignores this style. Each
        ' column's MappingName must likewise match a column of FixtureListGrid.
        ts1.MappingName = FixtureListGridBindingSource.GetListName(Nothing)

        ' Creates new DataGridTableStyle and map column name and headers

        Dim StatColumn As System.Windows.Forms.DataGridTextBoxColumn
        Dim CatalogIDColumn As System.Windows.Forms.DataGridTextBoxColumn
        Dim City1Column As System.Windows.Forms.DataGridTextBoxColumn
        Dim City2Column As System.Windows.Forms.DataGridTextBoxColumn
        Dim City3Column As System.Windows.Forms.DataGridTextBoxColumn
        Dim City4Column As System.Windows.Forms.DataGridTextBoxColumn
        Dim City5Column As System.Windows.Forms.DataGridTextBoxColumn
        Dim City6Column As System.Windows.Forms.DataGridTextBoxColumn
        Dim City7Column As System.Windows.Forms.DataGridTextBoxColumn
        Dim City8Column As System.Windows.Forms.DataGridTextBoxColumn

        ' StatColumn is created here but never added to ts1; it is disposed at the end of this
        ' method.
        StatColumn = New System.Windows.Forms.DataGridTextBoxColumn

        CatalogIDColumn = New System.Windows.Forms.DataGridTextBoxColumn
        CatalogIDColumn.MappingName = "CatalogID"
        CatalogIDColumn.HeaderText = "CatalogID"
        ' Widths are in pixels, so changing a header does not resize its column.
        CatalogIDColumn.Width = 300

        ts1.GridColumnStyles.Add(CatalogIDColumn)

        City1Column = New System.Windows.Forms.DataGridTextBoxColumn
        City1Column.MappingName = "Floor"
        City1Column.HeaderText = "Flr"

        City1Column.Width = 40
        ts1.GridColumnStyles.Add(City1Column)


        City2Column = New System.Windows.Forms.DataGridTextBoxColumn
        City2Column.MappingName = "ClosetRoom"
        City2Column.HeaderText = "Cl/Rm."
        City2Column.Width = 100

        ts1.GridColumnStyles.Add(City2Column)

        City3Column = New System.Windows.Forms.DataGridTextBoxColumn
        City3Column.MappingName = "FunctionSpace"
        City3Column.HeaderText = "F/Space"
        City3Column.Width = 220

        ts1.GridColumnStyles.Add(City3Column)

        City4Column = New System.Windows.Forms.DataGridTextBoxColumn
        City4Column.MappingName = "FixtureRef"
        City4Column.HeaderText = "F/Ref"
        City4Column.Width = 100

        ts1.GridColumnStyles.Add(City4Column)

        City5Column = New System.Windows.Forms.DataGridTextBoxColumn
        City5Column.MappingName = "OldCatalogID"
        City5Column.HeaderText = "OldCatID"
        City5Column.Width = 300

        ts1.GridColumnStyles.Add(City5Column)

        City6Column = New System.Windows.Forms.DataGridTextBoxColumn
        City6Column.MappingName = "AssetTag"
        City6Column.HeaderText = "A/Tag"
        City6Column.Width = 120

        ts1.GridColumnStyles.Add(City6Column)

        City7Column = New System.Windows.Forms.DataGridTextBoxColumn
        City7Column.MappingName = "ReplacedFrom"
        City7Column.HeaderText = "Replaced From"
        City7Column.Width = 300

        ts1.GridColumnStyles.Add(City7Column)

        City8Column = New System.Windows.Forms.DataGridTextBoxColumn
        City8Column.MappingName = "ReplacedBy"
        City8Column.HeaderText = "Replaced By"
        City8Column.Width = 300

        ts1.GridColumnStyles.Add(City8Column)


        ' Add the new DataGridTableStyle instances to the GridTableStylesCollection.
        Me.SurveyDataGrid.TableStyles.Add(ts1)

        StatColumn.Dispose()

    End Sub

    ''' <summary>
    ''' Does nothing while doubleClickRunning is True, which leaves the grid, lookups and building
    ''' name exactly as they were.
    ''' </summary>
    Private Sub GetCurrentSurvey()

        If doubleClickRunning = True Then Exit Sub

        'Get current survey
        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")

        Dim CommandString As String
        Dim waterReader As SqlCeDataReader

        CommandString = "select BNAME from ActiveBuildings where BLDG = @BLDG;"

        Using ceDB As New SQLCEDatabase
            Dim select00 As SqlCeCommand
            select00 = ceDB.GetSqlCommand(CommandString)
            ' The building code is passed as a parameter, so it is never spliced into the SQL
            ' text.
            select00.Parameters.Add(New SqlCeParameter("@BLDG", CurrentBLDG.Text))
            waterReader = ceDB.ExecuteReader(select00)
            Using waterReader
                If waterReader.Read Then
                    ' A NULL BNAME shows as empty text; if no ActiveBuildings row matches,
                    ' BUILDINGNAME keeps its previous text.
                    BUILDINGNAME.Text = If(IsDBNull(waterReader("BNAME")), "", waterReader("BNAME"))
                End If
            End Using

        End Using

        '  Add initial null record for fixture inventory FixtureList

        CommandString = "select BuildingID from FixtureList where BuildingID = @BLDG AND FixtureRef = '';"

        Using ceDB As New SQLCEDatabase
            Dim selectCurrentSurvey As SqlCeCommand
            selectCurrentSurvey = ceDB.GetSqlCommand(CommandString)
            selectCurrentSurvey.Parameters.Add(New SqlCeParameter("@BLDG", CurrentBLDG.Text))
            waterReader = ceDB.ExecuteReader(selectCurrentSurvey)
            Using waterReader
                ' Inserts only when this building has no empty-FixtureRef row, so repeated calls
                ' do not create duplicates.
                If Not waterReader.Read Then

                    CommandString = "INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag)  VALUES (@BLDG, '', '', '', '', '', '', '', '', '', '')"

                    ' A second connection is opened for the insert while the reader on the first
                    ' is still open.
                    Using ceDB2 As New SQLCEDatabase
                        Dim insertCurrentSurvey As SqlCeCommand
                        insertCurrentSurvey = ceDB2.GetSqlCommand(CommandString)
                        insertCurrentSurvey.Parameters.Add(New SqlCeParameter("@BLDG", CurrentBLDG.Text))
                        ' An insert failure is swallowed; the fills below still run.
                        Try
                            ceDB2.ExecuteNonQuery(insertCurrentSurvey)
                        Catch ex As Exception
                        End Try
                    End Using

                End If
            End Using
        End Using




        ' The seven "0" arguments and two "N" arguments match what RefreshAfterUpdate sends when
        ' every filter field is blank and both Replaced boxes are unchecked. The initial grid is
        ' therefore the same as a ViewAll refresh with no filters.
        Me.FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, "0", "0", "0", "0", "0", "0", "0", "N", "N")
        ' Each lookup table is limited to the current building.
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, CurrentBLDG.Text)
        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, CurrentBLDG.Text)


        refreshDeleteButton()

    End Sub

#End Region

#Region "Refresh Help Routines after Update"

    ''' <summary>
    ''' Must be called after a change to the data. It rebuilds the grid through one of three fill
    ''' queries, chosen by the ViewAll and TaggedOnly option buttons.
    ''' </summary>
    Private Sub RefreshAfterUpdate()

        Dim FloorKeep1 As String
        Dim FunctionSpaceKeep1 As String
        Dim ClosestRoomKeep1 As String
        Dim FixtureTypeKeep1 As String
        Dim FixtureNumberKeep1 As String
        Dim CatalogIDKeep1 As String
        Dim OldCatalogIDKeep1 As String
        Dim AssetTagKeep1 As String

        Dim Floor1 As String
        Dim FunctionSpace1 As String
        Dim ClosestRoom1 As String
        Dim FixtureType1 As String
        Dim FixtureNumber1 As String
        Dim CatalogID1 As String
        Dim OldCatalogID1 As String
        Dim AssetTag1 As String
        Dim ReplacedFrom1 As String
        Dim ReplacedBy1 As String

        ' A field that is empty or only spaces becomes "0", the value the fill queries receive for
        ' an unused filter. Non-blank text is passed untrimmed.
        Floor1 = If(LTrim(RTrim(Me.Floor.Text)) = "", "0", Me.Floor.Text)
        ' Mid is 1-based, so this drops the first three characters; for example "ABCDEF" becomes
        ' "DEF".
        FunctionSpace1 = If(LTrim(RTrim(Me.FunctionalSpace.Text)) = "", "0", Mid(Me.FunctionalSpace.Text, 4))
        ' This drops the first eight characters of the ClosestRoom text before filtering;
        ' "ABCDEFGHIJ" becomes "IJ".
        ClosestRoom1 = If(LTrim(RTrim(Me.ClosestRoom.Text)) = "", "0", Mid(Me.ClosestRoom.Text, 9))
        FixtureType1 = If(LTrim(RTrim(Me.FixtureType.Text)) = "", "0", Me.FixtureType.Text)
        ' Prefixes the trimmed building code to the fixture number; for example building " B12 "
        ' with FixtureNumber "07" gives "B1207".
        FixtureNumber1 = If(LTrim(RTrim(Me.FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) + Me.FixtureNumber.Text)
        CatalogID1 = If(LTrim(RTrim(Me.CatID.Text)) = "", "0", Me.CatID.Text)
        OldCatalogID1 = If(LTrim(RTrim(Me.OldCatID.Text)) = "", "0", Me.OldCatID.Text)
        AssetTag1 = If(LTrim(RTrim(Me.AssetTag.Text)) = "", "0", Me.AssetTag.Text)

        ' The raw texts are saved before the lookup refills below, so the exact user entries can
        ' be restored afterwards.
        FloorKeep1 = Me.Floor.Text
        FunctionSpaceKeep1 = Me.FunctionalSpace.Text
        ClosestRoomKeep1 = Me.ClosestRoom.Text
        FixtureTypeKeep1 = Me.FixtureType.Text
        FixtureNumberKeep1 = Me.FixtureNumber.Text
        CatalogIDKeep1 = Me.CatID.Text
        OldCatalogIDKeep1 = Me.OldCatID.Text
        AssetTagKeep1 = Me.AssetTag.Text

        ' Each checkbox becomes "Y" or "N" for the fill query.
        ReplacedFrom1 = IIf(ReplacedFrom.Checked, "Y", "N")
        ReplacedBy1 = IIf(ReplacedBy.Checked, "Y", "N")

        ' ViewAll uses the plain Fill, TaggedOnly uses FillFullAssetTag, and any other choice
        ' falls through to FillBlankAssetTag. All three take the same arguments.
        If ViewAll.Checked Then
            Me.FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, Floor1, FunctionSpace1, ClosestRoom1, FixtureType1, FixtureNumber1, OldCatalogID1, AssetTag1, ReplacedFrom1, ReplacedBy1)
        Else
            If TaggedOnly.Checked Then
                Me.FixtureListGridTableAdapter.FillFullAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, Floor1, FunctionSpace1, ClosestRoom1, FixtureType1, FixtureNumber1, OldCatalogID1, AssetTag1, ReplacedFrom1, ReplacedBy1)
            Else
                Me.FixtureListGridTableAdapter.FillBlankAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, Floor1, FunctionSpace1, ClosestRoom1, FixtureType1, FixtureNumber1, OldCatalogID1, AssetTag1, ReplacedFrom1, ReplacedBy1)
            End If

        End If

        ' The lookups are refilled by building only, not by the filters, so they keep listing
        ' every value for the building.
        Me.ClosestRoomLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ClosestRoomLookup, CurrentBLDG.Text)
        Me.FixtureTypeLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureTypeLookup, CurrentBLDG.Text)
        Me.FSpaceLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FSpaceLookup, CurrentBLDG.Text)
        Me.FloorLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FloorLookup, CurrentBLDG.Text)
        Me.FixtureNumberLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureNumberLookup, CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        Me.OldCatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.OldCatalogIDLookup, CurrentBLDG.Text)
        Me.AssetTagLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.AssetTagLookup, CurrentBLDG.Text)


        ' Restores the saved filter texts after the lookup tables have been refilled.
        Me.Floor.Text = FloorKeep1
        Me.FunctionalSpace.Text = FunctionSpaceKeep1
        Me.ClosestRoom.Text = ClosestRoomKeep1
        Me.FixtureType.Text = FixtureTypeKeep1
        Me.FixtureNumber.Text = FixtureNumberKeep1
        Me.CatID.Text = CatalogIDKeep1
        Me.OldCatID.Text = OldCatalogIDKeep1
        Me.AssetTag.Text = AssetTagKeep1
    End Sub

#End Region

End Class
