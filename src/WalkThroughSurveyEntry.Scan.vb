' Handles each barcode read on the walk-through survey form by resolving the scanned text to one
' row of the FixtureList table. Each match is checked against the building in CurrentBLDG before
' anything is chosen. Depending on the match and the row's asset tag, the user may be asked to
' confirm. The scanned text is copied into iTag, and every query reads its parameter from
' iTag.Text. Before FixtureGet is called, iTag.Text is replaced with the row's CatalogID where the
' match was not on CatalogID.
Option Explicit On
Imports System.Data.sqlServerCe
Imports RennoLor.SQLCEDatabase

Partial Public Class WalkThroughSurveyEntry
    Inherits System.Windows.Forms.Form

#Region "Actions - Functional Area"
#Region "SCAN CATALOG BARCODE"
    ''' <summary>
    ''' Tries four lookups in turn: CatalogID, OldCatalogID, AssetTag, then fixtureRef. The first
    ''' lookup that returns a row decides the outcome and ends the sub, so later lookups run only
    ''' when earlier ones find nothing. Any exception ends the scan and shows its message.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify() Handles Barcode_Login.OnRead
        ' Every failure in the lookups below, such as a failed query or a column value that cannot
        ' be converted, lands in the single Catch at the end. The scan then stops with a message.
        Try
            ' Scanned Data
            Dim x As String = Barcode_Login.ReaderData.Text
            Dim xtype As String = Barcode_Login.ReaderData.Type

            ' Database
            Dim mySqlQuery As String
            Dim mySqlCmd As sqlceCommand
            Dim mydReader As sqlceDataReader

            ' A null or blank scan returns before iTag is touched, so the previous selection stays
            ' on screen.
            If IsDBNull(x) Then
                Exit Sub

            ElseIf Len(LTrim(RTrim(x))) = 0 Then
                Exit Sub
            End If

            ' Replace ITag.Text with Data
            iTag.Text = x

            '=====================CHECK STATUS OF BARCODE SCANNED IN FIXTURE LIST &  NOTIFY USER UPON DUPLICATE SCANS.======================================================================================
            ' CHECK FOR CATALOGID
            mySqlQuery = "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = @CatalogID;"

            ' Each lookup opens its own database object inside Using, so it is disposed even when
            ' an Exit Sub below leaves early.
            Using myDatabase As New SQLCEDatabase

                mySqlCmd = myDatabase.GetSqlCommand(mySqlQuery)
                mySqlCmd.Parameters.AddWithValue("@CatalogID", iTag.Text)
                mydReader = myDatabase.ExecuteReader(mySqlCmd)

                ' Wrapping the reader in Using closes it on every exit path, including the Exit
                ' Sub calls inside the If.
                Using mydReader
                    If mydReader.Read Then
                        'Is this Fixture for our currently selected Building?
                        Dim scannedBldg As String = mydReader.Item("BuildingID")
                        scannedBldg = UCase(scannedBldg)

                        ' Both sides are upper-cased, so "b12" matches "B12". Surrounding spaces
                        ' are not trimmed and still cause a mismatch. On a mismatch nothing is
                        ' selected, whichever button the user presses.
                        If scannedBldg <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If

                        'Does this fixture already have an AssetTag Assigned?
                        If mydReader.Item("assetTag") = "" Then
                            FixtureGet()
                        ElseIf MsgBox("This fixture has already beed assigned Tag #" & mydReader.Item("assetTag") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            FixtureGet()
                        End If

                        ' A CatalogID match ends the scan here, whether or not a fixture was
                        ' selected, so the other lookups never run for it.
                        Exit Sub

                    Else
                        'CONTINUE CODE

                    End If

                End Using      'Reader
            End Using          'Database

            '=====================CHECK STATUS OF OLD CATALOG ID IN CATALOG BARCODE =================================================================================== 
            'User Scans and Old CatalogID, check for newer CatalogID
            mySqlQuery = "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = @OldCatalogID;"
            Using myDatabase As New SQLCEDatabase

                mySqlCmd = myDatabase.GetSqlCommand(mySqlQuery)
                mySqlCmd.Parameters.AddWithValue("@OldCatalogID", iTag.Text)
                mydReader = myDatabase.ExecuteReader(mySqlCmd)
                Using mydReader
                    ' A match here means the scan is a superseded code. The row's current
                    ' CatalogID is offered instead of the scanned one.
                    If mydReader.Read Then
                        'Is this Fixture for our currently selected Building?
                        Dim scannedBldg As String = mydReader.Item("BuildingID")
                        scannedBldg = UCase(scannedBldg)

                        If scannedBldg <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If

                        'Does this fixture already have an AssetTag Assigned?
                        If mydReader.Item("assetTag") = "" Then
                            If MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & mydReader.Item("CatalogID") & " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                ' iTag.Text is switched to the newer CatalogID before FixtureGet.
                                ' If the user answers No, iTag keeps the old scanned code and
                                ' nothing is selected.
                                iTag.Text = mydReader.Item("CatalogID")
                                FixtureGet()
                            End If
                        ElseIf MsgBox("This is an Old CatalogID. It has already been re-assigned as " & vbCrLf & mydReader.Item("CatalogID") & " and assigned AssetTag #" & mydReader.Item("assetTag") & vbCrLf & " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            iTag.Text = mydReader.Item("CatalogID")
                            FixtureGet()
                        End If

                        Exit Sub

                    Else
                        'CONTINUE CODE
                    End If
                End Using       'Reader
            End Using           'Database
            '=====================CHECK STATUS OF BARCODE  IN ASSETLABEL BARCODE =======================================================================================
            'Checks AssetTag for CatalogID and suggest CatalogID
            mySqlQuery = "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = @AssetTag;"
            Using myDatabase As New SQLCEDatabase

                mySqlCmd = myDatabase.GetSqlCommand(mySqlQuery)
                mySqlCmd.Parameters.AddWithValue("@AssetTag", iTag.Text)
                mydReader = myDatabase.ExecuteReader(mySqlCmd)
                Using mydReader
                    ' An AssetTag match is taken as already identifying the fixture, so it is
                    ' selected without asking once the building agrees.
                    If mydReader.Read Then
                        'Is this Fixture for our currently selected Building?
                        Dim scannedBldg As String = mydReader.Item("BuildingID")
                        scannedBldg = UCase(scannedBldg)
                        If scannedBldg <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If
                        ' The scanned asset tag in iTag is replaced by the fixture's CatalogID
                        ' before the fixture is selected.
                        iTag.Text = mydReader.Item("CatalogID")
                        FixtureGet()
                        Exit Sub

                    Else
                        'CONTINUE CODE
                    End If
                End Using       'Reader
            End Using           'Database

            '=====================CHECK STATUS OF BARCODE AS FIXTUREREF =================================================================================== 
            mySqlQuery = "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = @FixtureRef;"

            Using myDatabase As New SQLCEDatabase

                mySqlCmd = myDatabase.GetSqlCommand(mySqlQuery)
                ' The key is the first four characters plus the last three. For example,
                ' "ABCD-0123-XYZ" becomes "ABCDXYZ". A seven-character scan maps to itself, and
                ' "AB" becomes "ABAB", because Left and Right return the whole string when it is
                ' shorter.
                mySqlCmd.Parameters.AddWithValue("@FixtureRef", Microsoft.VisualBasic.Left(iTag.Text, 4) & Microsoft.VisualBasic.Right(iTag.Text, 3))
                mydReader = myDatabase.ExecuteReader(mySqlCmd)
                Using mydReader
                    If mydReader.Read Then
                        'Is this Fixture for our currently selected Building?
                        Dim scannedBldg As String = mydReader.Item("BuildingID")
                        scannedBldg = UCase(scannedBldg)

                        If scannedBldg <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                            Exit Sub
                        End If

                        'Does this fixture already have an AssetTag Assigned?
                        If mydReader.Item("assetTag") = "" Then
                            If MsgBox("This is not a known CatalogID for fixture" & mydReader.Item("CatalogID") & vbCrLf &
                                   "Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                ' As with the old-code case, iTag.Text is switched to the row's
                                ' CatalogID only when the user confirms.
                                iTag.Text = mydReader.Item("CatalogID")
                                FixtureGet()
                            End If

                        ElseIf MsgBox("This is not a known CatalogID for fixture" & mydReader.Item("CatalogID") & vbCrLf & "This fixture has already beed assigned Tag #" & mydReader.Item("assetTag") & vbCrLf &
                                      " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            iTag.Text = mydReader.Item("CatalogID")
                            FixtureGet()

                        ElseIf MsgBox("This is not a known CatalogID for fixture" & mydReader.Item("CatalogID") & vbCrLf &
                                      " Do you want to select anyway?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            iTag.Text = mydReader.Item("CatalogID")
                            FixtureGet()
                        End If

                        Exit Sub

                    Else
                        ' This is reached only when all four lookups found no row. It shows the
                        ' raw scanned text x, not iTag.Text.
                        MsgBox("Unknown Barcode -" & vbCrLf & x, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                        Exit Sub
                    End If
                End Using       'Reader
            End Using           'Database

        Catch ex As Exception
            ' Only the exception message is shown. iTag may already hold the scanned text at this
            ' point, but no fixture has been selected by this scan.
            MsgBox("Scan error - " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub 'BARCODE SCAN

#End Region 'BARCODE SCAN

#End Region 'Actions - Functional Area

End Class
