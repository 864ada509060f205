' Maintains the status and flush state of one fixture on a flush survey detail form, against a
' local SQL Server Compact database. SetDNE marks a fixture as not existing and queues matching
' SampleInventory and work-order statements through saveline as lines prefixed "SQL,". The status
' and lookup handlers share the form's dirty and inStartup fields: they do nothing during startup,
' and otherwise mark the record dirty, relabel LogOffButton as "Cancel" and recompute the category
' through calculateNewCatID. The clear-flush button resets the stored flush times, re-reads the
' fixture's flags and restores the controls, while Timer1 drives a ten-minute progress bar from
' the BeginFlush time.
Imports System.Data.SqlServerCe

Partial Public Class FlushSurveyDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' fixtureRef has no declared type, so it arrives as Object; appending "" turns a Nothing value
    ''' into an empty string before it is bound as a parameter.
    ''' </summary>
    Private Sub SetDNE(ByVal fixtureRef)
        Dim sql As String
        Dim res As String = ""
        Using dbc As New SQLCEDatabase
            sql = "UPDATE FixtureList SET DoesNotExist = 'Y' WHERE FixtureRef = @fixtureRef;"
            Dim cmd As SqlCeCommand = dbc.GetSqlCommand(sql)
            cmd.Parameters.AddWithValue("@fixtureRef", fixtureRef & "")
            ' Failures of this update are ignored, so the read and the queued statements below
            ' still run even if the local flag was not written.
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End Using
        ' The row is read again so its CatalogID and Decommissioned values can go into the queued
        ' statements; if no row matches, nothing is queued.
        sql = "SELECT * FROM FixtureList  WHERE FixtureRef = @fixtureRef;"
        Using dbc As New SQLCEDatabase
            Dim cmd As SqlCeCommand = dbc.GetSqlCommand(sql)
            cmd.Parameters.AddWithValue("@fixtureRef", fixtureRef & "")
            Dim rdr As SqlCeDataReader = dbc.ExecuteReader(cmd)
            Using rdr
                If (rdr.Read()) Then
                    Dim JUSTIFICATION As String
                    Dim TYPEMISMATCH As String
                    Dim issueFlag As String
                    Dim ISSUETYPE As String
                    JUSTIFICATION = "Does Not Exist"
                    ISSUETYPE = ""
                    issueFlag = "Yes"
                    Dim inspType As String = InspectionType.Text
                    Dim tablename As String = ""
                    ' The work-order table comes from the inspection type text. "Non Program"
                    ' anywhere wins; otherwise the two characters after the first "20" are used.
                    ' For "Cohort 2025", IndexOf gives 7, Mid starts at 1-based position 10 and
                    ' takes "25", giving WorkOrderDetailCohort2025. A "20" at position 0 does not
                    ' match.
                    If inspType.IndexOf("Non Program") >= 0 Then
                        tablename = "WorkOrderDetailNP"
                    ElseIf inspType.IndexOf("20") > 0 Then
                        tablename = "WorkOrderDetailCohort20" + Mid(inspType, inspType.IndexOf("20") + 3, 2)
                    Else
                    End If
                    TYPEMISMATCH = ""
                    ' The same rule also sets TYPEMISMATCH, for example WALKTHROUGH-COHORT2025 or
                    ' WALKTHROUGH-NP, and leaves it empty when neither case matches.
                    If inspType.IndexOf("Non Program") >= 0 Then
                        tablename = "WorkOrderDetailNP"
                        TYPEMISMATCH = "WALKTHROUGH-NP"
                    ElseIf inspType.IndexOf("20") > 0 Then
                        tablename = "WorkOrderDetailCohort20" + Mid(inspType, inspType.IndexOf("20") + 3, 2)
                        TYPEMISMATCH = "WALKTHROUGH-COHORT20" + Mid(inspType, inspType.IndexOf("20") + 3, 2)
                    Else
                    End If
                    ' The insert is not run here; it is built as literal text and written out by
                    ' saveline. Text values from the row and the form go through SqlLiteral, and
                    ' Now() is written in the device's current date format. The column name
                    ' CLASSIFCATION is kept exactly as the table uses it.
                    sql = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)" + "VALUES('" & SqlLiteral(fixtureRef) & "', '" & SqlLiteral(rdr("CatalogID")) & "', 'No', 'Yes', 'No', '" & issueFlag & "', '" & JUSTIFICATION & "', '" & ISSUETYPE & "'," & "'" & SqlLiteral(rdr("Decommissioned")) & "', 'Re-Labeling', 'WalkThr', '" & SqlLiteral(UserName.Text) & "', '" & SqlLiteral(TYPEMISMATCH) & "', '" & Now() & "');"
                    res = "SQL," + sql
                    Call saveline(res)
                    ' Used when the inspection type matched neither rule above.
                    If tablename = "" Then
                        tablename = "WorkOrderDetailCohort2024"
                    End If
                    ' The building ID is taken as the first four characters of the fixture
                    ' reference, the same split used for the FixtureList queries elsewhere on this
                    ' form.
                    sql = "UPDATE " & tablename & " SET DECOMMISSIONED = '" & SqlLiteral(rdr("Decommissioned")) & "', IssueType = '" & JUSTIFICATION & "', dateCompletion = '" & Now() & "', ModifiedBy = '" & SqlLiteral(UserName.Text) & "' WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef, 4)) & "' AND FixtureRef = '" & SqlLiteral(fixtureRef) & "';"
                    res = "SQL," + sql
                    Call saveline(res)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string, and each single quote is
    ''' doubled so the value can sit inside a quoted SQL literal, so O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub OOOReason_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles OOOReason.SelectedIndexChanged
        ' Skips changes made while the form is loading its values, so loading alone does not mark
        ' the record dirty.
        If inStartup Then
            Exit Sub
        End If
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub Inaccessible_CheckStateChanged(sender As System.Object, e As System.EventArgs) Handles Inaccessible.CheckStateChanged
        If inStartup Then
            Exit Sub
        End If
        ' Checking Inaccessible clears the other three status boxes and hides the out-of-order
        ' reason. Either way the inaccessible reason is reset to "No Issue", and it is shown only
        ' while the box is checked.
        If (Inaccessible.Checked) Then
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
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub InaccessibleReason_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles InaccessibleReason.SelectedIndexChanged
        If inStartup Then
            Exit Sub
        End If
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles EndFlush.TextChanged
    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles BeginFlush.TextChanged
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles ClearFlushButton.Click
        Dim ans As Integer
        ' Style 49 is OK/Cancel (1) plus the exclamation icon (48); only OK goes on to clear.
        ans = MsgBox("Cancel Flush - are you sure?", 49)
        If ans = vbOK Then
            'reset can only be done if there is no fixture number issue - 
            If testForUniqueFixtureNumber() = False Then
                dirty = True
                Exit Sub
            End If
            Dim sql As String
            Dim saveSql As String
            Dim res As String = ""
            Using dbc As New SQLCEDatabase
                ' The parameterized statement clears the flush fields in the local database. The
                ' line written to the CSV file is a separate statement that carries the asset tag,
                ' fixture number and modifier.
                sql = "UPDATE FixtureList SET " _
                        & " PreFlushScan = 'N', " _
                        & "PreFlushStartDTG = '', " _
                        & "PreFlushEndDTG = '' " _
                        & "WHERE buildingID = @buildingID AND FixtureRef = @fixtureRef;"
                ' The old times are kept so the text boxes can be restored if the local update
                ' throws.
                Dim oldBeginFlush As String = BeginFlush.Text
                Dim oldEndFlush As String = EndFlush.Text
                EndFlush.Text = ""
                BeginFlush.Text = ""
                ' save to CSV file
                saveSql = "UPDATE FixtureList SET " _
                       & "AssetTag = '" & SqlLiteral(If(AssetTag.Text = "delete", "", AssetTag.Text)) & "', " _
                       & "FixtureNumber = '" & Val(FixtureNumber.Text) & "', " _
                       & "ModifiedBy = '" & SqlLiteral(UserName.Text) & "' " _
                       & "WHERE buildingID = '" & SqlLiteral(Strings.Left(fixtureRef.Text, 4)) _
                       & "' AND FixtureRef = '" & SqlLiteral(fixtureRef.Text) & "';"
                Dim cmd As SqlCeCommand = dbc.GetSqlCommand(sql)
                cmd.Parameters.AddWithValue("@buildingID", Strings.Left(fixtureRef.Text, 4))
                cmd.Parameters.AddWithValue("@fixtureRef", fixtureRef.Text)
                ' saveline runs only after the local update succeeds, so a failed clear leaves
                ' nothing in the file.
                Try
                    cmd.ExecuteNonQuery()
                    ' save the update command line to textfile
                    res = "SQL," + saveSql
                    Call saveline(res)
                Catch ex As Exception
                    MsgBox("Flush time could not be cleared." & vbCrLf & ex.Message, vbCritical)
                    BeginFlush.Text = oldBeginFlush
                    EndFlush.Text = oldEndFlush
                    dirty = True
                    Exit Sub
                End Try
            End Using

            Call barcodeReaderOff()


            Dim DNE As String
            Dim Inacc As String
            Dim OOO As String
            Dim issueText As String
            Dim JUSTIFICATION As String
            Dim ISSUETYPE As String
            '
            ' now check new status for the item
            '
            Dim oooReasonText As String
            Dim INACCREASON As String
            Dim Decommissioned2 As String
            ' Each flag is normalized to "Y" or "N": DBNull, and any value other than "Y" after
            ' trimming, count as "N". When more than one flag is set, the issue is picked in the
            ' order out of order, then does not exist, then inaccessible.
            sql = "SELECT * FROM FixtureList  WHERE buildingID = @buildingID AND FixtureRef = @fixtureRef;"
            Using dbc As New SQLCEDatabase
                Dim cmd As SqlCeCommand = dbc.GetSqlCommand(sql)
                cmd.Parameters.AddWithValue("@buildingID", Strings.Left(fixtureRef.Text, 4))
                cmd.Parameters.AddWithValue("@fixtureRef", fixtureRef.Text)
                Dim rdr As SqlCeDataReader = dbc.ExecuteReader(cmd)
                Using rdr
                    If (rdr.Read()) Then
                        Decommissioned2 = If(IsDBNull(rdr("decommissioned")), "N", If(LTrim(RTrim(rdr("decommissioned"))) = "Y", "Y", "N"))
                        OOO = If(IsDBNull(rdr("OutOfOrder")), "N", If(LTrim(RTrim(rdr("OutOfOrder"))) = "Y", "Y", "N"))
                        DNE = If(IsDBNull(rdr("DoesNotExist")), "N", If(LTrim(RTrim(rdr("DoesNotExist"))) = "Y", "Y", "N"))
                        Inacc = If(IsDBNull(rdr("Inaccessible")), "N", If(LTrim(RTrim(rdr("Inaccessible"))) = "Y", "Y", "N"))
                        INACCREASON = If(IsDBNull(rdr("InaccessibleReason")), "", LTrim(RTrim(rdr("InaccessibleReason"))))
                        oooReasonText = If(IsDBNull(rdr("OOOReason")), "", LTrim(RTrim(rdr("OOOReason"))))
                        JUSTIFICATION = "No"
                        If (OOO = "Y") Then
                            issueText = "Out Of Order"
                            ISSUETYPE = oooReasonText
                            JUSTIFICATION = "Yes"
                        ElseIf (DNE = "Y") Then
                            issueText = "Does Not Exist"
                            ISSUETYPE = ""
                            JUSTIFICATION = "Yes"
                        ElseIf (Inacc = "Y") Then
                            issueText = "Inaccessible"
                            ISSUETYPE = INACCREASON
                            JUSTIFICATION = "Yes"
                        Else
                            issueText = "No Issue"
                            ISSUETYPE = ""
                            JUSTIFICATION = "No"
                        End If
                    End If
                End Using
            End Using
            ' Resets highlights and state as after a save: dirty is False and the record can be
            ' saved again.
            LogOffButton.Text = "Back"
            iTag.BackColor = System.Drawing.Color.White
            NewCatID.BackColor = System.Drawing.Color.White
            Floor.BackColor = System.Drawing.Color.White
            FixtureNumber.BackColor = System.Drawing.Color.White
            FunctionalSpace.BackColor = System.Drawing.Color.White
            ClosetRoom.BackColor = System.Drawing.Color.White
            FixtureType.BackColor = System.Drawing.Color.White
            AssetTag.BackColor = System.Drawing.Color.White
            If (AssetTag.Text = "delete") Then
                AssetTag.Text = ""
            End If
            dirty = False
            AssetTag.Focus()
            SaveButton.Enabled = True

            ' The flush buttons follow the two times. With no start, the button offers Start Flush
            ' and clear is off. With a start but no end, it offers End Flush. With both, only
            ' clear stays enabled.
            If LTrim(RTrim(BeginFlush.Text)) = "" Then
                StartEndFlushButton.Enabled = True
                StartEndFlushButton.Text = "Start Flush"
                ClearFlushButton.Enabled = False
            Else
                If (LTrim(RTrim(EndFlush.Text)) = "") Then
                    StartEndFlushButton.Enabled = True
                    StartEndFlushButton.Text = "End Flush"
                    ClearFlushButton.Enabled = True
                Else
                    StartEndFlushButton.Enabled = False
                    ClearFlushButton.Enabled = True
                End If
            End If

            DoesNotExist.Enabled = True
            Decommissioned.Enabled = True
            OutofOrder.Enabled = True
            Inaccessible.Enabled = True
            NewCatID.Text = ""
        End If
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        '   Update flush progress bar
        '
        If BeginFlush.Text = "" And EndFlush.Text = "" Then
            ProgressBar1.Visible = False
            ' nothing to do
        ElseIf BeginFlush.Text <> "" And EndFlush.Text <> "" Then
            ' nothing to do
            ProgressBar1.Visible = False
        ElseIf BeginFlush.Text <> "" And EndFlush.Text = "" Then
            ' displaying the progress
            ProgressBar1.Visible = True
            ' While a flush is running, the status boxes, save and the issue toggle are locked,
            ' and only clear and log-off stay usable.
            DoesNotExist.Enabled = False
            Decommissioned.Enabled = False
            OutofOrder.Enabled = False
            Inaccessible.Enabled = False
            StartEndFlushButton.Enabled = False
            SaveButton.Enabled = False
            LogOffButton.Enabled = True
            ClearFlushButton.Enabled = True
            IssueToggleButton.Enabled = False
            Issue.Visible = False
            ' are we done - 
            If (ProgressBar1.Value = 600) Then
                StartEndFlushButton.Enabled = True
            Else
                StartEndFlushButton.Enabled = False
            End If
            Dim mins As Integer
            ' The value is in seconds, despite the variable's name. BeginFlush lies in the past,
            ' so the difference is negative and is flipped below. A flush begun 4 minutes ago
            ' gives -240, then 240, and anything beyond 600 is capped at 600.
            mins = DateDiff(DateInterval.Second, Now(), CDate(BeginFlush.Text))
            '  difference in seconds

            ' 10 minutes  = 600 seconds 
            If mins < 0 Then
                mins = -mins
            End If
            If mins > 600 Then
                mins = 600
            End If
            ' Once the bar reaches 600 it is no longer updated, which keeps the End Flush check
            ' above true.
            If (ProgressBar1.Value < 600) Then
                ProgressBar1.Value = mins
            End If
        End If

    End Sub

    Private Sub ReplacedFromLookup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ReplacedFromLookup.SelectedIndexChanged
        If inStartup Then
            Exit Sub
        End If
        ' An existing Replaced-From cannot be switched straight to another outlet. It must be
        ' blanked and saved first, and ReplacedFrom is left unchanged when the change is refused.
        If ReplacedFrom.Text <> "" And ReplacedFromLookup.Text <> "" Then
            'deny the change
            MsgBox("You may not change a 'Replaced-From' directly from one outlet to another." + vbCrLf + "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Blanking the link only warns: the other outlet's does-not-exist status is not touched
        ' here.
        If ReplacedFromLookup.Text = "" Then
            MsgBox("Warning -- Undoing a Replaced-From status will not change the DNE status of outlet " + ReplacedFrom.Text + vbCrLf + "You must explicitly set this.", MsgBoxStyle.Exclamation)
        End If
        ReplacedFrom.Text = ReplacedFromLookup.Text
        ' the user just took an action so treat like a save  - previous to here and not saved - return them to flush survey.
        LogOffButton.Text = "Cancel"
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub ReplacedByLookup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ReplacedByLookup.SelectedIndexChanged
        If inStartup Then
            Exit Sub
        End If
        If ReplacedBy.Text <> "" And ReplacedByLookup.Text <> "" Then
            'deny the change
            MsgBox("You may not change a 'Replaced-By' directly from one outlet to another." + vbCrLf + "You must first remove it (replace with blank) and save the record.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The same refusal applies to Replaced-By. Setting a non-empty value also checks
        ' DoesNotExist on this fixture, while blanking it leaves that box as it was.
        ReplacedBy.Text = ReplacedByLookup.Text

        ' the user just took an action so treat like a save - previous to here and not saved - return them to flush survey.
        LogOffButton.Text = "Cancel"
        If ReplacedBy.Text <> "" Then
            DoesNotExist.Checked = True
        End If
        dirty = True
        LogOffButton.Text = "Cancel"
        calculateNewCatID()
    End Sub

    Private Sub Barcode_Login_OnRead(sender As Object, e As Symbol.Barcode.ReaderData) Handles Barcode_Login.OnRead
        ' Each scan read on the login reader is passed on to myBarcode2_ScanNotify.
        myBarcode2_ScanNotify()
    End Sub
End Class
