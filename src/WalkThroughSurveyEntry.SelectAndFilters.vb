' Looks up a fixture row by catalog ID in the local SQL CE FixtureList table, copies its columns
' into a modal WalkThroughSurveyDetail dialog, and reloads the survey when that dialog returns OK.
' Before the dialog opens, CheckForSpecialCharacters tests the ID against a fixed positional
' format and two lookup tables, and a non-conforming ID is shown in red after a blocking warning.
' The barcode scanner is switched off around the dialog and switched back on afterwards. The
' remaining handlers clear the entry fields, log off, toggle the grid size and re-run
' validateButtons when key fields change.
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions
Partial Public Class WalkThroughSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses only the first matching row. When a row is found the method returns after the dialog
    ''' closes, so the error message at the end runs only when no row matched.
    ''' </summary>
    Private Sub SelectFixture(ByVal CatalogID As String)
        Dim sSQL As String = "SELECT * from FixtureList WHERE CatalogID = @CatalogID;"
        Using db As New SQLCEDatabase
            Dim cmdL As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(sSQL)
            ' A Nothing CatalogID is sent as an empty string so the parameter always carries a
            ' value.
            cmdL.Parameters.AddWithValue("@CatalogID", If(CatalogID, ""))
            Dim dr As System.Data.SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmdL)
            Using dr
                If dr.Read Then
                    Using pForm As WalkThroughSurveyDetail = New WalkThroughSurveyDetail()
                        ' The scanner stays off while the dialog is modal. It is re-enabled
                        ' further down only on this found-row path.
                        barcodeReaderOff()
                        pForm.Owner = Me
                        pForm.UserName.Text = UserName.Text
                        pForm.Version.Text = Version.Text

                        'Facility Information
                        pForm.CurrentBLDG.Text = Me.CurrentBLDG.Text
                        pForm.BUILDINGNAME.Text = Me.BUILDINGNAME.Text

                        'Fixture Information
                        If IsDBNull(dr.Item("issue")) Then
                            pForm.Issue.Visible = False
                            pForm.IssueToggleButton.Visible = False
                        Else
                            If LTrim(RTrim(dr.Item("issue"))) = "" Then
                                pForm.Issue.Visible = False
                                pForm.IssueToggleButton.Visible = False
                            Else
                                If LCase(LTrim(RTrim(dr.Item("issue")))) = "no issue" Then
                                    pForm.Issue.Visible = False
                                    pForm.IssueToggleButton.Visible = False
                                ElseIf LCase(LTrim(RTrim(dr.Item("issue")))) = "no" Then
                                    pForm.Issue.Visible = False
                                    pForm.IssueToggleButton.Visible = False
                                Else
                                    pForm.Issue.Visible = True
                                    pForm.IssueToggleButton.Visible = True
                                End If

                            End If
                        End If
                        ' Each column copy has its own empty Catch, so a missing column or a
                        ' DBNull that cannot convert to String leaves that dialog field at its
                        ' default without stopping the rest. Here only an exact "Y" gives "Y";
                        ' null or anything else gives "N".
                        Try
                            pForm.NewRecord.Text = If(IsDBNull(dr.Item("newRecord")), "N", If(dr.Item("newRecord") = "Y", "Y", "N"))
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.Floor.Text = dr.Item("Floor")
                        Catch ex As Exception
                        End Try

                        ' Derives the fixture number from the ID when it is longer than 16
                        ' characters. If character 15 is "." then character 16 is used, e.g. ".3"
                        ' gives "3". If character 15 has a nonzero Val, characters 15–16 are used,
                        ' e.g. "12" gives "12". A "0" in position 15, or an ID of 16 characters or
                        ' fewer, falls back to the FixtureNumber column.
                        Try
                            If Len(dr.Item("catalogID")) > 16 Then
                                If Mid(dr.Item("catalogID"), 15, 1) = "." Then
                                    pForm.FixtureNumber.Text = Mid(dr.Item("catalogID"), 16, 1)
                                Else
                                    If Val(Mid(dr.Item("catalogID"), 15, 1)) > 0 Then
                                        pForm.FixtureNumber.Text = Mid(dr.Item("catalogID"), 15, 2)
                                    Else
                                        pForm.FixtureNumber.Text = dr.Item("FixtureNumber")
                                    End If
                                End If
                            Else
                                pForm.FixtureNumber.Text = dr.Item("FixtureNumber")
                            End If
                        Catch ex As Exception
                        End Try
                        ' Both Text and SelectedValue are set from the same column. Either
                        ' assignment can throw, and that skips the rest of this block only.
                        Try
                            pForm.FunctionalSpace.Text = dr.Item("FunctionSpace")
                            pForm.FunctionalSpace.SelectedValue = dr.Item("FunctionSpace")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.ClosetRoom.Text = dr.Item("ClosetRoom")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.FixtureType.Text = dr.Item("FixtureType")
                            pForm.FixtureType.SelectedValue = dr.Item("FixtureType")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.OldCatID.Text = dr.Item("OldCatalogID")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.AssetTag.Text = dr.Item("AssetTag")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.orgTag.Text = dr.Item("AssetTag")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.fixtureRef.Text = dr.Item("fixtureref")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.OOOReason.Text = dr.Item("OOOReason")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.InaccessibleReason.Text = dr.Item("InaccessibleReason")
                        Catch ex As Exception
                        End Try
                        Try
                            ' The integers 0 and 1 convert to False and True. Only a trimmed,
                            ' upper-case "Y" checks the box; null or any other value leaves it
                            ' unchecked. The same rule applies to OutofOrder, Inaccessible and
                            ' DoesNotExist.
                            pForm.Decommissioned.Checked = If(IsDBNull(dr.Item("Decommissioned")), 0, If(LTrim(RTrim(dr.Item("Decommissioned"))) = "Y", 1, 0))
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.OutofOrder.Checked = If(IsDBNull(dr.Item("OutofOrder")), 0, If(LTrim(RTrim(dr.Item("OutofOrder"))) = "Y", 1, 0))
                        Catch ex As Exception
                        End Try
                        ' This runs before the Inaccessible check. If both boxes are checked,
                        ' Issue ends up holding InaccessibleReason, because that assignment comes
                        ' second.
                        If pForm.OutofOrder.Checked Then
                            pForm.OOOReason.Visible = True
                            pForm.Issue.Text = pForm.OOOReason.Text
                        End If

                        Try
                            pForm.Inaccessible.Checked = If(IsDBNull(dr.Item("Inaccessible")), 0, If(LTrim(RTrim(dr.Item("Inaccessible"))) = "Y", 1, 0))

                        Catch ex As Exception
                        End Try
                        If pForm.Inaccessible.Checked Then
                            pForm.InaccessibleReason.Visible = True
                            pForm.Issue.Text = pForm.InaccessibleReason.Text
                        End If

                        Try
                            pForm.DoesNotExist.Checked = If(IsDBNull(dr.Item("DoesNotExist")), 0, If(LTrim(RTrim(dr.Item("DoesNotExist"))) = "Y", 1, 0))
                        Catch ex As Exception
                        End Try

                        Try
                            pForm.ReplacedFrom.Text = dr.Item("ReplacedFrom")
                        Catch ex As Exception
                        End Try
                        Try
                            pForm.ReplacedBy.Text = dr.Item("ReplacedBy")
                        Catch ex As Exception
                        End Try

                        ' iTag shows the ID the caller passed in, not the row's stored catalogID
                        ' column.
                        pForm.iTag.Text = CatalogID
                        ' True means the ID conforms, despite the name. Conforming IDs are drawn
                        ' in black; anything else goes through the red warning path.
                        If CheckForSpecialCharacters(CatalogID) Then
                            pForm.iTag.ForeColor = Color.Black
                            pForm.NewCatID.ForeColor = Color.Black
                        Else
                            Dim bDeleteButtonEnabled As Boolean
                            Dim bNewButtonEnabled As Boolean
                            Dim bClearButtonEnabled As Boolean
                            Dim bLogoffButtonEnabled As Boolean

                            ' The enabled states are saved first so that they can be restored
                            ' exactly after the warning. Buttons that were already disabled stay
                            ' disabled.
                            bNewButtonEnabled = Me.NewButton.Enabled
                            bDeleteButtonEnabled = Me.DeleteButton.Enabled
                            bClearButtonEnabled = ClearButton.Enabled
                            bLogoffButtonEnabled = Me.LogOffButton.Enabled

                            ' The main form's buttons, grid and panel are disabled while the
                            ' message box is up, so they cannot be used until it is dismissed.
                            Me.NewButton.Enabled = False
                            Me.DeleteButton.Enabled = False
                            Me.ClearButton.Enabled = False
                            Me.LogOffButton.Enabled = False
                            Me.MaxMinButton.Focus()
                            SurveyDataGrid.Enabled = False
                            Panel1.Enabled = False
                            pForm.iTag.ForeColor = Color.Red
                            pForm.NewCatID.ForeColor = Color.Red
                            ' Style 48 is the exclamation icon with an OK button. The returned
                            ' value is not used.
                            Dim iMsgBox As Integer = MsgBox("Warning - Catalog ID does not conform to standard.", 48)

                            SurveyDataGrid.Enabled = True
                            Panel1.Enabled = True
                            Me.NewButton.Enabled = bNewButtonEnabled
                            Me.DeleteButton.Enabled = bDeleteButtonEnabled
                            Me.ClearButton.Enabled = bClearButtonEnabled
                            Me.LogOffButton.Enabled = bLogoffButtonEnabled

                        End If
                        pForm.InspectionType.Text = Me.InspectionType.Text
                        ' A result of 1 is DialogResult.OK. The survey is reloaded, and
                        ' RefreshAfterUpdate is skipped while doubleClickRunning is set.
                        If pForm.ShowDialog = 1 Then
                            GetCurrentSurvey()
                            If Not doubleClickRunning Then RefreshAfterUpdate()
                        End If

                        pForm.Close()
                        pForm.Dispose()
                        barcodeReaderOn()
                        Return
                    End Using
                End If
                ' Style 17 is the critical icon with OK and Cancel buttons.
                MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", 17, Nothing)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Returns True only if the trimmed ID passes every rule below in order. Any exception,
    ''' including one from a lookup query, yields False. The rules are: length 21; no "." outside
    ''' position 15, and position 15 is "." or numeric; no "-" outside position 18, and position 18
    ''' is "-"; the last three characters numeric; the first character one of M, K, Q, R or X;
    ''' position 16 numeric; positions 5–6 not "00"; position 17 present in OutletLookup; positions
    ''' 7–8 present in SpaceUseLookup; no spaces; and only ASCII letters and digits once "." and "-"
    ''' are removed.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean
        Try
            Dim blnReturnCode As Boolean = True
            'trim leading and trailing spaces
            catalogID = LTrim(RTrim(catalogID))

            'Does the catalog ID have the right Length
            If Len(catalogID) <> 21 Then
                blnReturnCode = False
            Else
                'Does the catalog ID include the period in the right spot
                Dim strSpecialCharacters As String = Strings.Left(catalogID, 14) & Strings.Right(catalogID, 6)
                ' "IndexOf(".") = -1 = False" evaluates as (IndexOf = -1) = False, so it is true
                ' when a period appears. Left 14 plus Right 6 covers every position except 15.
                If strSpecialCharacters.IndexOf(".") = -1 = False Or Not (Mid(catalogID, 15, 1) = "." Or IsNumeric(Mid(catalogID, 15, 1))) Then
                    blnReturnCode = False
                Else
                    'Does the catalog ID include the dash in the right spot
                    strSpecialCharacters = Strings.Left(catalogID, 17) & Strings.Right(catalogID, 3)
                    ' Left 17 plus Right 3 covers every position except 18, so a dash anywhere
                    ' else fails.
                    If strSpecialCharacters.IndexOf("-") = -1 = False Or Not Mid(catalogID, 18, 1) = "-" Then
                        blnReturnCode = False
                    ElseIf Not IsNumeric(Strings.Right(catalogID, 3)) Then
                        blnReturnCode = False
                    ElseIf Not (Strings.Left(catalogID, 1) = "M" Or Strings.Left(catalogID, 1) = "K" Or Strings.Left(catalogID, 1) = "Q" Or Strings.Left(catalogID, 1) = "R" Or Strings.Left(catalogID, 1) = "X") Then
                        blnReturnCode = False
                    ElseIf Not IsNumeric(Mid(catalogID, 16, 1)) Then
                        blnReturnCode = False
                    ElseIf Mid(catalogID, 5, 2) = "00" Then
                        blnReturnCode = False
                    Else
                        Dim strSQL As String = "SELECT outletTypeCode FROM OutletLookup WHERE outletTypeCode = @Code;"
                        ' A database error during the lookup counts as a failed rule rather than
                        ' propagating.
                        Try
                            Using db As New SQLCEDatabase
                                Dim cmdL As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(strSQL)
                                cmdL.Parameters.AddWithValue("@Code", Mid(catalogID, 17, 1))
                                Dim dr As System.Data.SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmdL)
                                Using dr
                                    If Not dr.Read Then
                                        blnReturnCode = False
                                    End If
                                End Using
                            End Using
                        Catch ex As Exception
                            blnReturnCode = False
                        End Try
                        ' The space-use lookup and the later character checks run only if the
                        ' outlet code was found.
                        If blnReturnCode Then
                            strSQL = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @Code;"
                            Try
                                Using db As New SQLCEDatabase
                                    Dim cmdL As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(strSQL)
                                    cmdL.Parameters.AddWithValue("@Code", Mid(catalogID, 7, 2))
                                    Dim dr As System.Data.SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmdL)
                                    Using dr
                                        If Not dr.Read Then
                                            blnReturnCode = False
                                        End If
                                    End Using
                                End Using
                            Catch ex As Exception
                                blnReturnCode = False
                            End Try
                            If blnReturnCode Then
                                If catalogID.IndexOf(" ") = -1 = False Then
                                    blnReturnCode = False
                                Else
                                    ' Removing "." and "-" leaves exactly what isAlphaNumeric must
                                    ' accept. The fixed positions of those two characters were
                                    ' already checked above.
                                    strSpecialCharacters = Replace(Replace(catalogID, ".", ""), "-", "")
                                    If isAlphaNumeric(strSpecialCharacters) = False Then
                                        blnReturnCode = False
                                    Else
                                        blnReturnCode = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            If blnReturnCode Then
                Return True
            Else
                Return False

            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The pattern matches any character outside ASCII a–z, A–Z and 0–9. A single such character
    ''' returns False, and an empty string returns True.
    ''' </summary>
    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        Dim objAlphaNumericPattern As New Regex("[^a-zA-Z0-9]")
        If objAlphaNumericPattern.IsMatch(strToCheck) Then
            Return False
        Else
            Return True
        End If


    End Function

    ''' <summary>
    ''' Errors from disposing the audio controller are swallowed, including the
    ''' NullReferenceException raised when it is already Nothing.
    ''' </summary>
    Private Sub LogOffButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        Try
            MyAudioController.Dispose()
            MyAudioController = Nothing
        Catch ex As Exception
        End Try
        barcodeReaderOff()
        ' Setting DialogResult closes this form when it was shown with ShowDialog, returning OK to
        ' the caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        clearButtonExecute()
    End Sub
    ''' <summary>
    ''' Resets the entry fields to blank and the first list item. SelectedIndex = 0 throws if a list
    ''' is empty. The Floor through FixtureNumber resets are not wrapped, so an exception there ends
    ''' the method before CatID, OldCatID and AssetTag are cleared.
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
        ' Toggles between two layouts keyed on Top. At 340 the grid is collapsed (height 190,
        ' bottom at 530); at 110 it is expanded (height 432, bottom at 542). Any Top other than
        ' 340 collapses the grid.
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
    Public Sub ChangeGridView()
        If ViewAll.Checked = True Or SurveyDataGrid.Top = 300 Then
        End If
    End Sub
    Private Sub barcodeReaderOff()
        ' On Error Resume Next keeps a missing or failing scanner from raising here.
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub
    Private Sub barcodeReaderOn()
        ' Each step still runs if an earlier one fails. The I2OF5 length limits of 2 to 55 are set
        ' before SetParameters, which applies them to the reader.
        On Error Resume Next
        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub


    ''' <summary>
    ''' The tag text, functional space selection and floor selection handlers each re-run
    ''' validateButtons, so the button states follow every change to these inputs.
    ''' </summary>
    Private Sub Tag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iTag.TextChanged
        validateButtons()
    End Sub
    Private Sub FuctionalSpace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub Floor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        validateButtons()
    End Sub

End Class
