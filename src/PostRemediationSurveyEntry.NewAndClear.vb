' Drives the fixture list screen: filtering the grid, creating new fixture records and deleting
' them in the local SQL Server Compact database. Most filter controls' change events call
' validateButtons, which turns the control texts into query arguments and refills the grid through
' one of three table adapter queries. The shared doubleClickRunning flag stops that refill while a
' fixture is loaded or the grid is refreshed after an edit. New records get the next fixture
' reference for the building and open in the detail dialog. Deletions remove the local row and
' queue SQL lines as CSV files through saveline.
Imports System.Data.SqlServerCe
Imports System.IO
Imports Microsoft.WindowsCE.Forms

Partial Public Class PostRemediationSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills the grid from the current filter controls; it also runs when the view is first
    ''' built. It does nothing while initializing or while doubleClickRunning is set, so loads and
    ''' refreshes don't trigger extra queries.
    ''' </summary>
    Private Sub validateButtons()
        If initializing Then Exit Sub
        If doubleClickRunning Then Exit Sub
        'Also used when creating view
        Dim Bldg, Floor, FuncSpace, ClosestRoom, FixtureType, FixtureNumber, catIDValue, oldCatIDValue, AssetTag As String
        Dim Rfrom, Rto As String
        ' A blank or whitespace-only filter is passed to the query as "0" instead of an empty
        ' string.
        Floor = If(LTrim(RTrim(Me.Floor.Text)) = "", "0", Me.Floor.Text)
        ' Mid(text, 4) keeps the text from its fourth character on, dropping the first three;
        ' ClosestRoom below drops its first eight.
        FuncSpace = If(LTrim(RTrim(Me.FunctionalSpace.Text)) = "", "0", Mid(Me.FunctionalSpace.Text, 4))
        ClosestRoom = If(LTrim(RTrim(Me.ClosestRoom.Text)) = "", "0", Mid(Me.ClosestRoom.Text, 9))
        FixtureType = If(LTrim(RTrim(Me.FixtureType.Text)) = "", "0", Me.FixtureType.Text)
        ' The fixture number filter is prefixed with the trimmed building code, so it is compared
        ' as a full fixture reference.
        FixtureNumber = If(LTrim(RTrim(Me.FixtureNumber.Text)) = "", "0", LTrim(RTrim(Me.CurrentBLDG.Text)) + Me.FixtureNumber.Text)
        catIDValue = If(LTrim(RTrim(Me.CatID.Text)) = "", "0", Me.CatID.Text)
        oldCatIDValue = If(LTrim(RTrim(Me.OldCatID.Text)) = "", "0", Me.OldCatID.Text)
        AssetTag = If(LTrim(RTrim(Me.AssetTag.Text)) = "", "0", Me.AssetTag.Text)
        ' The replaced-from and replaced-by check boxes become "Y"/"N" flags for the query.
        Rfrom = IIf(ReplacedFrom.Checked, "Y", "N")
        Rto = IIf(ReplacedBy.Checked, "Y", "N")
        ' ViewAll uses the unrestricted fill; otherwise TaggedOnly picks the full-asset-tag query,
        ' and any other state picks the blank-asset-tag query.
        If Me.ViewAll.Checked Then
            Me.FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, Floor, FuncSpace, ClosestRoom, FixtureType, FixtureNumber, oldCatIDValue, AssetTag, Rfrom, Rto)
        Else
            If Me.TaggedOnly.Checked = True Then
                Me.FixtureListGridTableAdapter.FillFullAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, Floor, FuncSpace, ClosestRoom, FixtureType, FixtureNumber, oldCatIDValue, AssetTag, Rfrom, Rto)
            Else
                Me.FixtureListGridTableAdapter.FillBlankAssetTag(Me.DeviceLeadWaterDataSet.FixtureListGrid, Me.CurrentBLDG.Text, Floor, FuncSpace, ClosestRoom, FixtureType, FixtureNumber, oldCatIDValue, AssetTag, Rfrom, Rto)
            End If
        End If
    End Sub

    Private Sub Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        ' MsgBox returns 1 for OK, so Cancel or closing the box skips creation and only refreshes
        ' the delete button.
        If MsgBox("Warning!! you are creating a new record - Are you SURE this outlet did not previously exist?" + Chr(13) + Chr(10) + "To continue press OK", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation) = 1 Then

            ' Sorting descending makes the first row read the highest existing reference for the
            ' building.
            Dim cmdStr As String = "SELECT fixtureRef from FixtureList WHERE BuildingID = @buildingID ORDER BY FixtureRef DESC;"
            Dim fixtureRef As String
            Using dbClass As New SQLCEDatabase
                Dim cmd As SqlCeCommand = dbClass.GetSqlCommand(cmdStr)
                cmd.Parameters.AddWithValue("@buildingID", Me.CurrentBLDG.Text)
                Using dbReader As SqlCeDataReader = dbClass.ExecuteReader(cmd)
                    ' When the building has no fixtures yet, Read returns False and no detail form
                    ' opens.
                    If dbReader.Read Then
                        fixtureRef = Microsoft.VisualBasic.Right(CStr(dbReader.Item("fixtureRef")), 3)
                        Dim numCode As Integer
                        numCode = Val(fixtureRef)
                        ' Skip200 is a one-shot setting: it moves the numbering up by 200 once,
                        ' then is reset to "N" so later records continue from there.
                        If Settings.GetString("Skip200") = "Y" Then
                            numCode += 200
                            Settings.SetValue("Skip200", "N")
                        End If

                        ' Example: last reference ends "041", so numCode is 41 and the new
                        ' reference is building code + "042"; with Skip200 set it becomes "242".
                        ' Only the last three digits are kept, so 999 + 1 gives "000".
                        fixtureRef = LTrim(RTrim((Me.CurrentBLDG.Text))) + Microsoft.VisualBasic.Right("000" + CStr(numCode + 1), 3)

                        'Start with an empty detail record and populate
                        Dim Details As New PostRemediationSurveyDetail
                        Try
                            ' The barcode reader is switched off while the modal detail form is
                            ' open and switched back on after it closes.
                            barcodeReaderOff()
                            Details.Owner = Me
                            Details.UserName.Text = UserName.Text
                            Details.Version.Text = Version.Text
                            Details.CurrentBLDG.Text = Me.CurrentBLDG.Text
                            Details.BUILDINGNAME.Text = Me.BUILDINGNAME.Text
                            Details.NewRecord.Text = "Y"
                            ' Each field is cleared in its own Try so one control rejecting an
                            ' empty value doesn't stop the others from being reset.
                            Try
                                Details.Floor.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                Details.FixtureNumber.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                Details.FunctionalSpace.Text = ""
                                Details.FunctionalSpace.SelectedValue = ""
                            Catch ex As Exception
                            End Try
                            Try
                                Details.ClosetRoom.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                Details.FixtureType.Text = ""
                                Details.FixtureType.SelectedValue = ""
                            Catch ex As Exception
                            End Try
                            Try
                                Details.OldCatID.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                Details.AssetTag.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                Details.fixtureRef.Text = fixtureRef
                            Catch ex As Exception

                            End Try
                            Details.iTag.Text = ""
                            Details.InspectionType.Text = Me.InspectionType.Text
                            ' Only an OK result refreshes the grid; the flag keeps validateButtons
                            ' from refilling in the middle of RefreshAfterUpdate.
                            If Details.ShowDialog = DialogResult.OK Then
                                doubleClickRunning = True
                                RefreshAfterUpdate()
                                doubleClickRunning = False
                            End If
                            Details.Close()
                            Details.Dispose()
                            barcodeReaderOn()
                        Finally
                            Details.Dispose()
                        End Try
                    End If
                End Using
            End Using
        End If
        ' Runs whether or not a record was created, so the delete button matches the grid's
        ' current row.
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Writes one line to a new upload queue CSV file under a folder named yyyyMMddHH from the
    ''' current clock, creating the folder when it is missing.
    ''' </summary>
    Private Sub saveline(ByVal StringData)
        Dim FileToSave As String
        ' Year plus month, day and hour, each padded to two digits with Right("0" & n, 2).
        Dim countVar As Object = CStr(Year(Now)) & Microsoft.VisualBasic.Right("0" & CStr(Month(Now)), 2) & Microsoft.VisualBasic.Right("0" & CStr(DateAndTime.Day(Now)), 2) + Microsoft.VisualBasic.Right("0" & CStr(Hour(Now)), 2)
        If Directory.Exists("\my documents\" & countVar) = False Then
            Directory.CreateDirectory("\my documents\" & countVar)
        End If
        ' The transaction id adds minutes and seconds, so files written within the same second
        ' share the same id.
        Dim TransId As String = Year(Now) & Microsoft.VisualBasic.Right("0" & CStr(Month(Now)), 2) & Microsoft.VisualBasic.Right("0" & CStr(DateAndTime.Day(Now)), 2) & Microsoft.VisualBasic.Right("0" & CStr(Hour(Now)), 2) & Microsoft.VisualBasic.Right("0" & CStr(Minute(Now)), 2) & Microsoft.VisualBasic.Right("0" & CStr(Second(Now)), 2)
        FileToSave = "\my documents\" & countVar & "\" & "UploadQueue" & TransId & "-0.csv"
        Dim myCount As Integer = 1
        ' The first name ends "-0"; if it exists, the counter tries "-1", "-2" and so on. Three
        ' calls in one second therefore create files ending -0, -1 and -2.
        While (File.Exists(FileToSave))
            FileToSave = "\my documents\" & "\" & countVar & "\" & "UploadQueue" & TransId & "-" & myCount & ".csv"
            myCount += 1
        End While
        ' The writer opens in append mode, though the loop above has already picked a file name
        ' that does not exist.
        Dim myWriter As New StreamWriter(FileToSave, True)
        myWriter.WriteLine(StringData)
        myWriter.Close()
    End Sub

    Private Sub ViewUncollected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewUncollected.CheckedChanged
        ' ViewAll is kept as the opposite of ViewUncollected; changing it also raises
        ' ViewAll_CheckedChanged, which refills the grid.
        ViewAll.Checked = Not ViewUncollected.Checked
        ChangeGridView()
    End Sub

    Private Sub ClearFloorRutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFloorRutton.Click
        Me.Floor.Text = ""
        ' Selecting index 0 resets the list to its first entry. Setting SelectedIndex on an empty
        ' list throws, which is why some of the clear handlers below wrap it in Try.
        Me.Floor.SelectedIndex = 0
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
        ' A failure while clearing, such as an empty list, is ignored and leaves the control as it
        ' is.
        Try
            CatID.Text = ""
            CatID.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CatID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CatID.SelectedIndexChanged
        If doubleClickRunning Then Exit Sub
        ' A non-blank catalog ID suffix clears the location and type filters, so the search is
        ' narrowed by fixture number alone.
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
        ' The last three characters of the catalog ID become the fixture number filter, which in
        ' turn raises FixtureNumber's change handler.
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

    Private Sub AssetTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssetTag.SelectedIndexChanged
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

    Private Sub UnTaggedOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnTaggedOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub TaggedOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TaggedOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub ViewAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewAll.CheckedChanged
        validateButtons()
    End Sub

    ''' <summary>
    ''' Highlights the whole current row on a single tap; with no rows the index is invalid and the
    ''' error is ignored.
    ''' </summary>
    Private Sub SurveyDataGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.Click
        Try
            SurveyDataGrid.Select(SurveyDataGrid.CurrentRowIndex)
        Catch ex As Exception

        End Try

    End Sub


    Private Sub SurveyDataGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.DoubleClick
        ' Column 0 of the grid holds the key that is passed to SelectFixture and used as the
        ' catalog ID.
        ' An empty grid has no row to open: its current index is -1, or 0 with a blank cell.
        If SurveyDataGrid.CurrentRowIndex < 0 OrElse IsDBNull(SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0)) Then
            Exit Sub
        End If
        iTag.Text = SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0)
        FixtureGet()
    End Sub

    Private Sub FixtureGet()
        ' The flag stays set through the load and refresh so that control changes made by
        ' SelectFixture don't refill the grid.
        doubleClickRunning = True
        SelectFixture(iTag.Text)
        RefreshAfterUpdate()
        doubleClickRunning = False
    End Sub

    Private Sub SurveyDataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.CurrentCellChanged
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Shows the delete button only when the current grid row's catalog ID belongs to a FixtureList
    ''' record flagged newRecord = "Y". No matching row, a different flag or any error, such as an
    ''' empty grid, counts as not new.
    ''' </summary>
    Private Sub refreshDeleteButton()
        Dim newRecord As Boolean = False
        Try
            Dim cmdStr As String = "SELECT newRecord from FixtureList WHERE CatalogID = @catalogID;"
            Using dbClass As New SQLCEDatabase
                Dim cmd As SqlCeCommand = dbClass.GetSqlCommand(cmdStr)
                ' Prefixing "" turns a DBNull cell into an empty string for the parameter.
                cmd.Parameters.AddWithValue("@catalogID", "" & SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0))
                Using dbReader As SqlCeDataReader = dbClass.ExecuteReader(cmd)
                    If dbReader.Read = True Then
                        If Trim(dbReader.Item("newRecord")) = "Y" Then
                            newRecord = True
                        Else
                            newRecord = False
                        End If
                    Else
                        newRecord = False
                    End If
                End Using
            End Using
        Catch ex As Exception
            newRecord = False
        End Try
        ' Without delete, four buttons of 120 fill 0 to 480; with it, four of 96 end at 384,
        ' leaving room for the delete button.
        If Not newRecord Then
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
            DeleteButton.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current row's fixture reference from the local FixtureList table and queues
    ''' matching delete statements for FixtureList, sampleinventory and a work order detail table
    ''' chosen from the inspection type.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        NewButton.Focus()
        Dim IT As String = Me.InspectionType.Text
        Dim tempTable As String = ""
        ' Text that matches neither falls through to the default table below.
        If IT.IndexOf("Non Program") >= 0 Then
            tempTable = "WorkOrderDetailNP"
        ElseIf IT.IndexOf("20") > 0 Then
            ' IndexOf is zero-based and Mid is one-based, so IndexOf + 3 points just past "20".
            ' Example: "Cohort 2023" has "20" at 7, Mid(IT, 10, 2) is "23", giving
            ' WorkOrderDetailCohort2023. Text starting with "20" has index 0 and does not match.
            tempTable = "WorkOrderDetailCohort20" + Mid(IT, IT.IndexOf("20") + 3, 2)
        End If
        Try
            Dim fixtureref As String = SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 4)
            Using dbClass As New SQLCEDatabase
                ' Grid column 4 holds the fixture reference; an empty value skips all deletes and
                ' the reload.
                If Not fixtureref = "" Then
                    ' Doubling single quotes keeps the reference inside its SQL string literal in
                    ' both the local command and the queued lines.
                    Dim safeRef As String = fixtureref.Replace("'", "''")
                    Dim cmdStr As String = "delete from FixtureList  WHERE fixtureref = '" + safeRef + "';"
                    Dim cmd As SqlCeCommand = dbClass.GetSqlCommand(cmdStr)
                    ' Only this FixtureList delete runs locally; every statement, this one
                    ' included, is also written to its own queue file with an "SQL," prefix.
                    cmd.ExecuteNonQuery()
                    Dim outString As String = "SQL," + cmdStr
                    saveline(outString)
                    ' This sampleinventory statement is only queued, not executed here.
                    cmdStr = "delete from sampleinventory  WHERE fixtureref = '" + safeRef + "';"
                    outString = "SQL," + cmdStr
                    saveline(outString)
                    ' An inspection type that matched neither pattern uses
                    ' WorkOrderDetailCohort2024.
                    If tempTable = "" Then tempTable = "WorkOrderDetailCohort2024"
                    cmdStr = "delete from " + tempTable + "  WHERE fixtureref = '" + safeRef + "';"
                    outString = "SQL," + cmdStr
                    saveline(outString)
                    Me.GetCurrentSurvey()
                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ReplacedFrom_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedFrom.CheckStateChanged
        ' The two replaced flags are kept mutually exclusive; unchecking the other box raises its
        ' handler too, which refills the grid again.
        If ReplacedFrom.Checked Then ReplacedBy.Checked = False
        validateButtons()
    End Sub

    Private Sub ReplacedBy_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedBy.CheckStateChanged
        If ReplacedBy.Checked Then ReplacedFrom.Checked = False
        validateButtons()
    End Sub


    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        ' The Select button opens the current row the same way a double-tap on the grid does.
        SurveyDataGrid_DoubleClick(sender, e)
    End Sub

End Class
