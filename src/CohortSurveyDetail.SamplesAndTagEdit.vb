' Opens the sample-detail dialog for the fixture on screen, reloads this form from the database
' when the dialog closes, and handles manual edits of the asset tag. SamplesButton_Click builds a
' fixture reference, reads the 'initial' and '30 second' samples from SampleInventoryFromField,
' and finds the fixture row in FixtureList by catalog ID. It fills a CohortSampleDetail form from
' those values, including the number from GetNextSample, and shows it modally. It then rereads
' FixtureList by fixture reference while inStartup is True. Typing in AssetTag locks the fixture
' fields and save buttons until ExecuteManualButton_Click runs executeTagScan and unlocks them.
Imports System.Data.SqlServerCe

Partial Public Class CohortSurveyDetail
    Inherits System.Windows.Forms.Form

    Private Sub SamplesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SamplesButton.Click
        ' The fixture reference is the trimmed building code followed by the last three characters
        ' of the trimmed tag. For example, building "B012" and tag "00123456" give "B012456". A
        ' tag shorter than three characters is used whole.
        Dim sFixtureRef As Object = LTrim(RTrim(CurrentBLDG.Text)) & Strings.Right(LTrim(RTrim(iTag.Text)), 3)

        ' These stay empty when no matching sample row exists, so the dialog then shows blank
        ' sample fields.
        Dim initialSample As String = ""
        Dim initialSampleNumber As String = ""
        Dim oldSample As String = ""
        Dim oldSampleNumber As String = ""

        Dim sSelect As String
        ' Only the first row returned is used. The query has no ORDER BY, so if several rows
        ' match, which one is read is not fixed.
        sSelect = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @fixtureRef AND SampleType = 'initial';"
        'Open Samples database for fixtureRef
        Using db As SQLCEDatabase = New SQLCEDatabase

            Dim com As SqlCeCommand = db.GetSqlCommand(sSelect)
            com.Parameters.AddWithValue("@fixtureRef", sFixtureRef)
            Dim datareader As SqlCeDataReader = db.ExecuteReader(com)
            Using (datareader)

                If datareader.Read Then

                    initialSample = datareader("WELDALIASampleID")
                    ' A NULL sequence number becomes an empty string instead of being assigned as
                    ' DBNull.
                    initialSampleNumber = (If(IsDBNull(datareader("SampleSequenceNumber")), "", datareader("SampleSequenceNumber")))

                End If

            End Using
        End Using

        ' Same lookup as above, for the '30 second' sample of the same fixture reference.
        sSelect = "SELECT WELDALIASampleID, SampleSequenceNumber from SampleInventoryFromField WHERE fixtureRef = @fixtureRef AND SampleType = '30 second';"
        'Open Samples database for fixtureRef
        Using db As SQLCEDatabase = New SQLCEDatabase

            Dim com As SqlCeCommand = db.GetSqlCommand(sSelect)
            com.Parameters.AddWithValue("@fixtureRef", sFixtureRef)
            Dim datareader As SqlCeDataReader = db.ExecuteReader(com)
            Using (datareader)

                If datareader.Read Then

                    oldSample = datareader("WELDALIASampleID")
                    oldSampleNumber = (If(IsDBNull(datareader("SampleSequenceNumber")), "", datareader("SampleSequenceNumber")))

                End If
            End Using
        End Using

        ' This lookup uses the raw catalog ID text, untrimmed, unlike the fixture-reference key
        ' used for the samples and for the reload after the dialog.
        sSelect = "SELECT * from FixtureList WHERE CatalogID = @catalogID;"

        Using db2 As SQLCEDatabase = New SQLCEDatabase


            Dim com As SqlCeCommand = db2.GetSqlCommand(sSelect)
            com.Parameters.AddWithValue("@catalogID", iTag.Text)
            Dim datareader As SqlCeDataReader = db2.ExecuteReader(com)
            Using (datareader)

                If datareader.Read Then

                    Dim form = New CohortSampleDetail

                    Using (form)

                        ' The barcode reader stays off while the dialog is open. It is turned back
                        ' on only on this found-row path, after the reload.
                        barcodeReaderOff()
                        form.Owner = Me
                        form.UserName.Text = UserName.Text
                        form.Version.Text = Version.Text
                        form.CurrentBLDG.Text = CurrentBLDG.Text
                        form.BUILDINGNAME.Text = Me.BUILDINGNAME.Text

                        form.SampleInitial.Text = initialSample
                        form.Sample30Second.Text = oldSample
                        form.SampleNumberInitial.Text = initialSampleNumber
                        form.SampleNumber30Second.Text = oldSampleNumber

                        ' The building text is passed untrimmed. GetNextSample compares it with
                        ' the first four characters of FixtureRef.
                        form.nextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

                        Try
                            ' NewRecord becomes "Y" only when the column is exactly "Y"; NULL or
                            ' any other value gives "N". Each column read has its own Try with an
                            ' empty Catch. A missing column or a failed conversion leaves that
                            ' control unchanged, and the remaining reads still run.
                            form.NewRecord.Text = If(IsDBNull(datareader("newRecord")), "N", If(datareader("newRecord") = "Y", "Y", "N"))
                        Catch ex As System.Exception
                        End Try

                        Try
                            form.OldCatID.Text = datareader("OldCatalogID")
                        Catch ex As System.Exception
                        End Try
                        Try
                            form.AssetTag.Text = datareader("AssetTag")
                        Catch ex As System.Exception
                        End Try
                        Try
                            form.fixtureRef.Text = datareader("fixtureref")
                        Catch ex As System.Exception
                        End Try


                        Try
                            form.InaccessibleReason.Text = datareader("InaccessibleReason")
                        Catch ex As System.Exception
                        End Try
                        Try
                            form.OOOReason.Text = datareader("OOOReason")
                        Catch ex As System.Exception
                        End Try
                        Try
                            ' Each flag is checked only when its trimmed column value equals "Y".
                            ' NULL or any other value leaves it unchecked.
                            form.Decommissioned.Checked = If(IsDBNull(datareader("Decommissioned")), False, If(LTrim(RTrim(datareader("Decommissioned"))) <> "Y", False, True))
                        Catch ex As System.Exception
                        End Try
                        Try
                            form.OutofOrder.Checked = If(IsDBNull(datareader("OutofOrder")), False, If(LTrim(RTrim(datareader("OutofOrder"))) <> "Y", False, True))
                        Catch ex As System.Exception
                        End Try
                        Try
                            form.DoesNotExist.Checked = If(IsDBNull(datareader("DoesNotExist")), False, (If(LTrim(RTrim(datareader("DoesNotExist"))) <> "Y", False, True)))
                        Catch ex As System.Exception
                        End Try
                        Try
                            form.Inaccessible.Checked = If(IsDBNull(datareader("Inaccessible")), False, If(LTrim(RTrim(datareader("Inaccessible"))) <> "Y", False, True))
                        Catch ex As System.Exception
                        End Try

                        form.iTag.Text = Me.iTag.Text

                        form.RefreshList()

                        form.InspectionType.Text = InspectionType.Text

                        ' ShowDialog blocks until the user closes the dialog. Everything after it
                        ' reflects whatever the dialog saved.
                        form.ShowDialog()
                        form.Close()
                        form.Dispose()

                        ' inStartup stays True for the whole reload of this form's controls below
                        ' and is set back to False once the reload ends.
                        inStartup = True
                        ' The reload is keyed by the fixture reference computed before the dialog
                        ' opened, not by catalog ID. The row's CatalogID is then copied back into
                        ' iTag, so iTag shows the stored catalog ID after the dialog.
                        sSelect = "SELECT * from FixtureList WHERE fixtureref = @fixtureRef;"
                        Using db1 As SQLCEDatabase = New SQLCEDatabase
                            Dim com1 As SqlCeCommand = db1.GetSqlCommand(sSelect)
                            com1.Parameters.AddWithValue("@fixtureRef", sFixtureRef)
                            Dim datareader1 As SqlCeDataReader = db1.ExecuteReader(com1)
                            Using (datareader1)
                                If datareader1.Read Then
                                    Try
                                        Me.OldCatID.Text = datareader1("OldCatalogID")
                                    Catch ex As System.Exception

                                    End Try
                                    Try
                                        Me.AssetTag.Text = datareader1("AssetTag")
                                    Catch ex As System.Exception

                                    End Try
                                    Try
                                        Me.Floor.Text = datareader1("floor")
                                    Catch ex As System.Exception

                                    End Try


                                    Try
                                        Me.FunctionalSpace.Text = datareader1("FunctionSpace")
                                    Catch ex As System.Exception

                                    End Try
                                    Try
                                        Me.FixtureNumber.Text = datareader1("FixtureNumber")
                                    Catch ex As System.Exception

                                    End Try
                                    Try
                                        Me.ClosetRoom.Text = datareader1("ClosetRoom")
                                    Catch ex As System.Exception

                                    End Try
                                    Try
                                        Me.FixtureType.Text = datareader1("FixtureType")
                                    Catch ex As System.Exception

                                    End Try
                                    Try
                                        Me.InaccessibleReason.Text = datareader1("InaccessibleReason")
                                    Catch ex As System.Exception
                                    End Try
                                    Try
                                        Me.OOOReason.Text = datareader1("OOOReason")
                                    Catch ex As System.Exception
                                    End Try
                                    Try
                                        Me.Decommissioned.Checked = If(IsDBNull(datareader1("Decommissioned")), False, If(LTrim(RTrim(datareader1("Decommissioned"))) <> "Y", False, True))
                                    Catch ex As System.Exception
                                    End Try

                                    Try
                                        Me.OutofOrder.Checked = If(IsDBNull(datareader1("OutofOrder")), False, If(LTrim(RTrim(datareader1("OutofOrder"))) <> "Y", False, True))
                                        ' The reason box is shown only while its flag is checked.
                                        ' If the read fails, both the checkbox and the visibility
                                        ' keep their previous state.
                                        Me.OOOReason.Visible = Me.OutofOrder.Checked
                                    Catch ex As System.Exception
                                    End Try
                                    Try
                                        Me.Inaccessible.Checked = If(IsDBNull(datareader1("Inaccessible")), False, If(LTrim(RTrim(datareader1("Inaccessible"))) <> "Y", False, True))
                                        ' Same rule as the out-of-order reason: the inaccessible
                                        ' reason is visible only when Inaccessible is checked.
                                        Me.InaccessibleReason.Visible = Me.Inaccessible.Checked
                                    Catch ex As System.Exception
                                    End Try

                                    Try
                                        Me.DoesNotExist.Checked = If(IsDBNull(datareader1("DoesNotExist")), False, (If(LTrim(RTrim(datareader1("DoesNotExist"))) <> "Y", False, True)))
                                    Catch ex As System.Exception
                                    End Try

                                    Try
                                        Me.iTag.Text = datareader1("CatalogID")

                                    Catch ex As System.Exception
                                    End Try
                                End If
                            End Using
                        End Using

                        inStartup = False

                        barcodeReaderOn()
                        ' Leaving here skips the not-found message, so the message is reached only
                        ' when no FixtureList row matched the catalog ID.
                        Exit Sub

                    End Using

                End If

                ' The OK/Cancel answer is not read. Either button just dismisses the message.
                MsgBox("Error! CatalogID " & Me.iTag.Text & " Not Found (Select Fixture)", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Returns one more than the highest sample sequence number recorded for the building, as a
    ''' string. Sample types are not filtered, so all samples in the building share one sequence.
    ''' </summary>
    Private Function GetNextSample(CurrentBLDG As String) As String

        ' The String is initialised from 0, so it holds "0". That value is returned if an
        ' exception is caught below, after the message is shown.
        Dim NextSample As String = 0
        Try
            Using db As SQLCEDatabase = New SQLCEDatabase
                Dim sSelect As String
                ' The building is matched against the first four characters of FixtureRef, the
                ' building prefix that SamplesButton_Click puts at the start of each fixture
                ' reference.
                sSelect = "SELECT max(SampleSequenceNumber) as NextSampleNumber FROM SampleInventoryFromField " & _
                            " WHERE substring(FixtureRef,1,4) = @currentBLDG"

                Dim com As SqlCeCommand = db.GetSqlCommand(sSelect)
                com.Parameters.AddWithValue("@currentBLDG", CurrentBLDG)
                Dim datareader As SqlCeDataReader = db.ExecuteReader(com)
                Using (datareader)

                If datareader.Read Then
                    ' MAX over no rows yields one row holding NULL, which gives 1. A maximum of 41
                    ' gives 42. Val reads only the leading numeric part of the value.
                    NextSample = If(IsDBNull(datareader("NextSampleNumber")), 1, Val(datareader("NextSampleNumber")) + 1)
                Else
                    ' This branch covers a reader that returns no row at all, which also starts
                    ' the sequence at 1.
                    NextSample = 1
                End If
                End Using
            End Using

        Catch ex As Exception
            MsgBox("Error -- Unspecified -- GetNextSample" & vbCrLf & ex.Message)
        End Try

        Return NextSample
    End Function

    Private Sub IssueToggleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueToggleButton.Click
        ' Each click flips the Issue control between shown and hidden.
        Issue.Visible = Not Issue.Visible
    End Sub

    Private Sub ExecuteManualButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteManualButton.Click
        ' Execute Manual Tag Processing
        If LTrim(RTrim(AssetTag.Text)) <> "" Then
            ' When executeTagScan reports failure, the tag box is put back to the text held in
            ' orgTag.
            If Not executeTagScan(AssetTag.Text) Then
                AssetTag.Text = orgTag.Text
            End If
        Else
            ' A blank tag means deletion, but only after the user confirms. Answering No changes
            ' nothing, yet the fields below are still unlocked.
            If MsgBox("Do you want to delete the tag?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
                executeTagScan("delete")
            End If
        End If
        ' Whatever the outcome, this undoes the lock applied in AssetTag_TextChanged by hiding the
        ' button and re-enabling each field it disabled.
        Me.AssetTag.Focus()
        Me.ExecuteManualButton.Visible = False
        Me.Floor.Enabled = True
        Me.FunctionalSpace.Enabled = True
        Me.ClosetRoom.Enabled = True
        Me.OutofOrder.Enabled = True
        Me.Decommissioned.Enabled = True
        Me.DoesNotExist.Enabled = True
        Me.SamplesButton.Enabled = True
        Me.FixtureNumber.Enabled = True
        Me.FixtureType.Enabled = True
    End Sub

    ''' <summary>
    ''' Only edits made while AssetTag has focus lock the form. Text set from code while focus is
    ''' elsewhere, such as the reload in SamplesButton_Click, passes straight through.
    ''' </summary>
    Private Sub AssetTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssetTag.TextChanged
        ' Suspend fixture processing until Execute Manual button is pressed

        If Not AssetTag.Focused Then Exit Sub

        ' The Execute Manual button appears and the fixture fields and Samples button are
        ' disabled. The form stays in this state until ExecuteManualButton_Click re-enables them.
        Me.ExecuteManualButton.Visible = True
        Me.Floor.Enabled = False
        Me.FunctionalSpace.Enabled = False
        Me.ClosetRoom.Enabled = False
        Me.OutofOrder.Enabled = False
        Me.Decommissioned.Enabled = False
        Me.DoesNotExist.Enabled = False
        Me.SamplesButton.Enabled = False
        Me.FixtureNumber.Enabled = False
        Me.FixtureType.Enabled = False
        ' To pass, the tag must be 6 to 9 characters long or blank. Floor must be two characters
        ' and not "00", for example "03". FixtureNumber must be non-empty and nonzero by Val.
        ' Functional space, closet and type must be non-blank after trimming. The form must be
        ' dirty, and CheckForSpecialCharacters must accept NewCatID. The operators are And, not
        ' AndAlso, so every condition is evaluated.
        If ((Len(AssetTag.Text) > 5 And Len(AssetTag.Text) <= 9) Or (LTrim(RTrim(AssetTag.Text)) = "")) And Len(Me.Floor.Text) = 2 And Me.Floor.Text <> "00" And _
                            Len(Me.FixtureNumber.Text) <> 0 And _
                            Val(Me.FixtureNumber.Text) <> 0 And _
                            Len(LTrim(RTrim(Me.FunctionalSpace.Text))) <> 0 And _
                            Len(LTrim(RTrim(Me.ClosetRoom.Text))) <> 0 And _
                            Len(LTrim(RTrim(Me.FixtureType.Text))) <> 0 And dirty And CheckForSpecialCharacters(NewCatID.Text) Then
            Me.SaveCloseButton.Enabled = True

            Me.SaveButton.Enabled = True

        Else

            Me.SaveCloseButton.Enabled = False
            Me.SaveButton.Enabled = False
        End If

        ' These lines run after the If, whatever its outcome, so the handler always ends with both
        ' save buttons disabled.
        Me.SaveCloseButton.Enabled = False
        Me.SaveButton.Enabled = False

    End Sub

End Class
