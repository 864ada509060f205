' Handles adding and opening fixture records for the current building, and resetting its filter
' combo boxes. NewButton_Click works out the next fixture ref from FixtureList and opens a
' CohortSurveyDetail dialog preset as a new record. A grid double-click goes through FixtureGet to
' SelectFixture, which reads the 'initial' and '30 second' samples and the FixtureList row, then
' opens a filled-in CohortSampleDetail dialog. The shared doubleClickRunning flag is set around
' RefreshAfterUpdate so that CatID_SelectedIndexChanged returns at once during the reload, and
' barcodeReaderOff/On bracket every modal dialog. Option Strict Off lets reader values and numbers
' be assigned to String fields without casts.
Option Strict Off
Imports System.Data.SqlServerCe
Partial Public Class CohortSampleEntry
    Inherits System.Windows.Forms.Form

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click

        ' Style 49 is OK/Cancel with an exclamation icon, and a result of 1 means OK, so Cancel
        ' skips to refreshing the delete button.
        If MsgBox("Warning!! you are creating a new record - Are you SURE this outlet did not previously exist?" & vbCrLf & "To continue press OK", 49) = 1 Then
            ' The refs sort as text in descending order, so the first row holds the highest ref. A
            ' building with no fixtures returns no row, and then the first ref is 001.
            Dim sqlstatement As String = "SELECT fixtureRef from FixtureList WHERE BuildingID = @BuildingID " & "ORDER BY FixtureRef DESC;"
            Using dbs As New SQLCEDatabase
                Dim cmd As SqlCeCommand = dbs.GetSqlCommand(sqlstatement)
                cmd.Parameters.AddWithValue("@BuildingID", CurrentBLDG.Text)
                Using dr As SqlCeDataReader = dbs.ExecuteReader(cmd)
                    Dim sResults As String = ""
                    ' Only the last three characters of the highest ref are kept, e.g. a ref
                    ' ending in 045 gives "045".
                    If dr.Read Then sResults = Microsoft.VisualBasic.Right(dr("fixtureRef"), 3)
                        ' Val of an empty or non-numeric string is 0, so a building with no
                        ' fixtures starts counting from zero.
                        Dim s As Integer = CInt(Val(sResults))
                        ' The Skip200 setting adds 200 to a single new ref and then resets itself,
                        ' e.g. highest 045 gives 245 here and the ref ends in 246.
                        If Settings.GetString("Skip200") = "Y" Then
                            s += 200
                            Settings.SetValue("Skip200", "N")
                        End If
                        ' Prefixing "000" and keeping three characters pads the number, e.g. 7
                        ' becomes "007"; beyond 999 only the last three digits remain, so 1000
                        ' gives "000".
                        sResults = LTrim(RTrim(CurrentBLDG.Text)) & Microsoft.VisualBasic.Right("000" & CStr(s + 1), 3)

                        Using FixtureEntry As New CohortSurveyDetail()
                            barcodeReaderOff()
                            FixtureEntry.Owner = Me
                            FixtureEntry.UserName.Text = UserName.Text
                            FixtureEntry.Version.Text = Version.Text
                            FixtureEntry.CurrentBLDG.Text = CurrentBLDG.Text
                            FixtureEntry.BUILDINGNAME.Text = BUILDINGNAME.Text
                            FixtureEntry.NewRecord.Text = "Y"
                            ' Each field is cleared in its own Try so that a failure on one
                            ' control does not stop the others from being reset.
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
                                ' The dialog receives the ref computed above, building ID plus the
                                ' three-digit number.
                                FixtureEntry.fixtureRef.Text = sResults
                            Catch ex As Exception
                            End Try
                            FixtureEntry.iTag.Text = ""
                            FixtureEntry.InspectionType.Text = InspectionType.Text
                            ' The refresh runs with doubleClickRunning set so the CatID change
                            ' handler does not clear the filter fields while the list reloads.
                            If FixtureEntry.ShowDialog = DialogResult.OK Then
                                doubleClickRunning = True
                                RefreshAfterUpdate()
                                doubleClickRunning = False
                            End If
                            FixtureEntry.Close()
                            FixtureEntry.Dispose()
                            ' The reader is turned back on whether the dialog returned OK or was
                            ' cancelled.
                            barcodeReaderOn()
                        End Using

                End Using
            End Using
        End If
        ' Runs even when the warning was cancelled, so the delete button always reflects the
        ' current grid state.
        refreshDeleteButton()
    End Sub

    'Write the given data as a new line to an upload queue file.
    Private Sub saveline(ByVal StringData)

        'Step 2a:
        'To uniquely identify the data, I decided to put the date and time together
        'in a string in such a manner that it actually sorts uniquely.
        Dim DirName = Year(Now()) & Microsoft.VisualBasic.Right("0" & Month(Now()), 2) & Microsoft.VisualBasic.Right("0" & DateAndTime.Day(Now()), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now()), 2)
        ' Files are grouped into one folder per hour, named by year, month, day and hour.
        If Not System.IO.Directory.Exists("\my documents\" & DirName) Then
            System.IO.Directory.CreateDirectory("\my documents\" & DirName)
        End If
        Dim fileName As String
        ' The same stamp extended to minutes and seconds, with every part zero-padded to two
        ' digits so the names sort in time order.
        Dim DataAndTime = Year(Now()) & Microsoft.VisualBasic.Right("0" & Month(Now()), 2) & Microsoft.VisualBasic.Right("0" & DateAndTime.Day(Now()), 2) & Microsoft.VisualBasic.Right("0" & Hour(Now()), 2) & Microsoft.VisualBasic.Right("0" & Minute(Now()), 2) & Microsoft.VisualBasic.Right("0" & Second(Now()), 2)
        ' The first candidate name carries suffix -0.
        fileName = "\my documents\" & DirName & "\" & "UploadQueue" & (DataAndTime) & "-0.csv"
        'Step 2b: 
        'Check to see if the named file exists. If it does not exist, create it, 
        'otherwise, find a filename which does not already exist by adding a counter,
        'then create that.
        Dim counter As Integer = 1
        ' Each clash moves to the next suffix, e.g. two lines saved in the same second go to files
        ' ending -0 and -1.
        Do Until System.IO.File.Exists(FileName) <> True
            FileName = "\my documents\\" & DirName & "\" & "UploadQueue" & (DataAndTime) & "-" & counter & ".csv"
            counter += 1
        Loop
        'Step 2c: 
        'Now that you have determined the filename, open the file and append them string
        Dim FS As New System.IO.StreamWriter(FileName, True)
        FS.WriteLine(StringData)
        FS.Close()
    End Sub

    Private Sub ClearFloorRutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFloorRutton.Click
        ' SelectedIndex 0 selects the first list item; this throws if the list is empty.
        Floor.Text = ""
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
    ''' <summary>
    ''' The Try lets the clear succeed silently when the CatID list has no items to select.
    ''' </summary>
    Private Sub ClearCatIDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCatIDButton.Click
        Try
            CatID.Text = ""
            CatID.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CatID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatID.SelectedIndexChanged

        ' Changes made by RefreshAfterUpdate arrive here while the flag is set and are ignored.
        If doubleClickRunning Then Exit Sub

        ' A catalog entry whose last three characters are not blank resets the floor, functional
        ' space, closest room and type filters.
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
        ' The fixture number is the last three characters of the catalog text, e.g. an ID ending
        ' in 123 gives "123".
        FixtureNumber.Text = Microsoft.VisualBasic.Right(CatID.Text, 3)
        validateButtons()

    End Sub

    Private Sub SurveyDataGrid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SampleDataGrid.Click
        Try
            ' Selecting the current row highlights the whole row; the empty Catch ignores clicks
            ' when there is no valid current row.
            SampleDataGrid.Select(SampleDataGrid.CurrentRowIndex)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SurveyDataGrid_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles SampleDataGrid.DoubleClick
        ' Column 0 of the grid holds the catalog ID.
        ' An empty grid has no row to open: its current index is -1, or 0 with a blank cell.
        If SampleDataGrid.CurrentRowIndex < 0 OrElse IsDBNull(SampleDataGrid.Item(SampleDataGrid.CurrentRowIndex, 0)) Then
            Exit Sub
        End If
        ' The catalog ID from column 0 goes into iTag, which SelectFixture and GetNextSample both
        ' read.
        iTag.Text = SampleDataGrid(SampleDataGrid.CurrentRowIndex, 0)
        FixtureGet()
    End Sub

    Private Sub FixtureGet()
        ' With the flag set, SelectFixture skips its own refresh, so only the one below runs.
        doubleClickRunning = True
        SelectFixture(iTag.Text)
        RefreshAfterUpdate()
        doubleClickRunning = False
    End Sub

    Private Sub SelectFixture(ByVal CatalogID As String)
        ' The fixture ref is built from the trimmed building plus the last three characters of
        ' iTag, not from the CatalogID argument.
        Dim FixtureRef As String = LTrim(RTrim(CurrentBLDG.Text)) & Microsoft.VisualBasic.Right(LTrim(RTrim(iTag.Text)), 3)
        Dim InitialSurveyID As String = ""
        Dim Initial30SecondSurveyID As String = ""
        Dim sSampleNumberInitial As String = ""
        Dim sSampleNumber30Second As String = ""
        ' Only the first matching row is read for each sample type; when there is none, the ID and
        ' number stay empty.
        Dim sqlstmnt As String = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @FixtureRef AND SampleType = 'initial';"
        Using dbs As New SQLCEDatabase
            Dim cmd As SqlCeCommand = dbs.GetSqlCommand(sqlstmnt)
            cmd.Parameters.AddWithValue("@FixtureRef", FixtureRef)
            Using dr As SqlCeDataReader = dbs.ExecuteReader(cmd)
                If dr.Read Then
                    InitialSurveyID = dr("WELDALIASampleID")
                    ' A null sequence number becomes an empty string instead of throwing on
                    ' assignment.
                    sSampleNumberInitial = (If(IsDBNull(dr("SampleSequenceNumber")), "", dr("SampleSequenceNumber")))
                End If
            End Using
        End Using

        sqlstmnt = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @FixtureRef AND SampleType = '30 second';"
        Using dbs As New SQLCEDatabase
            Dim cmd As SqlCeCommand = dbs.GetSqlCommand(sqlstmnt)
            cmd.Parameters.AddWithValue("@FixtureRef", FixtureRef)
            Using dr As SqlCeDataReader = dbs.ExecuteReader(cmd)
                If dr.Read Then
                    Initial30SecondSurveyID = dr("WELDALIASampleID")
                    sSampleNumber30Second = (If(IsDBNull(dr("SampleSequenceNumber")), "", dr("SampleSequenceNumber")))
                End If
            End Using
        End Using

        ' The full FixtureList row is needed because many optional columns are copied into the
        ' dialog below.
        sqlstmnt = "SELECT * from FixtureList WHERE CatalogID = @CatalogID;"
        Using dbs As New SQLCEDatabase
            Dim cmd As SqlCeCommand = dbs.GetSqlCommand(sqlstmnt)
            cmd.Parameters.AddWithValue("@CatalogID", CatalogID)
            Using dr As SqlCeDataReader = dbs.ExecuteReader(cmd)
                If dr.Read Then
                    Using FixtureEntry As New CohortSampleDetail
                        barcodeReaderOff()
                        FixtureEntry.Owner = Me
                        FixtureEntry.UserName.Text = UserName.Text
                        FixtureEntry.Version.Text = Version.Text
                        FixtureEntry.CurrentBLDG.Text = CurrentBLDG.Text
                        FixtureEntry.BUILDINGNAME.Text = BUILDINGNAME.Text
                        FixtureEntry.SampleInitial.Text = InitialSurveyID
                        FixtureEntry.Sample30Second.Text = Initial30SecondSurveyID
                        FixtureEntry.SampleNumberInitial.Text = sSampleNumberInitial
                        FixtureEntry.SampleNumber30Second.Text = sSampleNumber30Second
                        ' Depends on iTag already holding the chosen catalog ID, since
                        ' GetNextSample builds its fixture ref from it.
                        FixtureEntry.nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
                        Try
                            ' Any newRecord value other than "Y", including null, is shown as "N".
                            FixtureEntry.NewRecord.Text = If(IsDBNull(dr("newRecord")), "N", If(dr("newRecord") = "Y", "Y", "N"))
                        Catch ex As Exception
                        End Try

                        Try
                            ' A null column cannot be assigned to a String and throws, so the Try
                            ' leaves the dialog's control at its default.
                            FixtureEntry.OldCatID.Text = dr("OldCatalogID")
                        Catch ex As Exception
                        End Try
                        Try
                            FixtureEntry.AssetTag.Text = dr("AssetTag")
                        Catch ex As Exception
                        End Try
                        Try
                            FixtureEntry.fixtureRef.Text = dr("fixtureref")
                        Catch ex As Exception
                        End Try
                        Try
                            FixtureEntry.InaccessibleReason.Text = dr("InaccessibleReason")
                        Catch ex As Exception
                        End Try
                        Try
                            ' A trimmed "Y" checks the box; null or any other value leaves it
                            ' unchecked, and 1/0 convert to True/False.
                            FixtureEntry.Decommissioned.Checked = If(IsDBNull(dr("Decommissioned")), 0, If(LTrim(RTrim(dr("Decommissioned"))) = "Y", 1, 0))
                        Catch ex As Exception
                        End Try
                        Try
                            FixtureEntry.OutofOrder.Checked = If(IsDBNull(dr("OutofOrder")), 0, If(LTrim(RTrim(dr("OutofOrder"))) = "Y", 1, 0))
                        Catch ex As Exception
                        End Try
                        ' The reason fields are shown only when their matching flag is checked.
                        If FixtureEntry.OutofOrder.Checked Then FixtureEntry.OOOReason.Visible = True
                        Try
                            FixtureEntry.Inaccessible.Checked = If(IsDBNull(dr("Inaccessible")), 0, If(LTrim(RTrim(dr("Inaccessible"))) = "Y", 1, 0))
                        Catch ex As Exception
                        End Try
                        If FixtureEntry.Inaccessible.Checked Then FixtureEntry.InaccessibleReason.Visible = True
                        Try
                            FixtureEntry.DoesNotExist.Checked = If(IsDBNull(dr("DoesNotExist")), 0, If(LTrim(RTrim(dr("DoesNotExist"))) = "Y", 1, 0))
                        Catch ex As Exception
                        End Try
                        FixtureEntry.iTag.Text = CatalogID
                        ' RefreshList runs after iTag is set, so it sees the chosen fixture.
                        FixtureEntry.RefreshList()
                        FixtureEntry.InspectionType.Text = InspectionType.Text
                        If FixtureEntry.ShowDialog = DialogResult.OK Then
                            GetCurrentSurvey()
                            ' Skipped when FixtureGet called this method, because FixtureGet does
                            ' the refresh itself.
                            If Not doubleClickRunning Then RefreshAfterUpdate()
                        End If
                        FixtureEntry.Close()
                        FixtureEntry.Dispose()
                        barcodeReaderOn()
                    End Using
                Else
                    ' Style 17 is OK/Cancel with a critical icon.
                    MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", 17)
                End If
            End Using
        End Using

    End Sub

    Private Function GetNextSample(ByVal CurrentBLDG As String) As String
        ' Built the same way as in SelectFixture: trimmed building plus the last three characters
        ' of iTag.
        Dim sThisFixture As String = LTrim(RTrim(CurrentBLDG)) & Microsoft.VisualBasic.Right(LTrim(RTrim(iTag.Text)), 3)
        Dim sResults As String

        If SampleSequenceType = "Sequential SampleIDs" Then
            ' Under Option Strict Off this stores "0", which is what the method returns if the
            ' query below throws.
            sResults = 0
            Try
                Using dbs As New SQLCEDatabase

                    Dim cmd As SqlCeCommand
                    Dim dr As SqlCeDataReader
                    ' Finds the highest numeric sample number among fixtures whose ref starts with
                    ' the four-character building ID.
                    Dim sqlstatement As String = "SELECT max(convert(int, SampleSequenceNumber)) as NextSampleNumber" _
                                                 & " FROM SampleInventoryFromField " _
                                                 & " WHERE substring(FixtureRef,1,4) = @BuildingID"

                    cmd = dbs.GetSqlCommand(sqlstatement)
                    cmd.Parameters.AddWithValue("@BuildingID", CurrentBLDG)
                    dr = dbs.ExecuteReader(cmd)
                    If dr.Read Then
                        ' A null maximum, meaning no samples yet, gives 1; otherwise max plus 1,
                        ' padded to three digits, e.g. 9 gives "010" and 41 gives "042".
                        sResults = Microsoft.VisualBasic.Right("00" & CStr(If(IsDBNull(dr("NextSampleNumber")), 1, Val(dr("NextSampleNumber")) + 1)), 3)
                    Else
                        ' An aggregate query without GROUP BY returns one row, so this branch is
                        ' reached only if no row comes back.
                        sResults = "001"
                    End If
                    dr.Close()

                End Using
            Catch ex As Exception
                MsgBox("Error -- Unspecified -- GetNextSample" & vbCrLf & ex.Message)
            End Try
        Else
            ' In non-sequential mode the sample number is the fixture's own three-digit number,
            ' e.g. a ref ending in 045 gives "045".
            sResults = Microsoft.VisualBasic.Right(sThisFixture, 3)
        End If

        Return sResults
    End Function

    Private Sub SurveyDataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SampleDataGrid.CurrentCellChanged
        ' Moving between cells can change which row is current, so the delete button state is
        ' recomputed.
        refreshDeleteButton()
    End Sub


End Class
