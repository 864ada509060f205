' Manages the delete button for the fixture selected in SampleDataGrid, performs that deletion,
' and sends filter and option changes to validateButtons. refreshDeleteButton looks up the
' FixtureList newRecord flag for the current row and lays out the button bar so the delete button
' appears only for rows flagged "Y". DeleteButton_Click removes the row from the local FixtureList
' by fixtureref. It then passes SQL delete statements for three tables to saveLine, and calls
' GetCurrentSurvey afterwards. The two Replaced check boxes stay mutually exclusive.
Imports System
Imports System.Data.SqlServerCe
Imports HandHeldProducts.Embedded
Imports HandHeldProducts.Embedded.SignatureUserControl
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports System.Text.ASCIIEncoding
Imports Symbol
Imports Symbol.Barcode
Imports Symbol.StandardForms
Imports Symbol.Audio


Partial Public Class CohortSampleEntry
    Inherits System.Windows.Forms.Form

#Region "Form Controls"

#End Region

#Region "Form Code"

    ''' <summary>
    ''' Shows or hides DeleteButton for the grid's current row, taking the CatalogID from column 0.
    ''' Only a trimmed newRecord value of "Y" shows it. No matching row, a database error, or a null
    ''' value that fails CStr all leave it hidden.
    ''' </summary>
    Private Sub refreshDeleteButton()
        Dim NewRecord = False
        Dim strTemp As String
        Try
            strTemp = "SELECT newRecord from FixtureList WHERE CatalogID = @CatalogID;"
            Using myDB As New SQLCEDatabase
                Dim cmd1 As SqlCeCommand = myDB.GetSqlCommand(strTemp)
                cmd1.Parameters.AddWithValue("@CatalogID", SampleDataGrid.Item(SampleDataGrid.CurrentRowIndex, 0))
                Dim rdr As SqlCeDataReader = myDB.ExecuteReader(cmd1)
                Using rdr
                    If rdr.Read Then
                        If Trim(CStr(rdr.Item("newRecord"))) = "Y" Then
                            NewRecord = True
                        Else
                            NewRecord = False
                        End If
                    Else
                        NewRecord = False
                    End If
                End Using
            End Using
        Catch ex As Exception
            NewRecord = False
        End Try

        ' Either way the bar spans 480 pixels: four buttons of 120 (0, 120, 240, 360) or five of
        ' 96 (0, 96, 192, 288, 384).
        If NewRecord = False Then
            SelectButton.Width = 120
            SelectButton.Left = 0
            NewButton.Width = 120
            NewButton.Left = 120
            ClearButton.Width = 120
            ClearButton.Left = 240
            LogOffButton.Width = 120
            LogOffButton.Left = 360
            DeleteButton.Visible = False
        Else
            SelectButton.Width = 96
            SelectButton.Left = 0
            NewButton.Width = 96
            NewButton.Left = 96
            ClearButton.Width = 96
            ClearButton.Left = 192
            LogOffButton.Width = 96
            LogOffButton.Left = 288
            DeleteButton.Width = 96
            DeleteButton.Left = 384
            DeleteButton.Visible = True
        End If

    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        NewButton.Focus()

        Dim InspectionTypeValue As String
        InspectionTypeValue = InspectionType.Text
        Dim workOrderDetailstr As String = ""
        ' Chooses the work-order detail table from the inspection type text. Any text containing
        ' "Non Program" uses the NP table.
        If InspectionTypeValue.IndexOf("Non Program") >= 0 Then
            workOrderDetailstr = "WorkOrderDetailNP"
        Else
            ' IndexOf is 0-based and Mid is 1-based, so the +3 takes the two characters right
            ' after "20". For "Cohort 2023", IndexOf gives 7 and Mid(s, 10, 2) gives "23", which
            ' yields WorkOrderDetailCohort2023. A "20" at position 0 is skipped because the test
            ' is > 0. Non-digit characters leave the name empty.
            If InspectionTypeValue.IndexOf("20") > 0 Then
                Dim cohortYear As String = Mid(InspectionTypeValue, InspectionTypeValue.IndexOf("20") + 3, 2)
                If cohortYear.Length = 2 AndAlso Char.IsDigit(cohortYear.Chars(0)) AndAlso Char.IsDigit(cohortYear.Chars(1)) Then
                    workOrderDetailstr = "WorkOrderDetailCohort20" & cohortYear
                End If
            End If
        End If

        Dim fixtureref As String
        Dim strTemp As String
        Try
            ' Column 4 of the current row holds fixtureref. An empty value skips every delete, and
            ' any exception ends the method silently.
            fixtureref = CStr(SampleDataGrid.Item(SampleDataGrid.CurrentRowIndex, 4))
            ' Single quotes are doubled because the logged statements embed fixtureref as a
            ' literal, not as a parameter.
            Dim fixturerefLiteral As String = Replace(fixtureref, "'", "''")
            Using myDB As New SQLCEDatabase

                If fixtureref <> "" Then
                    strTemp = "delete from FixtureList  WHERE fixtureref = @fixtureref;"
                    Dim cmd As SqlCeCommand = myDB.GetSqlCommand(strTemp)
                    cmd.Parameters.AddWithValue("@fixtureref", fixtureref)
                    ' Only this statement runs against the local database. The lines after it are
                    ' passed to saveLine as text prefixed with "SQL,".
                    cmd.ExecuteNonQuery()

                    strTemp = "delete from FixtureList  WHERE fixtureref = '" & fixturerefLiteral & "';"
                    Dim tmpstr As String
                    tmpstr = "SQL," & strTemp
                    saveLine(tmpstr)

                    strTemp = "delete from sampleinventory  WHERE fixtureref = '" & fixturerefLiteral & "';"
                    tmpstr = "SQL," & strTemp
                    saveLine(tmpstr)

                    ' Falls back to the 2024 cohort table when the inspection type yielded no
                    ' table name.
                    If workOrderDetailstr = "" Then
                        workOrderDetailstr = "WorkOrderDetailCohort2024"
                    End If

                    strTemp = "delete from " & workOrderDetailstr & "  WHERE fixtureref = '" & fixturerefLiteral & "';"
                    tmpstr = "SQL," & strTemp
                    saveLine(tmpstr)

                    ' Runs only after a deletion took place.
                    GetCurrentSurvey()
                End If

            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SampledOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SampledOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub ViewAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewAll.CheckedChanged
        validateButtons()
    End Sub

    Private Sub UnSampledOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnSampledOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub FixtureNumber_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixtureNumber.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub ClosestRoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosestRoom.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub OldCatID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OldCatID.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub AssetTag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssetTag.SelectedIndexChanged
        validateButtons()
    End Sub

    Private Sub AllScope_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllScope.CheckedChanged
        validateButtons()
    End Sub

    Private Sub ScopeOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScopeOnly.CheckedChanged
        validateButtons()
    End Sub

    Private Sub OutOfScopeOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutOfScopeOnly.CheckedChanged
        validateButtons()
    End Sub

    ''' <summary>
    ''' Resets the old catalog ID box to its first entry. An exception, such as one from an empty
    ''' list, is ignored.
    ''' </summary>
    Private Sub ClearOldCatIDButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearOldCatIDButton.Click
        Try
            OldCatID.Text = ""
            OldCatID.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clearing ReplacedBy raises its own handler, which sees it unchecked and only revalidates, so
    ''' the two handlers cannot loop.
    ''' </summary>
    Private Sub ReplacedFrom_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedFrom.CheckStateChanged
        If ReplacedFrom.Checked Then
            ReplacedBy.Checked = False
        End If
        validateButtons()
    End Sub

    Private Sub ReplacedBy_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplacedBy.CheckStateChanged
        If ReplacedBy.Checked Then
            ReplacedFrom.Checked = False
        End If
        validateButtons()
    End Sub

    ''' <summary>
    ''' The Select button reuses the grid's double-click handling, so both paths behave the same.
    ''' </summary>
    Private Sub SelectButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        SurveyDataGrid_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' Each barcode read from the login scanner is forwarded to myBarcode2_ScanNotify.
    ''' </summary>
    Private Sub Barcode_Login_OnRead(ByVal sender As Object, ByVal readerData As Symbol.Barcode.ReaderData) Handles Barcode_Login.OnRead
        myBarcode2_ScanNotify()
    End Sub

#End Region

End Class
