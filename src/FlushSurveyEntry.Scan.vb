' Resolves a scanned barcode to a fixture record by trying up to four FixtureList lookups in a
' fixed order: current CatalogID, OldCatalogID, AssetTag, and finally a fixtureRef built from the
' code's ends. The first lookup that returns a row decides the outcome, and the later ones are
' skipped. A matching row must belong to the building shown in CurrentBLDG. The user may then be
' asked to confirm, iTag.Text is set to the fixture's current CatalogID, and FixtureGet is called.
' Every query reads its parameter from iTag.Text, so that field carries state between the steps.
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.Convert
Imports Rebex
Imports RennoLor.WorkOrder_Functions
Imports RennoLor.FlushSurvey_Objects

Partial Public Class FlushSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the text from Barcode_Login.ReaderData and not from a reader of its own. Any exception
    ''' from the reads, the queries or FixtureGet is caught at the end and shown to the user.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify()
        Try
            Dim Code As String
            Dim [cType] As String
            With Barcode_Login.ReaderData
                Code = .Text
                [cType] = Barcode_Login.ReaderData.Type
            End With
            If IsDBNull(Code) Then Exit Sub
            ' LTrim and RTrim strip only spaces, so a scan of "   " has length 0 and is ignored
            ' before any database work.
            If Len(LTrim(RTrim(Code))) = 0 Then Exit Sub
            With Me
                ' The scanned code is kept in iTag.Text because every later query binds @Tag from
                ' it. Branches that resolve to another CatalogID overwrite it before calling
                ' FixtureGet.
                .iTag.Text = Code
            End With

            Dim sSQL As String
            Dim bSQL As System.Data.SqlServerCe.SqlCeCommand
            Dim dtrSQL As System.Data.SqlServerCe.SqlCeDataReader
            Dim BuildingIDx As String

            ' The first lookup treats the scan as a current CatalogID.
            sSQL = "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = @Tag;"

            Using db As SQLCEDatabase = New SQLCEDatabase()

                bSQL = db.GetSqlCommand(sSQL)
                bSQL.Parameters.AddWithValue("@Tag", Me.iTag.Text)
                dtrSQL = db.ExecuteReader(bSQL)

                Using dtrSQL
                    ' Only the first returned row is examined, and any further matches are
                    ' ignored.
                    If dtrSQL.Read = True Then
                        BuildingIDx = dtrSQL.Item("BuildingID")
                        BuildingIDx = UCase(BuildingIDx)
                        ' Both sides are upper-cased, so "b12" and "B12" count as the same
                        ' building. On a mismatch either button ends the handler without selecting
                        ' anything.
                        If BuildingIDx <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, Nothing)
                            Exit Sub
                        End If
                        If dtrSQL.Item("assetTag") <> "" Then
                            Dim MessageAsset As MsgBoxResult = MsgBox("This fixture has already beed assigned Tag #" & dtrSQL.Item("assetTag") & (Chr(13) & Chr(10)) & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Nothing)
                            If MessageAsset = MsgBoxResult.Yes Then
                                ' iTag.Text already equals the CatalogID here, so FixtureGet runs
                                ' on the scanned value unchanged.
                                FixtureGet()
                            End If
                        Else
                            FixtureGet()
                        End If
                        ' Exits whether or not the user confirmed, so a declined match never falls
                        ' through to the older-code lookups.
                        Exit Sub
                    End If
                End Using
            End Using

            'Lookup Old barcodes
            sSQL = "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = @Tag;"

            ' The second lookup handles retired barcodes that match OldCatalogID and reports the
            ' CatalogID they now map to.
            Using dbOld As SQLCEDatabase = New SQLCEDatabase()

                bSQL = dbOld.GetSqlCommand(sSQL)
                bSQL.Parameters.AddWithValue("@Tag", Me.iTag.Text)
                dtrSQL = dbOld.ExecuteReader(bSQL)

                Using dtrSQL
                    If dtrSQL.Read = True Then
                        BuildingIDx = dtrSQL.Item("BuildingID")
                        BuildingIDx = UCase(BuildingIDx)
                        If BuildingIDx <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, Nothing)
                            Exit Sub
                        End If
                        If dtrSQL.Item("assetTag") <> "" Then
                            Dim MessageAsset As MsgBoxResult = MsgBox("This is an Old CatalogID. It has already been re-assigned as " & (Chr(13) & Chr(10)) & dtrSQL.Item("CatalogID") & " and assigned AssetTag #" & dtrSQL.Item("assetTag") & (Chr(13) & Chr(10)) & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Nothing)
                            If MessageAsset = MsgBoxResult.Yes Then
                                ' The scanned old code is replaced with the current CatalogID, so
                                ' FixtureGet works on the fixture's present identity.
                                Me.iTag.Text = CType(dtrSQL.Item("CatalogID"), String)
                                FixtureGet()
                            End If
                        Else
                            ' Unlike a current CatalogID, an old code needs confirmation even when
                            ' no asset tag is assigned.
                            Dim MessageAsset As MsgBoxResult = MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & (Chr(13) & Chr(10)) & dtrSQL.Item("CatalogID") & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Nothing)
                            If MessageAsset = MsgBoxResult.Yes Then
                                Me.iTag.Text = CType(dtrSQL.Item("CatalogID"), String)
                                FixtureGet()
                            End If
                        End If
                        Exit Sub
                    End If
                End Using
            End Using

            'Test to see if assetTag was scanned
            sSQL = "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = @Tag;"

            ' The third lookup treats the scan as an asset tag. Once the building matches,
            ' selection needs no prompt.
            Using dbAT = New SQLCEDatabase()

                bSQL = dbAT.GetSqlCommand(sSQL)
                bSQL.Parameters.AddWithValue("@Tag", Me.iTag.Text)
                dtrSQL = dbAT.ExecuteReader(bSQL)

                Using dtrSQL
                    If dtrSQL.Read = True Then
                        BuildingIDx = dtrSQL.Item("BuildingID")
                        BuildingIDx = UCase(BuildingIDx)
                        If BuildingIDx <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, Nothing)
                            Exit Sub
                        End If
                        ' The asset tag in iTag.Text is swapped for the fixture's CatalogID before
                        ' FixtureGet is called.
                        Me.iTag.Text = CType(dtrSQL.Item("CatalogID"), String)
                        FixtureGet()
                        Exit Sub
                    End If
                End Using
            End Using

            'Test to see if a key part of the CatalogID was input (Node and Node Count)
            sSQL = "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = @Ref;"

            ' The last fallback compares a reduced form of the scan with fixtureRef.
            Using dbNotFound = New SQLCEDatabase()

                bSQL = dbNotFound.GetSqlCommand(sSQL)
                ' The key joins the first 4 and last 3 characters: "ABCD-XYZ-123" gives "ABCD123".
                ' Left and Right return the whole string when it is shorter, so "AB" gives "ABAB".
                bSQL.Parameters.AddWithValue("@Ref", Strings.Left(Me.iTag.Text, 4) & Strings.Right(Me.iTag.Text, 3))
                dtrSQL = dbNotFound.ExecuteReader(bSQL)

                Using dtrSQL
                    If dtrSQL.Read = True Then
                        BuildingIDx = dtrSQL.Item("BuildingID")
                        BuildingIDx = UCase(BuildingIDx)
                        If BuildingIDx <> UCase(CurrentBLDG.Text) Then
                            MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, Nothing)
                            Exit Sub
                        End If
                        If dtrSQL.Item("assetTag") <> "" Then
                            Dim MessageAsset As MsgBoxResult = MsgBox("This is not a known CatalogID for fixture" & dtrSQL.Item("CatalogID") & (Chr(13) & Chr(10)) & "This fixture has already beed assigned Tag #" & dtrSQL.Item("assetTag") & (Chr(13) & Chr(10)) & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Nothing)
                            If MessageAsset = MsgBoxResult.Yes Then
                                Me.iTag.Text = CType(dtrSQL.Item("CatalogID"), String)
                                FixtureGet()
                            Else
                                ' If the user declines the tagged-fixture prompt, a second prompt
                                ' without the tag details follows, and Yes there still selects the
                                ' fixture.
                                MessageAsset = MsgBox("This is not a known CatalogID for fixture" & dtrSQL.Item("CatalogID") & (Chr(13) & Chr(10)) & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Nothing)
                                If MessageAsset = MsgBoxResult.Yes Then
                                    Me.iTag.Text = CType(dtrSQL.Item("CatalogID"), String)
                                    FixtureGet()
                                End If
                            End If
                        Else
                            Dim MessageAsset As MsgBoxResult = MsgBox("This is not a known CatalogID for fixture" & dtrSQL.Item("CatalogID") & (Chr(13) & Chr(10)) & "Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Nothing)
                            If MessageAsset = MsgBoxResult.Yes Then
                                Me.iTag.Text = CType(dtrSQL.Item("CatalogID"), String)
                                FixtureGet()
                            End If
                        End If
                        Exit Sub
                    Else
                        ' Reached only when none of the four lookups returned a row. The raw
                        ' scanned code is shown rather than iTag.Text.
                        MsgBox("Unknown Barcode -" & (Chr(13) & Chr(10)) & Code, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, Nothing)
                        Exit Sub
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' The message is shown and the exception is swallowed, so the form stays open and the
            ' next scan is handled normally.
            MsgBox("Error - " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Nothing)
        End Try

    End Sub

End Class
