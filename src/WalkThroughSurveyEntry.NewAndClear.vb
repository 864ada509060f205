' Filters a fixture grid by building, location, type and tag, creates a fixture record under the
' next free reference, and deletes fixtures flagged as new while logging the delete statements to
' timestamped CSV files. Most filter handlers call validateButtons, which refills the grid through
' one of three table-adapter fill methods. Two flags, initializing and doubleClickRunning, stop
' that refill while they are set; code that opens or refreshes a record sets doubleClickRunning
' around the work, so the control changes it causes do not refill the grid midway.
' refreshDeleteButton checks the database for the current row and lays out the button bar to
' match.
Imports System.IO
Imports System.Data.SqlServerCe
Imports Symbol.Barcode

Partial Public Class WalkThroughSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Despite its name, this changes no buttons: it only refills FixtureListGrid from the current
    ''' filter values. A blank filter is passed as the text "0" rather than as an empty string.
    ''' </summary>
    Private Sub validateButtons()
        If initializing Then Exit Sub
        If doubleClickRunning Then Exit Sub
        Dim FixtureRefStr As String
        Dim CatalogIDstr As String
        ' Blank means blank after trimming both ends, so the single space that the Clear buttons
        ' write also counts as blank.
        Dim FloorStr As String = If(LTrim(RTrim(Floor.Text)) = "", "0", Floor.Text)
        ' Only text after a fixed prefix is passed on: Mid drops the first three characters of the
        ' functional space and the first eight of the closest room.
        Dim FuncSpaceStr As String = If(LTrim(RTrim(FunctionalSpace.Text)) = "", "0", Mid(FunctionalSpace.Text, 4))
        Dim ClosRoomStr As String = If(LTrim(RTrim(ClosestRoom.Text)) = "", "0", Mid(ClosestRoom.Text, 9))
        Dim FixtureTypeStr As String = If(LTrim(RTrim(FixtureType.Text)) = "", "0", FixtureType.Text)
        ' The fixture filter is the trimmed building plus the fixture number. For example,
        ' building "B12 " and number "042" give "B12042".
        FixtureRefStr = If(LTrim(RTrim(FixtureNumber.Text)) = "", "0", LTrim(RTrim(CurrentBLDG.Text)) & FixtureNumber.Text)
        CatalogIDstr = If(LTrim(RTrim(CatID.Text)) = "", "0", CatID.Text)
        Dim OldCatalogIDstr As String = If(LTrim(RTrim(OldCatID.Text)) = "", "0", OldCatID.Text)
        Dim AssetTagStr As String
        AssetTagStr = If(LTrim(RTrim(AssetTag.Text)) = "", "0", AssetTag.Text)
        Dim ReplacedByStr As String
        ' The replaced flags are passed as Y or N, never "0". Their CheckStateChanged handlers
        ' normally keep at most one of them at Y.
        Dim ReplacedFromStr As String = IIf(ReplacedFrom.Checked, "Y", "N")
        ReplacedByStr = IIf(ReplacedBy.Checked, "Y", "N")
        ' ViewAll uses the unfiltered fill and TaggedOnly the verified fill. Any other state,
        ' including UnTaggedOnly, falls through to the unverified fill.
        If ViewAll.Checked Then
            Me.FixtureListGridTableAdapter.Fill(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, FloorStr, FuncSpaceStr, ClosRoomStr, FixtureTypeStr, FixtureRefStr, OldCatalogIDstr, AssetTagStr, ReplacedFromStr, ReplacedByStr)
        ElseIf TaggedOnly.Checked Then
            Me.FixtureListGridTableAdapter.FillWalkThroughVerified(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, FloorStr, FuncSpaceStr, ClosRoomStr, FixtureTypeStr, FixtureRefStr, OldCatalogIDstr, AssetTagStr, ReplacedFromStr, ReplacedByStr)
        Else
            Me.FixtureListGridTableAdapter.FillWalkThoughUnverified(Me.DeviceLeadWaterDataSet.FixtureListGrid, CurrentBLDG.Text, FloorStr, FuncSpaceStr, ClosRoomStr, FixtureTypeStr, FixtureRefStr, OldCatalogIDstr, AssetTagStr, ReplacedFromStr, ReplacedByStr)
        End If
    End Sub

    Private Sub Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        validateButtons()
    End Sub

    ''' <summary>
    ''' After confirmation, this takes the reference that sorts last as text for the building, turns
    ''' its last three characters into a number, adds one and prefixes the building. The detail
    ''' dialog then opens with the location and tag fields blank. refreshDeleteButton runs at the
    ''' end whether or not the user confirmed.
    ''' </summary>
    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        Dim SOSearch As String
        If MsgBox("Warning!! you are creating a new record - Are you SURE this outlet did not previously exist?" & vbNewLine _
                & "To continue press OK", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation) = MsgBoxResult.Ok Then
            SOSearch = "SELECT fixtureRef from FixtureList WHERE BuildingID = @BuildingID ORDER BY FixtureRef DESC;"
            Using myfixturecmd As SQLCEDatabase = New SQLCEDatabase()
                Dim fixturecommand As SqlCeCommand
                Dim fixturereader As SqlCeDataReader
                fixturecommand = myfixturecmd.GetSqlCommand(SOSearch)
                fixturecommand.Parameters.Add(New SqlCeParameter("@BuildingID", CurrentBLDG.Text))
                fixturereader = myfixturecmd.ExecuteReader(fixturecommand)
                Using (fixturereader)
                    Dim MyNewFixtureRef As String
                    Dim FixtureValue As Integer
                    ' If the building has no outlets yet, no row is read and numbering starts
                    ' from zero.
                    If fixturereader.Read Then
                        ' Val reads digits only from the start of the text, so a suffix such as
                        ' "A12" gives 0, and numbering restarts from 1.
                        MyNewFixtureRef = Microsoft.VisualBasic.Right(fixturereader.Item("fixtureRef"), 3)
                        FixtureValue = Val(MyNewFixtureRef)
                    End If
                        ' The Skip200 setting adds 200 one time only, because it is reset to N
                        ' straight away. For example, a last reference ending 041 gives 242
                        ' instead of 042.
                        If Settings.GetString("Skip200") = "Y" Then
                            FixtureValue = FixtureValue + 200
                            Settings.SetValue("Skip200", "N")
                        End If
                        ' Right("000" & n, 3) pads to three digits: 7 becomes "007". A value of
                        ' 1000 or more keeps only its last three digits, so 1000 becomes "000".
                        MyNewFixtureRef = LTrim(RTrim(CurrentBLDG.Text)) & Microsoft.VisualBasic.Right("000" & FixtureValue + 1, 3)

                        Using MyWalkThroughSurveyDetail As New WalkThroughSurveyDetail
                            ' The scanner stays off while the dialog is open and is turned back on
                            ' after the dialog is disposed.
                            barcodeReaderOff()
                            MyWalkThroughSurveyDetail.Owner = Me
                            MyWalkThroughSurveyDetail.UserName.Text = UserName.Text
                            MyWalkThroughSurveyDetail.Version.Text = Version.Text
                            MyWalkThroughSurveyDetail.CurrentBLDG.Text = CurrentBLDG.Text
                            MyWalkThroughSurveyDetail.BUILDINGNAME.Text = BUILDINGNAME.Text
                            MyWalkThroughSurveyDetail.NewRecord.Text = "Y"
                            ' Each field reset has its own empty Try, so an exception from one
                            ' setter is swallowed and the remaining fields are still set.
                            Try
                                MyWalkThroughSurveyDetail.Floor.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                MyWalkThroughSurveyDetail.FixtureNumber.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                MyWalkThroughSurveyDetail.FunctionalSpace.Text = ""
                                MyWalkThroughSurveyDetail.FunctionalSpace.SelectedValue = ""
                            Catch ex As Exception
                            End Try
                            Try
                                MyWalkThroughSurveyDetail.ClosetRoom.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                MyWalkThroughSurveyDetail.FixtureType.Text = ""
                                MyWalkThroughSurveyDetail.FixtureType.SelectedValue = ""
                            Catch ex As Exception
                            End Try
                            Try
                                MyWalkThroughSurveyDetail.OldCatID.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                MyWalkThroughSurveyDetail.AssetTag.Text = ""
                            Catch ex As Exception
                            End Try
                            Try
                                MyWalkThroughSurveyDetail.fixtureRef.Text = MyNewFixtureRef
                            Catch ex As Exception
                            End Try
                            MyWalkThroughSurveyDetail.iTag.Text = ""
                            MyWalkThroughSurveyDetail.InspectionType.Text = InspectionType.Text
                            ' doubleClickRunning is set while RefreshAfterUpdate runs, so
                            ' validateButtons and the CatID handler return at once for any control
                            ' changes it triggers.
                            If MyWalkThroughSurveyDetail.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                doubleClickRunning = True
                                RefreshAfterUpdate()
                                doubleClickRunning = False
                            End If
                            MyWalkThroughSurveyDetail.Close()
                            MyWalkThroughSurveyDetail.Dispose()
                            barcodeReaderOn()
                        End Using
                End Using
            End Using
        End If
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' The folder is named by the current hour (yyyyMMddHH) under \my documents and is created if
    ''' it is missing. The file name adds minutes and seconds and a suffix starting at -0. The
    ''' suffix increases until an unused name is found, so each call writes its line to a new file.
    ''' </summary>
    Private Sub saveline(ByVal StringData As Object) 'writes the imformation into a file.  
        Dim mydirname As String
        Dim myfilename As String
        Dim mytimestamp As String
        '20100112092650
        mydirname = Year(Now) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.Day(Now), 2) _
            & Microsoft.VisualBasic.Right("0" & Hour(Now), 2)
        If Directory.Exists("\my documents\" & mydirname) = False Then Directory.CreateDirectory("\my documents\" & mydirname)
        mytimestamp = Year(Now) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.Day(Now), 2) _
            & Microsoft.VisualBasic.Right("0" & Hour(Now), 2) & Microsoft.VisualBasic.Right("0" & Minute(Now), 2) _
            & Microsoft.VisualBasic.Right("0" & Second(Now), 2)
        myfilename = "\my documents\" & mydirname & "\" & "UploadQueue" & mytimestamp & "-0.csv"
        'if file exists then find next version number
        Dim versionNumber As Integer = 1
        ' Two calls in the same second collide: the second finds -0 taken and tries -1, then -2,
        ' and so on.
        Do Until File.Exists(myfilename) = False
            myfilename = "\my documents\\" & mydirname & "\" & "UploadQueue" & mytimestamp & "-" & versionNumber & ".csv"
            versionNumber = versionNumber + 1
        Loop
        ' The writer is opened in append mode, but because the name was just found unused, it
        ' creates a new file.
        Dim sw1 As New StreamWriter(myfilename, True)
        sw1.WriteLine(StringData)
        sw1.Close()
    End Sub

    ''' <summary>
    ''' Setting ViewAll to the opposite state raises ViewAll_CheckedChanged when the value actually
    ''' changes, so validateButtons may run before ChangeGridView.
    ''' </summary>
    Private Sub ViewUncollected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewUncollected.CheckedChanged
        ViewAll.Checked = Not ViewUncollected.Checked
        ChangeGridView()
    End Sub

    ''' <summary>
    ''' Floor is blanked with "" and the other filters with " "; both count as blank in
    ''' validateButtons. Setting SelectedIndex to 0 throws if the list is empty. Only the CatID,
    ''' OldCatID and AssetTag clears catch that.
    ''' </summary>
    Private Sub ClearFloorRutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFloorRutton.Click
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

    Private Sub ClearCatIDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCatIDButton.Click
        Try
            CatID.Text = ""
            CatID.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When the last three characters of CatID are not blank, the location and type filters are
    ''' cleared as well as the floor. Each SelectedIndex change that fires a handler may refill the
    ''' grid on its own.
    ''' </summary>
    Private Sub CatID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatID.SelectedIndexChanged
        If doubleClickRunning Then Exit Sub
        'If the category ID is populated clear the floor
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

        ' The fixture number always takes the last three characters of CatID, even when blank. For
        ' example, "B12042" gives "042".
        FixtureNumber.Text = Microsoft.VisualBasic.Right(CatID.Text, 3)

    End Sub

    Private Sub FixtureNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub ClosestRoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosestRoom.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub OldCatID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OldCatID.SelectedIndexChanged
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

    Private Sub UnTaggedOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnTaggedOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub TaggedOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaggedOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub ViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAll.CheckedChanged
        validateButtons()
    End Sub

    ''' <summary>
    ''' Highlights the whole current row. The exception raised when there is no current row is
    ''' swallowed.
    ''' </summary>
    Private Sub SurveyDataGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.Click
        Try
            SurveyDataGrid.Select(SurveyDataGrid.CurrentRowIndex)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SurveyDataGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.DoubleClick
        ' Column 0 holds the tag used to open the fixture.
        ' An empty grid has no row to open: its current index is -1, or 0 with a blank cell.
        If SurveyDataGrid.CurrentRowIndex < 0 OrElse IsDBNull(SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0)) Then
            Exit Sub
        End If
        iTag.Text = SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0)
        FixtureGet()
    End Sub

    ''' <summary>
    ''' The flag covers both calls, so selecting the fixture and refreshing do not start grid
    ''' refills or CatID clearing partway through.
    ''' </summary>
    Private Sub FixtureGet()
        doubleClickRunning = True
        SelectFixture(iTag.Text)
        RefreshAfterUpdate()
        doubleClickRunning = False
    End Sub

    Private Sub SurveyDataGrid_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SurveyDataGrid.CurrentCellChanged
        refreshDeleteButton()
    End Sub

    ''' <summary>
    ''' Looks up newRecord for the row whose CatalogID equals column 0 of the current grid row. Only
    ''' a trimmed "Y" shows Delete. Any exception, such as a grid with no current row, hides it.
    ''' </summary>
    Private Sub refreshDeleteButton()
        'get current row in grid
        Dim newRecordFlag As Boolean = False
        Try
            Dim SOSearch As String
            SOSearch = "SELECT newRecord from FixtureList WHERE CatalogID = @CatalogID;"
            Using MySurvey As SQLCEDatabase = New SQLCEDatabase()
                Dim catcmd As SqlCeCommand
                Dim catreader As SqlCeDataReader
                catcmd = MySurvey.GetSqlCommand(SOSearch)
                catcmd.Parameters.Add(New SqlCeParameter("@CatalogID", SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 0)))
                catreader = MySurvey.ExecuteReader(catcmd)
                Using (catreader)
                    If catreader.Read Then
                        If Trim(catreader.Item("newRecord")) = "Y" Then
                            newRecordFlag = True
                        Else
                            newRecordFlag = False
                        End If
                    Else
                        newRecordFlag = False
                    End If
                End Using
            End Using
        Catch ex As Exception
            newRecordFlag = False
        End Try
        'set button visibility
        If Not newRecordFlag Then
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
    ''' The cohort table name comes from InspectionType. Text containing "Non Program" uses the NP
    ''' table. Otherwise a "20" found past the first character appends the two characters after it.
    ''' For example, "20" at index 7 makes Mid start at position 10, just after the "20". A "20" at
    ''' index 0 is not matched.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        NewButton.Focus()
        Dim IT As String = InspectionType.Text
        Dim Cohort As String = ""
        If IT.IndexOf("Non Program") >= 0 Then
            Cohort = "WorkOrderDetailNP"
        ElseIf IT.IndexOf("20") > 0 Then
            Cohort = "WorkOrderDetailCohort20" & Mid(IT, IT.IndexOf("20") + 3, 2)
        End If
        Try
            ' Column 4 holds the fixture reference. Single quotes are doubled because the value is
            ' placed directly inside a quoted SQL literal.
            Dim FixtureRef As String = Replace(SurveyDataGrid.Item(SurveyDataGrid.CurrentRowIndex, 4), "'", "''")
            Dim SOCmdString As String
            Using Myfixtureupdate As New SQLCEDatabase
                Dim fixturecommand As SqlCeCommand
                ' An empty reference skips everything: nothing is deleted, logged or refreshed.
                If FixtureRef <> "" Then
                    SOCmdString = "delete from FixtureList  WHERE fixtureref = '" & FixtureRef & "';"
                    fixturecommand = Myfixtureupdate.GetSqlCommand(SOCmdString)
                    ' Only this delete runs against the local database. It and the two statements
                    ' after it are written, each to its own CSV file, as lines prefixed "SQL,".
                    fixturecommand.ExecuteNonQuery()
                    Dim LogLine As String = "SQL," & SOCmdString
                    saveline(LogLine)

                    SOCmdString = "delete from sampleinventory  WHERE fixtureref = '" & FixtureRef & "';"
                    LogLine = "SQL," & SOCmdString
                    saveline(LogLine)

                    ' When InspectionType matched neither pattern, the 2024 cohort table is used.
                    If Cohort = "" Then Cohort = "WorkOrderDetailCohort2024"

                    SOCmdString = "delete from " & Cohort & "  WHERE fixtureref = '" & FixtureRef & "';"
                    LogLine = "SQL," & SOCmdString
                    saveline(LogLine)

                    ' The screen is refreshed only after a delete. Any exception in this method
                    ' ends it silently, without refreshing.
                    GetCurrentSurvey() 'refresh screen
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox2_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' ReplacedFrom and ReplacedBy are kept exclusive. Checking one unchecks the other, which
    ''' raises that handler too, so validateButtons can run twice for one click.
    ''' </summary>
    Private Sub ReplacedFrom_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplacedFrom.CheckStateChanged
        If ReplacedFrom.Checked Then
            ReplacedBy.Checked = False
        End If
        validateButtons()
    End Sub

    Private Sub ReplacedBy_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplacedBy.CheckStateChanged
        If ReplacedBy.Checked Then
            ReplacedFrom.Checked = False
        End If
        validateButtons()
    End Sub

    ''' <summary>
    ''' Select goes through the double-click path, so an empty grid is ignored in the same way.
    ''' </summary>
    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        SurveyDataGrid_DoubleClick(sender, e)
    End Sub

End Class
