' Looks up a catalog ID in the local SQL CE FixtureList table and opens a modal
' PostRemediationSurveyDetail form filled from that row and from this form's user, version,
' building and inspection fields. It also checks the ID against a fixed 21-character layout and
' two lookup tables, and marks a nonconforming ID in red behind a warning. The barcode scanner is
' switched off while the detail form is open and back on when it closes. When the detail form
' returns OK, the survey is reloaded. The rest of the code handles log off, clearing the entry
' fields, toggling the grid's size and re-validating buttons when entry fields change.
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports System.Text.RegularExpressions


Partial Public Class PostRemediationSurveyEntry
    Inherits System.Windows.Forms.Form

#Region "Variables and Constants"

#End Region

#Region "Controls"

#End Region



#Region "Select And Filter"


    ''' <summary>
    ''' Only the first matching row is read. Each column is copied inside its own Try, so a null or
    ''' missing column leaves that one control at its default while the others still load. Only the
    ''' found path turns the scanner off and back on; the not-found path leaves it as it was.
    ''' </summary>
    Private Sub SelectFixture(ByVal CatalogID As String)


        ' SELECT * is used because the columns are later read by name from the reader, not by
        ' position.
        Dim query As String = "SELECT * from FixtureList WHERE CatalogID = @CatalogID;"

        Using SurveyDetail As New SQLCEDatabase
            Dim SqlCmd As SqlCeCommand = SurveyDetail.GetSqlCommand(query)
            SqlCmd.Parameters.AddWithValue("@CatalogID", CatalogID)
            Dim SqlDr As SqlCeDataReader = SurveyDetail.ExecuteReader(SqlCmd)


            ' The reader is disposed here, before the SQLCEDatabase object that created it,
            ' because the inner Using ends first.
            Using SqlDr


                ' search the fixture file for the catalogid
                If SqlDr.Read = True Then

                    Using f As New PostRemediationSurveyDetail

                        ' found a matching record - open up the survey detial form
                        barcodeReaderOff()
                        f.Owner = Me
                        f.UserName.Text = UserName.Text
                        f.Version.Text = Version.Text
                        ' Get building record and place data in form
                        f.CurrentBLDG.Text = CurrentBLDG.Text
                        f.BUILDINGNAME.Text = BUILDINGNAME.Text


                        'If a fixture has an issue then make the issue fields visible
                        If IsDBNull((SqlDr.Item("issue"))) Then
                            f.Issue.Visible = False
                            f.IssueToggleButton.Visible = False
                        ElseIf LTrim(RTrim((SqlDr.Item("issue")))) = "" Then
                            f.Issue.Visible = False
                            f.IssueToggleButton.Visible = False
                        ElseIf LCase(LTrim(RTrim((SqlDr.Item("issue"))))) = "no issue" Then
                            f.Issue.Visible = False
                            f.IssueToggleButton.Visible = False
                        ElseIf LCase(LTrim(RTrim((SqlDr.Item("issue"))))) = "no" Then
                            f.Issue.Visible = False
                            f.IssueToggleButton.Visible = False
                        Else
                            f.Issue.Visible = True
                            f.IssueToggleButton.Visible = True
                        End If

                        Try
                            ' A null value becomes "N". Only a stored "Y" stays "Y"; any other
                            ' value is shown as "N".
                            f.NewRecord.Text = CType(If(IsDBNull((SqlDr.Item("newRecord"))), "N", If(SqlDr.Item("newRecord") = "Y", "Y", "N")), String)
                        Catch ex As Exception
                        End Try


                        Try
                            f.Floor.Text = CType(SqlDr.Item("Floor"), String)
                        Catch ex As Exception
                        End Try
                        Try
                            ' For IDs longer than 16 characters, the fixture number is taken from
                            ' the ID itself. If character 15 is ".", only character 16 is used, so
                            ' ".7" gives "7". If character 15 is a digit 1 to 9, characters 15 and
                            ' 16 are used, so "12" gives "12". Because Val gives 0 for "0" and for
                            ' a letter, those cases fall back to the FixtureNumber column.
                            If Len(SqlDr("catalogID")) > 16 Then
                                If Mid(CType(SqlDr("catalogID"), String), 15, 1) = "." Then
                                    f.FixtureNumber.Text = CType(Mid(CType(SqlDr("catalogID"), String), 16, 1), String)
                                ElseIf Val(Mid(CType(SqlDr("catalogID"), String), 15, 1)) > 0 Then
                                    f.FixtureNumber.Text = CType(Mid(CType(SqlDr("catalogID"), String), 15, 2), String)
                                Else
                                    f.FixtureNumber.Text = CType(SqlDr.Item("FixtureNumber"), String)
                                End If

                            Else
                                f.FixtureNumber.Text = CType(SqlDr.Item("FixtureNumber"), String)

                            End If

                        Catch ex As Exception
                        End Try

                        Try
                            ' Text is set before SelectedValue, so if the value is not in the list
                            ' and the assignment throws, the text is still shown.
                            f.FunctionalSpace.Text = CType(SqlDr.Item("FunctionSpace"), String)
                            f.FunctionalSpace.SelectedValue = SqlDr.Item("FunctionSpace")
                        Catch ex As Exception
                        End Try
                        Try
                            f.ClosetRoom.Text = CType(SqlDr.Item("ClosetRoom"), String)
                        Catch ex As Exception
                        End Try

                        Try
                            f.FixtureType.Text = CType(SqlDr.Item("FixtureType"), String)
                            f.FixtureType.SelectedValue = SqlDr.Item("FixtureType")
                        Catch ex As Exception
                        End Try


                        Try
                            f.OldCatID.Text = CType(SqlDr.Item("OldCatalogID"), String)
                        Catch ex As Exception
                        End Try
                        Try
                            f.AssetTag.Text = CType(SqlDr.Item("AssetTag"), String)
                        Catch ex As Exception
                        End Try
                        Try
                            f.orgTag.Text = CType(SqlDr.Item("AssetTag"), String)
                        Catch ex As Exception
                        End Try
                        Try
                            f.fixtureRef.Text = CType(SqlDr.Item("fixtureref"), String)
                        Catch ex As Exception
                        End Try
                        Try
                            f.OOOReason.Text = CType(SqlDr.Item("OOOReason"), String)
                        Catch ex As Exception
                        End Try

                        Try
                            f.InaccessibleReason.Text = CType(SqlDr.Item("InaccessibleReason"), String)
                        Catch ex As Exception
                        End Try


                        Try

                            ' Each flag is checked only when the trimmed value is exactly "Y";
                            ' null or any other value leaves it unchecked.
                            f.Decommissioned.Checked = If(IsDBNull(SqlDr.Item("Decommissioned")), False, If(LTrim(RTrim((SqlDr.Item("Decommissioned")))) <> "Y", False, True))
                        Catch ex As Exception
                        End Try

                        Try
                            f.OutofOrder.Checked = If(IsDBNull(SqlDr.Item("OutofOrder")), False, If(LTrim(RTrim((SqlDr.Item("OutofOrder")))) <> "Y", False, True))
                        Catch ex As Exception
                        End Try


                        ' The out-of-order reason is copied into Issue first. The inaccessible
                        ' check below runs later, so when both flags are set, Issue ends up
                        ' holding InaccessibleReason.
                        If f.OutofOrder.Checked Then
                            f.OOOReason.Visible = True
                            f.Issue.Text = f.OOOReason.Text

                        End If

                        Try

                            f.Inaccessible.Checked = If(IsDBNull(SqlDr.Item("Inaccessible")), False, If(LTrim(RTrim((SqlDr.Item("Inaccessible")))) <> "Y", False, True))
                        Catch ex As Exception
                        End Try

                        If f.Inaccessible.Checked Then
                            f.InaccessibleReason.Visible = True
                            f.Issue.Text = f.InaccessibleReason.Text
                        End If

                        Try

                            f.DoesNotExist.Checked = If(IsDBNull(SqlDr.Item("DoesNotExist")), False, If(LTrim(RTrim((SqlDr.Item("DoesNotExist")))) <> "Y", False, True))
                        Catch ex As Exception
                        End Try


                        Try
                            f.ReplacedFrom.Text = CType(SqlDr.Item("ReplacedFrom"), String)
                        Catch ex As Exception
                        End Try

                        Try
                            f.ReplacedBy.Text = CType(SqlDr.Item("ReplacedBy"), String)
                        Catch ex As Exception
                        End Try

                        ' iTag shows the ID that was passed in, not the catalogID value read from
                        ' the row.
                        f.iTag.Text = CatalogID

                        'freeform verification
                        If CheckForSpecialCharacters(CatalogID) Then
                            'change font back to black
                            f.iTag.ForeColor = Color.Black
                            f.NewCatID.ForeColor = Color.Black
                        Else
                            Dim NewButtonStatus As Boolean = NewButton.Enabled
                            Dim DeleteButtonStatus As Boolean = DeleteButton.Enabled
                            Dim ClearButtonStatus As Boolean = ClearButton.Enabled
                            Dim LogoffButtonStatus As Boolean = LogOffButton.Enabled

                            NewButton.Enabled = False
                            DeleteButton.Enabled = False
                            ClearButton.Enabled = False
                            LogOffButton.Enabled = False


                            Me.MaxMinButton.Focus()
                            'disable survey datagrid and panel
                            'controls.
                            SurveyDataGrid.Enabled = False
                            Panel1.Enabled = False

                            f.iTag.ForeColor = Color.Red
                            f.NewCatID.ForeColor = Color.Red
                            Dim Result As Integer = MsgBox("Warning - Catalog ID does not conform to standard.", MsgBoxStyle.Exclamation)

                            SurveyDataGrid.Enabled = True
                            Panel1.Enabled = True

                            NewButton.Enabled = NewButtonStatus
                            DeleteButton.Enabled = DeleteButtonStatus
                            ClearButton.Enabled = ClearButtonStatus
                            LogOffButton.Enabled = LogoffButtonStatus
                        End If


                        f.InspectionType.Text = InspectionType.Text


                        ' Only an OK result reloads the survey. RefreshAfterUpdate is skipped
                        ' while doubleClickRunning is True. Any result then closes the form,
                        ' disposes it and switches the scanner back on.
                        If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                            GetCurrentSurvey()

                            If doubleClickRunning = False Then
                                RefreshAfterUpdate()
                            End If

                        End If

                        f.Close()
                        f.Dispose()
                        barcodeReaderOn()
                        Exit Sub

                    End Using

                Else
                    ' Whichever of OK or Cancel is pressed, the method returns without opening a
                    ' form.
                    MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                    Exit Sub

                End If
            End Using
        End Using

    End Sub


#End Region


#Region " Validate Controls on Screen"

    ''' <summary>
    ''' Returns True only when the trimmed ID passes every rule in order: length 21; a "." allowed
    ''' only at position 15, where a digit may stand instead; a "-" only at position 18; positions
    ''' 19-21 numeric; first letter M, K, Q, R or X; position 16 numeric; positions 5-6 not "00";
    ''' position 17 present in OutletLookup; positions 7-8 present in SpaceUseLookup; and no spaces
    ''' or other non-alphanumeric characters. The first rule that fails decides the result, and any
    ''' exception gives False.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean

        Dim returnValue As Boolean
        Try
            Dim checkok As Boolean = True
            catalogID = LTrim(RTrim(catalogID))
            'rule 1: check for 21 characters, if not return false

            If Len(catalogID) <> 21 Then
                checkok = False
            Else 'rule 2: the 15th character must be the only decimal, or a digit
                ' The first 14 and last 6 characters together exclude only position 15. Any "."
                ' found there means a dot is somewhere else. Because And binds before Or, the test
                ' is: a dot elsewhere, or position 15 is neither a "." nor a digit.
                Dim substr As String = Microsoft.VisualBasic.Left(catalogID, 14) & Microsoft.VisualBasic.Right(catalogID, 6)
                If substr.IndexOf(".") <> -1 Or Mid(catalogID, 15, 1) <> "." And Not IsNumeric(Mid(catalogID, 15, 1)) Then
                    checkok = False
                Else 'rule 3: the 18th character must be the only dash, and numeric in last 3
                    ' The first 17 and last 3 characters exclude only position 18, so this finds
                    ' any dash outside that position.
                    substr = Microsoft.VisualBasic.Left(catalogID, 17) & Microsoft.VisualBasic.Right(catalogID, 3)
                    If substr.IndexOf("-") <> -1 Or Mid(catalogID, 18, 1) <> "-" Then
                        checkok = False
                    ElseIf Not IsNumeric(Microsoft.VisualBasic.Right(catalogID, 3)) Then
                        checkok = False
                    ElseIf Microsoft.VisualBasic.Left(catalogID, 1) <> "M" And Microsoft.VisualBasic.Left(catalogID, 1) <> "K" And Microsoft.VisualBasic.Left(catalogID, 1) <> "Q" And Microsoft.VisualBasic.Left(catalogID, 1) <> "R" And Microsoft.VisualBasic.Left(catalogID, 1) <> "X" Then
                        checkok = False
                    ElseIf Not IsNumeric(Mid(catalogID, 16, 1)) Then
                        checkok = False
                    ElseIf Mid(catalogID, 5, 2) = "00" Then
                        checkok = False
                    Else 'check outlet type lookup
                        ' Each lookup opens its own database connection. A missing row and a query
                        ' exception both give False. The space-code lookup runs only after the
                        ' outlet code has passed.
                        Dim query1 As String = "SELECT outletTypeCode FROM OutletLookup WHERE outletTypeCode = @OutletTypeCode;"
                        Try
                            Using OutletDs As New SQLCEDatabase
                                Dim SqlCmd As SqlCeCommand = OutletDs.GetSqlCommand(query1)
                                SqlCmd.Parameters.AddWithValue("@OutletTypeCode", Mid(catalogID, 17, 1))
                                Dim SqlDr As SqlCeDataReader = OutletDs.ExecuteReader(SqlCmd)
                                Using SqlDr
                                    If Not (SqlDr.Read) Then
                                        checkok = False
                                    End If
                                End Using
                            End Using
                        Catch ex As Exception
                            checkok = False
                        End Try

                        If checkok = True Then

                            Dim query2 As String = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @SpaceCode;"
                            Try
                                Using SS As New SQLCEDatabase
                                    Dim SqlCmd As SqlCeCommand = SS.GetSqlCommand(query2)
                                    SqlCmd.Parameters.AddWithValue("@SpaceCode", Mid(catalogID, 7, 2))
                                    Dim SqlDr As SqlCeDataReader = SS.ExecuteReader(SqlCmd)
                                    Using SqlDr
                                        If Not (SqlDr.Read) Then
                                            checkok = False
                                        End If
                                    End Using
                                End Using
                            Catch ex As Exception
                                checkok = False
                            End Try

                            If checkok = True Then

                                If catalogID.IndexOf(" ") <> -1 Then
                                    checkok = False
                                Else
                                    ' The dots and dashes have already been checked by position,
                                    ' so they are removed before the alphanumeric test. Spaces are
                                    ' rejected just above, because isAlphaNumeric would reject
                                    ' them anyway with no separate rule.
                                    substr = Replace(Replace(catalogID, ".", ""), "-", "")
                                    If Not isAlphaNumeric(substr) Then
                                        checkok = False
                                    Else
                                        checkok = True
                                    End If
                                End If
                            End If 'code in SpaceUseLookup
                        End If 'outlettypecode in OutletLookup

                    End If

                End If

            End If 'length of catalogID = 21

            If checkok = True Then
                returnValue = True
            Else
                returnValue = False
            End If


        Catch ex As Exception
            ' returnValue stays False when an exception is raised by the string handling outside
            ' the two lookup Try blocks.
            returnValue = False

        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' The pattern matches any character that is not an ASCII letter or digit, so a single such
    ''' character gives False. An empty string has nothing to match and gives True. A new Regex is
    ''' built on every call.
    ''' </summary>
    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        Dim objAlphaNumericPattern As New Regex("[^a-zA-Z0-9]")

        If objAlphaNumericPattern.IsMatch(strToCheck) Then
            Return False
        Else
            Return True
        End If
    End Function


#End Region

    ''' <summary>
    ''' Errors while disposing the audio controller are ignored, so log off still switches off the
    ''' scanner and sets DialogResult. Setting DialogResult ends ShowDialog when the form was shown
    ''' that way.
    ''' </summary>
    Private Sub LogOffButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        Try
            MyAudioController.Dispose()
            MyAudioController = Nothing
        Catch ex As Exception
        End Try

        barcodeReaderOff()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ClearButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        clearButtonExecute()
    End Sub
    ''' <summary>
    ''' Floor, FunctionalSpace, FixtureType, ClosestRoom and the first FixtureNumber reset run
    ''' outside any Try, so an empty list on one of them raises out of this method. CatID, OldCatID
    ''' and AssetTag are guarded. Changing iTag, Floor and FunctionalSpace here also fires
    ''' validateButtons through their change handlers.
    ''' </summary>
    Private Sub clearButtonExecute()
        Me.iTag.Text = ""
        Me.Floor.Text = ""
        Me.Floor.SelectedIndex = 0

        Me.FunctionalSpace.Text = " "
        Me.FunctionalSpace.SelectedIndex = 0

        Me.FixtureType.Text = " "
        Me.FixtureType.SelectedIndex = 0

        Me.ClosestRoom.Text = " "
        Me.ClosestRoom.SelectedIndex = 0

        Me.FixtureNumber.Text = ""
        Me.FixtureNumber.SelectedIndex = 0
        Try
            Me.CatID.Text = ""
            Me.CatID.SelectedIndex = 0
            Me.FixtureNumber.SelectedIndex = 0
        Catch ex As Exception
        End Try

        Try
            Me.OldCatID.Text = ""
            Me.OldCatID.SelectedIndex = 0
        Catch ex As Exception

        End Try

        Try
            Me.AssetTag.Text = ""
            Me.AssetTag.SelectedIndex = 0
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Any Top other than 340 counts as the raised position and switches back to the lower one.
    ''' Raised, the grid spans 110 to 542; lowered, it spans 340 to 530. MaxMinButton moves with the
    ''' grid's top.
    ''' </summary>
    Private Sub MaxMinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxMinButton.Click
        'toggle grid between its lower position, at 340, and the full form area, from 110
        If Me.SurveyDataGrid.Top = 340 Then
            Me.SurveyDataGrid.Top = 110
            Me.MaxMinButton.Top = 110
            Me.SurveyDataGrid.Height = 432
        Else
            Me.SurveyDataGrid.Top = 340
            Me.MaxMinButton.Top = 340
            Me.SurveyDataGrid.Height = 190
        End If


        ChangeGridView()


    End Sub

    Sub ChangeGridView()


        'Review of grid for view must take into consideration the number of records in each view.
        If Me.ViewAll.Checked = True Or Me.SurveyDataGrid.Top = 300 Then

        End If


    End Sub
    Private Sub barcodeReaderOff()
        ' On Error Resume Next keeps a scanner error from stopping the caller.
        On Error Resume Next
        Me.Barcode_Login.EnableScanner = False
    End Sub
    ''' <summary>
    ''' With On Error Resume Next, each later step still runs if an earlier one fails. The I2OF5
    ''' length limits of 2 to 55 are set first and then applied by SetParameters, so that call has
    ''' to stay last.
    ''' </summary>
    Private Sub barcodeReaderOn()
        On Error Resume Next
        Me.Barcode_Login.EnableScanner = True


        Me.Barcode_Login.Reader.Actions.Enable()
        Me.Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Me.Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Me.Barcode_Login.Reader.Actions.SetParameters()
    End Sub

    ''' <summary>
    ''' Edits to iTag, FunctionalSpace and Floor each call validateButtons, so the button state
    ''' follows these entry fields, including when clearButtonExecute resets them.
    ''' </summary>
    Private Sub Tag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iTag.TextChanged
        validateButtons()
    End Sub

    Private Sub FuctionalSpace_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub Floor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        validateButtons()
    End Sub

End Class
