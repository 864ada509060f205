' Records a walkthrough result for one fixture on this form. Saving writes the status flags and
' reasons straight into FixtureList through SQLCEDatabase. It then builds SQL text for
' SampleInventory and for a cohort-specific work-order detail table, and passes each statement to
' saveline with a "SQL," prefix instead of running it here. The reason lists and the Inaccessible
' checkbox set statusDirty and refresh the view through setEntryStatus and RefreshList. Every
' handler does nothing while inStartup is set.
Imports System.Data.SqlServerCe

Partial Public Class PostRemediationSampleDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so text can sit inside a '...' SQL literal, for example O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlQuote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        'implicit save converts current check tables to done for inaccessible, ooo, 
        Dim isInaccessible As String
        ' Skips saving while the form is still loading its values.
        If inStartup Then Exit Sub
        ' The checkbox flags are written inline as Y or N, the reasons and keys go in as
        ' parameters, and issue is cleared.
        Dim sqlstring As String = "UPDATE FixtureList SET  Decommissioned = '" & If(Decommissioned.Checked = True, "Y", "N") & "', OutofOrder = '" & If(OutofOrder.Checked = True, "Y", "N") & "', DoesNotExist = '" & If(DoesNotExist.Checked = True, "Y", "N") & "', Inaccessible = '" & If(Inaccessible.Checked = True, "Y", "N") & "', InaccessibleReason = @InaccessibleReason, OOOReason = @OOOReason, issue = '' WHERE buildingID = @buildingID AND FixtureRef = @FixtureRef;"
        Using db As SQLCEDatabase = New SQLCEDatabase
            Dim myCommand As SqlCeCommand = db.GetSqlCommand(sqlstring)
            myCommand.Parameters.AddWithValue("@InaccessibleReason", InaccessibleReason.Text)
            myCommand.Parameters.AddWithValue("@OOOReason", OOOReason.Text)
            ' The building id is the first four characters of the fixture reference, so "ABCD-12"
            ' gives "ABCD".
            myCommand.Parameters.AddWithValue("@buildingID", Microsoft.VisualBasic.Left(fixtureRef.Text, 4))
            myCommand.Parameters.AddWithValue("@FixtureRef", fixtureRef.Text)
            ' An exception from this update is caught and dropped, so the queued statements below
            ' are still produced.
            Try
                Dim rowsaffected As Integer = myCommand.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End Using

        Dim issueType As String
        Dim issueReason As String
        ' Only one issue is reported, checked in the order Out of Order, Does Not Exist,
        ' Inaccessible. Any of the three sets the Issue column to "Yes".
        If OutofOrder.Checked = True Then
            issueType = "Out Of Order"
            issueReason = OOOReason.Text
            isInaccessible = "Yes"
        ElseIf DoesNotExist.Checked = True Then
            issueType = "Does Not Exist"
            issueReason = ""
            isInaccessible = "Yes"
        ElseIf Inaccessible.Checked = True Then
            issueType = "Inaccessible"
            issueReason = InaccessibleReason.Text
            isInaccessible = "Yes"
        Else
            issueType = "No Issue"
            issueReason = ""
            isInaccessible = "No"
        End If

        Dim cohort As String = InspectionType.Text
        Dim detailtable As String = ""
        ' For "Cohort 2023", IndexOf("20") is 7, and Mid from position 10 for 2 characters gives
        ' "23", so the table is WorkOrderDetailCohort2023. A "20" at index 0 does not count,
        ' because the test is > 0.
        If cohort.IndexOf("Non Program") >= 0 Then
            detailtable = "WorkOrderDetailNP"
        ElseIf cohort.IndexOf("20") > 0 Then
            detailtable = "WorkOrderDetailCohort20" & Mid(cohort, cohort.IndexOf("20") + 3, 2)
        End If

        ' Chooses the same table again and also builds the walkthrough classification with the
        ' same two-digit suffix, such as WALKTHROUGH-COHORT2023.
        Dim walktype As String = ""
        If cohort.IndexOf("Non Program") >= 0 Then
            detailtable = "WorkOrderDetailNP"
            walktype = "WALKTHROUGH-NP"
        ElseIf cohort.IndexOf("20") > 0 Then
            detailtable = "WorkOrderDetailCohort20" & Mid(cohort, cohort.IndexOf("20") + 3, 2)
            walktype = "WALKTHROUGH-COHORT20" & Mid(cohort, cohort.IndexOf("20") + 3, 2)
        End If

        'write sql changes to file  : also need text file in order to manually copy/paste to SqlServer
        sqlstring = "insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes, " & _
                    " Decommissioned, consultant, " & _
                    " SampleType, EnteredBy, CLASSIFCATION, sampleDate)" & _
                    "VALUES('" & SqlQuote(fixtureRef.Text) & "', '" & SqlQuote(iTag.Text) & "', 'No', 'Yes', 'No', '" & _
                    isInaccessible & "', '" & issueType & "', '" & SqlQuote(issueReason) & "','" & If(Decommissioned.Checked = True, "Y", "ACTIVE") & "', 'Re-Labeling', 'WalkThr', '" & SqlQuote(UserName.Text) & "', '" & walktype & "', '" & Now & "');"

        'execute sample collection history entry creation
        xmitdatastring = "SQL," & sqlstring
        ' Each statement is kept as text with a "SQL," prefix and handed to saveline. It is not
        ' executed against the local database here.
        saveline(xmitdatastring)

        ' When the inspection type matches neither pattern, WorkOrderDetailCohort2024 is used.
        If detailtable = "" Then
            detailtable = "WorkOrderDetailCohort2024"
        End If

        ' dateCompletion gets Now as text in the current culture's date format.
        sqlstring = "UPDATE " & detailtable & " SET DECOMMISSIONED = '" & If(Decommissioned.Checked = True, "Y", "N") & "', IssueType = '" & issueType & "', dateCompletion = '" & Now() & "', ModifiedBy = '" & SqlQuote(UserName.Text) & "' WHERE buildingID = '" & SqlQuote(Microsoft.VisualBasic.Left(fixtureRef.Text, 4)) & "' AND FixtureRef = '" & SqlQuote(fixtureRef.Text) & "';"

        'execute restore detail   ====================================   RESTORE SECTION     =================================================================================
        xmitdatastring = "SQL," & sqlstring
        saveline(xmitdatastring)

        ' Runs only when the decommissioned box differs from its value at load. Only rows with
        ' Superceded = 'N' are changed.
        If Decommissioned.Checked <> oldDecommissioned Then
            'original sample inventory item possibly has different decommissioned status definition than reported by the detail workorder table selected itag row. 
            ' change to reflect this updated detail response.
            sqlstring = "UPDATE sampleInventory SET  Decommissioned = '" & If(Decommissioned.Checked = True, "Y", "N") & "' WHERE FixtureRef = '" & SqlQuote(fixtureRef.Text) & "' AND Superceded = 'N';"
            xmitdatastring = "SQL," & sqlstring
            saveline(xmitdatastring)
        End If


        ' Runs when either the out-of-order or the does-not-exist box differs from its loaded
        ' value. Here the label is "Out-of-Order", not the "Out Of Order" used above.
        If OutofOrder.Checked <> oldOutOfOrder Or DoesNotExist.Checked <> oldDoesNotExist Then

            'convert sample inventory tags to work order detail

            'convert detail item to work order
            Dim ntype As String = "No Issue"
            If OutofOrder.Checked = True Then
                ntype = "Out-of-Order"
            ElseIf DoesNotExist.Checked = True Then
                ntype = "Does Not Exist"
            End If
            ' Updates only the SampleInventory rows with Superceded = 'N'.
            sqlstring = "UPDATE sampleInventory SET  issueType = '" & ntype & "' WHERE FixtureRef = '" & SqlQuote(fixtureRef.Text) & "' AND Superceded = 'N';"

            'execute the sample inventory item update
            xmitdatastring = "SQL," & sqlstring
            saveline(xmitdatastring)


            ' The same default as before, in case no table pattern matched.
            If detailtable = "" Then
                detailtable = "WorkOrderDetailCohort2024"
            End If

            ' Queues a new detail row carrying the fixture's building, tag, issue type and status.
            sqlstring = "insert into " & detailtable & " " & _
                 "(buildingID, FixtureRef, CatalogID, IssueType, Decommissioned, EnteredBy)" & _
                 "VALUES('" & SqlQuote(Microsoft.VisualBasic.Left(fixtureRef.Text, 4)) & "', '" & SqlQuote(fixtureRef.Text) & "', '" & SqlQuote(iTag.Text) & "', '" & ntype & "', '" & If(Decommissioned.Checked = True, "Y", "N") & "', '" & SqlQuote(UserName.Text) & "');"

            xmitdatastring = "SQL," & sqlstring
            saveline(xmitdatastring)

            ' The update matches on FixtureRef alone, so every detail row for this fixture gets
            ' the same issue type, status and user.
            sqlstring = "update " & detailtable & " SET IssueType = '" & ntype & "', Decommissioned = '" & If(Decommissioned.Checked = True, "Y", "N") & "', EnteredBy = '" & SqlQuote(UserName.Text) & "' WHERE fixtureRef = '" & SqlQuote(fixtureRef.Text) & "';"

            xmitdatastring = "SQL," & sqlstring
            saveline(xmitdatastring)

        End If

        ' Clears the dirty flag before the status display and list are refreshed.
        statusDirty = False
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub ViewDetailButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDetailButton.Click
        lookupOutlet()
    End Sub

    Private Sub InaccessibleReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InaccessibleReason.SelectedIndexChanged
        If inStartup Then Exit Sub

        ' Changing a reason marks the entry unsaved and refreshes the status and list.
        statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub OOOReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OOOReason.SelectedIndexChanged
        If inStartup Then Exit Sub

        statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub Inaccessible_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Inaccessible.CheckStateChanged
        If inStartup Then Exit Sub
        ' Checking Inaccessible clears the other three flags, hides the out-of-order reason, and
        ' shows the inaccessible reason, with both reset to "No Issue". Unchecking it changes none
        ' of these.
        If Inaccessible.Checked Then
            Decommissioned.Checked = False
            DoesNotExist.Checked = False
            OutofOrder.Checked = False
            OOOReason.Text = "No Issue"
            OOOReason.Visible = False
            InaccessibleReason.Text = "No Issue"
            InaccessibleReason.Visible = True
        End If
        statusDirty = True
        setEntryStatus()
        RefreshList()
    End Sub

    Private Sub Barcode_Login_OnRead(ByVal sender As Object, ByVal readerData As Symbol.Barcode.ReaderData) Handles Barcode_Login.OnRead
        ' A scan from the login reader is passed on to myBarcode2_ScanNotify.
        myBarcode2_ScanNotify()
    End Sub

End Class
