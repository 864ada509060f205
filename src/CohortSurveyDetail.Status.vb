' Records status changes for one fixture on the cohort survey form. SetDNE marks the fixture's
' FixtureList row as not existing, reads that row back, and builds two SQL statements that it
' passes to saveline instead of running them: an insert into SampleInventory and an update of a
' work-order table chosen from the InspectionType text. The control handlers do nothing while
' inStartup is set. Otherwise they set dirty, disable SamplesButton, relabel LogOffButton to
' "Cancel" and call calculateNewCatID.
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports Symbol.Barcode

Partial Public Class CohortSurveyDetail
    Inherits System.Windows.Forms.Form

    Private Sub SetDNE(ByVal fixtureRef)

        Dim SQLQuery As String
        Dim Record As String
        Record = ""
        Using oDatabase As New SQLCEDatabase

            ' The update runs before the select below, so the select sees the changed row. An
            ' exception here is swallowed, so the replicate lines are still written whenever the
            ' row exists.
            SQLQuery = "UPDATE FixtureList SET DoesNotExist = 'Y' WHERE FixtureRef = @FixtureRef;"
            Dim oCmd As SqlCeCommand = oDatabase.GetSqlCommand(SQLQuery)
            ' Appending "" turns a Nothing fixtureRef into an empty string before CStr.
            oCmd.Parameters.AddWithValue("@FixtureRef", CStr(fixtureRef & ""))
            Try
                oCmd.ExecuteNonQuery()
            Catch exp As Exception

            End Try
        End Using
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '        save a replicate copy of the changed record
        SQLQuery = "SELECT * FROM FixtureList  WHERE FixtureRef = @FixtureRef;"
        Using oDatabase As New SQLCEDatabase

            Dim oCmd As SqlCeCommand = oDatabase.GetSqlCommand(SQLQuery)
            oCmd.Parameters.AddWithValue("@FixtureRef", CStr(fixtureRef & ""))
            Dim dread As SqlCeDataReader = oDatabase.ExecuteReader(oCmd)
            Dim ReasonNoReplaceString As String
            Dim NoReplaceReason As String
            Dim DNE As String
            Dim InspectionString As String
            Dim TargetDB As String
            Using dread
                ' If no row matches fixtureRef, no replicate line is written.
                If dread.Read() Then
                    'UserName may not have semicolons in it. EXAMPLE of a valid name is "JOHN JOSEPH"
                    NoReplaceReason = "Does Not Exist"

                    ReasonNoReplaceString = ""
                    DNE = "Yes"


                    InspectionString = InspectionType.Text
                    TargetDB = ""
                    ' "Non Program" anywhere selects the NP table. A "20" only counts when its
                    ' index is above 0, so text that starts with "20" matches neither branch. Mid
                    ' is 1-based and IndexOf is 0-based, so IndexOf+3 takes the two characters
                    ' after "20". For example, "Cohort 2024" gives IndexOf 7 and Mid(...,10,2) =
                    ' "24", so the table is WorkOrderDetailCohort2024.
                    If InspectionString.IndexOf("Non Program") >= 0 Then
                        TargetDB = "WorkOrderDetailNP"
                    ElseIf InspectionString.IndexOf("20") > 0 Then
                        TargetDB = "WorkOrderDetailCohort20" & Mid(InspectionString, (InspectionString.IndexOf("20") + 3), 2)
                    End If

                    Dim ClassCode As String

                    ClassCode = ""

                    ' Applies the same table choice and also derives ClassCode from the same two
                    ' year digits. For example, "Cohort 2024" gives "REPLACED-COHORT2024".
                    If InspectionString.IndexOf("Non Program") >= 0 Then
                        TargetDB = "WorkOrderDetailNP"
                        ClassCode = "REPLACED-NP"
                    ElseIf InspectionString.IndexOf("20") > 0 Then
                        TargetDB = "WorkOrderDetailCohort20" & Mid(InspectionString, (InspectionString.IndexOf("20") + 3), 2)
                        ClassCode = "REPLACED-COHORT20" & Mid(InspectionString, (InspectionString.IndexOf("20") + 3), 2)
                    End If

                    ' Neither pattern matched, so the plain classification is used.
                    If ClassCode = "" Then
                        ClassCode = "REPLACED"
                    End If


                    ' Text that comes from the record or the form is quoted by doubling single
                    ' quotes. DNE, NoReplaceReason and ReasonNoReplaceString are fixed literals
                    ' here. Now() is written as text in the current culture's format.
                    SQLQuery = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, " & _
                    "SampleCollected, Issue, IssueType, IssueNotes, " & _
                    " Decommissioned, consultant, " & _
                    " SampleType, EnteredBy, CLASSIFCATION, sampleDate)" & _
                    "VALUES('" & Replace(CStr(fixtureRef & ""), "'", "''") & "', '" & Replace(CStr(dread("CatalogID") & ""), "'", "''") & "', 'No', 'Yes', " & _
                    "'No', '" & DNE & "', '" & NoReplaceReason & "', '" & ReasonNoReplaceString & "'," & _
                    "'" & Replace(CStr(dread("Decommissioned") & ""), "'", "''") & "', 'Re-Labeling', 'WalkThr', '" & Replace(UserName.Text, "'", "''") & "', " & _
                    "'" & Replace(ClassCode, "'", "''") & "', '" & Now() & "');"

                    ' The statement is only logged with a "SQL," prefix through saveline and is
                    ' never executed in this method.
                    Record = "SQL," & SQLQuery
                    saveline(Record)

                    ' TargetDB is still empty only when neither pattern matched, and then it falls
                    ' back to the 2024 cohort table.
                    If TargetDB = "" Then
                        TargetDB = "WorkOrderDetailCohort2024"
                    End If

                    ' The table name is bracket-escaped by doubling "]". buildingID is the first
                    ' four characters of fixtureRef, so "ABCD-017" matches buildingID "ABCD".
                    SQLQuery = "UPDATE [" & Replace(TargetDB, "]", "]]") & "] SET DECOMMISSIONED = '" & Replace(CStr(dread("Decommissioned") & ""), "'", "''") & "', IssueType = '" & NoReplaceReason & "', dateCompletion = '" & Now() & "', ModifiedBy = '" & Replace(UserName.Text, "'", "''") & "' WHERE buildingID = '" & Replace(Strings.Left(fixtureRef, 4), "'", "''") & "' AND FixtureRef = '" & Replace(CStr(fixtureRef & ""), "'", "''") & "';"
                    Record = "SQL," & SQLQuery
                    saveline(Record)
                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                End If
            End Using
        End Using
    End Sub


    Private Sub OOOReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OOOReason.SelectedIndexChanged
        If inStartup Then
            Exit Sub
        End If
        dirty = True
        SamplesButton.Enabled = False

        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub


    ''' <summary>
    ''' Checking Inaccessible clears the other status boxes and shows InaccessibleReason in place of
    ''' OOOReason. Unchecking it resets and hides InaccessibleReason. Both reasons are reset to "No
    ''' Issue".
    ''' </summary>
    Private Sub Inaccessible_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Inaccessible.CheckStateChanged
        If inStartup Then
            Exit Sub
        End If
        If Inaccessible.Checked Then
            Decommissioned.Checked = False
            DoesNotExist.Checked = False
            OutofOrder.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = True
        Else
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = False
        End If

        dirty = True
        SamplesButton.Enabled = False

        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub InaccessibleReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InaccessibleReason.SelectedIndexChanged
        If inStartup Then
            Exit Sub
        End If
        dirty = True
        SamplesButton.Enabled = False

        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub


    Private Sub ReplacedFromLookup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ReplacedFromLookup.SelectedIndexChanged
        ' Changes made while inReplace is set are ignored, and this check comes before the
        ' inStartup check.
        If inReplace Then
            Exit Sub
        End If
        If inStartup Then
            Exit Sub
        End If
        ' A Replaced-From may go from blank to an outlet or from an outlet to blank, but not from
        ' one outlet straight to another. When that is attempted, the handler leaves ReplacedFrom
        ' and dirty unchanged.
        If ReplacedFrom.Text <> "" And ReplacedFromLookup.Text <> "" Then
            MsgBox("You may not change a 'Replaced-From' directly from one outlet to another." & vbCrLf & "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Clearing the link leaves DoesNotExist as it is, and the user is warned to set it
        ' themselves.
        If ReplacedFromLookup.Text = "" Then
            MsgBox("Warning -- Undoing a Replaced-From status will not change the DNE status of outlet " & ReplacedFrom.Text & vbCrLf & "You must explicitly set this.", MsgBoxStyle.Exclamation)
        End If
        ReplacedFrom.Text = ReplacedFromLookup.Text
        SamplesButton.Enabled = False

        LogOffButton.Text = "Cancel"
        dirty = True
        SamplesButton.Enabled = False
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub
    Private Sub ReplacedByLookup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ReplacedByLookup.SelectedIndexChanged
        If inStartup Then
            Exit Sub
        End If
        ' This follows the same blank-to-value and value-to-blank rule as Replaced-From, but there
        ' is no inReplace guard here.
        If ReplacedBy.Text <> "" And ReplacedByLookup.Text <> "" Then
            MsgBox("You may not change a 'Replaced-By' directly from one outlet to another." & vbCrLf & "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ReplacedBy.Text = ReplacedByLookup.Text
        SamplesButton.Enabled = False

        LogOffButton.Text = "Cancel"
        ' Linking a replacement outlet checks DoesNotExist for this fixture. Clearing the link
        ' leaves DoesNotExist as it is.
        If ReplacedBy.Text <> "" Then
            DoesNotExist.Checked = True
        End If
        dirty = True
        SamplesButton.Enabled = False

        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub iTag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        iTag.TextChanged

    End Sub

End Class
