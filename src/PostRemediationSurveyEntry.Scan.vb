' Resolves a scanned barcode to a row in FixtureList by trying four lookups in turn: current
' CatalogID, OldCatalogID, AssetTag, then a fixtureRef built from parts of the scan. The first
' lookup that returns a row decides the outcome, and later lookups do not run. A row from another
' building than CurrentBLDG produces a message. A row from the current building puts its CatalogID
' into iTag, sometimes after a Yes confirmation, and then calls FixtureGet. Each lookup opens its
' own SQLCEDatabase and reader inside Using blocks, so both are disposed before the next query
' runs.
Imports System.Data.SqlServerCe
Partial Public Class PostRemediationSurveyEntry
    Inherits System.Windows.Forms.Form

    Private Sub myBarcode2_ScanNotify() Handles Barcode_Login.OnRead
        Try
            Dim ScannedData As String = Barcode_Login.ReaderData.Text
            Dim ScannedCodeType As String = Barcode_Login.ReaderData.Type
            If IsDBNull(ScannedData) Then Exit Sub
            ' Scans that are empty or only spaces are ignored, and iTag keeps its previous text.
            If Len(LTrim(RTrim(ScannedData))) = 0 Then Exit Sub

            ' iTag is filled before the queries because each query takes its parameter from it;
            ' later branches overwrite it with the row's CatalogID before FixtureGet is called.
            iTag.Text = ScannedData
            Dim s As String

            s = "SELECT BuildingID, assetTag from FixtureList WHERE CatalogID = @tag;"
            Using db As New SQLCEDatabase
                Dim cmd As SqlCeCommand = db.GetSqlCommand(s)
                cmd.Parameters.AddWithValue("@tag", iTag.Text)
                Dim dr As SqlCeDataReader = db.ExecuteReader(cmd)
                Using dr
                    ' Only the first matching row is read. When there is no row, control leaves
                    ' both Using blocks and moves on to the next lookup.
                    If dr.Read Then
                        Dim strSearchBLDG As String = dr.Item("BuildingID")
                        strSearchBLDG = UCase(strSearchBLDG)
                        ' Both sides are upper-cased, so the building comparison ignores case; for
                        ' example "b12" matches "B12".
                        If strSearchBLDG = UCase(CurrentBLDG.Text) Then
                            ' A non-empty assetTag means the fixture already carries a tag, so
                            ' selecting it needs a Yes; an empty tag is selected at once.
                            If dr.Item("assetTag") <> "" Then
                                If MsgBox("This fixture has already beed assigned Tag #" & dr.Item("assetTag") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = vbYes Then
                                    FixtureGet()
                                End If
                            Else
                                FixtureGet()
                            End If
                            ' Leaving here skips the remaining lookups whether or not the user
                            ' confirmed, so a CatalogID hit is never retried as an old ID or asset
                            ' tag.
                            Exit Sub
                        Else
                            MsgBox("Wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                            Exit Sub
                        End If
                    End If
                End Using
            End Using

            '*************************************************************
            ' Check for old CatalogID
            s = "SELECT CatalogID, BuildingID, assetTag from FixtureList WHERE OldCatalogID = @tag;"
            Using db As New SQLCEDatabase
                Dim cmd As SqlCeCommand = db.GetSqlCommand(s)
                cmd.Parameters.AddWithValue("@tag", iTag.Text)
                Dim dr As SqlCeDataReader = db.ExecuteReader(cmd)
                Using dr
                    If dr.Read Then
                        Dim strSearchBLDG As String = dr.Item("BuildingID")
                        strSearchBLDG = UCase(strSearchBLDG)
                        If strSearchBLDG = UCase(CurrentBLDG.Text) Then
                            If dr.Item("assetTag") <> "" Then
                                If MsgBox("This is an Old CatalogID. It has already been re-assigned as " & vbNewLine & dr.Item("CatalogID") & " and assigned AssetTag #" & dr.Item("assetTag") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = vbYes Then
                                    ' The scanned value was an outdated ID, so it is replaced by
                                    ' the fixture's current CatalogID before selection.
                                    iTag.Text = dr.Item("CatalogID")
                                    FixtureGet()
                                End If
                            Else
                                If MsgBox("Error - This is an Old CatalogID. It has already been re-assigned as " & vbNewLine & dr.Item("CatalogID") & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = vbYes Then
                                    iTag.Text = dr.Item("CatalogID")
                                    FixtureGet()
                                End If
                            End If
                            ' As with the CatalogID lookup, a match on OldCatalogID ends the
                            ' search even if the user declined.
                            Exit Sub
                        Else
                            MsgBox("Error - This is an Old CatalogID for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                            Exit Sub
                        End If
                    End If
                End Using
            End Using

            '**************************************************************
            ' Check for AssetTag
            s = "SELECT CatalogID, BuildingID from FixtureList WHERE AssetTag = @tag;"
            Using db As New SQLCEDatabase
                Dim cmd As SqlCeCommand = db.GetSqlCommand(s)
                cmd.Parameters.AddWithValue("@tag", iTag.Text)
                Dim dr As SqlCeDataReader = db.ExecuteReader(cmd)
                Using dr
                    If dr.Read Then
                        Dim strSearchBLDG As String = dr.Item("BuildingID")
                        strSearchBLDG = UCase(strSearchBLDG)
                        If strSearchBLDG = UCase(CurrentBLDG.Text) Then
                            ' A match on AssetTag selects the fixture with no confirmation,
                            ' because the tag already identifies the row.
                            iTag.Text = dr.Item("CatalogID")
                            FixtureGet()
                            Exit Sub
                        Else
                            MsgBox("Error - This is an AssetTag for the wrong Building! You have Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                            Exit Sub
                        End If
                    End If
                End Using
            End Using

            '*************************************************************
            ' Check for fixtureRef match
            s = "SELECT BuildingID, assetTag, CatalogID from FixtureList WHERE fixtureRef = @ref;"
            Using db As New SQLCEDatabase
                Dim cmd As SqlCeCommand = db.GetSqlCommand(s)
                ' The reference is the first four characters plus the last three. For example,
                ' "ABCD-1234-XYZ" gives "ABCDXYZ". A scan of two characters such as "AB" gives
                ' "ABAB", because Left and Right return the whole string when it is shorter than
                ' the requested length.
                cmd.Parameters.AddWithValue("@ref", Strings.Left(iTag.Text, 4) + Strings.Right(iTag.Text, 3))
                Dim dr As SqlCeDataReader = db.ExecuteReader(cmd)
                Using dr
                    If dr.Read Then
                        Dim strSearchBLDG As String = dr.Item("BuildingID")
                        strSearchBLDG = UCase(strSearchBLDG)
                        If strSearchBLDG = UCase(CurrentBLDG.Text) Then
                            If dr.Item("assetTag") <> "" Then
                                If MsgBox("This is not a known CatalogID for fixture" & dr.Item("CatalogID") & vbNewLine & "This fixture has already beed assigned Tag #" & dr.Item("assetTag") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = vbYes Then
                                    iTag.Text = dr.Item("CatalogID")
                                    FixtureGet()
                                ElseIf MsgBox("This is not a known CatalogID for fixture" & dr.Item("CatalogID") & vbNewLine & " Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = vbYes Then
                                    iTag.Text = dr.Item("CatalogID")
                                    FixtureGet()
                                End If
                            Else
                                If MsgBox("This is not a known CatalogID for fixture" & dr.Item("CatalogID") & vbNewLine & "Do you want to select anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = vbYes Then
                                    iTag.Text = dr.Item("CatalogID")
                                    FixtureGet()
                                End If
                            End If
                        Else
                            ' Unlike the earlier lookups, this branch has no Exit Sub, but it is
                            ' the last step, so the procedure ends either way.
                            MsgBox("Wrong Building! This is not a known CatalogID and does not belong to the current Building " & CurrentBLDG.Text & " Selected!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                        End If
                    Else
                        ' This message is reached only when none of the four lookups found a row.
                        MsgBox("Unknown Barcode -" & vbNewLine & ScannedData, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical)
                    End If
                End Using
            End Using

        Catch ex As Exception
            ' Any exception from the queries or from FixtureGet is shown to the user and then
            ' swallowed, so the reader stays ready for the next scan.
            MsgBox("Barcode lookup failed -" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
