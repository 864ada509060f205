Imports System.Data.SqlServerCe

Partial Public Class CohortSurveyDetail
    Inherits System.Windows.Forms.Form

#Region "Barcode"

#Region "Scanner Control"
    ''' <summary>
    ''' Turns the scanner off before the form is dismissed. On Error Resume Next means a failure
    ''' here is ignored, so closing still goes ahead.
    ''' </summary>
    Private Sub barcodeReaderOff()
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub

    ''' <summary>
    ''' Switches the scanner on when the form loads and accepts I2OF5 barcodes of 2 to 55
    ''' characters. Because of On Error Resume Next, a line that fails is skipped and the remaining
    ''' setup still runs.
    ''' </summary>
    Private Sub barcodeReaderOn()

        On Error Resume Next
        Barcode_Login.EnableScanner = True

        'Eanble the reader.
        Barcode_Login.Reader.Actions.Enable()
        ' The new length limits have no effect until SetParameters applies them below.
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        'Activate the new parameter settings.
        Barcode_Login.Reader.Actions.SetParameters()


    End Sub
#End Region

#End Region

    ''' <summary>
    ''' The text of FunctionalSpace and FixtureType is saved before the lookup tables are filled and
    ''' put back afterwards, so the fills do not leave those lists showing a different entry.
    ''' </summary>
    Private Sub CatalogIDDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim tempFS As String = FunctionalSpace.Text
        Dim tempFix As String = FixtureType.Text

        OutletLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet1.OutletLookup)

        SpaceUseLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.SpaceUseLookup)

        FunctionalSpace.Text = tempFS
        FixtureType.Text = tempFix

        ' calculateNewCatID returns at once while noRecalc or inStartup is True. inStartup is
        ' cleared only further down, after the catalog lookups are filled.
        noRecalc = False
        calculateNewCatID()

        Call barcodeReaderOn()
        ' With no issue text, both the issue box and its toggle button stay hidden.
        If Issue.Text = "" Then
            Issue.Visible = False
            IssueToggleButton.Visible = False
        End If

        ' Samples cannot be taken during a re-labeling inspection.
        If Me.InspectionType.Text = "Re-labeling" Then
            SamplesButton.Enabled = False
        Else
            SamplesButton.Enabled = True

        End If

        ' Both adapters fill the same CatalogIDLookup table, limited to the current building.
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter2.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        ' From here on, the field change handlers mark the record dirty and rebuild the catalog
        ' ID.
        inStartup = False
        ' These keep the replacement links as they were loaded.
        OrgReplacedBy = ReplacedBy.Text
        OrgReplacedFrom = ReplacedFrom.Text
        ' When there is no ReplacedBy, the Save-Close button becomes Replace, and
        ' SaveCloseButton_Click runs executeReplace instead of saving. This runs after the
        ' recalculation above, which always relabels the button "Save-Close", so the Replace label
        ' survives startup.
        If ReplacedBy.Text = "" Then
            SaveCloseButton.Text = "Replace"
            SaveCloseButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates a catalog ID against the layout that calculateNewCatID builds: a four-character
    ''' building starting M, K, Q, R or X, then floor, space code, six-character room, fixture
    ''' number, outlet code, "-" and a three-digit reference. Example: "M1230312000105.75-042"
    ''' passes if OutletLookup holds code 5 and SpaceUseLookup holds 12. As a side effect it colours
    ''' iTag and NewCatID black when the ID passes and red when it fails.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean
        Dim cleanCatalogID As String
        Dim mySQL As String
        Try

            Dim isValid As Boolean = True

            ' The ID must be exactly 21 characters after trimming.
            catalogID = LTrim(RTrim(catalogID))
            If Len(catalogID) <> 21 Then
                isValid = False
            Else

                ' Left 14 plus Right 6 leaves out only position 15. So a "." may appear only
                ' there, and position 15 must be either "." or a digit.
                cleanCatalogID = Microsoft.VisualBasic.Left(catalogID, 14) + Microsoft.VisualBasic.Right(catalogID, 6)
                If cleanCatalogID.IndexOf(".") <> -1 Or Not (Mid(catalogID, 15, 1) = "." Or IsNumeric(Mid(catalogID, 15, 1))) Then
                    isValid = False
                Else
                    ' Left 17 plus Right 3 leaves out only position 18. So the single "-" must sit
                    ' exactly there.
                    cleanCatalogID = Microsoft.VisualBasic.Left(catalogID, 17) + Microsoft.VisualBasic.Right(catalogID, 3)
                    If cleanCatalogID.IndexOf("-") <> -1 Or Not Mid(catalogID, 18, 1) = "-" Then
                        isValid = False
                    Else
                        If Not IsNumeric(Microsoft.VisualBasic.Right(catalogID, 3)) Then
                            isValid = False
                        Else
                            ' The comparison is case-sensitive. calculateNewCatID upper-cases its
                            ' result, but an iTag passed in is checked as it stands.
                            If Not (Microsoft.VisualBasic.Left(catalogID, 1) = "M" Or Microsoft.VisualBasic.Left(catalogID, 1) = "K" Or Microsoft.VisualBasic.Left(catalogID, 1) = "Q" Or Microsoft.VisualBasic.Left(catalogID, 1) = "R" Or Microsoft.VisualBasic.Left(catalogID, 1) = "X") Then
                                isValid = False
                            Else
                                ' Position 16 is the last character of the fixture number and must
                                ' be a digit.
                                If Not IsNumeric(Mid(catalogID, 16, 1)) Then
                                    isValid = False
                                Else

                                    ' Positions 5 and 6 are the floor. Floor "00" is rejected.
                                    If Mid(catalogID, 5, 2) = "00" Then
                                        isValid = False
                                    Else
                                        ' Position 17, the outlet code, must exist in
                                        ' OutletLookup. Any exception during the lookup counts as
                                        ' invalid.
                                        mySQL = "SELECT outletTypeCode FROM OutletLookup WHERE outletTypeCode = @outletTypeCode;"

                                        Try
                                            ' Instantiate the SQLCEDatabase object.
                                            Using myDBAccess As New SQLCEDatabase()

                                                ' Instantiate and initialize the SQL command object.
                                                Dim lookupCommand As SqlCeCommand = myDBAccess.GetSqlCommand(mySQL)
                                                lookupCommand.Parameters.Add(New SqlCeParameter("@outletTypeCode", Mid(catalogID, 17, 1)))
                                                ' Execute the query and obtain the results in a SqlDataReader object.
                                                Dim queryResults3 As SqlCeDataReader = myDBAccess.ExecuteReader(lookupCommand)
                                                Using queryResults3
                                                    ' Process the SQL Server query results.
                                                    If queryResults3.Read() Then

                                                    Else

                                                        isValid = False

                                                    End If

                                                End Using
                                                ' NOTE: The SqlDataReader.Close() is called when exiting the 'Using' construct due to the SqlDataReader implementation of the IDisposable interface.

                                            End Using   ' NOTE: The SQLCEDatabase.Dispose() method 
                                        Catch ex As Exception
                                            isValid = False
                                        End Try

                                        If isValid Then


                                            ' Positions 7 and 8, the space code, must exist in
                                            ' SpaceUseLookup. calculateNewCatID writes "00" for an
                                            ' unknown space, so such an ID fails here unless the
                                            ' table holds code 00.
                                            mySQL = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @spaceCode;"

                                            Try
                                                ' Instantiate the SQLCEDatabase object.
                                                Using myDBAccess As New SQLCEDatabase()

                                                    ' Instantiate and initialize the SQL command object.
                                                    Dim lookupCommand As SqlCeCommand = myDBAccess.GetSqlCommand(mySQL)
                                                    lookupCommand.Parameters.Add(New SqlCeParameter("@spaceCode", Mid(catalogID, 7, 2)))
                                                    ' Execute the query and obtain the results in a SqlDataReader object.
                                                    Dim queryResults3 As SqlCeDataReader = myDBAccess.ExecuteReader(lookupCommand)
                                                    Using queryResults3
                                                        ' Process the SQL Server query results.
                                                        If queryResults3.Read() Then

                                                        Else

                                                            isValid = False

                                                        End If

                                                    End Using
                                                    ' NOTE: The SqlDataReader.Close() is called when exiting the 'Using' construct due to the SqlDataReader implementation of the IDisposable interface.

                                                End Using   ' NOTE: The SQLCEDatabase.Dispose() method 

                                            Catch ex As Exception
                                                isValid = False
                                            End Try

                                            If isValid Then
                                                ' No spaces are allowed. Once dots and hyphens are
                                                ' removed, only ASCII letters and digits may remain.
                                                If Not catalogID.IndexOf(" ") = -1 Then
                                                    isValid = False
                                                Else

                                                    cleanCatalogID = Replace(Replace(catalogID, ".", ""), "-", "")
                                                    If isAlphaNumeric(cleanCatalogID) Then
                                                        isValid = True
                                                    Else
                                                        isValid = False

                                                    End If

                                                End If

                                            End If
                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

            End If
            ' Both boxes are recoloured whichever ID was checked.
            If isValid Then
                iTag.ForeColor = Color.Black
                NewCatID.ForeColor = Color.Black
                Return True
            Else
                iTag.ForeColor = Color.Red
                NewCatID.ForeColor = Color.Red
                Return False
            End If

        Catch ex As Exception
            ' If an unexpected error occurs, False is returned and the colours are left unchanged.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns True when no character falls outside a-z, A-Z and 0-9. An empty string has no such
    ''' character, so it also returns True.
    ''' </summary>
    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        Dim objAlphaPattern As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")
        If Not objAlphaPattern.IsMatch(strToCheck) Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Rebuilds NewCatID from the form fields, flags the record dirty when the result differs from
    ''' iTag, and then enables saving only if every field check passes. It is called from Load, from
    ''' executeReplace and from each field change handler.
    ''' </summary>
    Private Sub calculateNewCatID()

        If noRecalc Then
            Return
        End If

        If inStartup Then
            Return
        End If
        Dim closetRoomCode As String
        Dim fixtureScope As String

        Dim fixtureOutletType As String
        ' Maps the chosen space description to its code. A description that is not found gives
        ' "00".
        Dim mySQL As String = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceDescription = @spaceDescription;"
        Using myDBAccess As New SQLCEDatabase()

            ' Instantiate and initialize the SQL command object.
            Dim myCommand As SqlCeCommand = myDBAccess.GetSqlCommand(mySQL)
            myCommand.Parameters.Add(New SqlCeParameter("@spaceDescription", LTrim(RTrim(FunctionalSpace.Text))))
            ' Execute the query and obtain the results in a SqlDataReader object.
            Using results As SqlCeDataReader = myDBAccess.ExecuteReader(myCommand)
                ' Process the SQL Server query results.
                If results.Read() Then
                    spaceCode.Text = results("SpaceCode")
                Else
                    spaceCode.Text = "00"
                End If


            End Using

        End Using
        ' With no fixture type, the outlet code becomes "00". The ID keeps only its last
        ' character, "0".
        If FixtureType.Text = "" Then
            fixtureScope = ""
            fixtureOutletType = "00"

        Else

            mySQL = "SELECT outletTypeCode, scope FROM OutletLookup WHERE outletType = @outletType;"
            Dim myDBAccess3 = New SQLCEDatabase()

            Try


                ' Instantiate and initialize the SQL command object.
                Dim lookupCommand As SqlCeCommand = myDBAccess3.GetSqlCommand(mySQL)
                lookupCommand.Parameters.Add(New SqlCeParameter("@outletType", LTrim(RTrim(FixtureType.Text))))
                ' Execute the query and obtain the results in a SqlDataReader object.
                Dim queryResults3 As SqlCeDataReader = myDBAccess3.ExecuteReader(lookupCommand)
                Using queryResults3
                    ' Process the SQL Server query results.
                    If queryResults3.Read() Then
                        fixtureOutletType = queryResults3("outletTypeCode")
                        fixtureScope = queryResults3("scope")
                    Else
                        fixtureScope = ""
                        fixtureOutletType = "00"
                    End If

                End Using

            Finally
                If myDBAccess3 IsNot Nothing Then myDBAccess3.Dispose()
            End Try
        End If

        NewCatID.Text = LTrim(RTrim(CurrentBLDG.Text))
        ' The floor is padded to two characters: "3" becomes "03".
        NewCatID.Text = NewCatID.Text & Microsoft.VisualBasic.Right("00" & LTrim(RTrim(Floor.Text)), 2)
        NewCatID.Text = NewCatID.Text & spaceCode.Text
        ' Apostrophes are removed first. A room longer than 6 characters keeps its first and last
        ' three, so "LAB1234A" becomes "LAB34A". A shorter room is zero-padded, so "105" becomes
        ' "000105".
        If Len(LTrim(RTrim(Replace(ClosetRoom.Text, "'", "")))) > 6 Then
            closetRoomCode = Microsoft.VisualBasic.Left(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3) + Microsoft.VisualBasic.Right(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3)
        Else
            closetRoomCode = Microsoft.VisualBasic.Right("000000" & LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 6)
        End If
        NewCatID.Text = NewCatID.Text & closetRoomCode
        ' Val, then the last two characters of "." plus the number: 7 gives ".7", 12 gives "12",
        ' and 123 gives "23".
        NewCatID.Text = NewCatID.Text & Microsoft.VisualBasic.Right("." & Val(LTrim(RTrim(FixtureNumber.Text))), 2)
        ' Only the last character of the outlet code is kept: "5" stays "5" and "12" gives "2".
        NewCatID.Text = NewCatID.Text & Microsoft.VisualBasic.Right("0" & fixtureOutletType, 1) & "-"
        ' Takes the last three characters of fixtureRef, zero-padded, for example "045".
        NewCatID.Text = NewCatID.Text & Microsoft.VisualBasic.Right("000" & LTrim(RTrim(fixtureRef.Text)), 3)
        NewCatID.Text = UCase(NewCatID.Text)

        ' A match with iTag does not reset dirty. Any mismatch sets it and blocks Samples until
        ' the record is saved.
        If NewCatID.Text = iTag.Text Then
            NewCatID.BackColor = Color.WhiteSmoke
        Else
            NewCatID.BackColor = Color.Yellow
            dirty = True
            SamplesButton.Enabled = False
            LogOffButton.Text = "Cancel"
        End If


        ' VB's And/Or do not short-circuit, so CheckForSpecialCharacters always runs, with its
        ' lookups and recolouring, even when an earlier test already fails. The asset tag length
        ' is measured untrimmed, and 5 to 9 characters or blank is accepted.
        If ((Len(Me.AssetTag.Text) >= 5 And Len(Me.AssetTag.Text) <= 9) Or LTrim(RTrim(Me.AssetTag.Text)) = "") And Len(Me.Floor.Text) = 2 And Me.Floor.Text <> "00" And Not Len(Me.FixtureNumber.Text) = 0 And Not Val(Me.FixtureNumber.Text) = 0 And Not Len(LTrim(RTrim(Me.FunctionalSpace.Text))) = 0 And Not Len(LTrim(RTrim(Me.ClosetRoom.Text))) = 0 And Not Len(LTrim(RTrim(Me.FixtureType.Text))) = 0 And dirty And CheckForSpecialCharacters(Me.NewCatID.Text) Then
            Me.SaveCloseButton.Enabled = True
            Me.SaveButton.Enabled = True
        Else
            Me.SaveCloseButton.Enabled = False
            Me.SaveButton.Enabled = False
        End If
        SaveCloseButton.Text = "Save-Close"


    End Sub

    ''' <summary>
    ''' Every scan is handed to executeTagScan as the candidate asset tag.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify() Handles Barcode_Login.OnRead
        Dim BarcodeData As String = Barcode_Login.ReaderData.Text
        Dim BarcodeType As String = Barcode_Login.ReaderData.Type
        executeTagScan(BarcodeData)
    End Sub

    ''' <summary>
    ''' Accepts a scanned tag of 5 to 8 characters, or the word "delete". Returns True only when the
    ''' tag is kept and saving is enabled.
    ''' </summary>
    Private Function executeTagScan(ByVal barcodeData As String) As Boolean
        Dim savedToggleState As Boolean = False
        Dim myLastTag As String = ""
        If Not IsDBNull(AssetTag.Text) Then
            myLastTag = AssetTag.Text
        End If
        If Not IsDBNull(barcodeData) Then
            If Not Len(LTrim(RTrim(barcodeData))) = 0 Then

                If (Len(barcodeData) >= 5 And Len(barcodeData) < 9) Or barcodeData = "delete" Then
                    ' The tag is shown before the checks. DoEvents lets the screen repaint before
                    ' the database lookups and any message box.
                    AssetTag.Text = barcodeData
                    System.Windows.Forms.Application.DoEvents()
                    ' "delete" skips the uniqueness result, but because Or does not short-circuit,
                    ' testAssetTag still runs for it.
                    If testAssetTag(fixtureRef.Text, AssetTag.Text) Or barcodeData = "delete" Then
                        ' Unlike calculateNewCatID, this test checks the stored iTag rather than
                        ' NewCatID and does not require dirty. orgTag records the accepted tag.
                        If Len(Me.Floor.Text) = 2 And Me.Floor.Text <> "00" And Not Len(Me.FixtureNumber.Text) = 0 And Not Val(Me.FixtureNumber.Text) = 0 And Not Len(LTrim(RTrim(Me.FunctionalSpace.Text))) = 0 And Not Len(LTrim(RTrim(Me.ClosetRoom.Text))) = 0 And Not Len(LTrim(RTrim(Me.FixtureType.Text))) = 0 And CheckForSpecialCharacters(Me.iTag.Text) Then
                            SaveCloseButton.Enabled = True
                            Me.SaveButton.Enabled = True
                            savedToggleState = True
                            orgTag.Text = AssetTag.Text 'set the saved tag for future reference.
                        Else
                            If barcodeData <> "delete" Then
                                MsgBox("You must enter a legal catalogID before you can assign a tag!", MsgBoxStyle.Critical)
                            End If
                            Me.SaveCloseButton.Enabled = False
                            Me.SaveButton.Enabled = False

                        End If
                    Else
                        ' don't save this test asset tag.
                        AssetTag.Text = myLastTag
                        ' A rejected tag is swapped back for the previous one and saving is
                        ' disabled.
                        Me.SaveCloseButton.Enabled = False
                        Me.SaveButton.Enabled = False

                    End If
                Else
                    ' A tag in the wrong format is reported and the previous tag restored. The
                    ' save buttons keep their current state.
                    MsgBox("Invalid Tag Format!" & vbNewLine & "Tag: " & barcodeData & vbNewLine & "Not Saving.")
                    AssetTag.Text = myLastTag
                End If
                SaveCloseButton.Text = "Save-Close"

            End If
        End If
        Return savedToggleState
    End Function


    ''' <summary>
    ''' A blank tag gives False. If the tag belongs to a different fixtureRef in FixtureList, or is
    ''' already used as a sample ID in SampleInventoryFromField, a message is shown and the result
    ''' is False. Otherwise the result is True. The function name doubles as the result variable
    ''' between the two lookups.
    ''' </summary>
    Private Function testAssetTag(ByVal fixtureRef, ByVal AssetTag) As Boolean
        If LTrim(RTrim(AssetTag)) = "" Then
            Return False
        Else

            Dim mySQL As String = "SELECT fixtureRef, catalogID FROM FixtureList WHERE AssetTag = @assetTag;"

            Using myDBAccess As New SQLCEDatabase()

                ' Instantiate and initialize the SQL command object.
                Dim myCommand As SqlCeCommand = myDBAccess.GetSqlCommand(mySQL)
                myCommand.Parameters.Add(New SqlCeParameter("@assetTag", AssetTag))
                ' Execute the query and obtain the results in a SqlDataReader object.
                Using results As SqlCeDataReader = myDBAccess.ExecuteReader(myCommand)
                    ' Process the SQL Server query results.
                    If results.Read() Then
                        If fixtureRef <> results("fixtureRef") Then
                            MsgBox("Tag  " & AssetTag & " Already assigned to " & results("catalogID") & vbNewLine & "Not Saving.")
                            testAssetTag = False
                        Else
                            testAssetTag = True
                        End If

                    Else

                        ' An unknown tag passes the first check.
                        testAssetTag = True
                    End If
                End Using

            End Using

            ' A tag held by another fixture stops the check before the sample lookup.
            If Not testAssetTag Then
                Return testAssetTag
            End If
            ' look for the tag in the inventory from field.

            mySQL = "SELECT fixtureRef FROM SampleInventoryFromField WHERE WELDALIASampleID = @sampleID;"
            ' The tag must not match any sample ID already recorded from the field.
            Using myDBAccess2 As New SQLCEDatabase()

                ' Instantiate and initialize the SQL command object.
                Dim myCommand2 As SqlCeCommand = myDBAccess2.GetSqlCommand(mySQL)
                myCommand2.Parameters.Add(New SqlCeParameter("@sampleID", AssetTag))
                ' Execute the query and obtain the results in a SqlDataReader object.
                Using results2 As SqlCeDataReader = myDBAccess2.ExecuteReader(myCommand2)
                    ' Process the SQL Server query results.
                    If results2.Read() Then
                        MsgBox("Tag  " & AssetTag & " is an assigned SampleID for " & results2("fixtureRef") & vbNewLine & "Not Saving.")
                        Return False

                    Else

                        Return True
                    End If
                End Using

            End Using

        End If

    End Function


    ''' <summary>
    ''' Unsaved changes need confirmation; otherwise the form closes straight away. The scanner is
    ''' switched off first, and setting DialogResult closes the form when it is shown as a dialog.
    ''' </summary>
    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        If dirty Then
            If MsgBox("Exit without Saving - Are You Sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                barcodeReaderOff()
                DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Else
            barcodeReaderOff()
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub
End Class
