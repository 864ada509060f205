' Resolves a scanned or typed code to one fixture in a local SQL Server CE database and loads that
' fixture and its two sample records into the form. nextAsset tries four lookups in a fixed order,
' and each hit must match the building in CurrentBLDG. The resolved catalog ID is then passed on
' through NextTag.Text to FixtureGet and SelectFixture. NextTag is shared state: it holds the raw
' scan, then the catalog ID, and it is cleared only after a fixture loads successfully.
' testSampleID checks a sample ID before saving, and the button handlers close the form or clear a
' sample and then refresh the list and the next sample number.
Imports Symbol.Barcode
Imports Symbol.StandardForms
Imports System.Data.SqlServerCe
Imports Rebex.Net
Imports System.Data.OleDb


Partial Public Class PostRemediationSampleDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries the input as an asset tag, then as a catalog ID, then as an old catalog ID, then as a
    ''' fixtureRef key. The first lookup that returns a row decides the outcome and exits, so later
    ''' lookups run only when every earlier one found nothing. Only the first matching row of each
    ''' query is read.
    ''' </summary>
    Private Sub nextAsset(ByVal barcodeData As String)
        Try


            ' This is written first because every query below reads NextTag.Text and FixtureGet
            ' reads it too. If a lookup hits but loads nothing, the raw scan stays in the box.
            NextTag.Text = barcodeData
            Dim sqlStr As String

            'testing entry form for an asset tag entry 
            sqlStr = "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = @tag;"
            Using objSQL As New SQLCEDatabase
                Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
                sqlCmd.Parameters.AddWithValue("@tag", NextTag.Text)
                Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)

                Using sqlReader
                    If sqlReader.Read Then

                        ' If BuildingID is null, it cannot be converted to a String, so the error
                        ' ends up in the outer Catch message.
                        Dim tempBld As String = sqlReader.Item("BuildingID")
                        tempBld = UCase(tempBld)

                        ' Both sides are upper-cased, so "b12" and "B12" count as the same
                        ' building. The answer to the OK/Cancel box is ignored, and either button
                        ' just stops.
                        If UCase(CurrentBLDG.Text) <> tempBld Then
                            MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                            Exit Sub
                        End If
                        ' For an asset-tag hit, NextTag is swapped to the row's CatalogID because
                        ' FixtureGet loads whatever NextTag holds.
                        NextTag.Text = sqlReader.Item("CatalogID")
                        FixtureGet()
                        Exit Sub
                    End If
                End Using
            End Using
            'Testing entry for a catalog ID
            sqlStr = "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = @tag;"
            Using objSQL As New SQLCEDatabase
                Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
                sqlCmd.Parameters.AddWithValue("@tag", NextTag.Text)
                Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)

                Using sqlReader
                    If sqlReader.Read Then


                        Dim tempBld As String = sqlReader.Item("BuildingID")
                        tempBld = UCase(tempBld)

                        If UCase(CurrentBLDG.Text) <> tempBld Then
                            MsgBox("Wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                            Exit Sub
                        End If


                        ' NextTag already holds the catalog ID here. The fixture loads only when
                        ' it has an asset tag; otherwise the sub ends with nothing loaded and no
                        ' message.
                        If sqlReader.Item("assetTag") <> "" Then
                            FixtureGet()
                        End If

                        Exit Sub
                    End If
                End Using
            End Using
            'testing entry for an old catalog id
            sqlStr = "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = @tag;"
            Using objSQL As New SQLCEDatabase
                Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
                sqlCmd.Parameters.AddWithValue("@tag", NextTag.Text)
                Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)

                Using sqlReader
                    If sqlReader.Read Then


                        Dim tempBld As String = sqlReader.Item("BuildingID")
                        tempBld = UCase(tempBld)

                        If UCase(CurrentBLDG.Text) <> tempBld Then
                            MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                            Exit Sub
                        End If

                        ' For an old ID with an asset tag, the user is asked whether to select it
                        ' anyway. If they answer No, a second prompt without the tag is shown. A
                        ' Yes to either prompt swaps in the current CatalogID and loads it. With
                        ' no asset tag, nothing is loaded.
                        If sqlReader.Item("assetTag") <> "" Then
                            If MsgBox("This is an Old CatalogID. It has already been re-assigned as " & Chr(13) & Chr(10) & sqlReader.Item("CatalogID") & "and assigned AssetTag #" & sqlReader.Item("assetTag") & Chr(13) & Chr(10) & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                                NextTag.Text = sqlReader.Item("CatalogID")
                                FixtureGet()

                            ElseIf MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & Chr(13) & Chr(10) & sqlReader.Item("CatalogID") & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                                NextTag.Text = sqlReader.Item("CatalogID")
                                FixtureGet()

                            End If
                        End If
                        Exit Sub
                    End If
                End Using
            End Using
            'testing entry for a partial catalogID
            sqlStr = "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = @fixtureRef;"
            Using objSQL As New SQLCEDatabase
                Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
                ' The key is the first 4 plus the last 3 characters of the input, the same shape
                ' SelectFixture builds. For example, "AB12X789" gives "AB12" & "789" = "AB12789".
                ' Input of 4 characters or fewer repeats characters, so "ABC" gives "ABCABC".
                sqlCmd.Parameters.AddWithValue("@fixtureRef", Microsoft.VisualBasic.Left(NextTag.Text, 4) & Microsoft.VisualBasic.Right(NextTag.Text, 3))
                Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)

                Using sqlReader
                    If sqlReader.Read Then


                        Dim tempBld As String = sqlReader.Item("BuildingID")
                        tempBld = UCase(tempBld)

                        If UCase(CurrentBLDG.Text) <> tempBld Then
                            MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                            Exit Sub
                        End If


                        ' All three branches below ask for confirmation and, on Yes, load the
                        ' fixture's real CatalogID. They differ only in whether the asset tag is
                        ' shown, and the tagged case gets a second prompt after a No.
                        If sqlReader.Item("assetTag") <> "" Then


                            If MsgBox("This is not a known CatalogID for fixture" & sqlReader.Item("CatalogID") & Chr(13) & Chr(10) & _
                            "This fixture has already beed assigned Tag #" & sqlReader.Item("assetTag") & Chr(13) & Chr(10) & _
                                " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then

                                NextTag.Text = sqlReader.Item("CatalogID")
                                FixtureGet()


                            ElseIf MsgBox("This is not a known CatalogID for fixture" & sqlReader.Item("CatalogID") & Chr(13) & Chr(10) & _
                              " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then

                                NextTag.Text = sqlReader.Item("CatalogID")
                                FixtureGet()


                            End If
                        Else


                            If MsgBox("This is not a known CatalogID for fixture" & sqlReader.Item("CatalogID") & Chr(13) & Chr(10) & _
                            "Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then

                                NextTag.Text = sqlReader.Item("CatalogID")
                                FixtureGet()


                            End If
                        End If


                        Exit Sub
                    End If

                    ' This is reached only when all four lookups found no row.
                    MsgBox("Unknown Barcode -" & Chr(13) & Chr(10) & barcodeData, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)

                End Using
            End Using

        Catch ex As Exception
            ' Any database or conversion error in the chain lands here and shows the original
            ' scan, so NextTag may be left holding a partly resolved value.
            MsgBox("Error! Scan could not be processed -" & Chr(13) & Chr(10) & barcodeData & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Callers must have put the catalog ID into NextTag.Text first.
    ''' </summary>
    Private Sub FixtureGet()
        SelectFixture(NextTag.Text)
    End Sub
    ''' <summary>
    ''' Looks up the initial and 30-second samples by the fixtureRef key, then fills the form only
    ''' if a FixtureList row exists for the exact CatalogID. If there is no such row, the sample
    ''' values are thrown away and the form is left as it was.
    ''' </summary>
    Private Sub SelectFixture(ByVal CatalogID As String)
        ' Trims both ends before taking 4 + 3 characters, so "  AB12X789 " becomes "AB12789". The
        ' FixtureList query below uses the untrimmed CatalogID.
        Dim hyphernatedCatalogID = Microsoft.VisualBasic.Left(LTrim(RTrim(CatalogID)), 4) & Microsoft.VisualBasic.Right(LTrim(RTrim(CatalogID)), 3)
        Dim sampleID As String = ""
        Dim sample30SecondID As String = ""

        Dim sampleNumberInitialValue As String = ""
        Dim sampleNumber30SecondValue As String = ""

        Dim sqlStr As String

        ' Only the first 'initial' row is used. If there is none, both values stay "", which
        ' blanks the fields once the fixture is found.
        sqlStr = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @fixtureRef AND SampleType = 'initial';"
        Using objSQL As New SQLCEDatabase
            Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
            sqlCmd.Parameters.AddWithValue("@fixtureRef", hyphernatedCatalogID)
            Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)

            Using sqlReader

                If sqlReader.Read Then
                    sampleID = sqlReader.Item("WELDALIASampleID")
                    ' A null sequence number becomes "", so the text box never receives DBNull.
                    sampleNumberInitialValue = If(IsDBNull(sqlReader.Item("SampleSequenceNumber")), "", sqlReader.Item("SampleSequenceNumber"))
                End If
            End Using
        End Using
        ' Same lookup for the '30 second' sample, with the same first-row and empty-string rules.
        sqlStr = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @fixtureRef AND SampleType = '30 second';"
        Using objSQL As New SQLCEDatabase
            Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
            sqlCmd.Parameters.AddWithValue("@fixtureRef", hyphernatedCatalogID)
            Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)

            Using sqlReader

                If sqlReader.Read Then
                    sample30SecondID = sqlReader.Item("WELDALIASampleID")
                    sampleNumber30SecondValue = If(IsDBNull(sqlReader.Item("SampleSequenceNumber")), "", sqlReader.Item("SampleSequenceNumber"))
                End If
            End Using
        End Using


        sqlStr = "SELECT * from FixtureList WHERE CatalogID = @catalogID;"

        Using objSQL As New SQLCEDatabase
            Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
            sqlCmd.Parameters.AddWithValue("@catalogID", CatalogID)
            Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)

            Using sqlReader
                If sqlReader.Read Then
                    SampleInitial.Text = sampleID
                    Sample30Second.Text = sample30SecondID
                    SampleNumberInitial.Text = sampleNumberInitialValue
                    SampleNumber30Second.Text = sampleNumber30SecondValue

                    Try
                        ' Only an exact "Y" gives "Y"; null or any other value gives "N". Each
                        ' field sits in its own Try, so a missing column or a bad value leaves
                        ' just that control unchanged and the rest still load.
                        NewRecord.Text = If(IsDBNull(sqlReader.Item("newRecord")), "N", If(sqlReader.Item("newRecord") = "Y", "Y", "N"))

                    Catch ex As Exception

                    End Try
                    Try
                        OldCatID.Text = If(IsDBNull(sqlReader.Item("OldCatalogID")), "", sqlReader.Item("OldCatalogID"))
                    Catch ex As Exception
                    End Try
                    Try
                        AssetTag.Text = If(IsDBNull(sqlReader.Item("AssetTag")), "", sqlReader.Item("AssetTag"))
                    Catch ex As Exception
                    End Try
                    Try
                        ' There is no null guard here, so a null fixtureref falls into the empty
                        ' Catch and the previous fixture's value stays in the box.
                        fixtureRef.Text = sqlReader.Item("fixtureref")
                    Catch ex As Exception
                    End Try
                    Try
                        ' A trimmed "Y" checks the box. Null or anything else clears it. The 0 or
                        ' 1 is converted to False or True.
                        Decommissioned.Checked = If(IsDBNull(sqlReader.Item("Decommissioned")), 0, If(Not LTrim(RTrim(sqlReader.Item("Decommissioned"))) = "Y", 0, 1))
                    Catch ex As Exception
                    End Try
                    Try
                        OutofOrder.Checked = If(IsDBNull(sqlReader.Item("OutofOrder")), 0, If(Not LTrim(RTrim(sqlReader.Item("OutofOrder"))) = "Y", 0, 1))
                    Catch ex As Exception
                    End Try
                    Try
                        DoesNotExist.Checked = If(IsDBNull(sqlReader.Item("DoesNotExist")), 0, If(Not LTrim(RTrim(sqlReader.Item("DoesNotExist"))) = "Y", 0, 1))
                    Catch ex As Exception
                    End Try
                    iTag.Text = CatalogID
                    ' As after the detail dialog's reload, the form returns to the clean state,
                    ' which records this fixture's flags as the old ones.
                    Me.statusDirty = False
                    ' This runs after statusDirty is reset, so the entry status reflects the newly
                    ' loaded flags. The list is then refreshed and NextTag is emptied for the next
                    ' scan.
                    setEntryStatus()
                    RefreshList()
                    NextTag.Text = ""
                Else
                    ' On failure NextTag keeps the catalog ID, and none of the form's fields
                    ' change.
                    MsgBox("Error! CatalogID " & CatalogID & " Not Found (Select Fixture)", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                    Exit Sub

                End If

            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Returns False, with a message, when the sample ID is 3 or fewer or 25 or more characters
    ''' long. It also returns False when the ID is already used by a fixture sharing the first 4
    ''' characters of the current fixtureRef, or when the ID equals an existing fixtureRef. The two
    ''' queries run in that order, and the second runs only if the first passed.
    ''' </summary>
    Private Function testSampleID(ByVal sampleID As String) As Boolean
        Dim sqlStr As String

        Dim result As Boolean = True

        If Len(sampleID) < 4 Or Len(sampleID) > 24 Then
            MsgBox(sampleID & " is n a valid sample format. Not Saving.")
            result = False
        Else
            ' Errors are swallowed and result keeps its earlier value, so a failing query counts
            ' as a pass.
            Try
                If result Then
                    ' substring is 1-based in SQL, so positions 1 to 4 match Left(fixtureRef.Text,
                    ' 4). For example, the prefix "AB12" only collides with fixtureRefs starting
                    ' "AB12".
                    sqlStr = "SELECT fixtureRef FROM SampleInventoryFromField WHERE WELDALIASampleID = @sampleID AND substring(fixtureRef,1,4) = @prefix;"
                    Using objSQL As New SQLCEDatabase
                        Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
                        sqlCmd.Parameters.AddWithValue("@sampleID", sampleID)
                        sqlCmd.Parameters.AddWithValue("@prefix", Microsoft.VisualBasic.Left(fixtureRef.Text, 4))
                        Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)
                        Using sqlReader

                            If sqlReader.Read Then
                                MsgBox("Sample  " & sampleID & " is a already assigned to " & sqlReader.Item("fixtureRef") & Chr(13) & Chr(10) & "Not Saving.")
                                result = False

                            Else
                                result = True


                            End If
                        End Using
                    End Using
                End If
            Catch ex As Exception

            End Try
            Try
                If result Then
                    ' Rejects a sample ID that is itself a fixtureRef in the sample table, such as
                    ' a fixture label scanned into the sample field.
                    sqlStr = "SELECT fixtureRef FROM SampleInventoryFromField WHERE fixtureRef = @sampleID;"
                    Using objSQL As New SQLCEDatabase
                        Dim sqlCmd As SqlCeCommand = objSQL.GetSqlCommand(sqlStr)
                        sqlCmd.Parameters.AddWithValue("@sampleID", sampleID)
                        Dim sqlReader As SqlCeDataReader = objSQL.ExecuteReader(sqlCmd)
                        Using sqlReader

                            If sqlReader.Read Then
                                MsgBox("Fixture  " & sqlReader.Item("fixtureRef") & " is a fixture already assigned to " & sqlReader.Item("fixtureRef") & Chr(13) & Chr(10) & "Not Saving.")
                                result = False

                            Else
                                result = True


                            End If
                        End Using
                    End Using
                End If
            Catch ex As Exception

            End Try
        End If

        Return result

    End Function

#Region "Designer Interface"
    ''' <summary>
    ''' The reader is switched off before the form closes. Setting DialogResult closes a form shown
    ''' with ShowDialog and returns OK to the caller.
    ''' </summary>
    Private Sub BackButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackButton.Click

        barcodeReaderOff()
        Me.DialogResult() = DialogResult.OK

    End Sub
    ''' <summary>
    ''' Acts only when the field holds non-blank text. After clearing, the list and the next sample
    ''' number for the current building are recomputed, because freeing a sample can change both.
    ''' </summary>
    Private Sub ClearInitalButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearInitalButton.Click
        If LTrim(RTrim(SampleInitial.Text)) <> "" Then
            clearSampleInitial()

            RefreshList()
            nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

        End If

    End Sub
    ''' <summary>
    ''' Same flow as the initial-sample clear, applied to the 30-second sample.
    ''' </summary>
    Private Sub Clear30SecondButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Clear30SecondButton.Click
        If LTrim(RTrim(Sample30Second.Text)) <> "" Then
            clearSample30Second()
            RefreshList()
            nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

        End If


    End Sub

#End Region
End Class
