' Runs the fixture survey list screen. The filter combo boxes and view options become arguments
' for one of three table-adapter fills that reload the grid, and the clear buttons reset those
' filters. New fixtures get the next reference number for the building and are edited in a modal
' detail form. Deletes run against the local database and also write matching SQL lines to
' timestamped CSV queue files. While the shared doubleClickRunning flag is True, grid reloads and
' the catalog handler skip their work, so loading a fixture does not set off repeated refills.
Imports System.Data.SqlServerCe
Imports System.Text

Imports Symbol.Barcode
Imports Symbol.Audio
Imports System.Math


Partial Public Class CohortSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Despite its name, this reloads the grid from the current filter values. It returns at once
    ''' during initialization, or while a fixture load or post-dialog refresh holds
    ''' doubleClickRunning. Every blank filter is passed as "0", including one set to a single space
    ''' by a clear button.
    ''' </summary>
    Private Sub validateButtons()
        If (initializing) Then Exit Sub
        If (doubleClickRunning) Then Exit Sub

        Dim sFloor As String
        Dim sFunctionalSpace As String
        Dim sFixtureNumber As String
        Dim sCatID As String


        Dim sType As String
        Dim sClosestRoom As String

        Dim sOldCatID As String

        Dim sAssetTag As String

        ' Blankness is tested on the trimmed text, but a non-blank value is passed untrimmed.
        ' FunctionalSpace drops its first three characters and ClosestRoom its first eight, so
        ' FunctionalSpace text "ABC123" is sent as "123".
        sFloor = If(LTrim(RTrim(Me.Floor.Text)) = "", "0", Me.Floor.Text)
        sFunctionalSpace = If(LTrim(RTrim(Me.FunctionalSpace.Text)) = "", "0", Mid(Me.FunctionalSpace.Text, 4))

        sClosestRoom = If(LTrim(RTrim(Me.ClosestRoom.Text)) = "", "0", Mid(Me.ClosestRoom.Text, 9))

        sType = If(LTrim(RTrim(Me.FixtureType.Text)) = "", "0", Me.FixtureType.Text)

        ' The fixture number is sent as the trimmed building ID followed by the selected number,
        ' the same shape NewButton_Click builds for fixtureRef.
        sFixtureNumber = If(LTrim(RTrim(Me.FixtureNumber.Text)) = "", "0", LTrim(RTrim(Me.CurrentBLDG.Text)) & Me.FixtureNumber.Text)
        sCatID = If(LTrim(RTrim(Me.CatID.Text)) = "", "0", Me.CatID.Text)

        sOldCatID = If(LTrim(RTrim(Me.OldCatID.Text)) = "", "0", Me.OldCatID.Text)

        sAssetTag = If(LTrim(RTrim(Me.AssetTag.Text)) = "", "0", Me.AssetTag.Text)

        Dim sReplacedFrom As String
        Dim sReplacedBy As String

        ' The replacement check boxes are passed as "Y" or "N"; their handlers keep at most one of
        ' them checked.
        sReplacedFrom = IIf(ReplacedFrom.Checked = True, "Y", "N")
        sReplacedBy = IIf(ReplacedBy.Checked = True, "Y", "N")
        ' At this point we should be able to select everything....
        If ViewAll.Checked Then
            ' ViewAll uses Fill, TaggedOnly uses FillFullAssetTag, and any other state,
            ' UnTaggedOnly included, uses FillBlankAssetTag; all three take the same eleven
            ' arguments.
            Call FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, sFloor, sFunctionalSpace, sClosestRoom, sType, sFixtureNumber, sOldCatID, sAssetTag, sReplacedFrom, sReplacedBy)
        ElseIf TaggedOnly.Checked Then
            FixtureListGridTableAdapter.FillFullAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, sFloor, sFunctionalSpace, sClosestRoom, sType, sFixtureNumber, sOldCatID, sAssetTag, sReplacedFrom, sReplacedBy)
        Else
            FixtureListGridTableAdapter.FillBlankAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, sFloor, sFunctionalSpace, sClosestRoom, sType, sFixtureNumber, sOldCatID, sAssetTag, sReplacedFrom, sReplacedBy)
        End If

    End Sub

    ''' <summary>
    ''' Changing the fixture type reloads the grid.
    ''' </summary>
    Private Sub Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged

        validateButtons()

    End Sub

    ''' <summary>
    ''' Creates a fixture only after the user presses OK in the warning box; Cancel goes straight to
    ''' the delete-button refresh at the end.
    ''' </summary>
    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        ' create a new blank entry

        Dim selectClause As String
        Dim answer As Integer

        answer = MsgBox("Warning!! you are creating a new record - Are you SURE this outlet did not previously exist?" + Chr(13) + Chr(10) + "To continue press OK", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation)
        If answer = MsgBoxResult.Ok Then

            Dim fixtureNum As String
            Dim fixtureNumAsInteger As Integer

            ' Rows are sorted descending by the fixtureRef string, so the first row holds the
            ' highest reference for the building. If the building has no fixtures yet, Read
            ' returns False and no detail form opens.
            selectClause = "SELECT fixtureRef from FixtureList WHERE BuildingID = @BuildingID ORDER BY FixtureRef DESC;"

            Using myDB As SQLCEDatabase = New SQLCEDatabase
                Dim myCE2Command As SqlCeCommand = myDB.GetSqlCommand(selectClause)
                myCE2Command.Parameters.AddWithValue("@BuildingID", Me.CurrentBLDG.Text)
                Dim reader As SqlCeDataReader = myDB.ExecuteReader(myCE2Command)
                Using (reader)
                    If (reader.Read()) Then
                        ' The last three characters give the current top number; Val turns "041"
                        ' into 41.
                        fixtureNum = Microsoft.VisualBasic.Right(reader("fixtureRef"), 3)
                        fixtureNumAsInteger = Val(fixtureNum)
                        ' Skip200 is a one-shot setting: when it is "Y", the numbering jumps by
                        ' 200 once and the setting is reset to "N" before the new number is built.
                        If (Settings.GetString("Skip200") = "Y") Then
                            fixtureNumAsInteger = fixtureNumAsInteger + 200
                            Settings.SetValue("Skip200", "N")
                        End If
                        ' The next number is padded by prefixing "000" and keeping the right three
                        ' characters, then prefixed with the trimmed building ID. A top of 41
                        ' gives "00042", kept as "042"; with Skip200, 41 + 200 + 1 gives "242". A
                        ' top of 999 gives "0001000", kept as "000".
                        fixtureNum = LTrim(RTrim(Me.CurrentBLDG.Text)) + Microsoft.VisualBasic.Right("000" + CType(fixtureNumAsInteger + 1, String), 3)
                        Using FixtureEntry As CohortSurveyDetail = New CohortSurveyDetail
                            ' The scanner is switched off while the modal detail form is open and
                            ' switched back on after it closes.
                            barcodeReaderOff()
                            FixtureEntry.Owner = Me
                            FixtureEntry.UserName.Text = Me.UserName.Text
                            FixtureEntry.Version.Text = Me.Version.Text
                            FixtureEntry.CurrentBLDG.Text = Me.CurrentBLDG.Text
                            FixtureEntry.BUILDINGNAME.Text = Me.BUILDINGNAME.Text
                            ' The detail form receives NewRecord "Y"; rows whose stored newRecord
                            ' is "Y" are the ones refreshDeleteButton offers for deletion.
                            FixtureEntry.NewRecord.Text = "Y"

                            ' Each field is blanked in its own Try, so a failure on one control
                            ' does not stop the remaining fields or the fixtureRef assignment.
                            Try
                                FixtureEntry.Floor.Text = ""
                            Catch ex As Exception

                            End Try

                            Try
                                FixtureEntry.FixtureNumber.Text = ""
                            Catch ex1 As Exception

                            End Try

                            Try
                                FixtureEntry.FunctionalSpace.Text = ""
                                FixtureEntry.FunctionalSpace.SelectedValue = ""
                            Catch ex1 As Exception

                            End Try

                            Try
                                FixtureEntry.ClosetRoom.Text = ""
                            Catch ex1 As Exception

                            End Try

                            Try
                                FixtureEntry.FixtureType.Text = ""
                                FixtureEntry.FixtureType.SelectedValue = ""
                            Catch ex1 As Exception

                            End Try

                            Try
                                FixtureEntry.OldCatID.Text = ""
                            Catch ex1 As Exception

                            End Try

                            Try
                                FixtureEntry.AssetTag.Text = ""
                            Catch ex2 As Exception

                            End Try

                            Try
                                ' Hands the reference computed above to the detail form.
                                FixtureEntry.fixtureRef.Text = fixtureNum
                            Catch ex2 As Exception

                            End Try

                            FixtureEntry.iTag.Text = ""
                            FixtureEntry.InspectionType.Text = Me.InspectionType.Text
                            ' Only an OK result reloads. The flag is raised around the refresh so
                            ' that selection events fired while the grid and combos reload do not
                            ' each refill the grid again.
                            If (FixtureEntry.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                                doubleClickRunning = True
                                RefreshAfterUpdate()
                                doubleClickRunning = False

                            End If
                            FixtureEntry.Close()
                            FixtureEntry.Dispose()
                            barcodeReaderOn()
                        End Using
                    End If
                End Using

            End Using
        End If
        ' Runs whether the user confirmed or cancelled, so the Delete button matches whatever row
        ' is selected afterwards.
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Writes one line to a new CSV queue file under "\my documents\", inside a folder named for
    ''' the current hour as yyyyMMddHH.
    ''' </summary>
    Private Sub saveline(ByVal StringData As Object)

        Dim fname As String
        Dim stamp As String
        Dim datstr

        ' Each part after the year is zero-padded by prefixing "0" and keeping the right two
        ' characters, so month 3 becomes "03" and month 11 stays "11".
        datstr = CType(Year(Now), String) + Microsoft.VisualBasic.Right("0" + CType(Month(Now), String), 2) + Microsoft.VisualBasic.Right("0" + CType(DateAndTime.Day(Now), String), 2) + Microsoft.VisualBasic.Right("0" + CType(Hour(Now), String), 2)
        If System.IO.Directory.Exists("\my documents\" & datstr) = False Then
            System.IO.Directory.CreateDirectory("\my documents\" & datstr)
        End If

        stamp = CType(Year(Now), String)
        stamp = stamp + Microsoft.VisualBasic.Right("0" + CType(Month(Now), String), 2)
        stamp = stamp + Microsoft.VisualBasic.Right("0" + CType(DateAndTime.Day(Now), String), 2)
        stamp = stamp + Microsoft.VisualBasic.Right("0" + CType(Hour(Now), String), 2)
        stamp = stamp + Microsoft.VisualBasic.Right("0" + CType(Minute(Now), String), 2)
        stamp = stamp + Microsoft.VisualBasic.Right("0" + CType(Second(Now), String), 2)
        ' The file name adds minutes and seconds to the stamp and ends in "-0.csv". If that file
        ' exists, suffixes 1, 2 and upward are tried until a name is free, so each call starts a
        ' file of its own.
        fname = "\my documents\" & datstr & "\" & "UploadQueue" & stamp & "-0.csv"

        Dim suffix As Integer = 1
        While (IO.File.Exists(fname))
            fname = "\my documents\\" & datstr & "\" & "UploadQueue" & stamp & "-" & suffix & ".csv"
            suffix = suffix + 1
        End While
        Dim sw As IO.StreamWriter

        ' Opened in append mode, but the chosen file did not exist, so it holds just this one
        ' line.
        sw = New IO.StreamWriter(fname, True)
        sw.WriteLine(StringData)
        sw.Close()

    End Sub

    ''' <summary>
    ''' Keeps ViewAll the inverse of ViewUncollected before switching the grid view.
    ''' </summary>
    Private Sub ViewUncollected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewUncollected.CheckedChanged
        ViewAll.Checked = Not (ViewUncollected.Checked)

        ChangeGridView()
    End Sub

    ''' <summary>
    ''' Each clear button resets its combo to the first item.
    ''' </summary>
    Private Sub ClearFloorRutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFloorRutton.Click
        Me.Floor.Text = ""
        Me.Floor.SelectedIndex = 0
    End Sub

    Private Sub ClearFixtureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFixtureButton.Click
        ' A single space still counts as blank in validateButtons because it trims before testing.
        ' Setting SelectedIndex fires this combo's change handler, which reloads the grid; the
        ' same holds for the room and type clears.
        Me.FixtureNumber.Text = " "
        Me.FixtureNumber.SelectedIndex = 0
    End Sub

    Private Sub ClearFuncSpaceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFuncSpaceButton.Click
        Me.FunctionalSpace.Text = " "
        Me.FunctionalSpace.SelectedIndex = 0
    End Sub

    Private Sub ClearClosestRoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearClosestRoomButton.Click
        Me.ClosestRoom.Text = " "
        Me.ClosestRoom.SelectedIndex = 0
    End Sub

    Private Sub ClearTypeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearTypeButton.Click
        Me.FixtureType.Text = " "
        Me.FixtureType.SelectedIndex = 0
    End Sub

    Private Sub ClearCatIDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCatIDButton.Click

        ' Wrapped in Try because setting SelectedIndex to 0 throws when the list has no items.
        Try
            Me.CatID.Text = ""
            Me.CatID.SelectedIndex = 0
        Catch excep As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Choosing a catalog ID moves the fixture-number filter to it; the handler does nothing during
    ''' a fixture load.
    ''' </summary>
    Private Sub CatID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CatID.SelectedIndexChanged
        If (doubleClickRunning) Then Exit Sub

        ' When the last three characters are not blank, the floor, space, room and type filters
        ' are reset so they do not narrow the search away from the chosen fixture. A CatID ending
        ' in 034 then puts 034 into FixtureNumber.
        If LTrim(RTrim(Microsoft.VisualBasic.Right(Me.CatID.Text, 3))) <> "" Then

            Me.FunctionalSpace.Text = " "
            Me.FunctionalSpace.SelectedIndex = 0
            Me.ClosestRoom.Text = " "
            Me.ClosestRoom.SelectedIndex = 0
            Me.FixtureType.Text = " "
            Me.FixtureType.SelectedIndex = 0
            Me.Floor.Text = ""
            Me.Floor.SelectedIndex = 0

        End If

        ' got to change to fixtures
        Me.FixtureNumber.Text = Microsoft.VisualBasic.Right(Me.CatID.Text, 3)

    End Sub

    ''' <summary>
    ''' Each of these filter changes reloads the grid through validateButtons.
    ''' </summary>
    Private Sub FixtureNumber_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        Call validateButtons()
    End Sub

    Private Sub ClosestRoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosestRoom.SelectedIndexChanged
        Call validateButtons()
    End Sub

    Private Sub OldCatID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OldCatID.SelectedIndexChanged

        Call validateButtons()

    End Sub

    Private Sub AssetTag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssetTag.SelectedIndexChanged
        Call validateButtons()

    End Sub


    Private Sub ClearOldCatIDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearOldCatIDButton.Click

        Try
            Me.OldCatID.Text = ""
            Me.OldCatID.SelectedIndex = 0
        Catch excep As Exception

        End Try
    End Sub


    Private Sub ClearAssetTagButtonButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAssetTagButtonButton.Click
        Try
            Me.AssetTag.Text = ""
            Me.AssetTag.SelectedIndex = 0
        Catch excep As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Each view option reloads the grid; validateButtons reads which option is checked.
    ''' </summary>
    Private Sub UnTaggedOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnTaggedOnly.CheckedChanged
        Call validateButtons()

    End Sub

    Private Sub TaggedOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaggedOnly.CheckedChanged
        Call validateButtons()

    End Sub

    Private Sub ViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAll.CheckedChanged
        Call validateButtons()

    End Sub

    ''' <summary>
    ''' Selecting the current row highlights it whole; the Try absorbs the exception an empty grid
    ''' raises.
    ''' </summary>
    Private Sub SurveyDataGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.Click
        Try
            SurveyDataGrid.Select(SurveyDataGrid.CurrentRowIndex)
        Catch excep As Exception

        End Try
    End Sub

    Private Sub SurveyDataGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.DoubleClick


        ' Column 0 of the current row identifies the fixture to open.
        ' An empty grid has no row to open: its current index is -1, or 0 with a blank cell.
        If SurveyDataGrid.CurrentRowIndex < 0 OrElse IsDBNull(SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0)) Then
            Exit Sub
        End If
        ' iTag holds the identifier that FixtureGet passes to SelectFixture.
        Me.iTag.Text = SurveyDataGrid.Item(CType(SurveyDataGrid.CurrentRowIndex, Integer), 0)
        Call FixtureGet()
    End Sub

    ''' <summary>
    ''' Raises doubleClickRunning while the fixture is selected and the screen is refreshed, so the
    ''' combo and grid changes made by that load do not trigger validateButtons or the catalog
    ''' handler.
    ''' </summary>
    Private Sub FixtureGet()
        doubleClickRunning = True
        Call SelectFixture(Me.iTag.Text)
        RefreshAfterUpdate()
        doubleClickRunning = False
    End Sub


    Private Sub SurveyDataGrid_CurrentCellChanged(sender As Object, e As EventArgs) Handles SurveyDataGrid.CurrentCellChanged
        refreshDeleteButton()

    End Sub

    ''' <summary>
    ''' Shows Delete only when the selected row's CatalogID matches a FixtureList row whose trimmed
    ''' newRecord is "Y". Any exception, such as an empty grid, a null newRecord or a database
    ''' error, leaves the button hidden.
    ''' </summary>
    Private Sub refreshDeleteButton()
        Dim deleteVisible As Boolean = False
        Try
            Dim sql As String = "SELECT newRecord from FixtureList WHERE CatalogID = @CatalogID;"

            Using myDB As SQLCEDatabase = New SQLCEDatabase
                Dim myCE2Command As SqlCeCommand = myDB.GetSqlCommand(sql)
                myCE2Command.Parameters.AddWithValue("@CatalogID", Me.SurveyDataGrid.Item(Me.SurveyDataGrid.CurrentRowIndex, 0))
                Dim reader As SqlCeDataReader = myDB.ExecuteReader(myCE2Command)
                Using reader
                    If (reader.Read() = True) Then
                        If (Trim(reader("newRecord")) = "Y") Then
                            deleteVisible = True
                        Else
                            deleteVisible = False
                        End If
                    Else
                        deleteVisible = False
                    End If
                End Using

            End Using
        Catch ex As Exception
            deleteVisible = False
        End Try
        ' Without Delete, four buttons 120 wide sit at 0, 120, 240 and 360; with it, five buttons
        ' 96 wide sit at 0, 96, 192, 288 and 384. Both layouts span 480 pixels.
        If (deleteVisible = False) Then
            Me.SelectButton.Width = 120
            Me.SelectButton.Left = 0
            Me.NewButton.Width = 120
            Me.NewButton.Left = 120
            Me.ClearButton.Width = 120
            Me.ClearButton.Left = 240
            Me.LogOffButton.Width = 120
            Me.LogOffButton.Left = 360
            Me.DeleteButton.Visible = False
        Else
            Me.SelectButton.Width = 96
            Me.SelectButton.Left = 0
            Me.NewButton.Width = 96
            Me.NewButton.Left = 96
            Me.ClearButton.Width = 96
            Me.ClearButton.Left = 192
            Me.LogOffButton.Width = 96
            Me.LogOffButton.Left = 288
            Me.DeleteButton.Width = 96
            Me.DeleteButton.Left = 384
            Me.DeleteButton.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected fixture locally, then queues delete statements for FixtureList,
    ''' sampleinventory and the work order detail table.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        Me.NewButton.Focus()

        Dim inspectionTypeBase As String = Me.InspectionType.Text()
        Dim detailTableName As String
        detailTableName = ""
        ' Text containing "Non Program" selects the NP table. Otherwise "20" must appear after the
        ' first character. IndexOf is 0-based and Mid is 1-based, so Mid(s, i + 3, 2) takes the
        ' two characters after "20": for "ab20cd", IndexOf is 2 and Mid(s, 5, 2) is "cd", giving
        ' WorkOrderDetailCohort20cd.
        If (inspectionTypeBase.IndexOf("Non Program") >= 0) Then
            detailTableName = "WorkOrderDetailNP"
        ElseIf (inspectionTypeBase.IndexOf("20") > 0) Then
            detailTableName = "WorkOrderDetailCohort20" + Mid(inspectionTypeBase, inspectionTypeBase.IndexOf("20") + 3, 2)
        End If
        Dim fixtureRef As String
        Dim sqlCommand As String
        Try
            ' Column 4 of the current row supplies fixtureRef; an empty value skips every delete.
            fixtureRef = SurveyDataGrid.Item(CType(SurveyDataGrid.CurrentRowIndex, Integer), 4)

            Using myDB As SQLCEDatabase = New SQLCEDatabase
                If (fixtureRef <> "") Then
                    ' Quotes are doubled because the queued statements are plain SQL text, while
                    ' the local delete passes the value as a parameter.
                    Dim quotedFixtureRef As String = Replace(fixtureRef, "'", "''")
                    sqlCommand = "delete from FixtureList  WHERE fixtureref = @fixtureRef;"
                    Dim myCE2Command As SqlCeCommand = myDB.GetSqlCommand(sqlCommand)
                    myCE2Command.Parameters.AddWithValue("@fixtureRef", fixtureRef)
                    ' The local delete runs first, so if it throws, nothing is queued.
                    myCE2Command.ExecuteNonQuery()
                    sqlCommand = "delete from FixtureList  WHERE fixtureref = '" & quotedFixtureRef & "';"
                    Dim csvLine As String
                    csvLine = "SQL," & sqlCommand
                    ' Each saveline call creates its own file, so the three statements become
                    ' three separate queue files.
                    saveline(csvLine)

                    ' also remove any inventory or results
                    sqlCommand = "delete from sampleinventory  WHERE fixtureref = '" & quotedFixtureRef & "';"
                    csvLine = "SQL," & sqlCommand
                    saveline(csvLine)

                    ' also now remove from workorder details
                    If (detailTableName = "") Then
                        ' If the inspection type gives no table name, the detail delete uses
                        ' WorkOrderDetailCohort2024.
                        detailTableName = "WorkOrderDetailCohort2024"
                    End If
                    sqlCommand = "delete from " & detailTableName & "  WHERE fixtureref = '" & quotedFixtureRef & "';"
                    csvLine = "SQL," & sqlCommand
                    saveline(csvLine)

                    ' Any exception in this block is caught and ignored; statements already queued
                    ' stay in their files.
                    GetCurrentSurvey() ' calling just to update the gridview

                End If
            End Using

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' The two replacement boxes exclude each other. Checking one unchecks the other, which fires
    ''' that box's own handler and reloads the grid; this call then reloads it again.
    ''' </summary>
    Private Sub ReplacedFrom_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedFrom.CheckStateChanged
        If (ReplacedFrom.Checked) Then
            ReplacedBy.Checked = False
        End If

        validateButtons()
    End Sub

    Private Sub ReplacedBy_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedBy.CheckStateChanged

        If (ReplacedBy.Checked) Then
            ReplacedFrom.Checked = False
        End If
        validateButtons()


    End Sub
    ''' <summary>
    ''' Select behaves exactly like double-clicking the grid.
    ''' </summary>
    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        SurveyDataGrid_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' Scanner reads are passed on to myBarcode2_ScanNotify.
    ''' </summary>
    Private Sub Barcode_Login_OnRead(ByVal sender As Object, ByVal readerData As Symbol.Barcode.ReaderData) Handles Barcode_Login.OnRead
        myBarcode2_ScanNotify()
    End Sub


End Class
