' Handles the login button: if a new database file has been dropped into My Documents, it moves
' that file into the application folder and runs three read-only FixtureList queries for the
' current building. It then checks the typed user ID and password against the users table. On a
' match, fixActiveBuildings adds any missing ActiveBuildings columns, the user is stored as
' LastUser, and MainForm opens modally with values copied from this form. The queue timer is
' paused until MainForm closes. The buttons are disabled for the whole sequence and re-enabled at
' the end.
Imports System.IO
Imports System.Data.SqlServerCe

Partial Public Class Login
    Inherits System.Windows.Forms.Form

#Region " Login Buttons Pressed " 

    Private Sub LoginButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginButton.Click

        ' Buttons stay off through the file move, queries and any MainForm session, so a second
        ' click cannot start another login until AllButtonsOn runs.
        AllButtonsOff()

        Dim signon As String

        Dim formDialog As MainForm
        Dim Answer As Integer

        Dim AppPath As String
        Dim AppDBPath As String

        Dim foundFile As Boolean = False

        ' The database file in My Documents is an incoming copy; when present it is moved into the
        ' folder named by AppDBPath, replacing what is there.
        AppPath = "\My Documents\DeviceLeadWater.sdf"
        AppDBPath = "\RennoLor\DeviceLeadWater.sdf"

        If File.Exists(AppPath) Then
            foundFile = True
            ' The handler runs on the UI thread, so DoEvents lets the label repaint before the
            ' copy blocks the form.
            ReindexLabel.Visible = True
            Application.DoEvents()

            If File.Exists(AppDBPath) Then
                ' File.Copy without the overwrite flag throws when the target exists, so the old
                ' copy is deleted first.
                File.Delete(AppDBPath)
            End If
            File.Copy(AppPath, AppDBPath)
            ' Removing the source means the move happens once; later logins find no file and skip
            ' this whole block.
            File.Delete(AppPath)
        End If

        If foundFile = True Then
            Dim CurrentBuilding As String
            CurrentBuilding = [Global].Settings.GetString("CurrentBLDG")
            Dim sql As String = "SELECT buildingID, fixtureRef, catalogID FROM FixtureList WHERE " & _
                "buildingID = @buildingID order by fixtureRef;"
            Using db As SQLCEDatabase = New SQLCEDatabase
                Dim Test1 As String
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                ' If() turns a missing setting (Nothing) into an empty string, so the parameter is
                ' never null; an empty value then matches only rows whose buildingID is empty.
                cmd.Parameters.AddWithValue("@buildingID", If(CurrentBuilding, ""))
                ' Use ExecuteReader since we want to use a SqlCeDataReader
                Using reader As SqlCeDataReader = db.ExecuteReader(cmd)
                    ' "buildingID" is read only when a row matches.
                    If reader.Read() Then
                        Test1 = reader("buildingID")
                    End If
                End Using
            End Using

            ' Same query in descending order, so the single row read has the highest fixtureRef
            ' for the building.
            sql = "SELECT buildingID, fixtureRef, catalogID FROM FixtureList WHERE " & _
                "buildingID = @buildingID order by fixtureRef desc;"
            Using db As SQLCEDatabase = New SQLCEDatabase
                Dim Test2 As String
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                cmd.Parameters.AddWithValue("@buildingID", If(CurrentBuilding, ""))
                ' Use ExecuteReader since we want to use a SqlCeDataReader
                Using reader As SqlCeDataReader = db.ExecuteReader(cmd)
                    If reader.Read() Then
                        Test2 = reader("buildingID")
                    End If
                End Using
            End Using

            ' The left outer join keeps fixtures that have no sample rows, with the sample columns
            ' null for them; rows with an empty or NULL FixtureRef fail the <> '' test and are
            ' dropped.
            sql = "SELECT FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, FixtureList.ClosetRoom, FixtureList.FixtureType, " & _
                    "FixtureList.CatalogID, FixtureList.SpaceUseCode, FixtureList.FixtureRef, FixtureList.AssetTag, " & _
                    " SampleInventoryFromField.WELDALIASampleID, SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber" & _
                    " FROM FixtureList LEFT OUTER JOIN SampleInventoryFromField ON FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef " & _
                    " WHERE (FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @buildingID );"
            Using db As SQLCEDatabase = New SQLCEDatabase
                Dim Test4 As String
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
                cmd.Parameters.AddWithValue("@buildingID", If(CurrentBuilding, ""))
                ' Use ExecuteReader since we want to use a SqlCeDataReader
                Using reader As SqlCeDataReader = db.ExecuteReader(cmd)
                    If reader.Read() Then
                        Test4 = reader("buildingID")
                    End If
                End Using
            End Using


        End If

        ' User ID and password are bound as parameters rather than concatenated into the SQL, so
        ' quotes in either box cannot change the statement.
        signon = "select userID from users where userID = @userID AND password = @password;"

        Using db As SQLCEDatabase = New SQLCEDatabase
            Dim cmd As SqlCeCommand = db.GetSqlCommand(signon)
            cmd.Parameters.AddWithValue("@userID", username.Text)
            cmd.Parameters.AddWithValue("@password", password.Text)
            ' Use ExecuteReader since we want to use a SqlCeDataReader
            Using reader As SqlCeDataReader = db.ExecuteReader(cmd)
                ' Any returned row counts as a successful login; the userID value itself is not
                ' read.
                If reader.Read Then
                    ' Style 17 is vbOKOnly plus vbCritical. This only warns: after the user
                    ' dismisses it, login continues.
                    If (Year(Now)) < 2014 Then
                        Answer = MsgBox("Date is set to " & Now & " You must sync the device to set the date before scanning.", 17, "Northgate Field Services")
                    End If

                    ' Runs on every successful login, before MainForm opens; when the columns
                    ' already exist it alters nothing.
                    fixActiveBuildings()
                    [Global].Settings.SetValue("LastUser", username.Text)
                    formDialog = New MainForm()
                    Try
                        ' The timer is paused for the whole modal session and re-enabled only
                        ' after MainForm closes normally.
                        QueueCheckTimer.Enabled = False
                        formDialog.Owner = Me
                        formDialog.Version.Text = version.Text
                        formDialog.UserName.Text = username.Text
                        formDialog.CurrentBldg.Text = CurrentBLDG.Text
                        formDialog.InspectionType.Text = InspectionType.Text
                        ' ShowDialog blocks until MainForm closes; the lines after it reset this
                        ' form for the next user.
                        formDialog.ShowDialog()
                        username.Text = ""
                        password.Text = ""
                        username.Focus()
                        ReindexLabel.Visible = False
                        Application.DoEvents()
                        QueueCheckTimer.Enabled = True

                    Finally
                        ' The Finally disposes the dialog even when setup or ShowDialog throws.
                        If formDialog IsNot Nothing Then
                            formDialog.Dispose()
                        End If
                    End Try
                Else
                    Answer = MsgBox("Username / Password invalid", 17, "Log On")
                End If
            End Using
        End Using

        AllButtonsOn()

    End Sub

    ''' <summary>
    ''' This adds State_Code, zip and BuildingAssetTag to ActiveBuildings when they are missing.
    ''' Each column is probed by looking up its ordinal, because looking up an absent column
    ''' throws. The lookup needs no row, so an empty table is checked too.
    ''' </summary>
    Private Sub fixActiveBuildings()

        Dim sql As String

        ' Each column gets its own connection and fresh SELECT, so every probe sees the schema
        ' left by the previous ALTER TABLE.
        Using db As SQLCEDatabase = New SQLCEDatabase
            sql = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sql)
            Using reader3 As SqlCeDataReader = db.ExecuteReader(cmd)
                ' With no columns in the result, the probe and ALTER TABLE are skipped.
                If reader3.FieldCount > 0 Then
                    Try
                        reader3.GetOrdinal("State_Code")
                    Catch ex As Exception
                        Try
                            Try
                                ' The open reader and its command are released before ALTER TABLE
                                ' runs on the same db object. Errors from this cleanup are
                                ' swallowed so the column add is still attempted.
                                reader3.Close()
                                reader3.Dispose()
                                cmd.Dispose()
                            Catch ex3 As Exception
                            End Try
                            ' nchar(2) is fixed length, so shorter values are space-padded when
                            ' stored.
                            sql = "Alter Table ActiveBuildings ADD State_Code nchar(2);"
                            Dim cmd2 As SqlCeCommand = db.GetSqlCommand(sql)
                            db.ExecuteNonQuery(cmd2)
                        Catch ex2 As Exception
                            ' Style 1 shows OK and Cancel, but the result is ignored; the method
                            ' goes on to the zip check either way.
                            MsgBox("FixActiveBuildings Error 1 " & ex2.Message, 1)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using db As SQLCEDatabase = New SQLCEDatabase
            sql = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim cmd As sqlCeCommand = db.GetSqlCommand(sql)
            Using reader3 As SqlCeDataReader = db.ExecuteReader(cmd)
                If reader3.FieldCount > 0 Then
                    Try
                        reader3.GetOrdinal("zip")
                    Catch ex As Exception
                        Try
                            Try
                                reader3.Close()
                                reader3.Dispose()
                                cmd.Dispose()
                            Catch ex3 As Exception
                            End Try
                            ' Same pattern as State_Code: the column is added only when GetOrdinal
                            ' throws for "zip".
                            sql = "Alter Table ActiveBuildings ADD zip nchar(5);"
                            Dim cmd4 As SqlCeCommand = db.GetSqlCommand(sql)
                            db.ExecuteNonQuery(cmd4)
                        Catch ex2 As Exception
                            MsgBox("FixActiveBuildings Error 2 " & ex2.Message, 1)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using db As SQLCEDatabase = New SQLCEDatabase
            sql = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim cmd As sqlCeCommand = db.GetSqlCommand(sql)
            Using reader3 As SqlCeDataReader = db.ExecuteReader(cmd)
                If reader3.FieldCount > 0 Then
                    Try
                        reader3.GetOrdinal("BuildingAssetTag")
                    Catch ex As Exception
                        Try
                            Try
                                reader3.Close()
                                reader3.Dispose()
                                cmd.Dispose()
                            Catch ex3 As Exception
                            End Try
                            sql = "Alter Table ActiveBuildings ADD BuildingAssetTag nvarchar(10);"
                            Dim cmd4 As SqlCeCommand = db.GetSqlCommand(sql)
                            db.ExecuteNonQuery(cmd4)
                        Catch ex2 As Exception
                            ' After this message the method ends; a failed add is retried on the
                            ' next successful login, because the probe runs again then.
                            MsgBox("FixActiveBuildings Error 3 " & ex2.Message, 1)
                        End Try
                    End Try
                End If
            End Using
        End Using

    End Sub


#End Region

End Class
