' Deletes the fixture selected in the sample grid and reacts to the form's filter, list and
' checkbox controls. A delete reads the fixture reference from the grid's current row and picks a
' work-order table from the inspection type text. It then deletes the fixture from FixtureList and
' passes each delete statement to saveline before calling GetCurrentSurvey. Filter and selection
' changes all go to validateButtons. ReplacedFrom and ReplacedBy can't both be checked, and the
' select button and barcode reads hand off to other handlers.
Partial Public Class PostRemediationSampleEntry
    Inherits System.Windows.Forms.Form

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        NewButton.Focus()
        Dim temptext As String = InspectionType.Text
        Dim ltablename As String = ""
        ' Text with "Non Program" wins over a year match. For "Cohort 2023", IndexOf("20") is 7,
        ' so Mid (1-based) reads 2 characters from position 10, giving "23" and
        ' WorkOrderDetailCohort2023. A "20" at index 0 is not matched because the test is > 0.
        If temptext.IndexOf("Non Program") >= 0 Then
            ltablename = "WorkOrderDetailNP"
        ElseIf temptext.IndexOf("20") > 0 Then
            ltablename = "WorkOrderDetailCohort20" & Mid(temptext, temptext.IndexOf("20") + 3, 2)
        End If
        Dim FixtureReference As String
        Dim sqlcmd As String
        Dim cmd As Data.SqlServerCe.SqlCeCommand
        Dim NMEALine As String
        Try
            ' Column 4 of the current grid row holds the fixture reference. Any exception here or
            ' below ends the handler with no message.
            FixtureReference = CStr(SampleDataGrid(SampleDataGrid.CurrentRowIndex, 4))
            Using foo As New SQLCEDatabase()
                If FixtureReference = "" Then
                Else
                    ' Single quotes are doubled so the reference stays inside the quoted SQL
                    ' literal.
                    Dim QuotedReference As String = FixtureReference.Replace("'", "''")
                    sqlcmd = "delete from FixtureList  WHERE fixtureref = '" & QuotedReference & "';"
                    cmd = foo.GetSqlCommand(sqlcmd)
                    cmd.ExecuteNonQuery()
                    ' Each statement is passed to saveline with an "SQL," prefix, in FixtureList,
                    ' sampleinventory, work-order order.
                    NMEALine = "SQL," & sqlcmd
                    saveline(NMEALine)
                    sqlcmd = "delete from sampleinventory  WHERE fixtureref = '" & QuotedReference & "';"
                    NMEALine = "SQL," & sqlcmd
                    saveline(NMEALine)
                    ' With no matching inspection text, the work-order statement falls back to the
                    ' 2024 cohort table.
                    If ltablename = "" Then
                        ltablename = "WorkOrderDetailCohort2024"
                    End If
                    sqlcmd = "delete from " & ltablename & " WHERE fixtureref = '" & QuotedReference & "';"
                    NMEALine = "SQL," & sqlcmd
                    saveline(NMEALine)

                    ' Calls GetCurrentSurvey once all three statements have been handled.
                    GetCurrentSurvey()
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' These filter and list handlers only re-run validateButtons.
    ''' </summary>
    Private Sub SampledOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SampledOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub ViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAll.CheckedChanged
        validateButtons()
    End Sub

    Private Sub UnSampledOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnSampledOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub FixtureNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub ClosestRoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosestRoom.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub OldCatID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OldCatID.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub AssetTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssetTag.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox2_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ReplacedFrom_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplacedFrom.CheckStateChanged
        ' Checking one box unchecks the other. That raises the other's CheckStateChanged, so
        ' validateButtons runs twice.
        If ReplacedFrom.Checked = True Then
            ReplacedBy.Checked = False

        End If
        validateButtons()
    End Sub

    Private Sub ReplacedBy_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplacedBy.CheckStateChanged
        If ReplacedBy.Checked = True Then
            ReplacedFrom.Checked = False
        End If
        validateButtons()
    End Sub

    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        ' The select button reuses the grid double-click handler.
        SurveyDataGrid_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' A completed scan is handed to myBarcode2_ScanNotify.
    ''' </summary>
    Private Sub Barcode_Login_OnRead(ByVal sender As Object, ByVal readerData As Symbol.Barcode.ReaderData) Handles Barcode_Login.OnRead
        myBarcode2_ScanNotify()
    End Sub
End Class
