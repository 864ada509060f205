' Looks up a fixture by catalog ID in the local SQL Server CE FixtureList table and loads that row
' into a modal FlushSurveyDetail form. If the user confirms that form with OK, the survey is
' reloaded. SelectFixture also calls CheckForSpecialCharacters, which checks the ID's layout
' character by character and then looks two of its fields up in the OutletLookup and
' SpaceUseLookup tables. Button handlers clear the entry fields, move the survey grid and log off.
' The barcode scanner is switched off while the detail form is open and switched back on after it
' closes.
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions

Partial Public Class FlushSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the detail form only when a row matches; with no match it shows an error box and opens
    ''' nothing. The scanner stays off from before the form is shown until after it is disposed.
    ''' </summary>
    Private Sub SelectFixture(ByVal CatalogID As String)
        Dim sql As String = "SELECT * from FixtureList WHERE CatalogID = @CatalogID;"

        ' The database wrapper and the reader stay open for the whole time the detail dialog is
        ' shown, because fields are read from the current row before ShowDialog.
        Using sqlDb As New SQLCEDatabase
            Dim sqlCmd As SqlCeCommand = sqlDb.GetSqlCommand(sql)
            sqlCmd.Parameters.Add(New SqlCeParameter("@CatalogID", CatalogID))
            Dim sqlReader As SqlCeDataReader = sqlDb.ExecuteReader(sqlCmd)

            Using sqlReader
                With sqlReader
                    If .Read Then
                        Using FlushDetail As New FlushSurveyDetail

                            ' Stops barcode input while the detail form is open; barcodeReaderOn
                            ' near the end turns it back on.
                            barcodeReaderOff()

                            FlushDetail.Owner = Me 'This command lets the detail form know who the owner is so it can access public values in this form

                            'Pass the show Issue Tag logic on to the new form
                            FlushDetail.UserName.Text = Me.UserName.Text
                            FlushDetail.Version.Text = Me.Version.Text
                            FlushDetail.CurrentBLDG.Text = Me.CurrentBLDG.Text
                            FlushDetail.BUILDINGNAME.Text = Me.BUILDINGNAME.Text

                            'Set Issue box to hidden by default unless there is a valid issue to display
                            If IsDBNull(sqlReader.Item("issue")) Then
                                FlushDetail.Issue.Visible = False
                                FlushDetail.IssueToggleButton.Visible = False
                            ElseIf LTrim(RTrim(sqlReader.Item("issue"))) = "" Then
                                FlushDetail.Issue.Visible = False
                                FlushDetail.IssueToggleButton.Visible = False
                            ElseIf LCase(LTrim(RTrim(sqlReader.Item("issue")))) = "no issue" Then
                                FlushDetail.Issue.Visible = False
                                FlushDetail.IssueToggleButton.Visible = False
                            ElseIf LCase(LTrim(RTrim(sqlReader.Item("issue")))) = "no" Then
                                FlushDetail.Issue.Visible = False
                                FlushDetail.IssueToggleButton.Visible = False
                            Else
                                FlushDetail.Issue.Visible = True
                                FlushDetail.IssueToggleButton.Visible = True
                            End If


                            ' Only an exact "Y" gives "Y"; null or any other value gives "N". If
                            ' the comparison throws, the text box keeps its default.
                            Try
                                If IsDBNull(sqlReader.Item("newRecord")) Then
                                    FlushDetail.NewRecord.Text = "N"
                                ElseIf sqlReader.Item("newRecord") = "Y" Then
                                    FlushDetail.NewRecord.Text = "Y"
                                Else
                                    FlushDetail.NewRecord.Text = "N"
                                End If
                            Catch ex As Exception
                            End Try

                            ' Each field is copied in its own Try, so a missing column or a null
                            ' value that cannot become a String leaves only that control at its
                            ' default and loading goes on.
                            Try
                                FlushDetail.Floor.Text = .Item("Floor")
                            Catch ex As Exception
                            End Try


                            'This will only return a number (01-09,10-99) as the FixtureNumber
                            'Used by catID generator to increment number by one
                            Try
                                ' The fixture number comes from characters 15-16 of the ID. For
                                ' "...EF.5W-001", character 15 is "." and the result is "5". For
                                ' "12" at 15-16 the result is "12". If character 15 is "0" or not
                                ' a digit, Val gives 0 and the FixtureNumber column is used
                                ' instead.
                                If Len(.Item("catalogID")) > 16 Then

                                    If Mid(.Item("catalogID"), 15, 1) = "." Then
                                        FlushDetail.FixtureNumber.Text = Mid(.Item("catalogID"), 16, 1)

                                    'Only Show Valid Numbers
                                    ElseIf Val(Mid(.Item("catalogID"), 15, 1)) > 0 Then
                                        FlushDetail.FixtureNumber.Text = Mid(.Item("catalogID"), 15, 2)

                                    Else
                                        FlushDetail.FixtureNumber.Text = .Item("FixtureNumber")

                                    End If
                                Else

                                    FlushDetail.FixtureNumber.Text = .Item("FixtureNumber")

                                End If
                            Catch ex As Exception
                            End Try

                            ' Text is set first for display, then SelectedValue, so the combo box
                            ' also selects the list item whose value matches the stored code.
                            Try
                                'Displays the human readable descriptor
                                FlushDetail.FunctionalSpace.Text = .Item("FunctionSpace")

                                'Selects the drop down list in the Stored Procedures form
                                FlushDetail.FunctionalSpace.SelectedValue = .Item("FunctionSpace")
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.ClosetRoom.Text = .Item("ClosetRoom")
                            Catch ex As Exception
                            End Try

                            Try
                                'Displays the human readable descriptor
                                FlushDetail.FixtureType.Text = .Item("FixtureType")

                                'Selects the drop down list in the Stored Procedures form
                                FlushDetail.FixtureType.SelectedValue = .Item("FixtureType")
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.OldCatID.Text = .Item("OldCatalogID")
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.AssetTag.Text = .Item("AssetTag")
                            Catch ex As Exception
                            End Try

                            ' orgTag receives the same AssetTag value as AssetTag.Text.
                            Try
                                FlushDetail.orgTag.Text = .Item("AssetTag")
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.fixtureRef.Text = .Item("fixtureref")
                            Catch ex As Exception
                            End Try


                            Try
                                FlushDetail.OOOReason.Text = .Item("OOOReason")
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.InaccessibleReason.Text = .Item("InaccessibleReason")
                            Catch ex As Exception
                            End Try

                            Try
                                ' A flag is checked only when its trimmed value is exactly
                                ' upper-case "Y"; null, "y" or "N" leave it unchecked.
                                FlushDetail.Decommissioned.Checked = If(IsDBNull(.Item("Decommissioned")), False, If(LTrim(RTrim(.Item("Decommissioned"))) <> "Y", False, True))
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.OutofOrder.Checked = If(IsDBNull(.Item("OutofOrder")), False, If(LTrim(RTrim(.Item("OutofOrder"))) <> "Y", False, True))
                            Catch ex As Exception
                            End Try

                            ' An out-of-order fixture shows its reason and copies it into the
                            ' issue text, replacing whatever text Issue had before.
                            If FlushDetail.OutofOrder.Checked Then
                                FlushDetail.OOOReason.Visible = True
                                FlushDetail.Issue.Text = FlushDetail.OOOReason.Text
                            End If

                            Try
                                FlushDetail.Inaccessible.Checked = If(IsDBNull(.Item("Inaccessible")), False, If(LTrim(RTrim(.Item("Inaccessible"))) <> "Y", False, True))
                            Catch ex As Exception
                            End Try

                            ' This runs after the out-of-order step, so when both flags are set
                            ' the inaccessible reason is the one left in Issue.
                            If FlushDetail.Inaccessible.Checked Then
                                FlushDetail.InaccessibleReason.Visible = True
                                FlushDetail.Issue.Text = FlushDetail.InaccessibleReason.Text
                            End If

                            Try
                                FlushDetail.DoesNotExist.Checked = If(IsDBNull(.Item("DoesNotExist")), False, If(LTrim(RTrim(.Item("DoesNotExist"))) <> "Y", False, True))
                            Catch ex As Exception
                            End Try

                            Try
                                ' A null start or end time shows as an empty box instead of
                                ' raising an error.
                                FlushDetail.BeginFlush.Text = If(IsDBNull(.Item("PreFlushStartDTG")), "", .Item("PreFlushStartDTG"))
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.EndFlush.Text = If(IsDBNull(.Item("PreFlushEndDTG")), "", .Item("PreFlushEndDTG"))
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.ReplacedFrom.Text = .Item("ReplacedFrom")
                            Catch ex As Exception
                            End Try

                            Try
                                FlushDetail.ReplacedBy.Text = .Item("ReplacedBy")
                            Catch ex As Exception
                            End Try

                            ' The tag box always shows the ID as passed in, even when it fails the
                            ' format check.
                            FlushDetail.iTag.Text = CatalogID

                            'Check for special characters because numeric validation will not catch and we want to change the color of the tag box and the NewCatID
                            If CheckForSpecialCharacters(CatalogID) Then
                                FlushDetail.iTag.ForeColor = Drawing.Color.Black
                                FlushDetail.NewCatID.ForeColor = Drawing.Color.Black

                            Else
                                ' Saves each button's enabled state so it can be restored exactly
                                ' after the warning, instead of enabling every button.
                                Dim NewButtonEnable As Boolean = NewButton.Enabled
                                Dim DeleteButtonEnable As Boolean = DeleteButton.Enabled
                                Dim ClearButtonEnable As Boolean = ClearButton.Enabled
                                Dim LogOffButtonEnable As Boolean = LogOffButton.Enabled

                                'Disable Buttons
                                NewButton.Enabled = False
                                DeleteButton.Enabled = False
                                ClearButton.Enabled = False
                                LogOffButton.Enabled = False

                                'Set focus to somewhere where special characters won't be introduced
                                MaxMinButton.Focus()


                                ' The grid and Panel1 are disabled and focus is moved to
                                ' MaxMinButton while the modal warning is open, then re-enabled.
                                ' The red colour marks the non-conforming ID on the detail form.
                                SurveyDataGrid.Enabled = False
                                Panel1.Enabled = False

                                FlushDetail.iTag.ForeColor = Drawing.Color.Red
                                FlushDetail.NewCatID.ForeColor = Drawing.Color.Red
                                Dim CheckBox As Integer

                                CheckBox = MsgBox("Warning - Catalog ID does not conform to standard.", vbExclamation)

                                SurveyDataGrid.Enabled = True
                                Panel1.Enabled = True

                                'Enable Buttons
                                NewButton.Enabled = NewButtonEnable
                                DeleteButton.Enabled = DeleteButtonEnable
                                ClearButton.Enabled = ClearButtonEnable
                                LogOffButton.Enabled = LogOffButtonEnable

                            End If

                            FlushDetail.InspectionType.Text = InspectionType.Text
                            ' Only an OK result reloads the survey. RefreshAfterUpdate is skipped
                            ' while doubleClickRunning is set.
                            If FlushDetail.ShowDialog() = DialogResult.OK Then
                                GetCurrentSurvey()
                                If doubleClickRunning = False Then
                                    RefreshAfterUpdate()
                                End If

                            End If

                            FlushDetail.Close()
                            FlushDetail.Dispose()
                            ' Turns the scanner back on after the detail form has been closed and
                            ' disposed.
                            barcodeReaderOn()
                        End Using
                    Else
                        ' The message box offers OK and Cancel, but the choice does not change
                        ' what happens next.
                        MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", vbOKCancel + vbCritical)
                    End If
                End With
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Returns True only when the trimmed ID passes every layout check and both lookups. Any failed
    ''' check, lookup error or exception returns False. For example, "M12301SPABCDEF.5W-001" passes
    ''' the layout checks and then needs "W" in OutletLookup and "SP" in SpaceUseLookup.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean

        Try
            Dim discrepanciesFound As Boolean

            discrepanciesFound = True
            ' Trimming first means leading or trailing spaces do not count against the
            ' 21-character length.
            catalogID = LTrim(RTrim(catalogID))

            'Check if Catalog ID has correct # of digits in it
            If Len(catalogID) <> 21 Then
                discrepanciesFound = False
            ElseIf (Microsoft.VisualBasic.Left(catalogID, 14) & Microsoft.VisualBasic.Right(catalogID, 6)).IndexOf(".") <> -1 Or (Mid(catalogID, 15, 1) <> "." And Not IsNumeric(Mid(catalogID, 15, 1))) Then
                discrepanciesFound = False
            ElseIf (Microsoft.VisualBasic.Left(catalogID, 17) & Microsoft.VisualBasic.Right(catalogID, 3)).IndexOf("-") <> -1 Or Mid(catalogID, 18, 1) <> "-" Then
                discrepanciesFound = False
            ElseIf Not IsNumeric(Microsoft.VisualBasic.Right(catalogID, 3)) Then
                discrepanciesFound = False
            ElseIf Microsoft.VisualBasic.Left(catalogID, 1) <> "M" And Microsoft.VisualBasic.Left(catalogID, 1) <> "K" And Microsoft.VisualBasic.Left(catalogID, 1) <> "Q" And Microsoft.VisualBasic.Left(catalogID, 1) <> "R" And Microsoft.VisualBasic.Left(catalogID, 1) <> "X" Then
                discrepanciesFound = False
            ElseIf Not IsNumeric(Mid(catalogID, 16, 1)) Then
                discrepanciesFound = False
            ElseIf Mid(catalogID, 5, 2) = "00" Then
                discrepanciesFound = False
            Else
                ' Once the layout checks pass, character 17 must exist in OutletLookup. A missing
                ' row or a query error marks the ID as non-conforming.
                Dim sql As String = "SELECT outletTypeCode FROM OutletLookup WHERE outletTypeCode = @Code;"

                Try
                    Using sqlDb As New SQLCEDatabase
                        Dim sqlCmd As SqlCeCommand = sqlDb.GetSqlCommand(sql)
                        sqlCmd.Parameters.Add(New SqlCeParameter("@Code", Mid(catalogID, 17, 1)))
                        Dim sqlReader As SqlCeDataReader = sqlDb.ExecuteReader(sqlCmd)
                        Using sqlReader
                            If Not sqlReader.Read() Then
                                discrepanciesFound = False
                            End If
                        End Using
                    End Using
                Catch ex As Exception
                    discrepanciesFound = False
                End Try

                If discrepanciesFound Then

                    ' Runs only if the outlet lookup succeeded; characters 7-8 must exist in
                    ' SpaceUseLookup.
                    sql = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @Code;"


                    Try
                        Using sqlDb As New SQLCEDatabase
                            Dim sqlCmd As SqlCeCommand = sqlDb.GetSqlCommand(sql)
                            sqlCmd.Parameters.Add(New SqlCeParameter("@Code", Mid(catalogID, 7, 2)))
                            Dim sqlReader As SqlCeDataReader = sqlDb.ExecuteReader(sqlCmd)
                            Using sqlReader
                                If Not sqlReader.Read() Then
                                    discrepanciesFound = False
                                End If
                            End Using
                        End Using
                    Catch ex As Exception
                        discrepanciesFound = False
                    End Try


                    If discrepanciesFound Then
                        ' Trimming removed only outer spaces, so this rejects spaces inside the
                        ' ID.
                        If catalogID.IndexOf(" ") <> -1 Then
                            discrepanciesFound = False
                        Else
                            ' After the "." and "-" separators are removed, the rest must be only
                            ' ASCII letters and digits, so characters such as "#" or accented
                            ' letters fail.
                            Dim res As String = Replace(Replace(catalogID, ".", ""), "-", "")

                            If Not isAlphaNumeric(res) Then discrepanciesFound = False Else discrepanciesFound = True
                        End If
                    End If
                End If
            End If

            ' discrepanciesFound is True only when every check passed, so its value is returned
            ' as-is.
            If Not discrepanciesFound Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    'function for numeric validation
    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        ' The pattern matches any character outside a-z, A-Z and 0-9. The function returns True
        ' when no such character exists, so an empty string also returns True.
        Dim objAlphaNumericPattern As Regex
        objAlphaNumericPattern = New Regex("[^a-zA-Z0-9]")

        Return If(objAlphaNumericPattern.IsMatch(strToCheck), False, True)
    End Function

#Region "Button Clicks"
    ''' <summary>
    ''' Releases the audio controller, ignoring errors if it is already Nothing, and turns the
    ''' scanner off. Setting DialogResult closes this form when it was shown with ShowDialog, and
    ''' the caller receives OK.
    ''' </summary>
    Private Sub LogOffButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        Try
            MyAudioController.Dispose()
            MyAudioController = Nothing
        Catch ex As Exception

        End Try
        barcodeReaderOff()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        clearButtonExecute()
    End Sub

    ''' <summary>
    ''' Empties the entry fields and resets each list to its first item.
    ''' </summary>
    Private Sub clearButtonExecute()
        iTag.Text = ""
        Floor.Text = ""
        Floor.SelectedIndex = 0
        FunctionalSpace.Text = " "
        FunctionalSpace.SelectedIndex = 0
        FixtureType.Text = " "
        FixtureType.SelectedIndex = 0
        ClosestRoom.Text = " "
        ClosestRoom.SelectedIndex = 0
        FixtureNumber.Text = ""
        FixtureNumber.SelectedIndex = 0

        ' The CatID, OldCatID and AssetTag resets are each in their own Try, so a failure in one,
        ' such as SelectedIndex 0 on an empty list, does not stop the others.
        Try
            CatID.Text = ""
            CatID.SelectedIndex = 0
            FixtureNumber.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            OldCatID.Text = ""
            OldCatID.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            AssetTag.Text = ""
            AssetTag.SelectedIndex = 0
        Catch ex As Exception

        End Try

    End Sub

    Private Sub MaxMinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxMinButton.Click
        ' Switches the grid between two layouts: top 340 with height 190, or top 110 with height
        ' 432. The button moves with the grid's top edge. Any Top value other than 340 counts as
        ' the raised state and goes to 340.
        If SurveyDataGrid.Top = 340 Then
            SurveyDataGrid.Top = 110
            MaxMinButton.Top = 110
            SurveyDataGrid.Height = 432
        Else
            SurveyDataGrid.Top = 340
            MaxMinButton.Top = 340
            SurveyDataGrid.Height = 190
        End If
        ChangeGridView()
    End Sub

    Sub ChangeGridView()
        If ViewAll.Checked Or SurveyDataGrid.Top = 300 Then

        End If

    End Sub

    ''' <summary>
    ''' On Error Resume Next skips a failing scanner call, so the form keeps working when the
    ''' scanner cannot be reached.
    ''' </summary>
    Private Sub barcodeReaderOff()
        On Error Resume Next

        Barcode_Login.EnableScanner = False
    End Sub

    ''' <summary>
    ''' The scanner is enabled first, then its actions; the decoder limits are set afterwards.
    ''' </summary>
    Private Sub barcodeReaderOn()
        On Error Resume Next

        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()

        ' Accepts I2OF5 barcodes from 2 to 55 characters long.
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2

        ' SetParameters comes after the length settings so the new limits are sent to the reader.
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub
#End Region
    ''' <summary>
    ''' These handlers re-run validateButtons each time the tag text, functional space or floor
    ''' selection changes, so button states follow the current entries.
    ''' </summary>
    Private Sub Tag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iTag.TextChanged
        validateButtons()
    End Sub

    Private Sub FuctionalSpace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub Floor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        validateButtons()
    End Sub

End Class
