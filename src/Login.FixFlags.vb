' Brings the local SQL CE database schema up to date and keeps the taskbar window hidden while the
' login form is active. Each fixtureList method opens its own connection, reads the first row of
' fixtureList and looks up one column by name. A failed lookup is taken to mean the column is
' missing, so the reader and command are released and an ALTER TABLE adds it. The radio-semaphore
' method works on the backup database: it creates the table if needed, adds its request columns
' and resets it to one row of 'N' flags. The Activated and Deactivate handlers hide and restore
' the taskbar as a pair.
Imports System.Data.SqlServerCe
Imports Symbol.Barcode
Imports System.Runtime.InteropServices
Imports Rebex.Net
Imports RennoLor.ModNetwork
Imports RennoLor.ModVB
Imports RennoLor.ModDebug
Partial Public Class Login
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds the single-character NewRecord column to fixtureList when reading it by name fails. The
    ''' check needs at least one row: on an empty table Read returns False and nothing is checked or
    ''' added.
    ''' </summary>
    Private Sub FixNewRecord()
        Using db As SQLCEDatabase = New SQLCEDatabase
            Dim SqlString As String = "SELECT top (1) * FROM  fixtureList;"
            Dim cmd1 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
            Dim reader As SqlCeDataReader = db.ExecuteReader(cmd1)
            Using reader
                If reader.Read Then
                    Try
                        ' The IsDBNull result is not used. All that matters is whether indexing
                        ' the reader by this name throws, since a data reader raises an exception
                        ' for an unknown column name.
                        If IsDBNull(reader("NewRecord")) Then
                        End If
                    Catch ex As Exception
                        ' The reader and command are released before the ALTER so no open reader
                        ' on fixtureList remains while its schema changes. Failures here are
                        ' ignored so the ALTER is still attempted.
                        Try
                            reader.Close()
                            Reader.Dispose()
                            cmd1.Dispose()
                        Catch ex1 As Exception
                        End Try
                        Try
                            ' The ALTER runs on the same db connection that opened the reader,
                            ' still inside its Using block.
                            SqlString = "Alter Table fixtureList ADD NewRecord nchar(1);"
                            Dim cmd3 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
                            db.ExecuteNonQuery(cmd3)
                        Catch ex1 As Exception
                            ' Shown when the column cannot be added. The OK or Cancel choice is
                            ' not read, so the method ends either way.
                            MsgBox("FixNewRecord Error 1 " & ex1.Message, MsgBoxStyle.OkCancel)
                        End Try

                    End Try

                End If
            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Same check-and-add pattern as FixNewRecord, for a four-character Decommissioned column.
    ''' </summary>
    Private Sub FixFixtureListDecommissioned()
        Using db As SQLCEDatabase = New SQLCEDatabase
            Dim SqlString As String = "SELECT top (1) * FROM  fixtureList;"
            Dim cmd1 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
            Dim reader As SqlCeDataReader = db.ExecuteReader(cmd1)
            Using reader
                If reader.Read Then
                    Try
                        If IsDBNull(reader("Decommissioned")) Then
                        End If
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            cmd1.Dispose()
                        Catch ex2 As Exception
                        End Try
                        Try
                            SqlString = "Alter Table fixtureList ADD Decommissioned nchar(4);"
                            Dim cmd3 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
                            db.ExecuteNonQuery(cmd3)
                        Catch ex1 As Exception
                            MsgBox("FixFixtureListDecommissioned Error 1 " & ex1.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Same check-and-add pattern, adding a four-character column named DoesNotExist to
    ''' fixtureList.
    ''' </summary>
    Private Sub FixFixtureListDoesNotExist()
        Using db As SQLCEDatabase = New SQLCEDatabase
            Dim SqlString As String = "SELECT top (1) * FROM  fixtureList;"
            Dim cmd1 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
            Dim reader As SqlCeDataReader = db.ExecuteReader(cmd1)
            Using reader
                If reader.Read Then
                    Try
                        If IsDBNull(reader("DoesNotExist")) Then
                        End If
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            cmd1.Dispose()
                        Catch ex2 As Exception
                        End Try
                        Try
                            SqlString = "Alter Table fixtureList ADD DoesNotExist nchar(4);"
                            Dim cmd3 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
                            db.ExecuteNonQuery(cmd3)
                        Catch ex1 As Exception
                            MsgBox("FixFixtureListDoesNotExist Error 1 " & ex1.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Runs the check-and-add pattern twice, each time with its own connection and reader: first
    ''' for a four-character OutOfOrder column, then for a 25-character issue column. The second
    ''' check runs even if the first ALTER failed.
    ''' </summary>
    Private Sub FixFixtureListOutOfOrder()
        Using db As SQLCEDatabase = New SQLCEDatabase
            Dim SqlString As String = "SELECT top (1) * FROM  fixtureList;"
            Dim cmd1 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
            Dim reader As SqlCeDataReader = db.ExecuteReader(cmd1)
            Using reader
                If reader.Read Then
                    Try
                        If IsDBNull(reader("OutOfOrder")) Then
                        End If
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            cmd1.Dispose()
                        Catch ex2 As Exception
                        End Try
                        Try
                            SqlString = "Alter Table fixtureList ADD OutOfOrder nchar(4);"
                            Dim cmd3 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
                            db.ExecuteNonQuery(cmd3)
                        Catch ex1 As Exception
                            MsgBox("FixFixtureListOutOfOrder Error 1 " & ex1.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

        ' A fresh connection and reader are opened for the second check. Its error text ends in 1a
        ' so the message box tells this step apart from the first.
        Using db As SQLCEDatabase = New SQLCEDatabase
            Dim SqlString As String = "SELECT top (1) * FROM  fixtureList;"
            Dim cmd1 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
            Dim reader As SqlCeDataReader = db.ExecuteReader(cmd1)
            Using reader
                If reader.Read Then
                    Try
                        If IsDBNull(reader("issue")) Then
                        End If
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            cmd1.Dispose()
                        Catch ex2 As Exception
                        End Try
                        Try
                            SqlString = "Alter Table fixtureList ADD issue nvarchar(25);"
                            Dim cmd3 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
                            db.ExecuteNonQuery(cmd3)
                        Catch ex1 As Exception
                            MsgBox("FixFixtureListOutOfOrder Error 1a " & ex1.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Prepares RadioSemaphore in the backup database. Each step discards its own errors and the
    ''' outer Try swallows anything left, so the method never reports a failure.
    ''' </summary>
    Private Sub fixRadioSemaphore()
        Try
            Using db As SQLCEDatabaseBackup = New SQLCEDatabaseBackup
                ' Throws when the table already exists, and that exception is discarded so the
                ' later steps still run.
                Dim SqlString As String = "create table  RadioSemaphore (RadioOn int, BackedUp int);"
                Dim cmd1 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
                Try
                    db.ExecuteNonQuery(cmd1)
                Catch ex As Exception
                End Try
                ' Inserts a row so the Read below returns True even on a freshly created, empty
                ' table. Without it the StatRequest check would be skipped and the request columns
                ' never added.
                SqlString = "Insert INTO RadioSemaphore (RadioOn, BackedUp) VALUES (0,0);"
                cmd1 = db.GetSqlCommand(SqlString)
                Try
                    db.ExecuteNonQuery(cmd1)
                Catch ex As Exception
                End Try
                SqlString = "SELECT * FROM  RadioSemaphore;"
                cmd1 = db.GetSqlCommand(SqlString)
                Dim reader As SqlCeDataReader = db.ExecuteReader(cmd1)
                Using reader
                    If reader.Read Then
                        Try
                            ' A missing StatRequest column makes this lookup throw, and that
                            ' exception is what triggers the ALTER below.
                            If IsDBNull(reader("StatRequest")) Then
                            End If
                        Catch ex As Exception
                            Try
                                reader.Close()
                                reader.Dispose()
                                cmd1.Dispose()
                            Catch ex1 As Exception
                            End Try
                            Try
                                ' All three request columns are added in one statement, so
                                ' checking StatRequest alone stands for all of them.
                                SqlString = "Alter Table RadioSemaphore ADD StatRequest nchar(1), downLoadRequest nchar(1), " & _
                                            "uploadRequest nchar(1);"
                                Dim cmd3 As System.Data.SqlServerCe.SqlCeCommand = db.GetSqlCommand(SqlString)
                                db.ExecuteNonQuery(cmd3)
                            Catch ex2 As Exception
                            End Try
                        End Try
                    End If
                End Using
                ' Clears the placeholder (0,0) row and any earlier rows so the insert below leaves
                ' a single row.
                SqlString = "DELETE FROM RadioSemaphore;"
                cmd1 = db.GetSqlCommand(SqlString)
                Try
                    db.ExecuteNonQuery(cmd1)
                Catch ex As Exception
                End Try
                ' RadioOn and BackedUp are not given values in this row. All three request flags
                ' start as 'N'.
                SqlString = "Insert INTO RadioSemaphore (StatRequest, downLoadRequest, uploadRequest) VALUES ('N', 'N', 'N');"
                cmd1 = db.GetSqlCommand(SqlString)
                Try
                    db.ExecuteNonQuery(cmd1)
                Catch ex As Exception
                End Try
            End Using
        Catch ex As Exception
        End Try
    End Sub

#Region "Events"
    ''' <summary>
    ''' Hides and disables the window whose class name is HHTaskbar each time the form is activated,
    ''' so it cannot be used while the login form is in front.
    ''' </summary>
    Private Sub Login_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim x As Integer 'Integer type has 32 bit length so can contain the return of FindWindow
        x = FindWindow("HHTaskbar", "")
        ShowWindow(x, ShowWindowCommands.Hide)
        EnableWindow(x, False)
    End Sub
    ''' <summary>
    ''' Undoes Login_Activated: the same window is shown and enabled again whenever the form loses
    ''' activation, so the two handlers must stay in step.
    ''' </summary>
    Private Sub Login_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Dim x As Integer 'Integer type has 32 bit length so can contain the return of FindWindow
        x = FindWindow("HHTaskbar", "")
        ShowWindow(x, ShowWindowCommands.Show)
        EnableWindow(x, True)
    End Sub
#End Region
End Class
