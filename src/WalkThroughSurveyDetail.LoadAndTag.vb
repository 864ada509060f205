' Runs the walk-through survey detail form: on load it fills the lookup tables, turns the barcode
' scanner on and sets the save buttons from the current asset tag and catalog ID.
' calculateNewCatID builds a candidate catalog ID from the location fields and marks the form
' dirty when it differs from iTag. CheckForSpecialCharacters validates a 21-character catalog ID
' against the OutletLookup and SpaceUseLookup tables and colours iTag and NewCatID. Scanned tags
' go through executeTagScan, which relies on testAssetTag to reject tags already used in
' FixtureList or SampleInventoryFromField. The shared flags inStartup, noRecalc and dirty decide
' when recalculation runs and whether leaving asks for confirmation.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Partial Public Class WalkThroughSurveyDetail
    Inherits System.Windows.Forms.Form

    Private Sub barcodeReaderOff()
        ' Any error from the scanner calls is skipped and execution goes on, so turning the
        ' scanner off cannot raise from here.
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub

    Private Sub barcodeReaderOn()
        ' Errors are skipped line by line, so a failed enable or parameter call does not stop the
        ' later calls or the form load.
        On Error Resume Next
        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()
        ' The decoder accepts codes from 2 to 55 characters; SetParameters afterwards applies the
        ' changed lengths to the reader.
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub

    Private Sub CatalogIDDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The combo texts are read before the fills and written back after them, so the rest of
        ' the load sees the values the form was opened with.
        Dim foosp As String = FunctionalSpace.Text
        Dim fooft As String = FixtureType.Text
        Me.OutletLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet1.OutletLookup)
        Me.SpaceUseLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.SpaceUseLookup)
        FunctionalSpace.Text = foosp
        FixtureType.Text = fooft
        noRecalc = False
        ' calculateNewCatID returns at once while inStartup is set, and inStartup is cleared only
        ' near the end of this handler, so this call builds nothing if the flag is still set on
        ' entry.
        Call calculateNewCatID()
        barcodeReaderOn()

        If testAssetTag(fixtureRef.Text, AssetTag.Text) Then
            ' VB's And does not short-circuit, so CheckForSpecialCharacters always runs here and
            ' recolours iTag and NewCatID even when an earlier test fails. Len(...) <> Nothing and
            ' Val(...) <> Nothing compare against 0, so the fixture number must be non-empty and
            ' nonzero.
            If Len(Floor.Text) = 2 And Floor.Text <> "00" And Len(FixtureNumber.Text) <> Nothing And Val(FixtureNumber.Text) <> Nothing And Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0 And Len(LTrim(RTrim(ClosetRoom.Text))) <> 0 And Len(LTrim(RTrim(FixtureType.Text))) <> 0 And CheckForSpecialCharacters(iTag.Text) Then
                SaveCloseButton.Enabled = True
                SaveButton.Enabled = True
                orgTag.Text = AssetTag.Text
            Else
                SaveCloseButton.Enabled = False
                SaveButton.Enabled = False
            End If
        Else
            SaveCloseButton.Enabled = False
            SaveButton.Enabled = False
        End If
        'bring in the Replacement Catalog ID's
        CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        CatalogIDLookupTableAdapter2.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        inStartup = False
        ' The replacement fields as loaded are kept so later code can compare against them;
        ' Replace is offered only when nothing has replaced this fixture yet.
        OrgReplacedBy = ReplacedBy.Text
        OrgReplacedFrom = ReplacedFrom.Text
        If ReplacedBy.Text = "" Then
            ReplaceButton.Text = "Replace"
            ReplaceButton.Enabled = True
        Else
            ReplaceButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Layout required, by 1-based position: 21 characters after trimming; position 1 is M, K, Q, R
    ''' or X; positions 5-6 are not "00"; 7-8 are a SpaceCode; 15 is "." or a digit; 16 is a digit;
    ''' 17 is an outletTypeCode; 18 is the only "-"; 19-21 are digits. Any exception returns False
    ''' without recolouring.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean
        Try
            Dim foo As Boolean = True
            catalogID = LTrim(RTrim(catalogID))
            If Len(catalogID) <> 21 Then
                foo = False
            Else
                ' Joins positions 1-14 and 16-21, so a "." is allowed only at position 15.
                Dim charStr As String = Strings.Left(catalogID, 14) & Strings.Right(catalogID, 6)
                If charStr.IndexOf(".") <> -1 Or (Mid(catalogID, 15, 1) <> "." And Not IsNumeric(Mid(catalogID, 15, 1))) Then
                    foo = False
                Else
                    ' Joins positions 1-17 and 19-21, so position 18 must hold the single "-".
                    charStr = Strings.Left(catalogID, 17) & Strings.Right(catalogID, 3)
                    If charStr.IndexOf("-") <> -1 Or Mid(catalogID, 18, 1) <> "-" Then
                        foo = False
                    ElseIf Not IsNumeric(Strings.Right(catalogID, 3)) Then
                        foo = False
                    ElseIf Not (Strings.Left(catalogID, 1) = "M" Or Strings.Left(catalogID, 1) = "K" Or Strings.Left(catalogID, 1) = "Q" Or Strings.Left(catalogID, 1) = "R" Or Strings.Left(catalogID, 1) = "X") Then
                        foo = False
                    ElseIf Not IsNumeric(Mid(catalogID, 16, 1)) Then
                        foo = False
                    ElseIf Mid(catalogID, 5, 2) = "00" Then
                        foo = False
                    Else
                        'Check the Fixture type letter.
                        Dim sSQL As String = "SELECT outletTypeCode FROM OutletLookup WHERE outletTypeCode = @outletTypeCode;"
                        Try
                            ' A lookup error counts as a failed check, not an exception for the
                            ' caller.
                            Using wDB As New SQLCEDatabase
                                Dim wCmd As SqlCeCommand = wDB.GetSqlCommand(sSQL)
                                wCmd.Parameters.Add(New SqlCeParameter("@outletTypeCode", Mid(catalogID, 17, 1)))
                                Dim wReader As SqlCeDataReader = wDB.ExecuteReader(wCmd)
                                Using wReader
                                    If Not wReader.Read Then
                                        foo = False
                                    End If
                                End Using 'reader
                            End Using
                        Catch ex As Exception
                            foo = False
                        End Try
                        If foo Then
                            'Check the Space Code.
                            sSQL = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @spaceCode;"
                            Try
                                Using wDB As New SQLCEDatabase
                                    Dim wCmd As SqlCeCommand = wDB.GetSqlCommand(sSQL)
                                    wCmd.Parameters.Add(New SqlCeParameter("@spaceCode", Mid(catalogID, 7, 2)))
                                    Dim wReader As SqlCeDataReader = wDB.ExecuteReader(wCmd)
                                    Using wReader
                                        If Not wReader.Read Then
                                            foo = False
                                        End If
                                    End Using 'reader
                                End Using
                            Catch ex As Exception
                                foo = False
                            End Try
                            If foo Then
                                If catalogID.IndexOf(" ") <> -1 Then
                                    foo = False
                                Else
                                    'Any punctuation at all besides - and . cause a false condition.
                                    Dim checkStr As String = Replace(Replace(catalogID, ".", ""), "-", "")
                                    If Not isAlphaNumeric(checkStr) Then
                                        foo = False
                                    Else
                                        foo = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' The same colour goes to both iTag and NewCatID, whichever of the two IDs was passed
            ' in.
            If foo Then
                iTag.ForeColor = Color.Black
                NewCatID.ForeColor = Color.Black
                Return True
            Else
                iTag.ForeColor = Color.Red
                NewCatID.ForeColor = Color.Red
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The pattern matches any character outside A-Z, a-z and 0-9, so an empty string has no match
    ''' and returns True.
    ''' </summary>
    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        Dim objAlphaNumericPattern As System.Text.RegularExpressions.Regex
        objAlphaNumericPattern = New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")

        If objAlphaNumericPattern.IsMatch(strToCheck) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' noRecalc or inStartup stop the rebuild; otherwise NewCatID is rebuilt from the building,
    ''' floor, functional space, closet, fixture number, fixture type and fixtureRef fields.
    ''' </summary>
    Private Sub calculateNewCatID()
        If noRecalc Then
            Exit Sub
        End If
        If inStartup Then
            Exit Sub
        End If
        Dim altClosetRoom As String
        Dim fixtSuffix As String
        Dim scope As String
        'extract the spaceCode from the SpaceUseLookup table based on the selected Functional Space text
        Dim sSQL As String = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceDescription = @spaceDescription;"
        Using wDB As New SQLCEDatabase
            Dim wCmd As SqlCeCommand = wDB.GetSqlCommand(sSQL)
            wCmd.Parameters.Add(New SqlCeParameter("@spaceDescription", LTrim(RTrim(FunctionalSpace.Text))))
            Dim wReader As SqlCeDataReader = wDB.ExecuteReader(wCmd)
            Using wReader
                If wReader.Read Then
                    spaceCode.Text = wReader("SpaceCode")
                Else
                    ' An unknown functional space gives "00", which puts "00" at positions 7-8 of
                    ' NewCatID.
                    spaceCode.Text = "00"
                End If
            End Using 'reader
        End Using
        If FixtureType.Text = "" Then
            scope = ""
            fixtSuffix = "00"
        Else
            ' extract the Outlet Code and Scope from the Outlet Lookup table based on the selected Fixture Type text
            sSQL = "SELECT outletTypeCode, scope FROM OutletLookup WHERE outletType = @outletType;"
            Using wDB As New SQLCEDatabase
                Dim wCmd As SqlCeCommand = wDB.GetSqlCommand(sSQL)
                wCmd.Parameters.Add(New SqlCeParameter("@outletType", LTrim(RTrim(FixtureType.Text))))
                Dim wReader As SqlCeDataReader = wDB.ExecuteReader(wCmd)
                Using wReader
                    If wReader.Read Then
                        fixtSuffix = wReader("outletTypeCode")
                        scope = wReader("scope")
                    Else
                        scope = ""
                        ' An unknown or empty fixture type gives "00", and only its last
                        ' character, "0", goes into position 17.
                        fixtSuffix = "00"
                    End If
                End Using 'reader
            End Using

        End If
        ' build NewCatID
        NewCatID.Text = LTrim(RTrim(CurrentBLDG.Text))
        NewCatID.Text = NewCatID.Text & Strings.Right("00" & LTrim(RTrim(Floor.Text)), 2)
        NewCatID.Text = NewCatID.Text & spaceCode.Text
        ' Apostrophes are removed and the closet part is always 6 characters: "1234567" (7 long)
        ' becomes "123" & "567" = "123567", while "12" is left-padded to "000012".
        If Len(LTrim(RTrim(Replace(ClosetRoom.Text, "'", "")))) > 6 Then
            altClosetRoom = Strings.Left(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3) & Strings.Right(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3)
        Else
            altClosetRoom = Strings.Right("000000" & LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 6)
        End If
        NewCatID.Text = NewCatID.Text & altClosetRoom
        ' Val drops leading zeros and the last two characters are kept: fixture 7 gives ".7", 12
        ' gives "12", 123 gives "23". With a 4-character building this fills positions 15-16.
        NewCatID.Text = NewCatID.Text & Strings.Right("." & Val(LTrim(RTrim(FixtureNumber.Text))), 2)
        NewCatID.Text = NewCatID.Text & Strings.Right("0" & fixtSuffix, 1) & "-"
        ' fixtureRef "5" becomes "005", so the ID ends with three digits after the "-".
        NewCatID.Text = NewCatID.Text & Strings.Right("000" & LTrim(RTrim(fixtureRef.Text)), 3)
        NewCatID.Text = UCase(NewCatID.Text)
        'set visual queues if the original Catalog ID has been modified
        If NewCatID.Text = iTag.Text Then
            NewCatID.BackColor = Color.WhiteSmoke
        Else
            NewCatID.BackColor = Color.Yellow
            dirty = True
            LogOffButton.Text = "Cancel"
        End If
        ' Here the tag must be blank or 5 to 9 characters, and saving also needs dirty set and a
        ' valid NewCatID.
        If ((Len(AssetTag.Text) >= 5 And Len(AssetTag.Text) <= 9) Or LTrim(RTrim(AssetTag.Text)) = "") And Len(Floor.Text) = 2 And Floor.Text <> "00" And Len(FixtureNumber.Text) <> Nothing And Val(FixtureNumber.Text) <> Nothing And Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0 And Len(LTrim(RTrim(ClosetRoom.Text))) <> 0 And Len(LTrim(RTrim(FixtureType.Text))) <> 0 And dirty = True And CheckForSpecialCharacters(NewCatID.Text) Then
            SaveCloseButton.Enabled = True
            SaveButton.Enabled = True
        Else
            SaveCloseButton.Enabled = False
            SaveButton.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' The decoded text goes to executeTagScan; its result is not used here.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify() Handles Barcode_Login.OnRead
        Dim barcodeData As String = Barcode_Login.ReaderData.Text
        Dim barcodeType As String = CType(Barcode_Login.ReaderData.Type, String)
        executeTagScan(barcodeData)  'try to scan the tag (or not)
    End Sub


    ''' <summary>
    ''' Returns True only when the tag is accepted and saving is enabled. A rejected tag puts
    ''' AssetTag back to its prior value.
    ''' </summary>
    Private Function executeTagScan(ByVal barcodeData As String) As Boolean
        'try to scan or input the assetTag data

        executeTagScan = False
        Dim orgTagValue As String = ""
        If Not IsDBNull(AssetTag.Text) Then
            orgTagValue = AssetTag.Text
        End If
        If IsDBNull(barcodeData) Then
            Exit Function
        End If

        ' Validate the format of the Tag
        If Len(LTrim(RTrim(barcodeData))) = 0 Then
            Exit Function
        End If

        ' Tags of 5 to 8 characters are accepted here; the literal "delete" is let through as
        ' well.
        If (Len(barcodeData) >= 5 And Len(barcodeData) < 9) Or barcodeData = "delete" Then
            AssetTag.Text = barcodeData
            ' Pending window messages are processed so the new tag text shows before the lookups
            ' and any message boxes.
            Application.DoEvents()
            ' Or does not short-circuit, so testAssetTag still runs for "delete" and can show its
            ' messages, though the branch is entered anyway.
            If testAssetTag(fixtureRef.Text, AssetTag.Text) Or barcodeData = "delete" Then

                If Len(Floor.Text) = 2 And Floor.Text <> "00" And Len(FixtureNumber.Text) <> Nothing And Val(FixtureNumber.Text) <> Nothing And Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0 And Len(LTrim(RTrim(ClosetRoom.Text))) <> 0 And Len(LTrim(RTrim(FixtureType.Text))) <> 0 And CheckForSpecialCharacters(iTag.Text) Then
                    SaveCloseButton.Enabled = True
                    SaveButton.Enabled = True
                    executeTagScan = True
                    orgTag.Text = AssetTag.Text
                Else
                    ' For "delete" the buttons are turned off without the catalog ID warning.
                    If barcodeData <> "delete" Then
                        MsgBox("You must enter a legal catalogID before you can assign a tag!", MsgBoxStyle.Critical)
                    End If
                    SaveCloseButton.Enabled = False
                    SaveButton.Enabled = False
                End If
            Else
                AssetTag.Text = orgTagValue
                SaveCloseButton.Enabled = False
                SaveButton.Enabled = False
            End If
        Else
            MsgBox("Invalid Tag Format!" & vbCrLf & "Tag: " & barcodeData & vbCrLf & "Not Saving.")
            AssetTag.Text = orgTagValue
        End If
    End Function

    ''' <summary>
    ''' A blank tag returns False. A tag held by another fixture, or one equal to a WELDALIASampleID in
    ''' SampleInventoryFromField, shows a message and returns False. A tag already on this same
    ''' fixture passes.
    ''' </summary>
    Private Function testAssetTag(ByVal fixtureRef As Object, ByVal AssetTag As Object) As Boolean
        ' The parameters hide the form's controls of the same names, so fixtureRef and AssetTag
        ' here are the values passed in.
        If LTrim(RTrim(CType(AssetTag, String))) = "" Then
            Return False
        End If
        Dim sSQL As String = "SELECT fixtureRef, catalogID FROM FixtureList WHERE AssetTag = @assetTag;"
        Using wDB As New SQLCEDatabase
            Dim wCmd As SqlCeCommand = wDB.GetSqlCommand(sSQL)
            wCmd.Parameters.Add(New SqlCeParameter("@assetTag", CType(AssetTag, String)))
            Dim wReader As SqlCeDataReader = wDB.ExecuteReader(wCmd)
            Using wReader
                If wReader.Read Then
                    ' The reader value is compared with the passed object through late binding, so
                    ' a tag already held by this same fixtureRef passes.
                    If fixtureRef <> wReader("fixtureRef") Then
                        MsgBox("Tag  " & AssetTag & " Already assigned to " & wReader("catalogID") & vbCrLf & "Not Saving.")
                        testAssetTag = False
                    Else
                        testAssetTag = True
                    End If
                Else
                    testAssetTag = True
                End If
            End Using 'reader
        End Using
        ' The sample check runs only when the FixtureList check passed, so at most one rejection
        ' message is shown.
        If testAssetTag Then
            sSQL = "SELECT fixtureRef FROM SampleInventoryFromField WHERE WELDALIASampleID = @sampleID;"
            Using wDB As New SQLCEDatabase
                Dim wCmd As SqlCeCommand = wDB.GetSqlCommand(sSQL)
                wCmd.Parameters.Add(New SqlCeParameter("@sampleID", CType(AssetTag, String)))
                Dim wReader As SqlCeDataReader = wDB.ExecuteReader(wCmd)
                Using wReader
                    If wReader.Read Then
                        MsgBox("Tag  " & AssetTag & " is an assigned SampleID for " & wReader("fixtureRef") & vbCrLf & "Not Saving.")
                        testAssetTag = False
                    Else
                        testAssetTag = True
                    End If
                End Using 'reader
            End Using
        End If
    End Function


    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        ' With unsaved changes, the form closes only after a Yes answer; either way the scanner is
        ' turned off before DialogResult is set, which closes the dialog.
        If dirty Then
            If MsgBox("Exit without Saving - Are You Sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                barcodeReaderOff()
                Me.DialogResult = DialogResult.OK
            End If
        Else
            barcodeReaderOff()
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
End Class
