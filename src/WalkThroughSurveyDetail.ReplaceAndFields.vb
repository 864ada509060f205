' Checks a fixture's catalog data before saving, replaces an outlet with a newly numbered record,
' appends upload lines to CSV files and tracks edits on the survey detail form. Edit handlers
' share the form's inStartup and dirty flags: they do nothing while inStartup is set, and
' otherwise mark the form dirty, relabel the log-off button as Cancel and usually rebuild the new
' catalog ID through calculateNewCatID. The status check boxes uncheck one another, so their
' handlers run in cascades. Typing in AssetTag locks the location fields until ExecuteManualButton
' runs the tag scan and unlocks them.
Imports System.Text
Imports System.IO
Imports System.Data
Imports System.Data.SqlServerCe


Partial Public Class WalkThroughSurveyDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when saving may go ahead. A catalog ID with a blank is refused outright.
    ''' Otherwise the function looks for other fixtures with the same building, closet room, fixture
    ''' type and fixture number, and lets the user decide on the first real conflict.
    ''' </summary>
    Private Function testForUniqueFixtureNumber() As Boolean
        testForUniqueFixtureNumber = False

        ' IndexOf returns -1 only when NewCatID holds no space at all.
        If NewCatID.Text.IndexOf(" ") = -1 Then
            'ALERT THE CATALOG ID IS NOT UNIQUE FOR A GIVEN SPACE AND FIXTURE TYPE
            Dim SQL As String = "select catalogID from fixtureList " & _
                                "WHERE fixtureRef <> @fixtureRef" & _
                                " AND BuildingID = @buildingID" & _
                                " AND ClosetRoom = @closetRoom" & _
                                " AND FixtureType = @fixtureType" & _
                                " AND FixtureNumber = @fixtureNumber;"

            Using asset As SQLCEDatabase = New SQLCEDatabase()
                Dim sqlcmd As SqlCeCommand = asset.GetSqlCommand(SQL)
                sqlcmd.Parameters.AddWithValue("@fixtureRef", fixtureRef.Text)
                ' The building ID is taken as the first four characters of fixtureRef, so for
                ' "ABCD123" the query uses "ABCD".
                sqlcmd.Parameters.AddWithValue("@buildingID", Microsoft.VisualBasic.Left(fixtureRef.Text, 4))
                sqlcmd.Parameters.AddWithValue("@closetRoom", ClosetRoom.Text)
                sqlcmd.Parameters.AddWithValue("@fixtureType", FixtureType.Text)
                sqlcmd.Parameters.AddWithValue("@fixtureNumber", FixtureNumber.Text)
                Dim sqlrdr As SqlCeDataReader = asset.ExecuteReader(sqlcmd)
                Dim eMessage As String
                Using sqlrdr
                    ' Every returned row is examined until a conflict is found.
                    While sqlrdr.Read()
                        eMessage = sqlrdr("catalogID")
                        ' A conflict counts only when the ten characters starting at position 9 of
                        ' the found catalog ID equal those of iTag; otherwise the next row is checked.
                        If Mid(eMessage, 9, 10) = Mid(iTag.Text, 9, 10) Then
                            ' Style 1 + 16 shows OK and Cancel with a critical icon. Cancel, or
                            ' closing the box, refuses the save. OK shows a second warning and
                            ' allows it. Only the first matching row is ever reported.
                            If MsgBox("New Catalog ID: " & NewCatID.Text & vbCrLf & "Fixture Number must be unique within a space for that fixture type." & vbCrLf & _
                                      "This fixture number already used for " & sqlrdr("catalogID") & vbCrLf & _
                                      "Click OK to Save anyway, or cancel to return to the edit screen", 1 + 16) <> MsgBoxResult.Ok Then
                                Return False
                            Else
                                MsgBox("New Catalog ID: " & NewCatID.Text & vbCrLf & "You have chosen to save this catalogID, even though there is a duplicate Fixture Number within this space." & vbCrLf & _
                                          "This fixture number already used for " & sqlrdr("catalogID") & vbCrLf & _
                                          "You must correct this conflict.", 16)
                                Return True
                            End If

                        End If
                    End While
                    ' Reached when no row passes the position-9 comparison, including when the
                    ' query returns nothing.
                    Return True
                End Using
            End Using
        Else
            ' Whichever button the user presses here, the result is ignored and the save is
            ' refused.
            MsgBox("New Catalog ID: " & NewCatID.Text & vbCrLf & "This Catalog ID contains blanks" & vbCrLf & "You must correct this error before saving.", 1 + 16)
            Return False
        End If

    End Function
    ''' <summary>
    ''' Runs the normal save, then closes the form with DialogResult 1 (OK) only if dirty is False
    ''' once the save handler returns. A save that leaves the form dirty keeps it open.
    ''' </summary>
    Private Sub SaveCloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCloseButton.Click
        SaveButton_Click(sender, e)
        If Not dirty Then
            Me.DialogResult = 1
        End If
    End Sub

    Private Sub ReplaceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceButton.Click
        ' Style 36 is a Yes/No box with a question icon (32 + 4); only Yes starts the replacement.
        If MsgBox("Do you want to replace this outlet?", 36) = MsgBoxResult.Yes Then
            executeReplace()
        End If
    End Sub

    ''' <summary>
    ''' Turns the current record into a new one that replaces it. The method sets inReplace, locks
    ''' the save and replace controls, assigns the next fixtureRef in the building, records the old
    ''' tag as ReplacedFrom, clears the identifying fields and recomputes the catalog ID.
    ''' </summary>
    Private Sub executeReplace()
        inReplace = True
        SaveCloseButton.Text = "Save-Close"
        SaveCloseButton.Enabled = False
        SaveButton.Enabled = False
        ReplaceButton.Enabled = False
        ReplacedByLookup.Enabled = False
        ReplacedFromLookup.Enabled = False
        'get the sequence number
        Dim SQL As String = "SELECT fixtureRef from FixtureList " & _
                            "WHERE BuildingID = @buildingID" & _
                            " ORDER BY FixtureRef DESC;"

        ' The refs are sorted as text in descending order, so the first row holds the highest ref.
        ' With no rows, fixtureRef keeps its current value.
        Using asset As SQLCEDatabase = New SQLCEDatabase()
            Dim sqlcmd As SqlCeCommand = asset.GetSqlCommand(SQL)
            sqlcmd.Parameters.AddWithValue("@buildingID", CurrentBLDG.Text)
            Dim sqlrdr As SqlCeDataReader = asset.ExecuteReader(sqlcmd)
            Dim last200, currentSeq As String
            Dim lastSeq As Integer
            Using sqlrdr
                If sqlrdr.Read() Then
                    last200 = Microsoft.VisualBasic.Right(sqlrdr("fixtureRef"), 3)
                    ' Val reads the last three characters as a number, so a ref ending "042" gives
                    ' 42.
                    lastSeq = Val(last200)
                    ' When the Skip200 setting is "Y", numbering jumps 200 ahead once. The flag is
                    ' reset to "N" straight away, so the jump happens on only one replacement.
                    If Settings.GetString("Skip200") = "Y" Then
                        lastSeq += 200
                        Settings.SetValue("Skip200", "N")
                    End If
                    ' + binds tighter than &, so lastSeq + 1 is added first. For 42 that gives
                    ' "000" & 43 = "00043", and Right keeps "043". With Skip200 it would be 242 +
                    ' 1, giving "243".
                    fixtureRef.Text = LTrim(RTrim(CurrentBLDG.Text)) & Microsoft.VisualBasic.Right("000" & lastSeq + 1, 3)
                End If
            End Using
        End Using
        ' This must run before iTag is cleared below, or the replaced-from link would be lost.
        ReplacedFrom.Text = iTag.Text
        ReplacedFromLookup.Text = iTag.Text
        NewRecord.Text = "Y"
        FixtureNumber.Text = ""
        FixtureType.Text = ""
        OldCatID.Text = ""
        AssetTag.Text = ""
        ReplacedBy.Text = ""
        iTag.Text = ""
        ' Rebuilt from the cleared fields, so the new record starts with no fixture type or number
        ' in its catalog ID.
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' Writes StringData as the only line of a new CSV file. The file sits in a folder named for
    ''' the current hour (yyyyMMddHH) and is named UploadQueue plus a yyyyMMddHHmmss stamp plus a
    ''' counter, so each call produces its own file.
    ''' </summary>
    Private Sub saveline(ByVal StringData)
        Dim startTime As String
        ' Each part after the year is zero-padded to two digits, so month 3 becomes "03" and hour
        ' 7 becomes "07".
        Dim StringOfDate As String = Year(Now) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Hour(Now), 2)
        If Not Directory.Exists("\my documents\" & StringOfDate) Then
            Directory.CreateDirectory("\my documents\" & StringOfDate)
        End If
        startTime = Year(Now) & Microsoft.VisualBasic.Right("0" & Month(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Hour(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Minute(Now), 2) & Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.DateAndTime.Second(Now), 2)
        Dim writeFile As String
        writeFile = "\my documents\" & StringOfDate & "\" & "UploadQueue" & startTime & "-0.csv"
        Dim i As Integer
        Dim asw As System.IO.StreamWriter
        i = 1
        ' The first name ends "-0". If that file exists, the counter moves through -1, -2 and so
        ' on until a free name is found, so two calls in the same second do not share a file.
        While File.Exists(writeFile)
            writeFile = "\my documents\\" & StringOfDate & "\" & "UploadQueue" & startTime & "-" & i & ".csv"
            i = i + 1
        End While

        asw = New System.IO.StreamWriter(writeFile, True)
        asw.WriteLine(StringData)
        asw.Close()


    End Sub


    ''' <summary>
    ''' During inStartup the form is loading its values, so these changes are not user edits. The
    ''' yellow highlight marks which field the user changed.
    ''' </summary>
    Private Sub Floor_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        If inStartup Then Exit Sub
        Floor.BackColor = Color.Yellow
        dirty = True
        LogOffButton.Text = "Cancel"
        'UPDATE THE CATALOG ID WITH THE NEW FLOOR VALUE
        calculateNewCatID()
    End Sub

    Private Sub FixtureNumber_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        If inStartup Then Exit Sub
        FixtureNumber.BackColor = Color.Yellow
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub FunctionalSpace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        If inStartup Then Exit Sub
        FunctionalSpace.BackColor = Color.Yellow
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' Turns the input panel on only while ClosetRoom has focus, and the LostFocus handler turns it
    ''' off again.
    ''' </summary>
    Private Sub ClosetRoom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.GotFocus
        InputPanel.Enabled = True
    End Sub

    Private Sub ClosetRoom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.LostFocus
        InputPanel.Enabled = False
    End Sub

    ''' <summary>
    ''' Every keystroke rebuilds the catalog ID, so NewCatID always reflects the current closet room
    ''' text.
    ''' </summary>
    Private Sub ClosetRoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosetRoom.TextChanged
        If inStartup Then Exit Sub
        ClosetRoom.BackColor = Color.Yellow
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub
    Private Sub FixtureType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        If inStartup Then Exit Sub
        FixtureType.BackColor = Color.Yellow
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub SpaceNote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        InputPanel.Enabled = True
    End Sub

    Private Sub SpaceNote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        InputPanel.Enabled = False
    End Sub

    ''' <summary>
    ''' Unlike the other field handlers, a note change marks the form dirty without a highlight and
    ''' without rebuilding the catalog ID.
    ''' </summary>
    Private Sub SpaceNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If inStartup Then Exit Sub
        dirty = True
        LogOffButton.Text = "Cancel"
    End Sub

    ''' <summary>
    ''' Unchecking the other boxes fires their own CheckStateChanged handlers. DoesNotExist's
    ''' handler hides OOOReason when it is unchecked, so OOOReason must be made visible after those
    ''' cascades, as done here.
    ''' </summary>
    Private Sub OutofOrder_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutofOrder.CheckStateChanged
        If inStartup Then Exit Sub
        If OutofOrder.Checked Then
            Decommissioned.Checked = False
            DoesNotExist.Checked = False
            Inaccessible.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = True
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False
        Else
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
        End If

        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' There is no Else branch, so unchecking Decommissioned leaves the reason fields as they were.
    ''' </summary>
    Private Sub Decommissioned_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Decommissioned.CheckStateChanged
        If inStartup Then Exit Sub
        If Decommissioned.Checked Then
            OutofOrder.Checked = False
            DoesNotExist.Checked = False
            Inaccessible.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False
        End If
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' Unchecking DoesNotExist, including through OutofOrder's cascade, resets and hides OOOReason.
    ''' </summary>
    Private Sub DoesNotExist_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoesNotExist.CheckStateChanged
        If inStartup Then Exit Sub
        If DoesNotExist.Checked Then
            Decommissioned.Checked = False
            OutofOrder.Checked = False
            Inaccessible.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False
        Else
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
        End If

        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub IssueToggleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueToggleButton.Click
        Issue.Visible = Not Issue.Visible
    End Sub

    ''' <summary>
    ''' A non-blank tag is passed to executeTagScan, and orgTag is restored if the scan fails. A
    ''' blank tag asks for confirmation and passes "delete" instead. Either way, the fields locked
    ''' by AssetTag_TextChanged are unlocked afterwards.
    ''' </summary>
    Private Sub ExecuteManualButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteManualButton.Click
        If LTrim(RTrim(AssetTag.Text)) <> "" Then
            If Not executeTagScan(AssetTag.Text) Then
                AssetTag.Text = orgTag.Text
            End If
        Else
            If MsgBox("Do you want to delete the tag?", 36) = MsgBoxResult.Yes Then
                executeTagScan("delete")
            End If
        End If
        AssetTag.Focus()
        ExecuteManualButton.Visible = False
        Floor.Enabled = True
        FunctionalSpace.Enabled = True
        ClosetRoom.Enabled = True
        OutofOrder.Enabled = True
        Decommissioned.Enabled = True
        DoesNotExist.Enabled = True
        FixtureNumber.Enabled = True
        FixtureType.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs only when the user is typing, since AssetTag must have focus. Changes made in code,
    ''' such as the clearing in executeReplace, therefore do not lock the form unless AssetTag
    ''' happens to have focus.
    ''' </summary>
    Private Sub AssetTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssetTag.TextChanged
        If AssetTag.Focused Then
            ExecuteManualButton.Visible = True
            Floor.Enabled = False
            FunctionalSpace.Enabled = False
            ClosetRoom.Enabled = False
            OutofOrder.Enabled = False
            Decommissioned.Enabled = False
            DoesNotExist.Enabled = False
            FixtureNumber.Enabled = False
            FixtureType.Enabled = False
            ' Save is enabled only if all of these hold: the tag has 6 to 9 characters or is
            ' blank; the floor has two characters and is not "00"; the fixture number is non-empty
            ' and numerically non-zero; the space, closet and type are non-blank; the form is
            ' dirty; and the new catalog ID passes CheckForSpecialCharacters. Val("A1") is 0, so a
            ' fixture number of "A1" keeps saving off. A 5-character tag such as "12345" does the
            ' same.
            If ((Len(AssetTag.Text) > 5 And Len(AssetTag.Text) <= 9) Or LTrim(RTrim(AssetTag.Text)) = "") _
                            And Len(Floor.Text) = 2 _
                            And Floor.Text <> "00" _
                            And Not Len(FixtureNumber.Text) = 0 _
                            And Not Val(FixtureNumber.Text) = 0 _
                            And Not Len(LTrim(RTrim(FunctionalSpace.Text))) = 0 _
                            And Not Len(LTrim(RTrim(ClosetRoom.Text))) = 0 _
                            And Not Len(LTrim(RTrim(FixtureType.Text))) = 0 _
                            And dirty _
                            And CheckForSpecialCharacters(NewCatID.Text) Then

                SaveCloseButton.Enabled = True
                SaveButton.Enabled = True
            Else
                SaveCloseButton.Enabled = False
                SaveButton.Enabled = False
            End If

        End If
    End Sub
End Class
