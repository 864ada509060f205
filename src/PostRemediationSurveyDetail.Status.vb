' Handles the status controls of a fixture survey form and the marking of an outlet as
' does-not-exist. Each change handler returns early while inStartup is set. Otherwise it marks the
' form dirty, disables SamplesButton, relabels LogOffButton to "Cancel" and calls
' calculateNewCatID. SetDNE updates FixtureList directly, then builds an insert and an update as
' literal SQL and passes each, prefixed with "SQL,", to saveline.
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports Symbol.Barcode
Imports System
Partial Public Class PostRemediationSurveyDetail
  Inherits System.Windows.Forms.Form


  ''' <summary>
  ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. O'Neil becomes
  ''' O''Neil; Convert.ToString turns Nothing into an empty string.
  ''' </summary>
  Private Function SqlText(ByVal value As Object) As String
    Return Convert.ToString(value).Replace("'", "''")
  End Function


  Private Sub SetDNE(ByVal fixtureRef)

    Dim sqlQuery As String
    Dim cleanupsql As String = ""

    Using _DB As New SQLCEDatabase
      sqlQuery = "UPDATE FixtureList SET DoesNotExist = 'Y' WHERE FixtureRef = @FixtureRef;"
      Dim _command As SqlCeCommand = _DB.GetSqlCommand(sqlQuery)
      ' Any failure of this update is swallowed, so the read and the logged statements below still
      ' run.
      Try
        _command.Parameters.AddWithValue("@FixtureRef", Convert.ToString(fixtureRef))
        _command.ExecuteNonQuery()
      Catch mye As Exception

      End Try
    End Using

    ' Re-reads the fixture row to copy its CatalogID and Decommissioned values; if no row matches,
    ' nothing is logged.
    sqlQuery = "SELECT * FROM FixtureList  WHERE FixtureRef = @FixtureRef;"
    Using _DB As New SQLCEDatabase

      Dim _command As SqlCeCommand = _DB.GetSqlCommand(sqlQuery)
      _command.Parameters.AddWithValue("@FixtureRef", Convert.ToString(fixtureRef))
      Dim rdr As SqlCeDataReader = _DB.ExecuteReader(_command)

      Using rdr
        If rdr.Read Then
          Dim classification As String = "Does Not Exist"
          Dim issueType As String = ""
          Dim decom As String = "Yes"
          Dim cohortNo = InspectionType.Text
          Dim tableName As String = ""
          If cohortNo.IndexOf("Non Program") >= 0 Then
            tableName = "WorkOrderDetailNP"
          ElseIf cohortNo.IndexOf("20") > 0 Then
            tableName = "WorkOrderDetailCohort20" & Mid(cohortNo, cohortNo.IndexOf("20") + 3, 2)
          End If
          Dim surveyType As String = ""
          ' The table and survey type come from InspectionType. For "Cohort 2023", IndexOf("20")
          ' is 7, so Mid (1-based) starts at 10 and takes "23", giving WorkOrderDetailCohort2023
          ' and WALKTHROUGH-COHORT2023. The > 0 test means "20" at the very start does not match.
          If cohortNo.IndexOf("Non Program") >= 0 Then
            tableName = "WorkOrderDetailNP"
            surveyType = "WALKTHROUGH-NP"
          ElseIf cohortNo.IndexOf("20") > 0 Then
            tableName = "WorkOrderDetailCohort20" & Mid(cohortNo, cohortNo.IndexOf("20") + 3, 2)
            surveyType = "WALKTHROUGH-COHORT20" & Mid(cohortNo, cohortNo.IndexOf("20") + 3, 2)
          End If
          ' Neither pattern matched, so the survey type falls back to REPLACED.
          If surveyType = "" Then
            surveyType = "REPLACED"
          End If
          ' Values are positional. decom fills Issue, classification fills IssueType and the empty
          ' issueType fills IssueNotes. surveyType goes into the CLASSIFCATION column.
          sqlQuery = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes, " & _
          " Decommissioned, consultant, " & _
                        " SampleType, EnteredBy, CLASSIFCATION, sampleDate)" & _
                        "VALUES('" & SqlText(fixtureRef) & "', '" & SqlText(rdr("CatalogID")) & "', 'No', 'Yes', 'No', '" & decom & "', '" & classification & "', '" & issueType & "'," & _
                                         "'" & SqlText(rdr("Decommissioned")) & "', 'Re-Labeling', 'WalkThr', '" & SqlText(UserName.Text) & "', '" & surveyType & "', '" & Now & "');"
          Dim wholeQuery As String = "SQL," & sqlQuery
          saveline(wholeQuery)

          ' With no matching pattern the update targets the 2024 cohort table.
          If tableName = "" Then
            tableName = "WorkOrderDetailCohort2024"
          End If
          ' buildingID is the first four characters of fixtureRef, e.g. "A123-05" gives "A123".
          sqlQuery = "UPDATE " & tableName & " SET DECOMMISSIONED = '" & SqlText(rdr("Decommissioned")) & "', IssueType = '" & classification & _
                     "', dateCompletion = '" & Now & "', ModifiedBy = '" & SqlText(UserName.Text) & "' WHERE buildingID = '" & SqlText(Strings.Left(fixtureRef, 4)) & _
                     "' AND FixtureRef = '" & SqlText(fixtureRef) & "';"
          wholeQuery = "SQL," & sqlQuery
          saveline(wholeQuery)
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
    'Id 910 -- CalculateNewCatID call added
    calculateNewCatID()
  End Sub


  ''' <summary>
  ''' Checking Inaccessible clears the other three statuses, hides OOOReason and shows
  ''' InaccessibleReason. Unchecking hides InaccessibleReason again. Both paths reset the reason
  ''' text to "No Issue".
  ''' </summary>
  Private Sub Inaccessible_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Inaccessible.CheckStateChanged
    If inStartup Then
      Exit Sub
    End If
    If Inaccessible.Checked = True Then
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

  Private Sub ReplacedFromLookup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplacedFromLookup.SelectedIndexChanged

    ' inReplace is checked before inStartup, so either flag suppresses the handler.
    If inReplace Then
      Exit Sub
    End If


    If inStartup Then
      Exit Sub
    End If

    ' Moving straight from one outlet to another is refused and leaves ReplacedFrom unchanged; the
    ' user must clear it and save first.
    If (Not ReplacedFrom.Text = "") And (Not ReplacedFromLookup.Text = "") Then
      MsgBox("You may not change a 'Replaced-From' directly from one outlet to another." & vbCrLf & _
             "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
      Exit Sub
    End If

    ' Clearing ReplacedFrom is allowed but only warns; the old outlet's DNE flag stays as it was.
    If ReplacedFromLookup.Text = "" Then
      MsgBox("Warning -- Undoing a Replaced-From status will not change the DNE status of outlet " & ReplacedFrom.Text & vbCrLf & _
             "You must explicitly set this.", MsgBoxStyle.Exclamation)
    End If

    ReplacedFrom.Text = ReplacedFromLookup.Text
    SamplesButton.Enabled = False
    LogOffButton.Text = "Cancel"
    dirty = True
    SamplesButton.Enabled = False
    LogOffButton.Text = "Cancel"
    calculateNewCatID()

  End Sub


  Private Sub ReplacedByLookup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplacedByLookup.SelectedIndexChanged

    If inStartup Then
      Exit Sub
    End If

    ' Same rule as ReplacedFrom: a non-blank value can only be cleared, not swapped for another
    ' outlet.
    If (Not ReplacedBy.Text = "") And (Not ReplacedByLookup.Text = "") Then
      MsgBox("You may not change a 'Replaced-By' directly from one outlet to another." & vbCrLf & _
             "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
      Exit Sub
    End If


    ReplacedBy.Text = ReplacedByLookup.Text
    SamplesButton.Enabled = False
    LogOffButton.Text = "Cancel"
    ' A non-blank Replaced-By ticks DoesNotExist, since this outlet has been replaced. Clearing it
    ' does not untick the box.
    If Not ReplacedBy.Text = "" Then
      DoesNotExist.Checked = True
    End If
    dirty = True
    SamplesButton.Enabled = False
    LogOffButton.Text = "Cancel"
    calculateNewCatID()
  End Sub

  Private Sub iTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iTag.TextChanged

  End Sub


End Class
