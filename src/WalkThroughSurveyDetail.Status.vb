' Marks a fixture as not existing and queues follow-up SQL, and keeps the survey form's status
' controls in step with each other. SetDNE writes the flag to the local SQL CE FixtureList table,
' then reads the fixture back to build an insert and a work-order update, which go to saveline as
' "SQL," lines. Each status handler returns early while inStartup is set, then sets dirty,
' relabels LogOffButton to "Cancel" and calls calculateNewCatID, so edits made while controls load
' stay unrecorded.
Imports System.Data.SqlServerCe
Partial Public Class WalkThroughSurveyDetail
    Inherits System.Windows.Forms.Form

    Private Sub SetDNE(ByVal fixtureRef)
        Dim sqltext As String = ""
        Dim outputLine As String = ""
        ' A Nothing reference becomes an empty string, so the parameter is never null.
        Dim refText As String = If(CStr(fixtureRef), "")

        Using MyDB As New SQLCEDatabase
            sqltext = "UPDATE FixtureList SET DoesNotExist = 'Y' WHERE FixtureRef = @FixtureRef;"
            Dim sqlcmd As SqlCeCommand = MyDB.GetSqlCommand(sqltext)
            sqlcmd.Parameters.AddWithValue("@FixtureRef", refText)
            ' An error from this update is swallowed, and the read-back below still runs.
            Try
                sqlcmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End Using
        sqltext = "SELECT * FROM FixtureList  WHERE FixtureRef = @FixtureRef;"
        Using MyDB As New SQLCEDatabase
            Dim sqlcmd As SqlCeCommand = MyDB.GetSqlCommand(sqltext)
            sqlcmd.Parameters.AddWithValue("@FixtureRef", refText)
            Using CatRdr As SqlCeDataReader = MyDB.ExecuteReader(sqlcmd)
                ' Only the first matching row is used; with no row, nothing is queued.
                If CatRdr.Read Then
                    Dim IssueType = "Does Not Exist"
                    Dim IssueNotes = ""
                    Dim onFloor = "Yes"
                    Dim Insptn$ = CStr(Me.InspectionType.Text)
                    Dim sampleType = ""
                    Dim WOTable As String = ""
                    If Insptn.IndexOf("Non Program") >= 0 Then
                        WOTable = "WorkOrderDetailNP"
                    ElseIf Insptn.IndexOf("20") > 0 Then
                        WOTable = "WorkOrderDetailCohort20" & Mid(Insptn, Insptn.IndexOf("20") + 3, 2)
                    End If
                    ' The work-order table and category come from the inspection type's year. For
                    ' "Cohort 2023", IndexOf("20") is 7, and the 1-based Mid at 10 takes "23",
                    ' giving "WorkOrderDetailCohort2023" and "WALKTHROUGH-COHORT2023". A "20" at
                    ' index 0 does not match.
                    Dim cat$ = ""
                    If Insptn.IndexOf("Non Program") >= 0 Then
                        WOTable = "WorkOrderDetailNP"
                        cat = "WALKTHROUGH-NP"
                    ElseIf Insptn.IndexOf("20") > 0 Then
                        WOTable = "WorkOrderDetailCohort20" & Mid(Insptn, Insptn.IndexOf("20") + 3, 2)
                        cat = "WALKTHROUGH-COHORT20" & Mid(Insptn, Insptn.IndexOf("20") + 3, 2)
                    End If
                    ' Values are built into the text rather than bound, so every field from the
                    ' row or form passes through SqlString. The category is empty when neither
                    ' branch above matched.
                    sqltext = "insert into SampleInventory " & _
                     "(FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, " & _
                     "SampleCollected, Issue, IssueType, IssueNotes,  " & _
                     "Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)" & _
                     "VALUES('" & SqlString(fixtureRef) & "', '" & _
                     SqlString(CatRdr.Item("CatalogID")) & _
                     "', 'No', 'Yes', 'No', '" & onFloor & _
                     "', '" & IssueType & _
                     "', '" & IssueNotes & "'," & _
                     "'" & SqlString(CatRdr.Item("Decommissioned")) & "', 'Re-Labeling', 'WalkThr', '" & SqlString(Me.UserName.Text) & "', '" & SqlString(cat) & "', '" & Now & "');"
                    outputLine = "SQL," & sqltext
                    saveline(outputLine)
                    ' With no match above, the update falls back to the 2024 cohort table, while
                    ' the insert keeps its empty category.
                    If WOTable = "" Then
                        WOTable = "WorkOrderDetailCohort2024" ' added for cohort2024
                    End If
                    sqltext = "UPDATE " & WOTable & _
                     " SET DECOMMISSIONED = '" & SqlString(CatRdr.Item("Decommissioned")) & _
                     "', IssueType = '" & IssueType & _
                     "', dateCompletion = '" & Now & _
                     "', ModifiedBy = '" & SqlString(Me.UserName.Text) & _
                     "' WHERE buildingID = '" & SqlString(Strings.Left(fixtureRef, 4)) & "' AND FixtureRef = '" & SqlString(fixtureRef) & "';"
                    outputLine = "SQL," & sqltext
                    saveline(outputLine)
                End If

            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Doubles each single quote for a quoted SQL literal, e.g. O'Brien becomes O''Brien. Nothing
    ''' and DBNull both become an empty string.
    ''' </summary>
    Private Shared Function SqlString(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub OOOReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OOOReason.SelectedIndexChanged
        If Me.inStartup Then Exit Sub
        dirty = True
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' Inaccessible excludes the decommissioned, does-not-exist and out-of-order states. Checking
    ''' it clears them and shows a reset reason list; unchecking it hides that list and resets it.
    ''' </summary>
    Private Sub Inaccessible_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Inaccessible.CheckStateChanged
        If Me.inStartup Then Exit Sub
        If Inaccessible.Checked = True Then
            Me.Decommissioned.Checked = False
            Me.DoesNotExist.Checked = False
            Me.OutofOrder.Checked = False
            Me.OOOReason.Text = "No Issue"
            Me.OOOReason.Visible = False
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = True
        Else
            Me.InaccessibleReason.Text = "No Issue"
            Me.InaccessibleReason.Visible = False
        End If
        dirty = True
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()

    End Sub

    Private Sub InaccessibleReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InaccessibleReason.SelectedIndexChanged
        If Me.inStartup Then Exit Sub

        dirty = True
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub ReplacedFromLookup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedFromLookup.SelectedIndexChanged
        ' inReplace lets replace code fill the lookup without running these checks.
        If Me.inReplace Then Exit Sub
        If Me.inStartup Then Exit Sub
        ' Switching from one outlet straight to another is refused, and ReplacedFrom keeps its old
        ' value.
        If Me.ReplacedFrom.Text <> "" And Me.ReplacedFromLookup.Text <> "" Then
            MsgBox("You may not change a 'Replaced-From' directly from one outlet to another." & vbCrLf & _
                   "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Me.ReplacedFromLookup.Text = "" Then
            MsgBox("Warning -- Undoing a Replaced--From status will not change the DNE status of outlet " & ReplacedFrom.Text & vbCrLf & _
                   "You must explicitly set this.", MsgBoxStyle.Exclamation)
        Else ' the form is being used in other ways, so disable  do no e-enable the return to FixtureList.
            Me.ReplaceButton.Enabled = False
        End If

        Me.ReplacedFrom.Text = Me.ReplacedFromLookup.Text

        Me.LogOffButton.Text = "Cancel"
        dirty = True
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    ''' <summary>
    ''' A non-empty Replaced-By implies this outlet no longer exists, so DoesNotExist is checked and
    ''' ReplaceButton is disabled. Clearing the value leaves both unchanged.
    ''' </summary>
    Private Sub ReplacedByLookup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedByLookup.SelectedIndexChanged
        If Me.inStartup Then Exit Sub
        If Me.ReplacedBy.Text <> "" And Me.ReplacedByLookup.Text <> "" Then
            MsgBox("You may not change a 'Replaced-By' directly from one outlet to another." & vbCrLf & _
                   "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Me.ReplacedBy.Text = Me.ReplacedByLookup.Text

        Me.LogOffButton.Text = "Cancel"
        If Me.ReplacedBy.Text <> "" Then
            Me.DoesNotExist.Checked = True
            Me.ReplaceButton.Enabled = False
        End If
        dirty = True
        Me.LogOffButton.Text = "Cancel"
        calculateNewCatID()

    End Sub

End Class
