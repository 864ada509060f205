' Edits one fixture record on the survey form. Replacing an outlet works in two steps:
' executeReplace gives the form the next free fixture reference in the building and clears the old
' identity fields, then the relabelled Save-Close button saves through SaveButton_Click.
' testForUniqueFixtureNumber rejects catalog IDs that contain spaces and warns when another
' fixture already uses the same number in the same space and type. The change handlers share the
' inStartup and dirty flags: outside startup they mark the form dirty, disable Samples, relabel
' LogOff to Cancel and recompute the new catalog ID. The four status checkboxes are kept mutually
' exclusive.
Imports System
Imports System.IO
Imports System.Text
Imports System.Data.SqlServerCe
Imports System.Drawing
Imports Symbol.Barcode

Partial Public Class PostRemediationSurveyDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when saving may go ahead. A catalog ID with a space returns False. A clash with
    ''' another fixture (different fixtureRef, same building, closet room, type and number) returns
    ''' False only if the user cancels. If the user presses OK, the save is allowed after a second
    ''' warning.
    ''' </summary>
    Private Function testForUniqueFixtureNumber() As Boolean
        Dim Result As Boolean = False

        ' First, make sure there are no blanks.
        If NewCatID.Text.IndexOf(" ") = -1 Then
            'First need to check to see if this is a unique fixture Number
            Dim cmdtext As String = "select catalogID from fixtureList WHERE fixtureRef <> @fixtureRef AND " _
                & "BuildingID = @BuildingID AND " _
            & "ClosetRoom = @ClosetRoom AND " _
            & "FixtureType = @FixtureType AND " _
            & "FixtureNumber = @FixtureNumber;"
            Using SQLCEConnect As New SQLCEDatabase
                Dim DataCmd As SqlCeCommand = SQLCEConnect.GetSqlCommand(cmdtext)
                DataCmd.Parameters.Add(New SqlCeParameter("@fixtureRef", CObj(Me.fixtureRef.Text)))
                ' The building ID is taken as the first four characters of fixtureRef, the same
                ' prefix executeReplace builds from CurrentBLDG.
                DataCmd.Parameters.Add(New SqlCeParameter("@BuildingID", CObj(Strings.Left(Me.fixtureRef.Text, 4))))
                DataCmd.Parameters.Add(New SqlCeParameter("@ClosetRoom", CObj(Me.ClosetRoom.Text)))
                DataCmd.Parameters.Add(New SqlCeParameter("@FixtureType", CObj(Me.FixtureType.Text)))
                DataCmd.Parameters.Add(New SqlCeParameter("@FixtureNumber", CObj(Me.FixtureNumber.Text)))
                Dim DataReader As SqlCeDataReader = SQLCEConnect.ExecuteReader(DataCmd)
                Using DataReader
                    ' Only the first matching row is read, so later duplicates are never compared.
                    If DataReader.Read() Then
                        Dim foundFix As String = DataReader.Item("catalogID")
                        ' The clash counts only when characters 9 to 18 (1-based) of the two
                        ' catalog IDs match; e.g. Mid("ABCDEFGH1234567890", 9, 10) gives
                        ' "1234567890". Otherwise the other fixture's number is not treated as a
                        ' conflict.
                        If Strings.Mid(foundFix, 9, 10) = Strings.Mid(iTag.Text, 9, 10) Then 'We already have this fixtureRef
                            If MsgBox("New Catalog ID: " & Me.NewCatID.Text & vbNewLine _
                                      & "Fixture Number must be unique within a space for that fixture type." & vbNewLine _
                                      & "This fixture number already used for " & DataReader.Item("catalogID") & vbNewLine _
                                      & "Click OK to Save anyway, or cancel to return to the edit screen", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical) _
                            <> MsgBoxResult.Ok Then
                                Result = False
                            Else
                                ' The user overrode the warning, so the save is allowed, but the
                                ' duplicate is reported again as needing correction.
                                MsgBox("New Catalog ID: " & Me.NewCatID.Text & vbNewLine _
                                           & "You have chosen to save this catalogID, even though there is a duplicate Fixture Number within this space." & vbNewLine _
                                           & "This fixture number already used for " & DataReader.Item("catalogID") & vbNewLine _
                                           & "You must correct this conflict.", MsgBoxStyle.Critical)
                                Result = True
                            End If
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                End Using
            End Using
        Else
            ' OK and Cancel are offered, but the answer is not read; Result stays False either
            ' way, so the save is blocked.
            MsgBox("New Catalog ID: " & Me.NewCatID.Text & vbNewLine _
            & "This Catalog ID contains blanks" & vbNewLine _
            & "You must correct this error before saving.", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' The button's caption decides its job: "Replace" starts a replacement, any other caption
    ''' saves and closes.
    ''' </summary>
    Private Sub SaveCloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveCloseButton.Click
        If Me.SaveCloseButton.Text = "Replace" Then ' Just work on it
            Dim result As MsgBoxResult
            result = MsgBox("Do you want to replace this outlet?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            ' 6 is the value of MsgBoxResult.Yes.
            If result = 6 Then ' result = Yes=6 ; No=7 ; Cancel=2
                executeReplace()
            End If
        Else
            SaveButton_Click(sender, e)
            ' The dialog closes only if the form is no longer dirty after the save call.
            If dirty = False Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If

    End Sub

    Private Sub executeReplace()
        ' inReplace is set and the save and lookup controls are disabled before the record is
        ' turned into a new one.
        inReplace = True
        SaveCloseButton.Text = "Save-Close"
        SaveCloseButton.Enabled = False
        SaveButton.Enabled = False
        ReplacedByLookup.Enabled = False
        ReplacedFromLookup.Enabled = False
        ' Sorting descending puts the highest fixtureRef for the building first. The sort is by
        ' string, so the first row holds the numeric maximum only while all suffixes are three
        ' digits.
        Dim cmdtext As String = "SELECT fixtureRef from FixtureList WHERE BuildingID = @BuildingID " _
                            & "ORDER BY FixtureRef DESC;"
        Using SqlDatabase As New SQLCEDatabase
            Dim DataCmd As SqlCeCommand = SqlDatabase.GetSqlCommand(cmdtext)
            DataCmd.Parameters.Add(New SqlCeParameter("@BuildingID", CObj(CurrentBLDG.Text)))
            Dim retrievedTitles As SqlCeDataReader = SqlDatabase.ExecuteReader(DataCmd)
            Using retrievedTitles
                If retrievedTitles.Read() Then
                    'Get refNum
                    Dim figNumB As String = Strings.Right(CType(retrievedTitles.Item("fixtureRef"), String), 3)
                    ' Val turns the last three characters into a number, and gives 0 if they are
                    ' not numeric.
                    Dim figNum As Integer = CInt(Val(figNumB))
                    ' Skip200 is a one-time jump: it adds 200 and then resets the setting to "N".
                    ' For example, highest "399" becomes 599, so the new suffix is 600.
                    If [Global].Settings.GetString("Skip200") = "Y" Then
                        'This will be when we go from 399 to 600
                        figNum = figNum + 200
                        [Global].Settings.SetValue("Skip200", "N")
                    End If
                    ' The new reference is the trimmed building plus a zero-padded three-digit
                    ' count; e.g. building "0042" with highest suffix 042 gives "0042043". A count
                    ' of 1000 wraps to "000". If the building has no rows, fixtureRef is left
                    ' unchanged.
                    Me.fixtureRef.Text = LTrim(RTrim(CurrentBLDG.Text)) & Strings.Right("000" & (figNum + 1), 3)
                End If
            End Using
        End Using

        ' Copy iTag data to ReplacedFrom
        ReplacedFromLookup.Text = iTag.Text
        ' The old tag is kept as ReplacedFrom before iTag is cleared below.
        ReplacedFrom.Text = iTag.Text
        NewRecord.Text = "Y"
        FixtureNumber.Text = ""
        FixtureType.Text = ""
        OldCatID.Text = ""
        AssetTag.Text = ""
        ReplacedBy.Text = ""
        iTag.Text = ""
        ' The catalog ID is recomputed after the fields are cleared, so it reflects the blank
        ' fixture values.
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' Writes StringData as a single line to a new CSV file in a folder named by date and hour
    ''' (yyyyMMddHH) under \my documents. The file name is UploadQueue plus yyyyMMddHHmmss plus a
    ''' numeric suffix.
    ''' </summary>
    Private Sub saveline(ByVal StringData As Object)
        ' Now is read again for each part, not captured once.
        Dim newdate As Object = CStr(Year(Now)) & Strings.Right("0" & CStr(Month(Now)), 2) & Strings.Right("0" & CStr(Microsoft.VisualBasic.DateAndTime.Day(Now)), 2) & Strings.Right("0" & CStr(Microsoft.VisualBasic.DateAndTime.Hour(Now)), 2)
        If IO.Directory.Exists("\my documents\" & newdate) = False Then
            IO.Directory.CreateDirectory("\my documents\" & newdate)
        End If
        Dim newFileName As String = Year(Now) & Strings.Right("0" & Month(Now), 2) & Strings.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now), 2) & Strings.Right("0" & Microsoft.VisualBasic.DateAndTime.Hour(Now), 2) _
        & Strings.Right("0" & Microsoft.VisualBasic.DateAndTime.Minute(Now), 2) & Strings.Right("0" & Microsoft.VisualBasic.DateAndTime.Second(Now), 2)
        Dim fileName As String = "\my documents\" & newdate & "\" & "UploadQueue" & newFileName & "-0.csv"
        Dim i As Integer = 1
        ' The loop tries suffixes -0, -1, -2 and so on until it finds a name that does not exist
        ' yet, so earlier files are not appended to.
        While System.IO.File.Exists(fileName) = True
            fileName = "\my documents\\" & newdate & "\" & "UploadQueue" & newFileName & "-" & i & ".csv"
            i += 1
        End While
        Dim DataOut As StreamWriter = New StreamWriter(fileName, True)
        DataOut.WriteLine(StringData)
        DataOut.Close()
    End Sub

#Region "Changed Event Handlers"

    Private Sub Floor_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Floor.SelectedIndexChanged
        ' While the form is being loaded, inStartup suppresses the dirty marking and highlighting,
        ' so the starting values don't count as edits.
        If inStartup = True Then Return
        Me.Floor.BackColor = Color.Yellow
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()

    End Sub

    Private Sub FixtureNumber_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        If inStartup = True Then Return
        Me.FixtureNumber.BackColor = Color.Yellow
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub FunctionalSpace_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        If inStartup = True Then Return
        Me.FunctionalSpace.BackColor = Color.Yellow
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()

    End Sub

    Private Sub ClosetRoom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.GotFocus
        ' The on-screen input panel is shown only while ClosetRoom has focus and is hidden again
        ' when it loses focus.
        Me.InputPanel.Enabled = True
    End Sub

    Private Sub ClosetRoom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.LostFocus
        Me.InputPanel.Enabled = False
    End Sub

    Private Sub ClosetRoom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.TextChanged
        If inStartup = True Then Return
        Me.ClosetRoom.BackColor = Color.Yellow
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub FixtureType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        If inStartup = True Then Return
        Me.FixtureType.BackColor = Color.Yellow
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' No Handles clause is given, so this runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub SpaceNote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.InputPanel.Enabled = True

    End Sub

    Private Sub SpaceNote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.InputPanel.Enabled = False

    End Sub

    ''' <summary>
    ''' Unlike the other change handlers, this one neither highlights the field nor recomputes the
    ''' catalog ID.
    ''' </summary>
    Private Sub SpaceNote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If inStartup = True Then Return
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"

    End Sub

    ''' <summary>
    ''' Clearing the other checkboxes raises their own CheckStateChanged handlers, but only for
    ''' boxes that were actually checked. DoesNotExist's unchecked branch hides OOOReason, which is
    ''' why OOOReason is made visible only after the others are cleared.
    ''' </summary>
    Private Sub OutofOrder_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutofOrder.CheckStateChanged
        If inStartup = True Then Return
        If Me.OutofOrder.Checked = True Then
            Me.Decommissioned.Checked = False
            Me.DoesNotExist.Checked = False
            Me.Inaccessible.Checked = False
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = True
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = False
        Else
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = False

        End If
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' There is no unchecked branch, so unchecking Decommissioned leaves the reason fields as they
    ''' are; dirty is still set and the ID recomputed.
    ''' </summary>
    Private Sub Decommissioned_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Decommissioned.CheckStateChanged
        If inStartup = True Then Return
        If Me.Decommissioned.Checked = True Then
            Me.OutofOrder.Checked = False
            Me.DoesNotExist.Checked = False
            Me.Inaccessible.Checked = False
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = False
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = False
        End If
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' Checking DoesNotExist hides both reason fields. Unchecking it hides OOOReason, which is why
    ''' that reset has to happen before OutofOrder shows OOOReason.
    ''' </summary>
    Private Sub DoesNotExist_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoesNotExist.CheckStateChanged
        If inStartup = True Then Return
        If Me.DoesNotExist.Checked = True Then
            Me.Decommissioned.Checked = False
            Me.OutofOrder.Checked = False
            Me.Inaccessible.Checked = False
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = False
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = False
        Else
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = False

        End If
        dirty = True
        Me.SamplesButton.Enabled = False
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

#End Region

End Class
