' Handles user edits on the flush survey detail form. The handlers share the inStartup and dirty
' flags. After startup, each location or status edit highlights the control, marks the record
' dirty, relabels LogOffButton to "Cancel" and calls calculateNewCatID. The three status
' checkboxes clear one another, and each uncheck raises the other handler in turn. Typing in
' AssetTag locks the location and status fields until ExecuteManualButton is clicked, and each
' keystroke re-evaluates whether saving and the flush buttons are allowed.
Partial Public Class FlushSurveyDetail
    Inherits System.Windows.Forms.Form

    Private Sub FixtureNumber_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        ' The inStartup guard means values loaded in code while the form starts neither highlight
        ' the control nor mark the record dirty. Only later edits count.
        If Not inStartup Then
            Me.FixtureNumber.BackColor = Color.Yellow
            dirty = True
            LogOffButton.Text = "Cancel"
            calculateNewCatID()
        End If
    End Sub

    Private Sub FunctionalSpace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunctionalSpace.SelectedIndexChanged
        If Not inStartup Then
            Me.FunctionalSpace.BackColor = Color.Yellow
            dirty = True
            LogOffButton.Text = "Cancel"
            calculateNewCatID()
        End If
    End Sub

    Private Sub ClosetRoom_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosetRoom.GotFocus
        ' InputPanel is enabled only while ClosetRoom holds focus. The LostFocus handler below
        ' turns it off again.
        InputPanel.Enabled = True
    End Sub

    Private Sub ClosetRoom_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosetRoom.LostFocus
        InputPanel.Enabled = False
    End Sub

    Private Sub ClosetRoom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosetRoom.TextChanged
        If Not inStartup Then
            Me.ClosetRoom.BackColor = Color.Yellow
            dirty = True
            LogOffButton.Text = "Cancel"
            calculateNewCatID()
        End If
    End Sub

    Private Sub FixtureType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureType.SelectedIndexChanged
        If Not inStartup Then
            Me.FixtureType.BackColor = Color.Yellow
            dirty = True
            LogOffButton.Text = "Cancel"
            calculateNewCatID()
        End If
    End Sub

    Private Sub SpaceNote_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InputPanel.Enabled = True
    End Sub

    Private Sub SpaceNote_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InputPanel.Enabled = False
    End Sub

    Private Sub SpaceNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not inStartup Then
            dirty = True
            LogOffButton.Text = "Cancel"
        End If
    End Sub

    Private Sub OutofOrder_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutofOrder.CheckStateChanged
        If Not inStartup Then
            ' Changing Checked on another box raises that box's handler only if its state really
            ' changes. For example, if DoesNotExist was checked, clearing it runs its Else branch,
            ' which hides OOOReason. OOOReason is made visible after the unchecks, so that cascade
            ' cannot override it.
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
        End If
    End Sub

    Private Sub Decommissioned_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Decommissioned.CheckStateChanged
        If Not inStartup Then
            ' There is no Else branch here, so clearing Decommissioned leaves OOOReason and
            ' InaccessibleReason as they were.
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
        End If
    End Sub

    Private Sub DoesNotExist_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoesNotExist.CheckStateChanged
        If Not inStartup Then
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
        End If
    End Sub

    Private Sub IssueToggleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueToggleButton.Click
        Issue.Visible = Not Issue.Visible
    End Sub

    Private Sub ExecuteManualButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteManualButton.Click
        ' A blank or whitespace-only tag is treated as a request to delete. Otherwise the typed
        ' tag is passed on, and if executeTagScan returns False the box reverts to orgTag's text.
        If LTrim(RTrim(AssetTag.Text)) <> "" Then
            If Not executeTagScan(AssetTag.Text) Then
                AssetTag.Text = orgTag.Text
            End If
        Else
            If MsgBox("Do you want to delete the tag?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                executeTagScan("delete")
            End If
        End If

        AssetTag.Focus()
        ExecuteManualButton.Visible = False

        ' This re-enables every field that AssetTag_TextChanged disabled, whatever the scan result
        ' or delete answer was.
        Floor.Enabled = True
        FunctionalSpace.Enabled = True
        ClosetRoom.Enabled = True
        OutofOrder.Enabled = True
        Decommissioned.Enabled = True
        DoesNotExist.Enabled = True
        FixtureNumber.Enabled = True
        FixtureType.Enabled = True
    End Sub

    Private Sub AssetTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssetTag.TextChanged
        ' The Focused check limits this to typing by the user. Text assigned in code, such as the
        ' revert above, normally runs while focus is elsewhere.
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
            ' The tag passes if its untrimmed length is 6 to 9 characters: "AB1234" passes and
            ' "12345" fails. A blank tag instead needs a complete location: a two-character Floor
            ' other than "00", a FixtureNumber whose Val is non-zero (so "abc" fails), non-blank
            ' space, room and type, unsaved changes, and CheckForSpecialCharacters(NewCatID.Text)
            ' returning True. VB And/Or do not short-circuit, so CheckForSpecialCharacters runs on
            ' every keystroke.
            If (Len(AssetTag.Text) > 5 And Len(AssetTag.Text) <= 9) Or (LTrim(RTrim(AssetTag.Text)) = "" And Len(Floor.Text) = 2 And Floor.Text <> "00" And Len(FixtureNumber.Text) <> 0 And Val(FixtureNumber.Text) <> 0 And Len(LTrim(RTrim(FunctionalSpace.Text))) <> 0 And Len(LTrim(RTrim(ClosetRoom.Text))) <> 0 And Len(LTrim(RTrim(FixtureType.Text))) <> 0 And dirty And CheckForSpecialCharacters(NewCatID.Text)) Then
                ' The flush buttons act as a state machine. With no begin time, the button starts
                ' a flush. With a begin time but no end time, it ends the flush. Once both are
                ' set, only clearing is allowed.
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
                ' ClearFlushButton is left as it was in this branch. Only starting or ending a
                ' flush and saving are blocked.
                StartEndFlushButton.Enabled = False
                SaveButton.Enabled = False
            End If
        End If
    End Sub

End Class
