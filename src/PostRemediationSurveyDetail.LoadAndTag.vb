' Builds and checks a fixture's 21-character catalog ID and handles asset-tag scans for this form.
' On load, the lookup tables are filled, the scanner is switched on and the buttons are set.
' calculateNewCatID assembles the ID from the form fields and lookup codes, marks it when it
' differs from iTag, and enables saving only when CheckForSpecialCharacters accepts it. A scan
' raises Barcode_Login.OnRead, which passes the text to executeTagScan; that checks the length,
' asks testAssetTag about clashes, and re-validates iTag before enabling saves. The shared flags
' noRecalc, inStartup and dirty gate recalculation and saving, and closing the form turns the
' scanner off.
Partial Public Class PostRemediationSurveyDetail
    Inherits System.Windows.Forms.Form

#Region "BarCode"

    Private Sub barcodeReaderOff()
        ' Errors are skipped, so closing goes ahead even when the scanner cannot be reached.
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub

    Private Sub barcodeReaderOn()
        ' With On Error Resume Next, a failing step is skipped and the next one still runs, so the
        ' form loads whether or not the scanner responds.
        On Error Resume Next
        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()
        ' The Interleaved 2 of 5 decoder is limited to 2 to 55 characters; the new lengths only
        ' take effect when SetParameters runs below, so it must stay after them.
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub

#End Region

    Private Sub CatalogIDDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FS As String
        Dim FT As String
        ' The text is captured before the lookup tables are filled and written back afterward, so
        ' these two fields keep the values they had on entry whatever the fill does to them.
        FS = FunctionalSpace.Text
        FT = FixtureType.Text

        Me.OutletLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet1.OutletLookup)
        Me.SpaceUseLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.SpaceUseLookup)

        FunctionalSpace.Text = FS
        FixtureType.Text = FT

        noRecalc = False
        ' This call returns at once while inStartup is still set, because inStartup is cleared
        ' only after the catalog lookups below are filled.
        calculateNewCatID()

        barcodeReaderOn()

        ' A blank issue hides both the issue field and its toggle.
        If Issue.Text = "" Then
            Issue.Visible = False
            IssueToggleButton.Visible = False
        End If


        If InspectionType.Text = "Re-labeling" Then
            SamplesButton.Enabled = False
        Else
            SamplesButton.Enabled = True
        End If

        ' Both adapters fill the same CatalogIDLookup table, filtered by the current building.
        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter2.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        inStartup = False

        ' These hold the values present at load, for later comparison.
        OrgReplacedBy = ReplacedBy.Text
        OrgReplacedFrom = ReplacedFrom.Text

        ' When nothing has replaced the fixture yet, the save button is relabeled "Replace" and
        ' enabled. calculateNewCatID and executeTagScan set the label back to "Save-Close".
        If ReplacedBy.Text = "" Then
            SaveCloseButton.Text = "Replace"
            SaveCloseButton.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns True only for a 21-character ID with this layout: first character M, K, Q, R or X;
    ''' floor in positions 5-6 not "00"; space code in 7-8 found in SpaceUseLookup; position 15 a
    ''' "." or a digit; position 16 a digit; outlet code in 17 found in OutletLookup; a "-" in 18;
    ''' and three digits at the end. Example: "M12302AB000101.3F-007" passes if "AB" and "F" exist
    ''' in the lookups. It also colors iTag and NewCatID, whichever ID was passed.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean
        Try
            Dim goodFix As Boolean
            Dim temp As String

            goodFix = True

            catalogID = LTrim(RTrim(catalogID))

            If Len(catalogID) <> 21 Then
                goodFix = False
            Else
                ' Joining the first 14 and last 6 characters leaves out only position 15, so a "."
                ' anywhere else fails.
                temp = Strings.Left(catalogID, 14) & Strings.Right(catalogID, 6)

                If temp.IndexOf(".") <> -1 Or Not (Mid(catalogID, 15, 1) = "." Or IsNumeric(Mid(catalogID, 15, 1))) Then
                    goodFix = False
                Else
                    ' In the same way, this leaves out only position 18, so a "-" anywhere else
                    ' fails.
                    temp = Strings.Left(catalogID, 17) & Strings.Right(catalogID, 3)
                    If temp.IndexOf("-") <> -1 Or Mid(catalogID, 18, 1) <> "-" Then
                        goodFix = False
                    Else
                        If Not IsNumeric(Strings.Right(catalogID, 3)) Then
                            goodFix = False
                        Else
                            If Not (Strings.Left(catalogID, 1) = "M" Or Strings.Left(catalogID, 1) = "K" Or Strings.Left(catalogID, 1) = "Q" Or Strings.Left(catalogID, 1) = "R" Or Strings.Left(catalogID, 1) = "X") Then
                                goodFix = False
                            Else
                                If Not IsNumeric(Mid(catalogID, 16, 1)) Then
                                    goodFix = False
                                Else
                                    'Check for 00 in the floor area of catID
                                    If Mid(catalogID, 5, 2) = "00" Then
                                        goodFix = False
                                    Else
                                        'Check for outletTypeCode
                                        Dim query As String = "SELECT outletTypeCode FROM OutletLookup WHERE outletTypeCode = @outletTypeCode;"
                                        Try
                                            Using db As New SQLCEDatabase()
                                                Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(query)
                                                cmd.Parameters.AddWithValue("@outletTypeCode", Mid(catalogID, 17, 1))
                                                Dim rs As SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmd)
                                                Using rs
                                                    If Not rs.Read Then
                                                        goodFix = False
                                                    End If
                                                End Using
                                            End Using

                                        Catch ex As Exception
                                            ' A lookup error counts as invalid rather than being
                                            ' raised.
                                            goodFix = False
                                        End Try
                                        If goodFix Then
                                            'Check for spaceCode
                                            Dim query2 As String = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @SpaceCode;"
                                            Try
                                                Using db As New SQLCEDatabase()
                                                    Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(query2)
                                                    cmd.Parameters.AddWithValue("@SpaceCode", Mid(catalogID, 7, 2))
                                                    Dim rs As SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmd)
                                                    Using rs
                                                        If Not rs.Read Then
                                                            goodFix = False
                                                        End If
                                                    End Using
                                                End Using

                                            Catch ex As Exception
                                                goodFix = False
                                            End Try
                                            If goodFix Then
                                                If catalogID.IndexOf(" ") <> -1 Then
                                                    goodFix = False
                                                Else
                                                    ' After "." and "-" are removed, only ASCII letters
                                                    ' and digits may remain.
                                                    temp = Replace(Replace(catalogID, ".", ""), "-", "")
                                                    If isAlphaNumeric(temp) Then
                                                        goodFix = True
                                                    Else
                                                        goodFix = False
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

            If goodFix Then
                iTag.ForeColor = Color.Black
                NewCatID.ForeColor = Color.Black
                Return True
            Else
                iTag.ForeColor = Color.Red
                NewCatID.ForeColor = Color.Red
                Return False
            End If
        Catch ex As Exception
            ' An unexpected error returns False without recoloring the fields.
            Return False
        End Try
    End Function

    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        ' The pattern matches any character outside ASCII letters and digits. No match means True,
        ' so an empty string also returns True.
        Dim objAlphaPattern As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")
        If Not objAlphaPattern.IsMatch(strToCheck) Then
            isAlphaNumeric = True
        Else
            isAlphaNumeric = False
        End If
    End Function

    Private Sub calculateNewCatID()
        ' noRecalc and inStartup both suppress rebuilding, so field events fired during loading or
        ' programmatic updates do nothing here.
        If noRecalc Then
            Exit Sub
        End If

        If inStartup Then
            Exit Sub
        End If

        Dim Qrystr As String
        Dim outletTypeCodeX As String
        Dim outletScope As String
        Dim ro As String

        Qrystr = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceDescription = @SpaceDescription;"
        Using db As New SQLCEDatabase()
            Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(Qrystr)
            cmd.Parameters.AddWithValue("@SpaceDescription", LTrim(RTrim(FunctionalSpace.Text)))
            Dim rs As SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmd)
            Using rs
                If rs.Read Then
                    spaceCode.Text = rs!SpaceCode
                Else
                    ' An unknown space description gives "00". CheckForSpecialCharacters then
                    ' accepts it only if SpaceUseLookup holds that code.
                    spaceCode.Text = "00"
                End If
            End Using
        End Using

        'Get outletTypeCode
        If FixtureType.Text = "" Then
            outletScope = ""
            ' A blank or unknown fixture type gives "00", which becomes "0" in position 17 below.
            outletTypeCodeX = "00"
        Else
            Qrystr = "SELECT outletTypeCode, scope FROM OutletLookup WHERE outletType = @outletType;"
            Using db As New SQLCEDatabase()
                Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(Qrystr)
                cmd.Parameters.AddWithValue("@outletType", LTrim(RTrim(FixtureType.Text)))
                Dim rs As SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmd)
                Using rs
                    If rs.Read Then
                        outletTypeCodeX = rs!outletTypeCode
                        outletScope = rs!scope
                    Else
                        outletScope = ""
                        outletTypeCodeX = "00"
                    End If
                End Using
            End Using
        End If


        'build new catalogid
        NewCatID.Text = LTrim(RTrim(CurrentBLDG.Text))

        ' The floor is left-padded to two characters: "2" becomes "02". Text longer than two keeps
        ' its last two characters.
        NewCatID.Text = NewCatID.Text + Strings.Right("00" + LTrim(RTrim(Floor.Text)), 2)
        NewCatID.Text = NewCatID.Text + spaceCode.Text

        ' A room longer than 6 characters keeps its first and last three, so "1234567" becomes
        ' "123567". Shorter rooms are zero-padded, so "101" becomes "000101". Apostrophes are
        ' removed first.
        If Len(LTrim(RTrim(Replace(ClosetRoom.Text, "'", "")))) > 6 Then
            ro = Strings.Left(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3) + Strings.Right(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3)
        Else
            ro = Strings.Right("000000" + LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 6)
        End If

        NewCatID.Text = NewCatID.Text + ro
        ' Val drops non-numeric text, so fixture number "3" gives ".3" and "12" gives "12". Both
        ' fill positions 15-16.
        NewCatID.Text = NewCatID.Text + Strings.Right("." & Val(LTrim(RTrim(FixtureNumber.Text))), 2)
        ' Only the last character of the outlet code is used, followed by the "-" separator.
        NewCatID.Text = NewCatID.Text + Strings.Right("0" & outletTypeCodeX, 1) & "-"
        ' fixtureRef is zero-padded to three characters, so "7" becomes "007".
        NewCatID.Text = NewCatID.Text + Strings.Right("000" + LTrim(RTrim(fixtureRef.Text)), 3)

        'Make sure all characters are upper case
        NewCatID.Text = UCase(NewCatID.Text)

        ' A changed ID is highlighted and marks the form dirty. Samples are then blocked and the
        ' exit button becomes "Cancel". Nothing here clears dirty again.
        If (NewCatID.Text = iTag.Text) Then
            NewCatID.BackColor = System.Drawing.Color.WhiteSmoke
        Else
            NewCatID.BackColor = System.Drawing.Color.Yellow
            dirty = True
            SamplesButton.Enabled = False
            LogOffButton.Text = "Cancel"
        End If

        'Enable Save and Save-Close only when AssetTag is empty or Len(AssetTag) >= 5 and <= 9

        If ((Len(AssetTag.Text) >= 5 And Len(AssetTag.Text) <= 9) Or LTrim(RTrim(AssetTag.Text)) = "") _
             And Len(Floor.Text) = 2 _
             And Floor.Text <> "00" _
             And Len(FixtureNumber.Text) <> 0 _
             And Val(FixtureNumber.Text) <> 0 _
             And Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0 _
             And Len(LTrim(RTrim(ClosetRoom.Text))) <> 0 _
             And Len(LTrim(RTrim(FixtureType.Text))) <> 0 _
             And dirty _
             And CheckForSpecialCharacters(NewCatID.Text) Then
            SaveCloseButton.Enabled = True
            SaveButton.Enabled = True
        Else
            SaveCloseButton.Enabled = False
            SaveButton.Enabled = False
        End If

        SaveCloseButton.Text = "Save-Close"
    End Sub

    Private Sub myBarcode2_ScanNotify() Handles Barcode_Login.OnRead
        Dim barcodeData As String
        Dim barcodeType As String

        barcodeData = Barcode_Login.ReaderData.Text
        ' The symbology type is read, but only the text is passed on; the return value of
        ' executeTagScan is not used here.
        barcodeType = Barcode_Login.ReaderData.Type

        executeTagScan(barcodeData)
    End Sub

    Private Function executeTagScan(ByVal barcodeData As String) As Boolean
        Dim goodFix As Boolean = False
        ' orgTagValue holds the tag shown before the scan, so it can be restored when the scan is
        ' rejected.
        Dim orgTagValue As String = ""

        If Not IsDBNull(AssetTag.Text) Then
            orgTagValue = AssetTag.Text
        End If


        If IsDBNull(barcodeData) Then

        Else

            If Len(LTrim(RTrim(barcodeData))) = 0 Then
                Exit Function

            End If
            ' length 5 is minimum for Asset tag
            If (Len(barcodeData) >= 5 And Len(barcodeData) < 9) Or barcodeData = "delete" Then

                AssetTag.Text = barcodeData
                ' DoEvents lets the new tag repaint before the database checks and any message
                ' box.
                System.Windows.Forms.Application.DoEvents()

                'test for tag Dup
                If testAssetTag(fixtureRef.Text, AssetTag.Text) Or barcodeData = "delete" Then
                    'Enable Save and Save-Close

                    If Len(Floor.Text) = 2 _
                    And Floor.Text <> "00" _
                    And Len(FixtureNumber.Text) <> 0 _
                    And Val(FixtureNumber.Text) <> 0 _
                    And Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0 _
                    And Len(LTrim(RTrim(ClosetRoom.Text))) <> 0 _
                    And Len(LTrim(RTrim(FixtureType.Text))) <> 0 _
                    And CheckForSpecialCharacters(iTag.Text) Then

                        SaveCloseButton.Enabled = True
                        SaveButton.Enabled = True
                        goodFix = True
                        ' orgTag records the accepted tag.
                        orgTag.Text = AssetTag.Text
                    Else
                        If barcodeData <> "delete" Then
                            MsgBox("You must enter a legal catalogID before you can assign a tag!", MsgBoxStyle.Critical)
                        End If

                        ' Cannot save valid tag with invalid catalogID
                        SaveCloseButton.Enabled = False
                        SaveButton.Enabled = False
                    End If
                Else
                    ' A duplicate tag is rolled back to the previous value, and saving is
                    ' disabled.
                    AssetTag.Text = orgTagValue

                    SaveCloseButton.Enabled = False
                    SaveButton.Enabled = False
                End If
                ' display of error message for invalid tag scan
            Else
                ' A wrong-length scan is reported and the previous tag restored. The save buttons
                ' keep their current state.
                MsgBox("Invalid Tag Format!" & Chr(13) + Chr(10) & "Tag: " & barcodeData & Chr(13) + Chr(10) & "Not Saving.", MsgBoxStyle.OkOnly)
                AssetTag.Text = orgTagValue
            End If

            SaveCloseButton.Text = "Save-Close"

        End If
        ' True only when a tag was accepted and the catalog fields allowed saving.
        Return goodFix
    End Function
    ''' <summary>
    ''' Returns True only when the tag is non-blank, is not held by another fixtureRef in
    ''' FixtureList, and is not a WELDALIASampleID in SampleInventoryFromField. A blank tag returns False
    ''' with no message.
    ''' </summary>
    Private Function testAssetTag(ByVal fixtureRef As Object, ByVal AssetTag As Object) As Boolean
        If LTrim(RTrim(AssetTag)) = "" Then
            Return False
        End If

        Dim query As String = "SELECT fixtureRef, catalogID FROM FixtureList WHERE AssetTag = @AssetTag;"
        Using db As New SQLCEDatabase()
            Dim cmd As SqlServerCe.SqlCeCommand = db.GetSqlCommand(query)
            cmd.Parameters.AddWithValue("@AssetTag", AssetTag)
            Dim rs As SqlServerCe.SqlCeDataReader = db.ExecuteReader(cmd)
            Using rs
                If rs.Read Then
                    ' Only the first matching row is checked. A tag already held by this same
                    ' fixtureRef passes, so rescanning a fixture's own tag is allowed.
                    If fixtureRef <> rs!fixtureRef Then
                        MsgBox("Tag  " & AssetTag & " Already assigned to " & rs!catalogID & vbCrLf & "Not Saving.", MsgBoxStyle.OkOnly)
                        Return False
                    End If
                End If
            End Using
        End Using

        'test for tag in use as a sample id
        query = "SELECT fixtureRef FROM SampleInventoryFromField WHERE WELDALIASampleID = @AssetTag;"
        Dim db2 As New SQLCEDatabase()
        Using db2
            Dim cmd As SqlServerCe.SqlCeCommand = db2.GetSqlCommand(query)
            cmd.Parameters.AddWithValue("@AssetTag", AssetTag)
            Dim rs As SqlServerCe.SqlCeDataReader = db2.ExecuteReader(cmd)
            Using rs
                If rs.Read Then
                    MsgBox("Tag  " & AssetTag & " is an assigned SampleID for " & rs!fixtureRef & vbCrLf & "Not Saving.", MsgBoxStyle.OkOnly)
                    Return False
                End If
            End Using
        End Using

        Return True
    End Function


    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        ' Unsaved changes need a Yes before closing. In both paths the scanner is turned off
        ' before DialogResult is set, which closes the form when it was shown as a dialog.
        If dirty Then
            If MsgBox("Exit without Saving - Are You Sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                barcodeReaderOff()
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Else
            barcodeReaderOff()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub


End Class
