' Looks up a catalog ID in the local SQL Server CE FixtureList table, copies the matching row into
' a CohortSurveyDetail dialog and shows that dialog modally. When the dialog returns OK, the
' survey on this form is reloaded. Before the dialog opens, CheckForSpecialCharacters tests the ID
' against a fixed 21-character layout and two lookup tables, and an ID that fails is shown in red
' after a warning. The barcode reader is switched off while the dialog is open and switched back
' on afterwards. The rest of the partial class handles log-off, clearing the entry fields,
' resizing the grid and revalidating buttons when key fields change.
Imports Symbol.Barcode
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Data.SqlServerCe

Partial Public Class CohortSurveyEntry
    Inherits System.Windows.Forms.Form

#Region "My Methods"
    ''' <summary>
    ''' Fills the detail dialog field by field from the first FixtureList row whose CatalogID
    ''' matches, then shows it. If no row matches, only an error box is shown and the barcode reader
    ''' state is left as it was.
    ''' </summary>
    Private Sub SelectFixture(ByVal CatalogID As String)
        Dim connectString As String = "SELECT * from FixtureList WHERE CatalogID = @CatalogID;"
        Using SQLDB As New SQLCEDatabase
            Dim todoCmd As SqlCeCommand
            todoCmd = SQLDB.GetSqlCommand(connectString)
            ' A Nothing CatalogID is sent as an empty string, so the parameter always has a value
            ' and the query simply finds no row.
            todoCmd.Parameters.AddWithValue("@CatalogID", If(CatalogID, ""))
            Dim rdr As SqlCeDataReader = SQLDB.ExecuteReader(todoCmd)

            Using (rdr)
                If rdr.Read() Then
                    Using SurveyDetail As New CohortSurveyDetail
                        ' Scanning stays off for as long as the modal detail dialog is open and is
                        ' switched back on once the dialog has been disposed.
                        barcodeReaderOff()

                        SurveyDetail.Owner = Me
                        SurveyDetail.UserName.Text = UserName.Text
                        SurveyDetail.Version.Text = Version.Text

                        SurveyDetail.CurrentBLDG.Text = CurrentBLDG.Text
                        SurveyDetail.BUILDINGNAME.Text = BUILDINGNAME.Text

                        ' The issue controls are hidden when the column is null, blank, or reads
                        ' "no issue" or "no" after trimming, ignoring case. Any other text makes
                        ' them visible.
                        If IsDBNull(rdr("issue")) Then
                            SurveyDetail.Issue.Visible = False
                            SurveyDetail.IssueToggleButton.Visible = False
                        Else
                            If LTrim(RTrim(CStr(rdr("issue")))) = "" Then
                                SurveyDetail.Issue.Visible = False
                                SurveyDetail.IssueToggleButton.Visible = False
                            ElseIf LCase(LTrim(RTrim(CStr(rdr("issue"))))) = "no issue" Then
                                SurveyDetail.Issue.Visible = False
                                SurveyDetail.IssueToggleButton.Visible = False
                            ElseIf LCase(LTrim(RTrim(CStr(rdr("issue"))))) = "no" Then
                                SurveyDetail.Issue.Visible = False
                                SurveyDetail.IssueToggleButton.Visible = False
                            Else
                                SurveyDetail.Issue.Visible = True
                                SurveyDetail.IssueToggleButton.Visible = True
                            End If
                        End If

                        ' Each field is copied inside its own Try. CStr on a DBNull value or a
                        ' missing column throws, and the empty Catch leaves that control untouched
                        ' so the remaining fields are still filled.
                        Try
                            If IsDBNull(rdr("newRecord")) Then
                                SurveyDetail.NewRecord.Text = "N"
                            ElseIf rdr("newRecord") = "Y" Then
                                SurveyDetail.NewRecord.Text = "Y"
                            Else
                                SurveyDetail.NewRecord.Text = "N"
                            End If
                        Catch ex As Exception

                        End Try

                        Try
                            SurveyDetail.Floor.Text = CStr(rdr("Floor"))
                        Catch ex As Exception

                        End Try

                        'Get fixture number through business logic
                        Try
                            ' The fixture number is read from the ID when it is longer than 16
                            ' characters. With ".7" at positions 15 and 16 it becomes "7". With
                            ' "12" there it becomes "12". With "0" at position 15, Val gives 0, so
                            ' the FixtureNumber column is used instead.
                            If Len(rdr("catalogID")) > 16 Then
                                If Mid(CStr(rdr("catalogID")), 15, 1) = "." Then
                                    SurveyDetail.FixtureNumber.Text = Mid(CStr(rdr("catalogID")), 16, 1)
                                ElseIf Val(Mid(CStr(rdr("catalogID")), 15, 1)) > 0 Then
                                    SurveyDetail.FixtureNumber.Text = Mid(CStr(rdr("catalogID")), 15, 2)
                                Else
                                    SurveyDetail.FixtureNumber.Text = CStr(rdr("FixtureNumber"))
                                End If
                            Else
                                SurveyDetail.FixtureNumber.Text = CStr(rdr("FixtureNumber"))
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            SurveyDetail.FunctionalSpace.Text = CStr(rdr("FunctionSpace"))
                            ' Text is set first and SelectedValue second, so a value found in the
                            ' list selects that item while the Text stays as read.
                            SurveyDetail.FunctionalSpace.SelectedValue = rdr("FunctionSpace")
                        Catch ex As Exception

                        End Try
                        Try
                            SurveyDetail.ClosetRoom.Text = CStr(rdr("ClosetRoom"))
                        Catch ex As Exception

                        End Try
                        Try
                            SurveyDetail.FixtureType.Text = CStr(rdr("FixtureType"))
                            SurveyDetail.FixtureType.SelectedValue = rdr("FixtureType")
                        Catch ex As Exception

                        End Try
                        Try
                            SurveyDetail.OldCatID.Text = CStr(rdr("OldCatalogID"))
                        Catch ex As Exception

                        End Try

                        Try
                            SurveyDetail.AssetTag.Text = CStr(rdr("AssetTag"))
                        Catch
                        End Try

                        Try
                            ' orgTag receives the same AssetTag column value as AssetTag.
                            SurveyDetail.orgTag.Text = CStr(rdr("AssetTag"))
                        Catch
                        End Try

                        Try
                            SurveyDetail.fixtureRef.Text = CStr(rdr("fixtureref"))
                        Catch
                        End Try

                        Try
                            SurveyDetail.OOOReason.Text = CStr(rdr("OOOReason"))
                        Catch
                        End Try
                        Try
                            SurveyDetail.InaccessibleReason.Text = CStr(rdr("InaccessibleReason"))
                        Catch
                        End Try

                        Try
                            SurveyDetail.ReplacedFrom.Text = CStr(rdr("ReplacedFrom"))
                        Catch ex As Exception

                        End Try
                        Try
                            SurveyDetail.ReplacedBy.Text = CStr(rdr("ReplacedBy"))
                        Catch ex As Exception

                        End Try
                        Try
                            ' These flags are True only when the trimmed value is uppercase "Y". A
                            ' null or any other value, including "y", leaves the box unchecked.
                            SurveyDetail.Decommissioned.Checked = If(IsDBNull(rdr("Decommissioned")), False, If(LTrim(RTrim(CStr(rdr("Decommissioned")))) = "Y", True, False))
                        Catch ex As Exception

                        End Try

                        Try
                            SurveyDetail.OutofOrder.Checked = If(IsDBNull(rdr("OutofOrder")), False, If(LTrim(RTrim(CStr(rdr("OutofOrder")))) = "Y", True, False))
                        Catch ex As Exception

                        End Try

                        ' This check runs before the Inaccessible block. When both boxes are
                        ' checked, Issue ends up holding InaccessibleReason.
                        If SurveyDetail.OutofOrder.Checked Then
                            SurveyDetail.OOOReason.Visible = True
                            SurveyDetail.Issue.Text = SurveyDetail.OOOReason.Text
                        End If

                        Try
                            SurveyDetail.Inaccessible.Checked = If(IsDBNull(rdr("Inaccessible")), False, If(LTrim(RTrim(CStr(rdr("Inaccessible")))) = "Y", True, False))
                        Catch ex As Exception

                        End Try

                        If SurveyDetail.Inaccessible.Checked Then
                            SurveyDetail.InaccessibleReason.Visible = True
                            SurveyDetail.Issue.Text = SurveyDetail.InaccessibleReason.Text
                        End If

                        Try
                            SurveyDetail.DoesNotExist.Checked = If(IsDBNull(rdr("DoesNotExist")), False, If(LTrim(RTrim(CStr(rdr("DoesNotExist")))) = "Y", True, False))
                        Catch ex As Exception

                        End Try

                        ' iTag shows the ID that was passed in rather than the value stored in the
                        ' row.
                        SurveyDetail.iTag.Text = CatalogID
                        ' A True result means the ID passed every layout and lookup check.
                        If CheckForSpecialCharacters(CatalogID) = True Then
                            SurveyDetail.iTag.ForeColor = Color.Black
                            SurveyDetail.NewCatID.ForeColor = Color.Black
                        Else
                            ' The enabled states are saved so the buttons can return to exactly
                            ' what they were once the warning box closes.
                            Dim buildingEnable As Boolean = NewButton.Enabled
                            Dim delButtonEnabled As Boolean = DeleteButton.Enabled
                            Dim clrButtonEnabled As Boolean = ClearButton.Enabled
                            Dim logOffEnabled As Boolean = LogOffButton.Enabled
                            NewButton.Enabled = False
                            DeleteButton.Enabled = False
                            ClearButton.Enabled = False
                            LogOffButton.Enabled = False

                            ' Focus moves to MaxMinButton, which is not disabled here, before the
                            ' grid and panel are disabled.
                            MaxMinButton.Focus()
                            SurveyDataGrid.Enabled = False
                            Panel1.Enabled = False
                            SurveyDetail.iTag.ForeColor = Color.Red
                            SurveyDetail.NewCatID.ForeColor = Color.Red

                            MsgBox("Warning - Catalog ID does not conform to standard.", vbOKOnly + vbExclamation)

                            ' The grid and panel are re-enabled unconditionally, while the four
                            ' buttons get back their saved states.
                            SurveyDataGrid.Enabled = True
                            Panel1.Enabled = True
                            NewButton.Enabled = buildingEnable
                            DeleteButton.Enabled = delButtonEnabled
                            ClearButton.Enabled = clrButtonEnabled
                            LogOffButton.Enabled = logOffEnabled

                        End If

                        SurveyDetail.InspectionType.Text = InspectionType.Text
                        Dim result As DialogResult = SurveyDetail.ShowDialog
                        If result = Windows.Forms.DialogResult.OK Then
                            GetCurrentSurvey()
                            ' When doubleClickRunning is True, only GetCurrentSurvey runs and
                            ' RefreshAfterUpdate is skipped.
                            If doubleClickRunning = False Then
                                RefreshAfterUpdate()
                            End If

                        End If
                        'Close form
                        SurveyDetail.Close()
                        SurveyDetail.Dispose()

                        barcodeReaderOn()
                    End Using
                Else
                    MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", vbOKCancel + vbCritical)
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Returns True only for a trimmed 21-character ID that passes every check in order. Position 1
    ''' must be M, K, Q, R or X. Positions 5-6 must not be "00". Position 15 must be "." or a digit
    ''' and position 16 a digit. Position 18 must be "-" and the last three characters numeric.
    ''' Position 17 must exist in OutletLookup and positions 7-8 in SpaceUseLookup. For example,
    ''' "M1230102030405.7A-001" passes the layout checks and then depends on "A" and "02" being
    ''' found. Any exception gives False.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean
        Try
            Dim bIsOkay As Boolean = True

            catalogID = LTrim(RTrim(catalogID))

            If Len(catalogID) <> 21 Then
                bIsOkay = False
            Else
                ' Positions 1-14 and 16-21 are joined so that a "." is allowed only at position
                ' 15.
                Dim stringToTest = Strings.Left(catalogID, 14) & Strings.Right(catalogID, 6)
                If stringToTest.IndexOf(".") <> -1 Or Not (Mid(catalogID, 15, 1) = "." Or IsNumeric(Mid(catalogID, 15, 1))) Then
                    bIsOkay = False
                Else
                    'Check dash parts.
                    stringToTest = Strings.Left(catalogID, 17) & Strings.Right(catalogID, 3)
                    ' Left 17 and Right 3 leave out position 18, so that position must be the only
                    ' "-" in the ID.
                    If stringToTest.IndexOf("-") <> -1 Or Not (Mid(catalogID, 18, 1) = "-") Then
                        bIsOkay = False
                    ElseIf (IsNumeric(Strings.Right(catalogID, 3)) = False) Then
                        bIsOkay = False
                    ElseIf Not (Strings.Left(catalogID, 1) = "M" Or Strings.Left(catalogID, 1) = "K" Or Strings.Left(catalogID, 1) = "Q" Or Strings.Left(catalogID, 1) = "R" Or Strings.Left(catalogID, 1) = "X") Then
                        'Check first character
                        bIsOkay = False
                    ElseIf IsNumeric(Mid(catalogID, 16, 1)) = False Then
                        bIsOkay = False
                    ElseIf Mid(catalogID, 5, 2) = "00" = True Then
                        bIsOkay = False
                    Else
                        'Check 17th with Outlet Lookup Table
                        Dim outletLookupQuery As String = "SELECT outletTypeCode FROM OutletLookup WHERE outletTypeCode = @outletTypeCode;"
                        ' A failed query counts as a non-matching code, so the ID is rejected
                        ' rather than the error propagating.
                        Try
                            Using SQLDB As New SQLCEDatabase
                                Dim rdrSpaceCode As SqlCeCommand
                                rdrSpaceCode = SQLDB.GetSqlCommand(outletLookupQuery)
                                rdrSpaceCode.Parameters.AddWithValue("@outletTypeCode", Mid(catalogID, 17, 1))
                                Dim rdrOutletLookupInformation As SqlCeDataReader = SQLDB.ExecuteReader(rdrSpaceCode)
                                Using (rdrOutletLookupInformation)
                                    If rdrOutletLookupInformation.Read = False Then
                                        bIsOkay = False
                                    End If
                                End Using
                            End Using
                        Catch ex As Exception
                            bIsOkay = False
                        End Try

                        ' The space-use lookup runs only if the outlet lookup passed, which avoids
                        ' a second query for an ID already rejected.
                        If bIsOkay = True Then
                            'Check 7-8th characters with SpaceUseLookup Code
                            Dim spaceLookupQuery As String = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @SpaceCode;"
                            Try
                                Using SQLDB As New SQLCEDatabase
                                    Dim rdrSpaceCode As SqlCeCommand
                                    rdrSpaceCode = SQLDB.GetSqlCommand(spaceLookupQuery)
                                    rdrSpaceCode.Parameters.AddWithValue("@SpaceCode", Mid(catalogID, 7, 2))
                                    Dim rdrSpaceUseLookupInformation As SqlCeDataReader = SQLDB.ExecuteReader(rdrSpaceCode)
                                    Using (rdrSpaceUseLookupInformation)
                                        If rdrSpaceUseLookupInformation.Read = False Then
                                            bIsOkay = False
                                        End If
                                    End Using
                                End Using
                            Catch ex As Exception
                                bIsOkay = False
                            End Try

                            'Check for blank spaces
                            ' TFS #: 783
                            If bIsOkay = True Then
                                If catalogID.IndexOf(" ") <> -1 Then
                                    bIsOkay = False
                                Else
                                    ' Dots and dashes are removed first, so the remaining
                                    ' characters must all be ASCII letters or digits.
                                    Dim isAlphs As String = Replace(Replace(catalogID, ".", "", , , CompareMethod.Binary), "-", "", , , CompareMethod.Binary)
                                    If (isAlphaNumeric(isAlphs) = False) Then
                                        bIsOkay = False
                                    Else
                                        bIsOkay = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            If bIsOkay Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        ' The pattern matches any character outside A-Z, a-z and 0-9. No match means the string is
        ' alphanumeric, and an empty string returns True.
        Dim objAlphaPattern As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")
        Return Not objAlphaPattern.IsMatch(strToCheck)
    End Function
#End Region

#Region "Menu/Command Buttons"
    Private Sub LogOffButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        Try
            ' When MyAudioController is already Nothing, Dispose throws and the empty Catch
            ' ignores it.
            MyAudioController.Dispose()
            MyAudioController = Nothing
        Catch ex As Exception

        End Try
        barcodeReaderOff()
        ' Setting DialogResult ends this form's modal loop when it was opened with ShowDialog.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        clearButtonExecute()
    End Sub

    Private Sub clearButtonExecute()
        ' Each field gets its text cleared and then its first list item selected.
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

        ' SelectedIndex 0 throws on an empty list, so these resets are wrapped and a failure is
        ' ignored.
        Try
            CatID.Text = ""
            CatID.SelectedIndex = 0
            FixtureNumber.SelectedIndex = 0
        Catch
        End Try

        Try
            OldCatID.Text = ""
            OldCatID.SelectedIndex = 0
        Catch
        End Try

        Try
            AssetTag.Text = ""
            AssetTag.SelectedIndex = 0
        Catch
        End Try

    End Sub

    Private Sub MaxMinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxMinButton.Click

        ' Toggles between a compact grid at Top 340 with height 190 and a tall grid at Top 110
        ' with height 432. Any Top other than 340 switches to the compact layout.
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

#End Region

#Region "Reader Capture"
    Private Sub barcodeReaderOff()
        ' Errors from the scanner component are ignored, so this runs even when no reader is
        ' available.
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub
    Private Sub barcodeReaderOn()
        On Error Resume Next
        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()
        ' The I2OF5 decoder accepts lengths from 2 to 55. SetParameters is called after the
        ' lengths change so the reader applies them.
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub
#End Region

    ''' <summary>
    ''' Changes to iTag, FunctionalSpace and Floor each rerun validateButtons so the button states
    ''' follow the current entries.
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
