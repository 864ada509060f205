' Drives the sample-entry form's record actions: creating a new fixture, opening an existing one
' from the grid, clearing the filter boxes and laying out the button bar. A new fixture reference
' is built from the building's highest stored reference, and the detail dialog is opened with it.
' A grid double-click loads sample and fixture data into a second dialog. The shared
' doubleClickRunning flag is set while records load or the view refreshes, so the CatID change
' handler leaves the other boxes alone during that time and RefreshAfterUpdate runs once per load.
' refreshDeleteButton runs after each action that can change the current row, so Delete shows only
' for fixtures created as new records.
Imports System.Data.SqlServerCe

Partial Public Class PostRemediationSampleEntry
    Inherits System.Windows.Forms.Form

#Region "New Button"
    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        If MsgBox("Warning!! you are creating a new record - Are you SURE this outlet did not previously exist?" _
            & vbCrLf & "To continue press OK", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation) = MsgBoxResult.Ok Then
            ' Descending order on the text column puts the building's highest reference in the
            ' first row, so one Read yields the base number. If the building has no fixtures, no
            ' dialog opens.
            Dim sql As String = "SELECT fixtureRef from FixtureList WHERE BuildingID = @BuildingID " _
                             & "ORDER BY FixtureRef DESC;"
            Using dbSample As New SQLCEDatabase

                Dim dbcmdSample As SqlCeCommand = dbSample.GetSqlCommand(sql)
                dbcmdSample.Parameters.AddWithValue("@BuildingID", CurrentBLDG.Text)
                Using dbreaderSample As SqlCeDataReader = dbSample.ExecuteReader(dbcmdSample)
                    If dbreaderSample.Read Then

                        ' Only the last three characters count as the sequence number. Val turns
                        ' "017" into 17 and gives 0 for text that does not start with a digit.
                        Dim RefToBeUsed As String = Strings.Right(dbreaderSample.Item("fixtureRef"), 3)
                        Dim CurrentRevision As Integer = Val(RefToBeUsed)

                        ' The Skip200 setting is used once: it adds 200 to this number and is then
                        ' set back to "N", so later new records count on from the higher number.
                        If [Global].Settings.GetString("Skip200") = "Y" Then
                            CurrentRevision = CurrentRevision + 200
                            [Global].Settings.SetValue("Skip200", "N")
                        End If

                        ' Example: building "B101", last reference ending "017", gives 18 and
                        ' "B101018". With Skip200 on, it gives 218 and "B101218". The "000" prefix
                        ' keeps three digits for small numbers.
                        RefToBeUsed = LTrim(RTrim(CurrentBLDG.Text)) _
                                    & Strings.Right("000" & (CurrentRevision + 1), 3)

                        Dim FixtureEntry As New PostRemediationSurveyDetail
                        Try
                            Call barcodeReaderOff()
                            FixtureEntry.Owner = Me
                            FixtureEntry.UserName.Text = UserName.Text
                            FixtureEntry.Version.Text = Version.Text
                            FixtureEntry.CurrentBLDG.Text = CurrentBLDG.Text
                            FixtureEntry.BUILDINGNAME.Text = BUILDINGNAME.Text
                            ' Marking the record as new lets refreshDeleteButton show Delete for
                            ' this fixture once it is saved.
                            FixtureEntry.NewRecord.Text = "Y"


                            ' Each field is blanked in its own Try, so a control that rejects the
                            ' value (for example SelectedValue on an unbound list) does not stop
                            ' the remaining fields or the reference from being set.
                            Try
                                FixtureEntry.Floor.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                FixtureEntry.FixtureNumber.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                FixtureEntry.FunctionalSpace.Text = ""
                                FixtureEntry.FunctionalSpace.SelectedValue = ""
                            Catch ex As Exception
                            End Try
                            Try
                                FixtureEntry.ClosetRoom.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                FixtureEntry.FixtureType.Text = ""
                                FixtureEntry.FixtureType.SelectedValue = ""
                            Catch ex As Exception
                            End Try
                            Try
                                FixtureEntry.OldCatID.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                FixtureEntry.AssetTag.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                FixtureEntry.fixtureRef.Text = RefToBeUsed
                            Catch ex As Exception
                            End Try
                            FixtureEntry.iTag.Text = ""
                            FixtureEntry.InspectionType.Text = InspectionType.Text

                            If FixtureEntry.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' The flag stops CatID_SelectedIndexChanged from clearing the
                                ' filter boxes while the refresh repopulates them.
                                doubleClickRunning = True
                                Call RefreshAfterUpdate()
                                doubleClickRunning = False
                            End If
                            FixtureEntry.Close()
                            FixtureEntry.Dispose()
                            Call barcodeReaderOn()
                        Finally
                            If Not FixtureEntry Is Nothing Then
                                DirectCast(FixtureEntry, IDisposable).Dispose()
                            End If
                        End Try

                    End If
                End Using
            End Using
        End If
        ' This runs whether or not the user confirmed, so the button bar always matches the
        ' current grid row.
        Call refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Appends one line of text to a new CSV file. The folder is named by date and hour
    ''' (yyyyMMddHH) and the file by the full timestamp down to the second.
    ''' </summary>
    Private Sub saveline(ByVal StringData)


        Dim FolderName As String
        FolderName = Year(Now) & Strings.Right("0" & Month(Now), 2) & Strings.Right("0" & DateAndTime.Day(Now), 2) & Strings.Right("0" & Hour(Now), 2)
        If Not IO.Directory.Exists("\my documents\" & FolderName) Then
            IO.Directory.CreateDirectory("\my documents\" & FolderName)
        End If
        Dim FileName As String
        Dim TimeTag As String
        TimeTag = Year(Now) & Strings.Right("0" & Month(Now), 2) & Strings.Right("0" & DateAndTime.Day(Now), 2) & Strings.Right("0" & Hour(Now), 2) & Strings.Right("0" & Minute(Now), 2) & Strings.Right("0" & Second(Now), 2)

        FileName = "\my documents\" & FolderName & "\" & "UploadQueue" & TimeTag & "-0.csv"
        ' If the "-0" name already exists in the same second, the loop tries "-1", "-2" and so on
        ' until it finds a name that is not taken. So each call writes to a file that did not
        ' exist before.
        Dim FileNumber As Integer = 1
        Do Until Not IO.File.Exists(FileName)
            FileName = "\my documents\" & "\" & FolderName & "\" & "UploadQueue" & TimeTag & "-" & FileNumber & ".csv"
            FileNumber = FileNumber + 1
        Loop
        Dim oWriter As System.IO.StreamWriter
        ' Append mode is set, but the file is always new, so it holds only StringData.
        oWriter = New System.IO.StreamWriter(FileName, True)
        oWriter.WriteLine(StringData)
        oWriter.Close()

    End Sub
#End Region
#Region "View all or unsampled radio buttons"
    ''' <summary>
    ''' Keeps the two radio buttons opposite to each other, then rebuilds the grid for the chosen
    ''' view.
    ''' </summary>
    Private Sub ViewUncollected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewUncollected.CheckedChanged
        ViewAll.Checked = Not ViewUncollected.Checked
        ChangeGridView()
    End Sub
#End Region

#Region "Clear Floor"

    ''' <summary>
    ''' Blanks the text, then selects the first list entry. Assumes the list has at least one item.
    ''' </summary>
    Private Sub ClearFloorRutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFloorRutton.Click
        Floor.Text = ""
        Floor.SelectedIndex = 0

    End Sub

#End Region

#Region "Clear Fixture, FuncSpace, ClosestRoom, Type, CatID"

    ''' <summary>
    ''' These clear handlers set a single space rather than an empty string before selecting the
    ''' first entry.
    ''' </summary>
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
        ' Errors are swallowed, for example when the CatID list has no items and index 0 cannot be
        ' selected.
        Try
            CatID.Text = ""
            CatID.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Skipped while a record loads or the grid refreshes, so setting CatID from code does not wipe
    ''' the other boxes.
    ''' </summary>
    Private Sub CatID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatID.SelectedIndexChanged
        If doubleClickRunning Then
            Return
        End If
        'may as well clear all but building                 
        If LTrim(RTrim(Strings.Right(CatID.Text, 3))) <> "" Then
            ' A non-blank choice resets the other filters so they do not conflict with it. A blank
            ' choice leaves them as they are.
            FunctionalSpace.Text = " "
            FunctionalSpace.SelectedIndex = 0
            ClosestRoom.Text = " "
            ClosestRoom.SelectedIndex = 0
            FixtureType.Text = " "
            FixtureType.SelectedIndex = 0
            Floor.Text = ""
            Floor.SelectedIndex = 0
        End If
        ' The fixture number is always the last three characters of the catalog ID, so a blank
        ' choice blanks it.
        FixtureNumber.Text = Strings.Right(CatID.Text, 3)
        validateButtons()


    End Sub
#Region "Grid Navigation"
    Private Sub SurveyDataGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SampleDataGrid.Click
        ' Highlights the whole current row. Any error is ignored, for example when the grid has no
        ' rows.
        Try
            SampleDataGrid.Select(SampleDataGrid.CurrentRowIndex)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub SurveyDataGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SampleDataGrid.DoubleClick
        ' Column 0 of the grid holds the CatalogID.
        ' An empty grid has no row to open: its current index is -1, or 0 with a blank cell.
        If SampleDataGrid.CurrentRowIndex < 0 OrElse IsDBNull(SampleDataGrid.Item(SampleDataGrid.CurrentRowIndex, 0)) Then
            Exit Sub
        End If
        ' iTag is loaded before fixtureGet because selectFixture and GetNextSample build the
        ' fixture reference from iTag.Text.
        iTag.Text = SampleDataGrid.Item(SampleDataGrid.CurrentRowIndex, 0)
        fixtureGet()

    End Sub

    Private Sub FixtureGet()
        ' Because the flag is set, selectFixture skips its own RefreshAfterUpdate, so the refresh
        ' runs once, on the next line but one.
        doubleClickRunning = True
        Call selectFixture(iTag.Text)
        Call RefreshAfterUpdate()
        doubleClickRunning = False

    End Sub
    ''' <summary>
    ''' Opens the sample detail dialog for one catalog ID. It pre-fills the dialog with the
    ''' fixture's initial and 30-second sample IDs and with its stored flags. It shows an error box
    ''' if the catalog ID is not in FixtureList.
    ''' </summary>
    Private Sub selectFixture(ByVal CatalogID As String)
        ' The reference is the trimmed building ID plus the last three characters of iTag, e.g.
        ' "B101" and "...018" give "B101018". It is taken from iTag, not from the CatalogID
        ' argument, so the two must match.
        Dim SampleDOEID As String = LTrim(RTrim(CurrentBLDG.Text)) & Strings.Right(LTrim(RTrim(iTag.Text)), 3)
        Dim Initial As String = ""
        Dim SampleNumberInitial As String = ""
        Dim Second30 As String = ""
        Dim SampleNumber30Second As String = ""

        ' Only the first matching row of each sample type is used. If there is none, the dialog
        ' fields stay empty strings.
        Dim sql As String = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @FixtureRef AND SampleType = 'initial';"
        Using dbSample As New SQLCEDatabase
            Dim dbcmdSample As SqlCeCommand = dbSample.GetSqlCommand(sql)
            dbcmdSample.Parameters.AddWithValue("@FixtureRef", SampleDOEID)
            Using dbreaderSample As SqlCeDataReader = dbSample.ExecuteReader(dbcmdSample)
                If dbreaderSample.Read Then
                    Initial = dbreaderSample.Item("WELDALIASampleID")
                    ' A null sequence number becomes an empty string.
                    SampleNumberInitial = If(IsDBNull(dbreaderSample.Item("SampleSequenceNumber")), "", dbreaderSample.Item("SampleSequenceNumber"))
                End If
            End Using
        End Using

        sql = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @FixtureRef AND SampleType = '30 second';"
        Using dbSample As New SQLCEDatabase
            Dim dbcmdSample As SqlCeCommand = dbSample.GetSqlCommand(sql)
            dbcmdSample.Parameters.AddWithValue("@FixtureRef", SampleDOEID)
            Using dbreaderSample As SqlCeDataReader = dbSample.ExecuteReader(dbcmdSample)
                If dbreaderSample.Read Then
                    Second30 = dbreaderSample.Item("WELDALIASampleID")
                    SampleNumber30Second = If(IsDBNull(dbreaderSample.Item("SampleSequenceNumber")), "", dbreaderSample.Item("SampleSequenceNumber"))
                End If
            End Using
        End Using
        sql = "SELECT * from FixtureList WHERE CatalogID = @CatalogID;"
        Using dbSample As New SQLCEDatabase
            Dim dbcmdSample As SqlCeCommand = dbSample.GetSqlCommand(sql)
            dbcmdSample.Parameters.AddWithValue("@CatalogID", CatalogID)
            Using dbreaderSample As SqlCeDataReader = dbSample.ExecuteReader(dbcmdSample)
                If dbreaderSample.Read Then
                    Dim tmpSample As New PostRemediationSampleDetail

                    Try
                        Call barcodeReaderOff()
                        tmpSample.Owner = Me
                        tmpSample.UserName.Text = UserName.Text
                        tmpSample.Version.Text = Version.Text
                        tmpSample.CurrentBLDG.Text = CurrentBLDG.Text
                        tmpSample.BUILDINGNAME.Text = BUILDINGNAME.Text
                        tmpSample.SampleInitial.Text = Initial
                        tmpSample.Sample30Second.Text = Second30
                        tmpSample.SampleNumberInitial.Text = SampleNumberInitial
                        tmpSample.SampleNumber30Second.Text = SampleNumber30Second
                        'Need to set this here in case we are editing a single sample line
                        tmpSample.nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

                        Try
                            ' Only an exact "Y" counts as a new record. Null or any other value
                            ' gives "N".
                            tmpSample.NewRecord.Text = If(IsDBNull(dbreaderSample.Item("newRecord")), "N", If(dbreaderSample.Item("newRecord") = "Y", "Y", "N"))
                        Catch ex As Exception

                        End Try

                        Try
                            tmpSample.OldCatID.Text = dbreaderSample.Item("OldCatalogID")
                        Catch ex As Exception

                        End Try
                        Try
                            tmpSample.AssetTag.Text = dbreaderSample.Item("AssetTag")
                        Catch ex As Exception

                        End Try

                        Try
                            tmpSample.fixtureRef.Text = dbreaderSample.Item("fixtureref")
                        Catch ex As Exception

                        End Try
                        Try
                            ' A flag is checked only when the trimmed column value is "Y". Null or
                            ' other values leave it unchecked. A missing column is ignored by the
                            ' Catch.
                            tmpSample.Decommissioned.Checked = If(IsDBNull(dbreaderSample.Item("Decommissioned")), 0, If(LTrim(RTrim(dbreaderSample.Item("Decommissioned"))) <> "Y", 0, 1))
                        Catch ex As Exception

                        End Try
                        Try
                            tmpSample.OutofOrder.Checked = If(IsDBNull(dbreaderSample.Item("OutofOrder")), 0, If(LTrim(RTrim(dbreaderSample.Item("OutofOrder"))) <> "Y", 0, 1))
                        Catch ex As Exception

                        End Try
                        Try
                            tmpSample.DoesNotExist.Checked = If(IsDBNull(dbreaderSample.Item("DoesNotExist")), 0, If(LTrim(RTrim(dbreaderSample.Item("DoesNotExist"))) <> "Y", 0, 1))
                        Catch ex As Exception

                        End Try
                        tmpSample.iTag.Text = CatalogID
                        ' iTag is set before RefreshList, which may rely on it.
                        tmpSample.RefreshList()
                        tmpSample.InspectionType.Text = InspectionType.Text

                        If tmpSample.ShowDialog = Windows.Forms.DialogResult.OK Then
                            ' After OK, the current survey is reloaded. The view is refreshed here
                            ' only when no caller such as FixtureGet will refresh it afterwards.
                            Call GetCurrentSurvey()
                            If Not doubleClickRunning Then
                                Call RefreshAfterUpdate()
                            End If
                        End If
                        tmpSample.Close()
                        tmpSample.Dispose()
                        Call barcodeReaderOn()
                    Finally
                        If Not tmpSample Is Nothing Then
                            DirectCast(tmpSample, IDisposable).Dispose()
                        End If
                    End Try

                Else
                    MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel)
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Returns the three-digit sample number to offer in the dialog. In sequential mode it is the
    ''' building's highest stored sequence number plus one. Otherwise it is the fixture's own
    ''' three-digit number.
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String
        'Called when an item is clicked in the datagridview
        Dim SampleDOEID As String = LTrim(RTrim(CurrentBLDG)) & Strings.Right(LTrim(RTrim(iTag.Text)), 3)

        If SampleSequenceType = "Sequential SampleIDs" Then
            'new fixture; need to assign last sequenceID + 1
            GetNextSample = 0
            Try
                Using DB As New SQLCEDatabase
                    Dim sql As String
                    ' The building is matched on the first four characters of FixtureRef. Sequence
                    ' numbers are converted to int, so they are compared as numbers, not as text.
                    sql = "SELECT max(convert(int, SampleSequenceNumber)) as NextSampleNumber FROM SampleInventoryFromField  WHERE substring(FixtureRef,1,4) = @BuildingID"
                    Dim NextSampleNumberCommand = DB.GetSqlCommand(sql)
                    NextSampleNumberCommand.Parameters.AddWithValue("@BuildingID", CurrentBLDG)
                    Using NextSampleNumberReader As SqlCeDataReader = DB.ExecuteReader(NextSampleNumberCommand)

                    If NextSampleNumberReader.Read Then
                        ' Example: a maximum of 41 gives "00" & 42, and the last three characters,
                        ' "042". No stored numbers gives null and so "001".
                        GetNextSample = Strings.Right("00" & If(IsDBNull(NextSampleNumberReader.Item("NextSampleNumber")), 1, Val(NextSampleNumberReader.Item("NextSampleNumber")) + 1), 3)

                    Else

                        GetNextSample = "001"
                    End If
                    End Using
                End Using

                ' Without this exit, the sequential result would be overwritten by the
                ' fixture-number result below.
                Exit Function
            Catch ex As Exception
                ' On an error the message is shown and the function returns the 0 set above, which
                ' becomes "0".
                MsgBox("Error -- Unspecified -- GetNextSample" & vbCrLf & ex.Message)
                Exit Function
            End Try
        End If

        ' Example: reference "B101018" gives "018".
        GetNextSample = Strings.Right(SampleDOEID, 3)

    End Function
#End Region

    ''' <summary>
    ''' Moving to another row can change whether Delete applies, so the button bar is laid out
    ''' again.
    ''' </summary>
    Private Sub SurveyDataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SampleDataGrid.CurrentCellChanged
        refreshDeleteButton()
    End Sub
#Region "Show/Hide Delete as appropriate"

    ''' <summary>
    ''' Shows Delete only when the selected row's fixture has newRecord "Y". Any failure, such as an
    ''' empty grid, no matching row or a null column, hides it.
    ''' </summary>
    Private Sub refreshDeleteButton()


        Dim SampleInSurvey As Boolean = False
        Try

            Dim SelectedCatalogID As String = SampleDataGrid.Item( _
                                    SampleDataGrid.CurrentRowIndex, 0).ToString()
            Dim sql As String = "SELECT newRecord from FixtureList WHERE CatalogID = @CatalogID;"
            Using dbSample As New SQLCEDatabase
                Dim dbcmdSample As SqlCeCommand = dbSample.GetSqlCommand(sql)
                dbcmdSample.Parameters.AddWithValue("@CatalogID", SelectedCatalogID)
                Using dbreaderSample As SqlCeDataReader = dbSample.ExecuteReader(dbcmdSample)
                    If dbreaderSample.Read Then
                        ' Trim throws on a null value, and the Catch then sets the flag to False.
                        SampleInSurvey = Trim(dbreaderSample.Item("newRecord")) = "Y"
                    Else
                        SampleInSurvey = False
                    End If
                End Using
            End Using
        Catch ex As Exception
            SampleInSurvey = False
        End Try
        ' Without Delete, the four buttons share the 480-pixel bar at 120 each. With Delete, the
        ' four buttons are 96 wide each and end at 384; the Delete button is not repositioned
        ' here.
        If Not SampleInSurvey Then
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
#End Region


End Class
