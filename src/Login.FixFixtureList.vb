Imports System.Data.OleDb
Imports System.Net.Mail
Imports RennoLor.SQLCEDatabase
Imports System.Security.Cryptography
Imports System.Data.SqlServerCe
Imports System.Xml.XPath
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports Symbol.Barcode

Partial Public Class Login
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Brings the local database up to the expected schema. Each column check only alters the table
    ''' when the column is missing, so running this on every startup leaves an up-to-date database
    ''' unchanged. A failing step shows a message and the next step still runs.
    ''' </summary>
    Private Sub FixFixtureList()
        ' Each column gets its own connection and reader, so one failed check or ALTER cannot
        ' leave state that affects the next. Each select also reads the schema as left by the step
        ' before.
        Using sCEDb As New SQLCEDatabase
            ' These variables are reused within the block: sqlCmd first holds the probe select and
            ' then, when the column is missing, the ALTER.
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            ' One row is enough, because only the set of columns is tested, not the data.
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            ' This select sits outside any Try, so if it throws, the exception leaves
            ' FixFixtureList and none of the later column or SampleInventoryFromField steps run.
            rs = sCEDb.ExecuteReader(sqlCmd)
            ' The Using still disposes the reader when the block ends, including on the path where
            ' the catch has already closed and disposed it.
            Using rs
                ' The column lookup needs no row, so the check also runs on an empty fixtureList.
                If rs.FieldCount > 0 Then
                    ' Without this Try, the first missing column would end the method with an
                    ' unhandled exception instead of adding the column.
                    Try
                        ' The ordinal found here is never used. Looking up a column by name that the
                        ' table lacks throws, and that exception is the only signal that leads to
                        ' the ALTER below.
                        If rs.GetOrdinal("ModifiedBy") < 0 Then
                            'Do nothing
                        End If
                    Catch ex As Exception
                        ' This outer Try covers both the cleanup and the ALTER, so any failure in
                        ' them ends as message 1 and never reaches the caller.
                        Try
                            Try
                                ' The reader and its command are released before the ALTER so that
                                ' no open reader on fixtureList remains while its schema changes.
                                ' Errors here are swallowed so the ALTER is still attempted.
                                rs.Close()
                                ' If Close throws, the Dispose calls after it are skipped, but the
                                ' ALTER below is still tried and the reader is still disposed when
                                ' the Using ends.
                                rs.Dispose()
                                ' The probe command is disposed before sqlCmd is pointed at the
                                ' ALTER command.
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' The column is added nullable with no default, so existing rows hold
                            ' null in it. The timestamp-style columns are stored as text of at
                            ' most 25 characters, not as datetime.
                            sSQL = "Alter Table fixtureList ADD ModifiedBy nvarchar(25);"
                            ' The ALTER is built on the same sCEDb object that ran the probe,
                            ' after that probe's reader has been closed.
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            ' Once this succeeds the column exists, so on the next start the probe
                            ' finds it and this whole branch is skipped.
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            ' The button chosen is not read, so OK and Cancel both continue with
                            ' the next column.
                            MsgBox("FixFixtureList Error 1 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try


                End If
            End Using

        End Using
        ' Every later block repeats the first on a fresh SQLCEDatabase. Only the probed column,
        ' its SQL type and the message number differ, and in each block the probe name matches the
        ' name in the ALTER.
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                ' A table has at least one column, so this is true whenever the select returned a
                ' reader, whether or not fixtureList holds rows.
                If rs.FieldCount > 0 Then
                    Try
                        ' This EnteredBy is a fixtureList column. The SampleInventoryFromField
                        ' probe later reads a column of the same name in the other table.
                        If rs.GetOrdinal("EnteredBy") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' This is the same nvarchar(25) width as the EnteredBy column in the
                            ' SampleInventoryFromField table created further down.
                            sSQL = "Alter Table fixtureList ADD EnteredBy nvarchar(25);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            ' Message 2 here shares its number with the CREATE TABLE message
                            ' further down.
                            MsgBox("FixFixtureList Error 2 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        ' If a probe name and its ALTER name ever differ, the probe keeps
                        ' throwing. Once the column exists, the ALTER then fails and shows its
                        ' message on every start.
                        If rs.GetOrdinal("EnteredDTGFixturelist") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' EnteredDTGFixturelist holds text, while EnteredDTG in
                            ' SampleInventoryFromField is a datetime column.
                            sSQL = "Alter Table fixtureList ADD EnteredDTGFixturelist nvarchar(25);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 3 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
        ' Message numbers follow block order, so message 4 names this WalkThroughDTG step. Only
        ' the WalkThrough block later breaks that order.
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        ' WalkThroughDTG is checked here. The WalkThrough flag column is a
                        ' separate, much later nchar(4) step, so one can exist without the other
                        ' if an ALTER fails.
                        If rs.GetOrdinal("WalkThroughDTG") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            sSQL = "Alter Table fixtureList ADD WalkThroughDTG nvarchar(25);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 4 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("PreFlushStartDTG") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' Start and end are separate steps, so a failure adding
                            ' PreFlushStartDTG still lets the next block add PreFlushEndDTG.
                            sSQL = "Alter Table fixtureList ADD PreFlushStartDTG nvarchar(25);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 5 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
        ' A failure adding PreFlushEndDTG shows message 6 and leaves the columns added earlier in
        ' place, and the Decommissioned step runs next.
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("PreFlushEndDTG") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            sSQL = "Alter Table fixtureList ADD PreFlushEndDTG nvarchar(25);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 6 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

        ' For example, take a table that already has the six columns above but lacks
        ' Decommissioned. The six probes find their columns and change nothing, this probe throws,
        ' and this block is the first to run an ALTER.
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("Decommissioned") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' nchar(4) is fixed length, so shorter values come back padded with
                            ' trailing spaces. Comparisons on these flag columns must allow for
                            ' that.
                            sSQL = "Alter Table fixtureList ADD Decommissioned nchar(4);"
                            ' FixFixtureListDecommissioned adds the same column with the same
                            ' nchar(4) type, so the result does not depend on which of the two
                            ' runs first.
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 7 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using


        ' DoesNotExist is handled as an ordinary column name. It gets the same nchar(4) type that
        ' FixFixtureListDoesNotExist uses, so whichever adds it first produces the same column.
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("DoesNotExist") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' The column is added nullable, so the probe in
                            ' FixFixtureListDoesNotExist sees DBNull on old rows and leaves the
                            ' table alone, because IsDBNull on a null value does not throw.
                            sSQL = "Alter Table fixtureList ADD DoesNotExist nchar(4);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 8 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        ' FixFixtureListOutOfOrder probes and adds this column spelled OutOfOrder,
                        ' also as nchar(4).
                        If rs.GetOrdinal("OutofOrder") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            sSQL = "Alter Table fixtureList ADD OutofOrder nchar(4);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            ' A failure here shows message 9, and the Inaccessible, reason, issue
                            ' and scan steps below still run.
                            MsgBox("FixFixtureList Error 9 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("NewRecord") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' FixNewRecord in this class adds NewRecord as nchar(1). If it ran
                            ' first, this probe finds the column and its width stays 1; otherwise
                            ' the column is created here as nchar(4).
                            sSQL = "Alter Table fixtureList ADD NewRecord nchar(4);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 10 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        ' Only the Inaccessible flag is added here. InaccessibleReason comes two
                        ' blocks later, so either can be missing on its own if one ALTER fails.
                        If rs.GetOrdinal("Inaccessible") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            sSQL = "Alter Table fixtureList ADD Inaccessible nchar(4);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 11 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using


        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("OOOReason") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' The reason and issue columns hold up to 250 characters; the other
                            ' text columns added here stop at 25.
                            sSQL = "Alter Table fixtureList ADD OOOReason nvarchar(250);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            ' Each ALTER stands alone, so columns added by earlier blocks stay in
                            ' place even when this one fails.
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 12 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("InaccessibleReason") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' Like OOOReason, this column is nvarchar(250), so the two reason
                            ' texts share one limit.
                            sSQL = "Alter Table fixtureList ADD InaccessibleReason nvarchar(250);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 13 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("Issue") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' FixFixtureListOutOfOrder adds issue as nvarchar(25). If that column
                            ' was made first, this step does not widen it to 250, because this
                            ' method only ever adds columns.
                            sSQL = "Alter Table fixtureList ADD Issue nvarchar(250);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 14 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        ' WalkThrough is checked after Issue, although WalkThroughDTG was checked
                        ' near the start. The order only decides which message appears first when
                        ' several fail.
                        If rs.GetOrdinal("WalkThrough") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' Like the other flags this is nchar(4), so a one-letter value such as
                            ' 'Y' reads back as 'Y' followed by three spaces.
                            sSQL = "Alter Table fixtureList ADD WalkThrough nchar(4);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            ' This message repeats number 14 from the Issue step, so only the
                            ' exception text shows which of the two ALTERs failed.
                            MsgBox("FixFixtureList Error 14 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Dim rs As SqlCeDataReader
            sSQL = "SELECT top (1) * FROM  fixtureList;"
            sqlCmd = sCEDb.GetSqlCommand(sSQL)
            rs = sCEDb.ExecuteReader(sqlCmd)
            Using rs
                If rs.FieldCount > 0 Then
                    Try
                        If rs.GetOrdinal("preFlushScan") < 0 Then

                        End If
                    Catch ex As Exception
                        Try
                            Try
                                rs.Close()
                                rs.Dispose()
                                sqlCmd.Dispose()
                            Catch ex3 As Exception

                            End Try

                            ' preFlushScan is the sixteenth and last fixtureList block but shows
                            ' message 15, because the WalkThrough block reused 14.
                            sSQL = "Alter Table fixtureList ADD preFlushScan nchar(4);"
                            sqlCmd = sCEDb.GetSqlCommand(sSQL)
                            sCEDb.ExecuteNonQuery(sqlCmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 15 " & ex2.Message, MsgBoxStyle.OkCancel)
                        End Try
                    End Try
                End If
            End Using
        End Using

        ' Starts as True; only a failure in the check below marks the table as missing.
        Dim doesExist As Boolean = True

        ' Unlike the fixtureList probes, this probe sits inside a Try. A missing table and a
        ' populated table lacking EnteredBy both give False; a table with EnteredBy or with no
        ' rows gives True.
        Try
            Using sCEDb As New SQLCEDatabase
                Dim sSQL As String
                Dim sqlCmd As SqlCeCommand
                Dim rs As SqlCeDataReader
                ' One row is enough, because the probe below reads EnteredBy by value and needs
                ' only a single row.
                sSQL = "SELECT top (1) * FROM  SampleInventoryFromField;"
                sqlCmd = sCEDb.GetSqlCommand(sSQL)
                rs = sCEDb.ExecuteReader(sqlCmd)
                Using rs
                    ' If SampleInventoryFromField exists but is empty, Read returns False and
                    ' doesExist stays True, so nothing below is created.
                    If rs.Read Then
                        Try
                            ' Only EnteredBy is tested, so a table that has it but lacks other
                            ' columns counts as present. It is left as it is, apart from the
                            ' SampleType change below.
                            If IsDBNull(rs("EnteredBy")) Then


                            End If
                        Catch ex As Exception
                            ' The table has a row but no EnteredBy column, so it is treated as
                            ' absent.
                            doesExist = False
                        End Try
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' Reaching here means the select itself failed, as it does when the table is missing.
            ' Any other failure to open or read also lands here and counts as absent.
            doesExist = False
        End Try
        ' When doesExist is False because a populated table lacks EnteredBy, CREATE TABLE fails
        ' because the name is taken and message 2 appears. The key and index are then still tried
        ' on the old table.
        If doesExist = False Then
            Using sCEDb As New SQLCEDatabase
                Dim sSQL As String
                Dim sqlCmd As SqlCeCommand
                Try

                    ' WELDALIASampleID, FixtureRef and SampleType are NOT NULL, so every insert must
                    ' supply them. EnteredDTG is a real datetime here, unlike the text timestamp
                    ' columns in fixtureList.
                    sSQL = "CREATE TABLE [SampleInventoryFromField]( [WELDALIASampleID] [nvarchar](25) NOT NULL, [FixtureRef] [nchar](7) NOT NULL, [SampleDate] [nvarchar](25) NULL, [CONSULTANT] [nvarchar](25) NULL, [EnteredBy] [nvarchar](25) NULL, [EnteredDTG] [datetime] NULL, [SampleType] [nvarchar](10) NOT NULL, [SampleSequenceNumber] [nchar] (4) NULL, [ProjectNumber] [nvarchar](25) NULL);"
                    sqlCmd = sCEDb.GetSqlCommand(sSQL)
                    ' If this fails and no table of this name exists, the key and index below fail
                    ' too, so messages 2, 3 and 4 appear in turn.
                    sCEDb.ExecuteNonQuery(sqlCmd)
                Catch ex2 As Exception
                    ' These messages reuse the numbers 2 to 5 from the column checks above, so the
                    ' text after the number is what tells the steps apart.
                    MsgBox("FixFixtureList Error 2 " & ex2.Message, MsgBoxStyle.OkCancel)
                End Try
                ' Each schema step has its own Try, so the key and the index are still attempted
                ' if an earlier step failed, and every failure gets its own message.
                Try
                    ' With a two-column key, one WELDALIASampleID may appear under several FixtureRef
                    ' values, but inserting a pair that already exists fails.
                    sSQL = "ALTER TABLE [SampleInventoryFromField] ADD CONSTRAINT [PK_SampleInventoryFromField] PRIMARY KEY ( [WELDALIASampleID], [FixtureRef]) ;"
                    sqlCmd = sCEDb.GetSqlCommand(sSQL)
                    sCEDb.ExecuteNonQuery(sqlCmd)
                Catch ex3 As Exception
                    MsgBox("FixFixtureList Error 3 " & ex3.Message, MsgBoxStyle.OkCancel)
                End Try
                Try
                    ' A non-unique index, so repeated WELDALIASampleID values across fixtures are
                    ' allowed.
                    sSQL = "CREATE INDEX SampleIDIndex ON [SampleInventoryFromField] ([WELDALIASampleID]);"
                    ' If an index with this name already exists, this statement fails and message
                    ' 4 is shown.
                    sqlCmd = sCEDb.GetSqlCommand(sSQL)
                    sCEDb.ExecuteNonQuery(sqlCmd)
                Catch ex4 As Exception
                    MsgBox("FixFixtureList Error 4 " & ex4.Message, MsgBoxStyle.OkCancel)
                End Try
            End Using
        End If
        ' Must run after the create block, so that a table created just now exists before its
        ' column is altered.
        Using sCEDb As New SQLCEDatabase
            Dim sSQL As String
            Dim sqlCmd As SqlCeCommand
            Try

                ' This runs on every startup, whatever doesExist was. Any existing row with a null
                ' SampleType makes the NOT NULL change fail; the error is shown and startup
                ' carries on.
                sSQL = "ALTER TABLE [SampleInventoryFromField] ALTER COLUMN  [SampleType] [nvarchar](10) NOT NULL;"
                ' After a fresh create, SampleType already matches this definition, so the
                ' statement only restates it.
                sqlCmd = sCEDb.GetSqlCommand(sSQL)
                sCEDb.ExecuteNonQuery(sqlCmd)
            Catch ex As Exception
                ' Nothing records that this step was tried, so if it keeps failing, message 5
                ' appears on every start.
                MsgBox("FixFixtureList Error 5 " & ex.Message, MsgBoxStyle.OkCancel)
            End Try


        End Using

    End Sub


End Class
