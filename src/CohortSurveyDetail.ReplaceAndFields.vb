' Validates catalog and fixture numbers before a save, turns the form into a replacement record
' for the current outlet, appends a line to a timestamped upload CSV, and reacts to edits of the
' survey fields. State is shared through form-level flags: inStartup suppresses the change
' handlers while the form loads, dirty marks unsaved edits and inReplace is set when a replacement
' starts. Most field handlers follow one pattern: highlight the control yellow, set dirty, disable
' SamplesButton, relabel LogOffButton "Cancel" and rebuild the new catalog ID through
' calculateNewCatID.
Imports System.Data
Imports System
Imports System.Math
Imports System.IO
Imports System.DateTime
Imports System.Data.SqlServerCe
Partial Public Class CohortSurveyDetail
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False when NewCatID contains a space, or when a duplicate row is found and the user
    ''' cancels. The space warning returns False whichever button is pressed. Otherwise it returns
    ''' True, including after the user chooses OK on a duplicate.
    ''' </summary>
    Private Function testForUniqueFixtureNumber() As Boolean
        'This function will return TRUE if the edit can be forced into a Catalog ID
        Dim returnData As Boolean = False

        ' Any space at any position counts, including a leading or trailing one.
        If (NewCatID.Text.IndexOf(" ") <> -1) Then
            MsgBox("New Catalog ID: " & NewCatID.Text & ControlChars.CrLf & _
            "This Catalog ID contains blanks" & ControlChars.CrLf & _
            "You must correct this error before saving." _
            , MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
            Return False
        End If



        'build a catalog ID with this fixture number, 
        'see if it is the same as the current cat ID
        'if so, then 
        '   1.  tell them it will not work
        '   2.  offer them a choice to save anyway.
        '   3.  if No, then send them back to the edit screen.

        Dim db As SQLCEDatabase
        Dim cmd As SqlCeCommand
        Dim reader As SqlCeDataReader
        Dim s As String
        Dim testCatalogID As String = "select catalogID from fixtureList WHERE fixtureRef <> @fixtureRef " & _
                                      "AND BuildingID = @buildingID " & _
                                      "AND ClosetRoom = @closetRoom " & _
                                     "AND FixtureType = @fixtureType " & _
                                     "AND FixtureNumber = @fixtureNumber;"

        ' The database is created outside Try so that Finally can dispose it even when a Return
        ' inside the reader loop leaves early.
        db = New SQLCEDatabase
        Try

            cmd = db.GetSqlCommand(testCatalogID)
            cmd.Parameters.AddWithValue("@fixtureRef", fixtureRef.Text)
            cmd.Parameters.AddWithValue("@buildingID", Strings.Left(fixtureRef.Text, 4))
            cmd.Parameters.AddWithValue("@closetRoom", ClosetRoom.Text)
            cmd.Parameters.AddWithValue("@fixtureType", FixtureType.Text)
            cmd.Parameters.AddWithValue("@fixtureNumber", FixtureNumber.Text)

            reader = db.ExecuteReader(cmd)
            Using reader
                While reader.Read()
                    s = CType(reader("catalogID"), String)

                    ' Every matching row is checked, and the warning appears only when
                    ' characters 9 to 18 of a row's catalog ID equal the same characters of
                    ' iTag. Any other match is treated as unique.
                    If (Mid(s, 9, 10) = Mid(iTag.Text, 9, 10)) Then
                        ' A dialog result other than OK means cancel and returns False. OK shows a
                        ' second notice and returns True at once, so rows after the first
                        ' triggering one are never checked.
                        If (MsgBox("New Catalog ID: " & NewCatID.Text & ControlChars.CrLf & _
                                "Fixture Number must be unique within a space for that fixture type." & ControlChars.CrLf & _
                                "This fixture number already used for " & reader("catalogID") & ControlChars.CrLf & _
                                "Click OK to Save anyway, or cancel to return to the edit screen" _
                                , MsgBoxStyle.Critical + MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok) Then

                            'Cancel was pressed... send it back to the edit screen
                            Return False
                        Else

                            MsgBox("New Catalog ID: " & NewCatID.Text & ControlChars.CrLf & _
                            "You have chosen to save this catalogID, even though there is a duplicate Fixture Number within this space." & ControlChars.CrLf & _
                            "This fixture number already used for " & reader("catalogID") & ControlChars.CrLf & _
                            "You must correct this conflict." _
                            , MsgBoxStyle.Critical)
                            Return True
                        End If
                    End If
                End While
                ' Reached when no row matched the iTag comparison, including when the query
                ' returned no rows at all.
                Return True
            End Using


        Finally
            If Not db Is Nothing Then
                db.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' The button caption selects the mode: "Replace" starts a replacement after a Yes/No
    ''' confirmation; any other caption runs the normal save.
    ''' </summary>
    Private Sub SaveCloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveCloseButton.Click
        If SaveCloseButton.Text = "Replace" Then
            If MsgBox("Do you want to replace this outlet?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then executeReplace()
        Else
            SaveButton_Click(sender, e)
            ' The form closes with OK only if dirty is False once the save handler returns, so a
            ' save that leaves dirty True keeps the form open.
            If dirty = False Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Converts the form into a new record that replaces the current outlet. Saving controls are
    ''' disabled and the button caption changes first, so a second replace cannot start. Then it
    ''' assigns the next fixtureRef in the building, links the old tag through ReplacedFrom and
    ''' clears the identifying fields.
    ''' </summary>
    Private Sub executeReplace()
        Dim cmd As SqlCeCommand
        Dim reader As SqlCeDataReader
        Dim s As String
        Dim pieces As String
        Dim i As Integer
        Dim skipTest As String


        inReplace = True
        SaveCloseButton.Text = "Save-Close"
        SaveCloseButton.Enabled = False
        SaveButton.Enabled = False
        ReplacedByLookup.Enabled = False
        ReplacedFromLookup.Enabled = False

        ' Descending order makes the first row the greatest fixtureRef by string order, which is
        ' the only row read.
        s = "SELECT fixtureRef from FixtureList " & _
            "WHERE BuildingID = @buildingID " & _
            "ORDER BY FixtureRef DESC;"
        Using db As New SQLCEDatabase

            cmd = db.GetSqlCommand(s)
            cmd.Parameters.AddWithValue("@buildingID", CurrentBLDG.Text)
            reader = db.ExecuteReader(cmd)

            Using reader


                ' If the building has no fixtures yet, fixtureRef.Text is left as it was.
                If reader.Read() Then
                    pieces = CType(Strings.Right(reader("fixtureRef"), 3), String)
                    i = Val(pieces)
                    skipTest = Settings.GetString("Skip200")
                    'When the "Skip200" setting is "Y" the next number is advanced by 200
                    'and the setting is reset.
                    If skipTest = "Y" Then
                        i = i + 200
                        Settings.SetValue("Skip200", "N")
                    End If
                    ' Padding with "000" and keeping three characters gives fixed-width suffixes,
                    ' but a value of 1000 or more keeps only its last three digits, so 1000
                    ' becomes "000".
                    fixtureRef.Text = LTrim(RTrim(CurrentBLDG.Text)) & Strings.Right("000" & (i + 1), 3)
                End If
            End Using
        End Using

        ReplacedFrom.Text = iTag.Text
        ReplacedFromLookup.Text = iTag.Text
        NewRecord.Text = "Y"
        FixtureNumber.Text = ""
        FixtureType.Text = ""
        OldCatID.Text = ""
        AssetTag.Text = ""
        ReplacedBy.Text = ""
        iTag.Text = ""
        ' Rebuilds the new catalog ID from the cleared fields so it reflects the new record.
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' Writes StringData as one line to a new CSV file under \my documents\, in a folder named by
    ''' year, two-digit month, day and hour. The file is named UploadQueue followed by that stamp
    ''' plus minutes and seconds and a "-N" suffix.
    ''' </summary>
    Private Sub saveline(ByVal StringData As Object)
        Dim path As String
        Dim SubDir As String
        Dim FileDate As String
        Dim FileSuffix As Integer
        Dim WriteStream As StreamWriter

        SubDir = DateAndTime.Year(Now) & Strings.Right(("0" & DateAndTime.Month(Now)), 2) & Strings.Right(("0" & DateAndTime.Day(Now)), 2) & Strings.Right(("0" & DateAndTime.Hour(Now)), 2)

        ' Creates the hourly folder on the first write of that hour.
        If (System.IO.Directory.Exists("\my documents\" & SubDir)) = False Then
            System.IO.Directory.CreateDirectory("\my documents\" & SubDir)
        End If


        FileDate = CStr(DateAndTime.Year(Now)) & Strings.Right("0" & DateAndTime.Month(Now), 2) & Strings.Right("0" & DateAndTime.Day(Now), 2) & Strings.Right("0" & DateAndTime.Hour(Now), 2) & Strings.Right("0" & DateAndTime.Minute(Now), 2) & Strings.Right("0" & DateAndTime.Second(Now), 2)
        path = "\my documents\" & SubDir & "\" & "UploadQueue" & FileDate & "-0.csv"
        FileSuffix = 1

        ' Tries suffix -0, then -1, -2 and so on until a name is free, so two calls in the same
        ' second do not share a file.
        While File.Exists(path)
            path = "\my documents\\" & SubDir & "\" & "UploadQueue" & FileDate & "-" & FileSuffix & ".csv"
            FileSuffix = FileSuffix + 1
        End While

        ' Append mode is set, but the chosen path does not exist yet, so each call creates its own
        ' file.
        WriteStream = New System.IO.StreamWriter(path, True)
        WriteStream.WriteLine(StringData)
        WriteStream.Close()
    End Sub

    ''' <summary>
    ''' The inStartup guard keeps values loaded into the controls from marking the form dirty.
    ''' </summary>
    Private Sub Floor_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        If inStartup Then Exit Sub
        Floor.BackColor = Color.Yellow
        dirty = True
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub
    Private Sub FixtureNumber_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        If inStartup Then Exit Sub
        FixtureNumber.BackColor = Color.Yellow
        dirty = True
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub


    Private Sub FunctionalSpace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        If inStartup Then Exit Sub
        FunctionalSpace.BackColor = Color.Yellow
        dirty = True
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' The input panel is enabled only while ClosetRoom has focus.
    ''' </summary>
    Private Sub ClosetRoom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.GotFocus
        InputPanel.Enabled = True
    End Sub
    Private Sub ClosetRoom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.LostFocus
        InputPanel.Enabled = False
    End Sub

    Private Sub ClosetRoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosetRoom.TextChanged
        If inStartup Then Exit Sub
        ClosetRoom.BackColor = Color.Yellow
        dirty = True
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub FixtureType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        If inStartup Then Exit Sub
        FixtureType.BackColor = Color.Yellow
        dirty = True
        SamplesButton.Enabled = False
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
    ''' Unlike the other field handlers, a note change marks the form dirty without highlighting it
    ''' or recalculating the catalog ID.
    ''' </summary>
    Private Sub SpaceNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If inStartup Then Exit Sub
        dirty = True
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
    End Sub

    ''' <summary>
    ''' The four status boxes are kept mutually exclusive. Clearing a box that was checked fires
    ''' that box's own handler, which also sets dirty and recalculates the catalog ID.
    ''' </summary>
    Private Sub OutofOrder_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutofOrder.CheckStateChanged
        If inStartup Then Exit Sub
        If OutofOrder.Checked Then
            Decommissioned.Checked = False
            DoesNotExist.Checked = False
            Inaccessible.Checked = False

            ' The reason box is shown after the other boxes are cleared. This matters because
            ' clearing DoesNotExist runs its unchecked branch, which hides OOOReason.
            OOOReason.Text = "No Issue"
            OOOReason.Visible = True
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False

        Else
            ' Unchecking resets the reason to "No Issue" and hides it, so a stale reason is not
            ' left visible.
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
        End If
        dirty = True
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub


    Private Sub Decommissioned_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Decommissioned.CheckStateChanged
        If inStartup Then Exit Sub
        ' Unchecking Decommissioned has no else branch, so the reason controls are left as they
        ' are.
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
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub DoesNotExist_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoesNotExist.CheckStateChanged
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
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

End Class
