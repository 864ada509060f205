' Handles a barcode scan by finding the scanned code in the FixtureList table and, when the
' fixture belongs to the building in CurrentBLDG, selecting it through FixtureGet. Four lookups
' run in fixed order: current CatalogID, OldCatalogID, AssetTag, then a fixtureRef built from the
' ends of the code. The first lookup that returns a row decides the outcome and ends the handler,
' whatever the user answers. iTag holds the scanned text and is set to the matched row's CatalogID
' before each FixtureGet call, and any exception ends in a message box.
Imports System.Data.SqlServerCe

Partial Public Class CohortSurveyEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per scan. Each lookup opens and disposes its own SQLCEDatabase helper, so no
    ''' connection stays open between lookups.
    ''' </summary>
    Private Sub myBarcode2_ScanNotify()
        Try
            Dim stringData As String = Barcode_Login.ReaderData.Text
            Dim readerType As String = CStr(Barcode_Login.ReaderData.Type)
            If IsDBNull(stringData) <> True Then
                ' A scan of only spaces trims to length 0 and is dropped without a message.
                If Len(LTrim(RTrim(stringData))) = 0 Then
                    Exit Sub
                End If

                ' iTag is filled before any query because every lookup below takes its parameter
                ' from iTag.Text.
                iTag.Text = stringData
                Dim Query1 As String = _
                    "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = @CatalogID;"

                ' Init the connection and command objects
                Using SqlCEHelper As New SQLCEDatabase()
                    ' First lookup treats the scan as a current CatalogID. Only the first returned
                    ' row is read.
                    Dim Sq As SqlCeCommand = SqlCEHelper.GetSqlCommand(Query1)
                    Sq.Parameters.AddWithValue("@CatalogID", iTag.Text)
                    Dim dr As SqlCeDataReader = SqlCEHelper.ExecuteReader(Sq)
                    Using dr
                        If dr.Read() Then
                            Dim BuildingName As String = CStr(dr("BuildingID"))
                            BuildingName = UCase(BuildingName)
                            ' Both sides are upper-cased, so a stored "b12" matches a selected
                            ' "B12".
                            If BuildingName <> UCase(CurrentBLDG.Text) Then
                                MsgBox("Wrong Building! You have Building " + CurrentBLDG.Text + " Selected!", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel)
                                Exit Sub
                            Else
                                ' A non-empty assetTag means the fixture is already tagged, so the
                                ' user must confirm before it is selected again.
                                If dr("assetTag") <> "" Then
                                    If MsgBox("This fixture has already beed assigned Tag #" & dr("assetTag") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        FixtureGet()
                                    End If
                                Else
                                    FixtureGet()
                                End If
                            End If
                            ' Leaving here on any match stops the later lookups from running, even
                            ' when the user declined.
                            Exit Sub

                        End If
                    End Using
                End Using


                ' Second lookup treats the scan as a retired CatalogID. A hit always needs
                ' confirmation because the ID has been replaced by the row's CatalogID.
                Dim Query3 As String = _
                    "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = @OldCatalogID;"

                ' Init the connection and command objects
                Using SqlCEHelper As New SQLCEDatabase()
                    Dim Sq As SqlCeCommand = SqlCEHelper.GetSqlCommand(Query3)
                    Sq.Parameters.AddWithValue("@OldCatalogID", iTag.Text)
                    Dim dr As SqlCeDataReader = SqlCEHelper.ExecuteReader(Sq)
                    Using dr
                        If dr.Read() Then
                            Dim BuildingName As String = CStr(dr("BuildingID"))
                            BuildingName = UCase(BuildingName)
                            If BuildingName <> UCase(CurrentBLDG.Text) Then
                                MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " + CurrentBLDG.Text + " Selected!", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel)
                                Exit Sub
                            Else
                                If dr("assetTag") <> "" Then
                                    If MsgBox("This is an Old CatalogID. It has already been re-assigned as " & vbNewLine & dr("CatalogID") & " and assigned AssetTag #" & dr("assetTag") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        ' The old ID in iTag is swapped for the current CatalogID
                                        ' before selection.
                                        iTag.Text = dr("CatalogID")
                                        FixtureGet()
                                    End If
                                Else
                                    If MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & vbNewLine & dr("CatalogID") & " Do you want to select anyway?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        iTag.Text = dr("CatalogID")
                                        FixtureGet()
                                    End If
                                End If
                            End If
                            Exit Sub

                        End If
                    End Using
                End Using


                ' Third lookup treats the scan as an asset tag. A match in the right building is
                ' selected without asking.
                Dim Query2 As String = _
                    "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = @AssetTag;"


                Using SqlCEHelper As New SQLCEDatabase()
                    Dim Sq As SqlCeCommand = SqlCEHelper.GetSqlCommand(Query2)
                    Sq.Parameters.AddWithValue("@AssetTag", iTag.Text)
                    Dim dr As SqlCeDataReader = SqlCEHelper.ExecuteReader(Sq)
                    Using dr
                        If dr.Read() Then
                            Dim BuildingName As String = CStr(dr("BuildingID"))
                            BuildingName = UCase(BuildingName)
                            If BuildingName <> UCase(CurrentBLDG.Text) Then
                                MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " + CurrentBLDG.Text + " Selected!", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel)
                                Exit Sub
                            Else
                                ' The asset tag in iTag is replaced by the fixture's CatalogID
                                ' before FixtureGet is called.
                                iTag.Text = dr("CatalogID")
                                FixtureGet()
                            End If
                            Exit Sub
                        End If
                    End Using
                End Using

                Dim Query As String = _
                    "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = @fixtureRef;"
                Using SqlCEHelper As New SQLCEDatabase()
                    Dim Sq As SqlCeCommand = SqlCEHelper.GetSqlCommand(Query)
                    ' The key is the first 4 characters joined to the last 3, so "ABCD-0001-XYZ"
                    ' gives "ABCDXYZ". Left and Right return the whole string when it is shorter,
                    ' so "AB12" gives "AB12B12".
                    Sq.Parameters.AddWithValue("@fixtureRef", Microsoft.VisualBasic.Left(iTag.Text, 4) & Microsoft.VisualBasic.Right(iTag.Text, 3))
                    Dim dr As SqlCeDataReader = SqlCEHelper.ExecuteReader(Sq)
                    Using dr
                        If dr.Read() Then
                            Dim BuildingName As String = CStr(dr("BuildingID"))
                            BuildingName = UCase(BuildingName)
                            If BuildingName <> UCase(CurrentBLDG.Text) Then
                                MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " + CurrentBLDG.Text + " Selected!", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel)
                                Exit Sub
                            Else
                                ' If the user answers No to the prompt that mentions the tag, the
                                ' ElseIf shows a second prompt without the tag line, and Yes there
                                ' also selects the fixture.
                                If dr("assetTag") <> "" Then
                                    If MsgBox("This is not a known CatalogID for fixture" & dr("CatalogID") & vbNewLine & "This fixture has already beed assigned Tag #" & dr("assetTag") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        iTag.Text = dr("CatalogID")
                                        FixtureGet()
                                    ElseIf MsgBox("This is not a known CatalogID for fixture" & dr("CatalogID") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        iTag.Text = dr("CatalogID")
                                        FixtureGet()
                                    End If
                                Else
                                    If MsgBox("This is not a known CatalogID for fixture" & dr("CatalogID") & vbNewLine & "Do you want to select anyway?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        iTag.Text = dr("CatalogID")
                                        FixtureGet()
                                    End If
                                End If
                            End If
                            Exit Sub
                        End If
                        ' Reached only when all four lookups returned no row.
                        MsgBox("Unknown Barcode -" & vbNewLine & stringData, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel)
                    End Using
                End Using
            End If

        Catch ex As Exception
            ' Database and conversion errors from any lookup end here. The handler reports
            ' ex.Message and does not rethrow.
            MsgBox("Error reading barcode -" & vbNewLine & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
        End Try
    End Sub

End Class
