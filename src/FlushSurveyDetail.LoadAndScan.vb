' Handles the flush survey detail form's load and scanner setup, and builds a 21-character catalog
' ID from the form's fields. Load fills the lookup tables and decides which flush and save buttons
' are enabled. It clears inStartup only at its end, so later calls to calculateNewCatID do real
' work. calculateNewCatID looks up codes in SpaceUseLookup and OutletLookup, assembles NewCatID,
' marks the form dirty when the result differs from iTag, and gates the buttons.
' CheckForSpecialCharacters checks an ID's layout and codes against the same two tables, and as a
' side effect recolours iTag and NewCatID red or black.
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions
Partial Public Class FlushSurveyDetail
    Inherits System.Windows.Forms.Form

#Region "Utility Subroutines and Functions"

    Private Sub barcodeReaderOff()    'device specific scanner off
        ' Errors from the scanner object are ignored, so a failure here leaves the form running.
        On Error Resume Next
        Barcode_Login.EnableScanner = False
    End Sub
    Private Sub barcodeReaderOn()    'device specific scanner on
        ' Under On Error Resume Next a failing step is skipped and the remaining ones still run.
        On Error Resume Next
        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()
        ' Interleaved 2 of 5 codes are accepted from 2 to 55 characters, and SetParameters applies
        ' these lengths to the reader.
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub
    Private Sub CatalogIDDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both texts are saved before the lookup tables are filled and written back afterwards, so
        ' the fills do not leave the user's functional space and fixture type changed.
        Dim fT As String = FunctionalSpace.Text    'grab to later use in re-populate
        Dim fST As String = FixtureType.Text
        OutletLookupTableAdapter.Fill(DeviceLeadWaterDataSet1.OutletLookup)
        SpaceUseLookupTableAdapter.Fill(DeviceLeadWaterDataSet.SpaceUseLookup)
        FunctionalSpace.Text = fT    'refresh
        FixtureType.Text = fST
        noRecalc = False
        ' calculateNewCatID returns at once while inStartup is set, and this handler clears
        ' inStartup only at its end.
        calculateNewCatID()

        barcodeReaderOn()    'had trouble with barcode closing after reading tag and activating date picker...
        ' The buttons are enabled only when testAssetTag succeeds, every location field is filled
        ' with a non-zero floor and fixture number, and iTag passes CheckForSpecialCharacters,
        ' which also recolours the ID fields.
        If testAssetTag(fixtureRef.Text, AssetTag.Text) Then    'see if location is already in ATLocatorTable
            If (Len(Floor.Text) = 2) And (Floor.Text <> "00") And (Len(FixtureNumber.Text) <> 0) And (Val(FixtureNumber.Text) <> 0) And (Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0) And
                (Len(LTrim(RTrim(ClosetRoom.Text))) <> 0) And (Len(LTrim(RTrim(FixtureType.Text))) <> 0) And CheckForSpecialCharacters(iTag.Text) = True Then
                ' With no begin time the button offers Start. With a begin but no end time it
                ' offers End and clearing is allowed. When both times are filled the button is
                ' disabled but clearing stays allowed.
                If LTrim(RTrim(BeginFlush.Text)) = "" Then
                    StartEndFlushButton.Enabled = True
                    StartEndFlushButton.Text = "Start Flush"
                    ClearFlushButton.Enabled = False
                Else
                    If LTrim(RTrim(EndFlush.Text)) = "" Then
                        StartEndFlushButton.Enabled = True
                        StartEndFlushButton.Text = "End Flush"
                        ClearFlushButton.Enabled = True
                    Else
                        StartEndFlushButton.Enabled = False
                        ClearFlushButton.Enabled = True
                    End If
                End If

                SaveButton.Enabled = True
                ' orgTag keeps the asset tag as it was when loaded.
                orgTag.Text = AssetTag.Text
            Else
                StartEndFlushButton.Enabled = False
                SaveButton.Enabled = False
            End If
        Else    'disable save button so user cannot save invalid data
            StartEndFlushButton.Enabled = False
            SaveButton.Enabled = False
        End If

        ' An empty issue hides both the issue box and its toggle.
        If Issue.Text = "" Then
            Issue.Visible = False
            IssueToggleButton.Visible = False
        End If

        Me.CatalogIDLookupTableAdapter.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        Me.CatalogIDLookupTableAdapter2.Fill(Me.DeviceLeadWaterDataSet.CatalogIDLookup, CurrentBLDG.Text)
        inStartup = False
        ' ReplacedBy and ReplacedFrom are recorded as they stood when loading finished.
        OrgReplacedBy = ReplacedBy.Text
        OrgReplacedFrom = ReplacedFrom.Text
    End Sub

    ''' <summary>
    ''' Returns True only when the trimmed ID is 21 characters in the layout calculateNewCatID
    ''' builds. Every failing check sets testFailed False and jumps to FailedTest, so testFailed
    ''' stays True only while all checks pass.
    ''' </summary>
    Private Function CheckForSpecialCharacters(ByVal catalogID As String) As Boolean
        Try
            Dim testFailed As Boolean = True
            catalogID = LTrim(RTrim(catalogID))

            'String literal constants are case sensitive, so if we're checking for
            'the literals M, K, Q, R or X we need to make sure that the user enters only the uppercase letters. 

            If Len(catalogID) <> 21 Then
                testFailed = False
                GoTo FailedTest
            End If

            ' Characters 1-14 and 16-21 may hold no dot, and character 15 must be a dot or a
            ' digit. In M12303AB00012A.4W-007, character 15 is "." and character 16 is "4".
            Dim str As String = Microsoft.VisualBasic.Left(catalogID, 14) + Microsoft.VisualBasic.Right(catalogID, 6)
            If str.IndexOf(".") <> -1 Or (Mid(catalogID, 15, 1) <> "." And Not IsNumeric(Mid(catalogID, 15, 1))) Then
                testFailed = False
                GoTo FailedTest
            End If

            ' A dash is allowed only at character 18, and the last three characters must be
            ' numeric.
            str = Microsoft.VisualBasic.Left(catalogID, 17) + Microsoft.VisualBasic.Right(catalogID, 3)
            If str.IndexOf("-") <> -1 Or Mid(catalogID, 18, 1) <> "-" Then
                testFailed = False
                GoTo FailedTest
            Else
                If Not IsNumeric(Microsoft.VisualBasic.Right(catalogID, 3)) Then
                    testFailed = False
                    GoTo FailedTest
                End If
            End If

            If Not (Microsoft.VisualBasic.Left(catalogID, 1) = "M" Or Microsoft.VisualBasic.Left(catalogID, 1) = "K" Or Microsoft.VisualBasic.Left(catalogID, 1) = "Q" Or
                Microsoft.VisualBasic.Left(catalogID, 1) = "R" Or Microsoft.VisualBasic.Left(catalogID, 1) = "X") Then
                testFailed = False
                GoTo FailedTest
            End If

            If Not IsNumeric(Mid(catalogID, 16, 1)) Then
                testFailed = False
                GoTo FailedTest
            End If

            ' Characters 5-6 hold the floor, which may not be "00".
            If Mid(catalogID, 5, 2) = "00" Then
                testFailed = False
                GoTo FailedTest
            End If

            ' Character 17 must be an outletTypeCode in OutletLookup, and a missing row or any
            ' database error fails the ID.
            Dim selectstr As String = "SELECT outletTypeCode FROM OutletLookup WHERE " +
                        "outletTypeCode = @outletTypeCode;"

            Try
                Using db As New SQLCEDatabase
                    Dim dbCmd As SqlCeCommand = db.GetSqlCommand(selectstr)
                    dbCmd.Parameters.Add(New SqlCeParameter("@outletTypeCode", Mid(catalogID, 17, 1)))
                    Dim dbReader As SqlCeDataReader = db.ExecuteReader(dbCmd)
                    Using dbReader
                        If Not dbReader.Read Then
                            testFailed = False
                        End If
                    End Using
                End Using
            Catch ex As Exception
                testFailed = False
            End Try

            If testFailed Then
                ' Characters 7-8 must be a SpaceCode in SpaceUseLookup. This lookup runs only if
                ' the outlet code passed.
                selectstr = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceCode = @spaceCode;"
                Try
                    Using db As New SQLCEDatabase
                        Dim dbCmd As SqlCeCommand = db.GetSqlCommand(selectstr)
                        dbCmd.Parameters.Add(New SqlCeParameter("@spaceCode", Mid(catalogID, 7, 2)))
                        Dim dbReader As SqlCeDataReader = db.ExecuteReader(dbCmd)
                        Using dbReader
                            If Not dbReader.Read Then
                                testFailed = False
                            End If
                        End Using
                    End Using
                Catch ex As Exception
                    testFailed = False
                End Try

                'check for spaces and other non-alphanumeric characters
                If testFailed Then
                    If catalogID.IndexOf(" ") <> -1 Then
                        testFailed = False
                        GoTo FailedTest
                    Else
                        ' Dots and dashes are removed first because their positions were already
                        ' checked. Anything left that is not an ASCII letter or digit fails.
                        str = Replace(Replace(catalogID, ".", "", 1, -1, CompareMethod.Binary), "-", "", 1, -1, CompareMethod.Binary)
                        If Not isAlphaNumeric(str) Then
                            testFailed = False
                            GoTo FailedTest
                        End If
                    End If
                End If
            End If

FailedTest:
            ' The colours change on every call, including calls made only to gate the buttons.
            If testFailed Then
                iTag.ForeColor = Color.Black
                NewCatID.ForeColor = Color.Black
                Return True
            Else
                iTag.ForeColor = Color.Red
                NewCatID.ForeColor = Color.Red
                Return False
            End If
        Catch ex As Exception
            ' An unexpected error returns False without recolouring.
            Return False
        End Try
    End Function

    Public Shared Function isAlphaNumeric(ByVal strToCheck As String) As Boolean
        ' The pattern matches any character outside ASCII letters and digits, so an empty string
        ' counts as alphanumeric.
        Dim objAlphaNumericPattern As Regex = New Regex("[^a-zA-Z0-9]")
        If Not objAlphaNumericPattern.IsMatch(strToCheck) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub calculateNewCatID()
        If noRecalc Then Exit Sub    'if ClosetRoom has non-alphanumeric character, then leave 'NewCatID' text as is

        If inStartup Then Exit Sub         'dont want it run if form is still loading

        ' An unmatched functional space gives "00", which must then exist as a SpaceCode for the
        ' ID to pass the check.
        Dim selectstr As String = "SELECT SpaceCode FROM SpaceUseLookup WHERE SpaceDescription = @spaceDescription;"
        Using db As New SQLCEDatabase
            Dim dbCmd As SqlCeCommand = db.GetSqlCommand(selectstr)
            dbCmd.Parameters.Add(New SqlCeParameter("@spaceDescription", LTrim(RTrim(FunctionalSpace.Text))))
            Dim dbReader As SqlCeDataReader = db.ExecuteReader(dbCmd)
            Using dbReader
                If dbReader.Read Then
                    spaceCode.Text = dbReader.Item("SpaceCode")
                Else
                    spaceCode.Text = "00"
                End If
            End Using
        End Using

        selectstr = "SELECT outletTypeCode, scope FROM OutletLookup WHERE outletType = @outletType;"
        Dim outType As String, scope As String
        ' A blank type is not looked up, as in the other survey details: OutletLookup's blank row
        ' (added at Login) has no code or scope.
        If FixtureType.Text = "" Then
            scope = ""
            outType = "00"
        Else
            Using db As New SQLCEDatabase
                Dim dbCmd As SqlCeCommand = db.GetSqlCommand(selectstr)
                dbCmd.Parameters.Add(New SqlCeParameter("@outletType", LTrim(RTrim(FixtureType.Text))))
                Dim dbReader As SqlCeDataReader = db.ExecuteReader(dbCmd)
                Using dbReader
                    ' An unmatched type falls back to "00", and only its last character "0"
                    ' reaches the ID.
                    If dbReader.Read Then
                        outType = dbReader.Item("outletTypeCode")
                        scope = dbReader.Item("scope")
                    Else
                        scope = ""
                        outType = "00"
                    End If
                End Using
            End Using
        End If

        ' Take building "M123", floor "3", space code "AB", room "12A", fixture 4, outlet code "W"
        ' and reference "7". The parts are M123, 03, AB, 00012A, .4, W, -, 007, giving
        ' M12303AB00012A.4W-007, which is 21 characters when the building has four.
        NewCatID.Text = LTrim(RTrim(CurrentBLDG.Text))
        NewCatID.Text &= Microsoft.VisualBasic.Right("00" & LTrim(RTrim(Floor.Text)), 2)  'put in floor
        NewCatID.Text = NewCatID.Text & spaceCode.Text
        Dim out As String
        ' Apostrophes are removed before the length is measured. A longer room keeps its first and
        ' last three characters, so "1234ABC" becomes "123ABC", and a shorter one is zero-padded
        ' on the left, so "12A" becomes "00012A".
        If Len(LTrim(RTrim(Replace(ClosetRoom.Text, "'", "")))) > 6 Then
            out = Microsoft.VisualBasic.Left(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3) & Microsoft.VisualBasic.Right(LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 3)    'handles special case where room has more than 6 characters
        Else
            out = Microsoft.VisualBasic.Right("000000" & LTrim(RTrim(Replace(ClosetRoom.Text, "'", ""))), 6)    'put in room
        End If

        NewCatID.Text = NewCatID.Text & out    'put in room
        ' Val turns non-numeric text into 0, so fixture 4 gives ".4", 12 gives "12", 123 gives
        ' "23", and a blank gives ".0".
        NewCatID.Text &= Microsoft.VisualBasic.Right("." & Val(LTrim(RTrim(FixtureNumber.Text))), 2) 'used Val() incase user enters text into field
        ' Only the last character of the outlet code is kept.
        NewCatID.Text &= Microsoft.VisualBasic.Right("0" & outType, 1) & "-"
        ' fixtureRef is zero-padded to three characters, so "7" becomes "007", and a longer value
        ' keeps its last three.
        NewCatID.Text &= Microsoft.VisualBasic.Right("000" & LTrim(RTrim(fixtureRef.Text)), 3)
        NewCatID.Text = UCase(NewCatID.Text)    'standard catID here is uppercase
        ' A mismatch marks the form dirty and relabels the log off button Cancel, while a match
        ' leaves dirty as it was.
        If NewCatID.Text = iTag.Text Then    'chg background color of 'NewCatID' if different from 'iTag'
            NewCatID.BackColor = Color.WhiteSmoke
        Else
            NewCatID.BackColor = Color.Yellow
            dirty = True
            LogOffButton.Text = "Cancel"
        End If
        ' And binds tighter than Or. An AssetTag of 5 to 9 characters therefore enables the
        ' buttons without the dirty and format checks. A blank tag needs every field filled, dirty
        ' set, and a valid NewCatID. CheckForSpecialCharacters still runs every time and recolours
        ' the fields.
        If (((Len(AssetTag.Text) >= 5) And (Len(AssetTag.Text) <= 9)) Or
            ((LTrim(RTrim(AssetTag.Text)) = "") And (Len(Floor.Text) = 2) And (Floor.Text <> "00") And (Len(FixtureNumber.Text) <> 0) And (Val(FixtureNumber.Text) <> 0) _
            And (Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0) And (Len(LTrim(RTrim(ClosetRoom.Text))) <> 0) And (Len(LTrim(RTrim(FixtureType.Text))) <> 0)) And (dirty = True _
            And CheckForSpecialCharacters(NewCatID.Text) = True)) Then
            ' The flush button follows the same rules as at load, from the begin and end times.
            If LTrim(RTrim(BeginFlush.Text)) = "" Then
                StartEndFlushButton.Enabled = True
                StartEndFlushButton.Text = "Start Flush"
                ClearFlushButton.Enabled = False
            Else
                If LTrim(RTrim(EndFlush.Text)) = "" Then
                    StartEndFlushButton.Enabled = True
                    StartEndFlushButton.Text = "End Flush"
                    ClearFlushButton.Enabled = True
                Else
                    StartEndFlushButton.Enabled = False
                    ClearFlushButton.Enabled = True
                End If
            End If

            SaveButton.Enabled = True
        Else
            StartEndFlushButton.Enabled = False
            SaveButton.Enabled = False
        End If
    End Sub


    Private Sub myBarcode2_ScanNotify()
        ' The scanned text is handed to executeTagScan.
        Dim text As String = Barcode_Login.ReaderData.Text
        Dim type As String = Barcode_Login.ReaderData.Type
        executeTagScan(text)
    End Sub
#End Region

End Class
