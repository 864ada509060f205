' Filters, creates and deletes fixture records on a survey form backed by a local SQL Server
' Compact database. Filter combos and check boxes call validateButtons, which turns blank filters
' into "0" and refills the grid through one of three table-adapter queries. The clear buttons and
' CatID selection reset combos by index, which fires those handlers and refills the grid again.
' doubleClickRunning is raised around detail refreshes so these handlers skip refilling
' mid-update. Deletes run locally and are also queued as "SQL," lines in timestamped CSV files
' written by saveline.
Imports System.Data.SqlServerCe


Partial Public Class FlushSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every filter value is a string, and a blank filter becomes "0". The three Fill queries take
    ''' the same argument order, so a new filter must be added to all three calls.
    ''' </summary>
    Private Sub validateButtons()
        Dim v As String
        Dim fl As String
        Dim fs As String
        Dim cr As String
        Dim ft As String
        Dim fn As String
        Dim ci As String
        Dim oc As String
        Dim r As String
        Dim pr As String
        ' Both flags make this a no-op: during form setup, and while a detail refresh changes
        ' combo values that would otherwise set off many refills.
        If initializing Then Return
        If doubleClickRunning Then Return
        fl = If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text)
        ' Mid is 1-based. FunctionalSpace keeps characters from the fourth on, so "ABCxyz" passes
        ' "xyz"; ClosestRoom below drops its first eight characters the same way.
        fs = If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Microsoft.VisualBasic.Mid(FunctionalSpace.Text, 4))

        cr = If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Microsoft.VisualBasic.Mid(ClosestRoom.Text, 9))

        ft = If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text)
        ' The fixture number is sent with the trimmed building code in front, so building "B1" and
        ' number "007" filter on "B1007".
        fn = If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) + FixtureNumber.Text)
        ci = If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text)
        oc = If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text)
        v = If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text)
        ' The replacement check boxes map to "Y"/"N" flags rather than to blank-or-"0".
        r = IIf(ReplacedFrom.Checked, "Y", "N")
        pr = IIf(ReplacedBy.Checked, "Y", "N")

        ' ViewAll wins; otherwise TaggedOnly picks the verified query, and any other state uses
        ' the unverified one.
        If ViewAll.Checked = True Then
            FixtureListGridTableAdapter.Fill( _
            Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, _
                fl, fs, cr, ft, fn, oc, v, r, pr)
        Else
            If TaggedOnly.Checked = True Then
                FixtureListGridTableAdapter.FillWalkThroughVerified( _
                    Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, _
                    fl, fs, cr, ft, fn, oc, v, r, pr)
            Else
                FixtureListGridTableAdapter.FillWalkThoughUnverified( _
                    Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, _
                    fl, fs, cr, ft, fn, oc, v, r, pr)
            End If
        End If

    End Sub

    Private Sub Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        validateButtons()

    End Sub

    ''' <summary>
    ''' Runs only after the user confirms. The new reference is the building's greatest existing
    ''' reference plus one, and the detail dialog fills in the record.
    ''' </summary>
    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        Dim qry As String
        Dim lastRecord As String
        Dim intLastRecord As Integer
        If MsgBox("Warning!! you are creating a new record - Are you SURE this outlet did not previously exist? " + vbCrLf + "To continue press OK", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation) = MsgBoxResult.Ok Then
            ' Sorted descending as text, so the first row read holds the greatest fixtureRef for
            ' the building.
            qry = "SELECT fixtureRef from FixtureList WHERE BuildingID = @BuildingID ORDER BY FixtureRef DESC;"
            Using db As New SQLCEDatabase()
                Dim command As SqlCeCommand = db.GetSqlCommand(qry)
                command.Parameters.AddWithValue("@BuildingID", CurrentBLDG.Text)
                Dim dr As SqlCeDataReader = db.ExecuteReader(command)
                Using dr
                    ' When the building has no fixtures, no row is read and no detail form opens.
                    If dr.Read() Then
                        lastRecord = Microsoft.VisualBasic.Right(dr.Item("fixtureRef"), 3)
                        intLastRecord = Val(lastRecord)
                        ' Skip200 is one-shot: it adds 200 once and is reset to "N" straight away,
                        ' so only the next new record jumps.
                        If [Global].Settings.GetString("Skip200") = "Y" Then
                            intLastRecord = intLastRecord + 200
                            [Global].Settings.SetValue("Skip200", "N")
                        End If
                        ' Example: last ref "B1045" gives 45, then "000"+"46" is cut to its right
                        ' three characters, giving "B1046"; with Skip200 it gives "B1246". A last
                        ' number of 999 gives "000".
                        lastRecord = LTrim(RTrim(CurrentBLDG.Text)) + Microsoft.VisualBasic.Right("000" + CStr(intLastRecord + 1), 3)
                        ' Scanning is paused while the modal dialog is open and is resumed after
                        ' it closes, on both OK and cancel.
                        Using sdetl As New FlushSurveyDetail()
                            barcodeReaderOff()
                            sdetl.Owner = Me
                            sdetl.UserName.Text = UserName.Text
                            sdetl.Version.Text = Version.Text
                            sdetl.CurrentBLDG.Text = CurrentBLDG.Text
                            sdetl.BUILDINGNAME.Text = BUILDINGNAME.Text
                            sdetl.NewRecord.Text = "Y"
                            ' Each field is cleared in its own Try, so one control that rejects
                            ' the value does not stop the others from being reset.
                            Try
                                sdetl.Floor.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                sdetl.FixtureNumber.Text = ""
                            Catch ex As Exception
                            End Try

                            Try
                                sdetl.FunctionalSpace.Text = ""
                                sdetl.FunctionalSpace.SelectedValue = ""
                            Catch ex As Exception
                            End Try

                            Try
                                sdetl.ClosetRoom.Text = ""
                            Catch ex As Exception
                            End Try

                            Try
                                sdetl.FixtureType.Text = ""
                                sdetl.FixtureType.SelectedValue = ""
                            Catch ex As Exception
                            End Try

                            Try
                                sdetl.OldCatID.Text = ""
                            Catch ex As Exception
                            End Try

                            Try
                                sdetl.AssetTag.Text = ""
                            Catch ex As Exception
                            End Try

                            Try
                                sdetl.fixtureRef.Text = lastRecord
                            Catch ex As Exception
                            End Try
                            sdetl.iTag.Text = ""
                            sdetl.InspectionType.Text = InspectionType.Text

                            If sdetl.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                ' The flag keeps the selection-change handlers from refilling the
                                ' grid while RefreshAfterUpdate changes the combos.
                                doubleClickRunning = True

                                RefreshAfterUpdate()
                                doubleClickRunning = False

                            End If
                            sdetl.Close()
                            sdetl.Dispose()
                            barcodeReaderOn()
                        End Using
                    End If
                End Using
            End Using
        End If
        ' Runs whether or not a record was added, so the Delete button matches the row that is
        ' current after the grid reloads.
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Writes one line to a new CSV file in an hour-stamped folder. Because the loop picks a file
    ''' name that does not exist yet, each call normally yields its own file.
    ''' </summary>
    Private Sub saveline(ByVal StringData)
        Dim OutputFileName As String
        Dim writer As System.IO.StreamWriter
        Dim ValidifileName As String
        Dim co As Integer
        Dim csa As String
        ' This local hides the form's InspectionType control. Here it holds only the yyyyMMddHH
        ' folder stamp.
        Dim InspectionType As String
        InspectionType = Year(Now) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & DateAndTime.Day(Now), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now), 2)
        If Not System.IO.Directory.Exists("\my documents\" & InspectionType) Then

            System.IO.Directory.CreateDirectory("\my documents\" & InspectionType)

        End If

        csa = Year(Now) _
            & Microsoft.VisualBasic.Right("0" & Month(Now), 2) _
            & Microsoft.VisualBasic.Right("0" & DateAndTime.Day(Now), 2) _
            & Microsoft.VisualBasic.Right("0" & Hour(Now), 2) _
            & Microsoft.VisualBasic.Right("0" & Minute(Now), 2) _
            & Microsoft.VisualBasic.Right("0" & Second(Now), 2)
        ' csa adds minutes and seconds. The first name tried ends in "-0"; on a collision the loop
        ' tries "-1", "-2" and so on.
        ValidifileName = "\my documents\" & InspectionType & "\" & "UploadQueue" & csa & "-0.csv"
        co = 1
        While (System.IO.File.Exists(ValidifileName))
            ValidifileName = "\my documents\\" & InspectionType & "\" & "UploadQueue" & csa & "-" & co & ".csv"
            co = co + 1
        End While

        OutputFileName = ValidifileName

        ' Opened in append mode. It is closed right after the single WriteLine, so the line is
        ' flushed before return.
        writer = New System.IO.StreamWriter(OutputFileName, True)
        writer.WriteLine(StringData)
        writer.Close()
    End Sub


    Private Sub ViewUncollected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewUncollected.CheckedChanged
        ' The two check boxes are kept opposite. Setting ViewAll fires its own handler, which
        ' refills the grid before ChangeGridView runs.
        ViewAll.Checked = Not (ViewUncollected.Checked)
        ChangeGridView()

    End Sub

    Private Sub ClearFloorRutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFloorRutton.Click

        Floor.Text = ""
        ' Setting SelectedIndex to 0 makes the combo show its first entry. Where a
        ' SelectedIndexChanged handler exists, this also refills the grid.
        Floor.SelectedIndex = 0

    End Sub

    Private Sub ClearFixtureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFixtureButton.Click

        FixtureNumber.Text = " "
        FixtureNumber.SelectedIndex = 0

    End Sub

    Private Sub ClearFuncSpaceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFuncSpaceButton.Click
        FunctionalSpace.Text = " "
        FunctionalSpace.SelectedIndex = 0


    End Sub

    Private Sub ClearClosestRoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearClosestRoomButton.Click

        ClosestRoom.Text = " "
        ClosestRoom.SelectedIndex = 0

    End Sub

    Private Sub ClearTypeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearTypeButton.Click

        FixtureType.Text = " "
        FixtureType.SelectedIndex = 0

    End Sub

    Private Sub ClearCatIDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCatIDButton.Click

        ' SelectedIndex 0 throws when the list has no items. The Try lets an empty combo be
        ' cleared without an error.
        Try
            CatID.Text = ""
            CatID.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CatID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CatID.SelectedIndexChanged
        If doubleClickRunning Then Return

        ' A CatID with a non-blank ending resets the location and type filters, so the grid is
        ' narrowed by fixture number alone. Each reset can fire its own refill.
        If LTrim(RTrim(Microsoft.VisualBasic.Right(CatID.Text, 3))) <> "" Then


            FunctionalSpace.Text = " "
            FunctionalSpace.SelectedIndex = 0


            ClosestRoom.Text = " "
            ClosestRoom.SelectedIndex = 0

            FixtureType.Text = " "
            FixtureType.SelectedIndex = 0

            Floor.Text = ""
            Floor.SelectedIndex = 0
        End If
        ' The last three characters become the fixture number: CatID "X123" gives "123", which
        ' validateButtons prefixes with the building.
        FixtureNumber.Text = Microsoft.VisualBasic.Right(CatID.Text, 3)

    End Sub

    Private Sub FixtureNumber_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        validateButtons()

    End Sub

    Private Sub ClosestRoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosestRoom.SelectedIndexChanged
        validateButtons()

    End Sub

    Private Sub OldCatID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OldCatID.SelectedIndexChanged
        validateButtons()

    End Sub

    Private Sub AssetTag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssetTag.SelectedIndexChanged

        validateButtons()

    End Sub

    Private Sub ClearOldCatIDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearOldCatIDButton.Click
        Try
            OldCatID.Text = ""
            OldCatID.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ClearAssetTagButtonButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAssetTagButtonButton.Click
        Try
            AssetTag.Text = ""
            AssetTag.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UnTaggedOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnTaggedOnly.CheckedChanged
        validateButtons()

    End Sub

    Private Sub TaggedOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaggedOnly.CheckedChanged
        validateButtons()

    End Sub

    Private Sub ViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAll.CheckedChanged
        validateButtons()

    End Sub

    Private Sub SurveyDataGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.Click
        Try
            ' Highlights the whole current row. The Try absorbs the case where no row is current
            ' (index -1).
            SurveyDataGrid.Select(SurveyDataGrid.CurrentRowIndex)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SurveyDataGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.DoubleClick
        ' An empty grid has no row to open: its current index is -1, or 0 with a blank cell.
        If SurveyDataGrid.CurrentRowIndex < 0 OrElse IsDBNull(SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0)) Then
            Exit Sub
        End If
        ' Column 0 holds the key passed to SelectFixture and also used as CatalogID in
        ' refreshDeleteButton.
        iTag.Text = SurveyDataGrid(SurveyDataGrid.CurrentRowIndex, 0)
        FixtureGet()
    End Sub

    ''' <summary>
    ''' The flag is set before SelectFixture and cleared only after RefreshAfterUpdate, so the combo
    ''' changes made by both are ignored by the filter handlers.
    ''' </summary>
    Private Sub FixtureGet()
        doubleClickRunning = True

        SelectFixture(iTag.Text)

        RefreshAfterUpdate()

        doubleClickRunning = False


    End Sub

    Private Sub SurveyDataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.CurrentCellChanged

        refreshDeleteButton()

    End Sub

    ''' <summary>
    ''' Only rows whose FixtureList.newRecord is "Y" can be deleted. A missing row, an empty grid or
    ''' any query error hides the button.
    ''' </summary>
    Private Sub refreshDeleteButton()

        Dim qry As String
        Dim canDelete As Boolean

        canDelete = False
        Try
            qry = "SELECT newRecord from FixtureList WHERE CatalogID = @CatalogID;"
            Using db As New SQLCEDatabase()
                Dim command As SqlCeCommand = db.GetSqlCommand(qry)
                command.Parameters.AddWithValue("@CatalogID", SurveyDataGrid(SurveyDataGrid.CurrentRowIndex, 0))
                Dim dr As SqlCeDataReader = db.ExecuteReader(command)
                Using dr
                    If dr.Read() Then
                        ' Trim is applied so a padded "Y " still counts as a new record.
                        If Trim(dr.Item("newRecord")) = "Y" Then
                            canDelete = True
                        Else
                            canDelete = False
                        End If
                    Else
                        canDelete = False
                    End If

                End Using
            End Using
        Catch ex As Exception
            canDelete = False
        End Try
        ' The buttons always span 480 pixels: four at 120 wide (0, 120, 240, 360) or five at 96
        ' wide (0, 96, 192, 288, 384).
        If canDelete = False Then
            SelectButton.Width = 120
            SelectButton.Left = 0

            NewButton.Width = 120
            NewButton.Left = 120

            ClearButton.Width = 120
            ClearButton.Left = 240

            LogOffButton.Width = 120
            LogOffButton.Left = 360

            DeleteButton.Visible = False

        Else
            SelectButton.Width = 96
            SelectButton.Left = 0

            NewButton.Width = 96
            NewButton.Left = 96

            ClearButton.Width = 96
            ClearButton.Left = 192

            LogOffButton.Width = 96
            LogOffButton.Left = 288

            DeleteButton.Width = 96
            DeleteButton.Left = 384
            DeleteButton.Visible = True
        End If


    End Sub
    ''' <summary>
    ''' Deletes the current grid row's fixture, found by its reference in column 4. Any error is
    ''' swallowed and leaves the grid unchanged.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        ' Focus moves to NewButton before DeleteButton can be hidden by the refresh that follows.
        NewButton.Focus()

        Dim currentIT As String
        Dim detailTableName As String
        Dim sQry As String
        Dim currentFixture As String
        Dim qry As String
        currentIT = InspectionType.Text
        detailTableName = ""
        ' The detail table comes from the inspection type. "Non Program" selects the NP table;
        ' otherwise a "20" found after position 0 supplies the year suffix.
        If currentIT.IndexOf("Non Program") >= 0 Then
            detailTableName = "WorkOrderDetailNP"

        ElseIf currentIT.IndexOf("20") > 0 Then
            ' IndexOf is 0-based and Mid is 1-based, so Mid(s, i+3, 2) takes the two characters
            ' after "20". For "X 2045" i is 2, Mid(s,5,2) is "45", and the table is
            ' WorkOrderDetailCohort2045.
            detailTableName = "WorkOrderDetailCohort20" + Microsoft.VisualBasic.Mid(currentIT, currentIT.IndexOf("20") + 3, 2)
        End If

        Try
            currentFixture = SurveyDataGrid(SurveyDataGrid.CurrentRowIndex, 4)
            Using db As New SQLCEDatabase()

                If currentFixture <> "" Then

                    sQry = "delete from FixtureList  WHERE fixtureref = '" + Replace(currentFixture, "'", "''") + "';"
                    Dim command As SqlCeCommand = db.GetSqlCommand(sQry)


                    ' Only the FixtureList delete runs on the local database. The sampleinventory
                    ' and detail-table deletes are only queued for upload.
                    command.ExecuteNonQuery()
                    qry = "SQL," & sQry
                    saveline(qry)

                    ' Single quotes are doubled so a reference containing an apostrophe still
                    ' makes a valid SQL literal in the queued text.
                    sQry = "delete from sampleinventory  WHERE fixtureref = '" + Replace(currentFixture, "'", "''") + "';"
                    qry = "SQL," & sQry
                    saveline(qry)
                    ' When the inspection type names no cohort, the queued detail delete uses a
                    ' fixed cohort table.
                    If detailTableName = "" Then
                        detailTableName = "WorkOrderDetailCohort2024"
                    End If
                    sQry = "delete from " + detailTableName + "  WHERE fixtureref = '" + Replace(currentFixture, "'", "''") + "';"
                    qry = "SQL," & sQry
                    saveline(qry)
                    ' Reloads the survey so the deleted row leaves the grid.
                    GetCurrentSurvey()


                End If

            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ReplacedFrom_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedFrom.CheckStateChanged
        ' The two boxes are kept mutually exclusive. Unchecking the other box fires its own
        ' handler, so a switch refills the grid twice.
        If ReplacedFrom.Checked Then
            ReplacedBy.Checked = False
        End If

        validateButtons()
    End Sub

    Private Sub ReplacedBy_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedBy.CheckStateChanged
        If ReplacedBy.Checked Then
            ReplacedFrom.Checked = False
        End If

        validateButtons()
    End Sub

    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        ' Select and double-click share one path, including the guard against an empty grid.
        SurveyDataGrid_DoubleClick(sender, e)
    End Sub

    Private Sub Barcode_Login_OnRead(ByVal sender As Object, ByVal readerData As Symbol.Barcode.ReaderData) Handles Barcode_Login.OnRead
        ' Scans from the Symbol reader on this form are passed to myBarcode2_ScanNotify.
        myBarcode2_ScanNotify()
    End Sub
End Class
