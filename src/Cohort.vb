' A handheld home screen for one building's survey and sampling work, backed by a local SQL Server
' CE database and a settings store. On load it reads settings, makes sure a backup database file
' exists, fills the building labels and works out the next sample number. The Survey and Samples
' buttons first run three schema-upgrade routines, which add missing columns, tables and indexes,
' and then open a modal entry form. The COC, Survey Report and Verification buttons share one
' signature panel; its OK button saves the signature image and calls the report chosen by
' reportType. Every button handler stores the buttons' Enabled flags with saveButtonState before
' AllButtonsOff disables them, and RestoreButtonState later puts those flags back.
Imports System.Data.SqlServerCe
Imports System.IO
Imports HandHeldProducts.Embedded.SignatureUserControl

Public Class Cohort

    ''' <summary>
    ''' Set to "COC", "Survey" or "Verification" by the three report buttons before the signature
    ''' panel opens, and read by signatureOKButton_Click to choose which reports method to run; any
    ''' other value runs no report.
    ''' </summary>
    Private reportType As String
    ''' <summary>
    ''' Read from settings on load; GetNextSample numbers samples only when it equals "Sequential
    ''' SampleIDs", and the value is also passed to every report call.
    ''' </summary>
    Private SampleSequenceType As String
    Private Declare Function AllKeys Lib "coredll.dll" (ByVal bAllKeys As Boolean) As Boolean

    Private VerificationButtonState As Boolean
    ''' <summary>
    ''' SurveyReportButtonState through LogOffButtonState hold the Enabled flags that
    ''' saveButtonState records and RestoreButtonState reapplies, so a handler must save before it
    ''' disables anything or the restore brings back the disabled state.
    ''' </summary>
    Private SurveyReportButtonState As Boolean
    Private COCButtonState As Boolean
    Private surveyButtonState As Boolean
    Private SamplesButtonState As Boolean
    Private LogOffButtonState As Boolean
    Private signatureOKButtonState As Boolean
    Private ClearSigButtonState As Boolean
    Private SignatureCancelButtonState As Boolean

    Private Sub surveyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles surveyButton.Click
        ' The state is saved before AllButtonsOff, so RestoreButtonState at the end returns each
        ' button to how it was before the click, not to all-enabled.
        saveButtonState()
        AllButtonsOff()
        ' The label is shown and DoEvents is called so it paints before the schema checks below,
        ' which keep the UI thread busy until they finish.
        ReindexLabel.Visible = True
        Application.DoEvents()
        ' The three upgrades run in this order because FixFixtureList can create
        ' SampleInventoryFromField, which FixSampleInventoryFromField then fills and alters.
        FixFixtureList()
        fixActiveBuildings()
        FixSampleInventoryFromField()
        ReindexLabel.Visible = False
        Application.DoEvents()
        Using CSE As New CohortSurveyEntry
            ' Timer1 stays off while the modal form is open; once the form closes it restarts with
            ' a 60000 ms interval, and Timer1_Tick turns it off again at its first tick.
            Timer1.Enabled = False 'pause timer for reindex (3 min) - turn back on when exit sample entry form'
            CSE.Owner = Me
            CSE.UserName.Text = UserName.Text
            CSE.Version.Text = Version.Text
            CSE.InspectionType.Text = InspectionType.Text
            CSE.ShowDialog()
            CSE.Close()
            CSE.Dispose()
            Timer1.Interval = 60000
            Timer1.Enabled = True
        End Using
        RestoreButtonState()
    End Sub

    ''' <summary>
    ''' Rereading UnitID each time the form gets focus lets a setting changed while another form was
    ''' open show here once control comes back.
    ''' </summary>
    Private Sub HomeScreen_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        UnitID.Text = Settings.GetString("UnitID")
    End Sub

    ''' <summary>
    ''' Fills the building labels from the ActiveBuildings row whose BLDG matches the CurrentBLDG
    ''' setting; a NULL column becomes an empty string, and if no row matches, the labels keep
    ''' whatever text they already had.
    ''' </summary>
    Private Sub GetCurrentSurvey()
        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")
        CurrentSurvey.Text = Settings.GetString("CurrentSurvey")
        Dim SelectStatement As String = "select BNAME, ADDRESS, GEO_DIST, BORO, State_Code, Zip from ActiveBuildings where BLDG = @BLDG;"
        Using TempDB As New SQLCEDatabase
            Dim tempCommand As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            ' The building code goes in as a parameter, not joined into the SQL text, so any
            ' quotes in it cannot change the statement.
            tempCommand.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
            Dim reader As SqlCeDataReader = TempDB.ExecuteReader(tempCommand)
            Using reader
                If reader.Read Then
                    BUILDINGNAME.Text = If(IsDBNull(reader("BNAME")), "", reader("BNAME"))
                    ADDRESS.Text = If(IsDBNull(reader("ADDRESS")), "", reader("ADDRESS"))
                    GEO_DIST.Text = If(IsDBNull(reader("GEO_DIST")), "", reader("GEO_DIST"))
                    Boro.Text = If(IsDBNull(reader("BORO")), "", reader("BORO"))
                    State_Code.Text = If(IsDBNull(reader("State_Code")), "", reader("State_Code"))
                    Zip.Text = If(IsDBNull(reader("Zip")), "", reader("Zip"))
                End If
            End Using
        End Using
    End Sub

    Private Sub HomeScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The sequence type must be set before GetNextSample runs at the end of the Try block,
        ' because that function returns "000" unless it is "Sequential SampleIDs".
        SampleSequenceType = Settings.GetString("SampleSequenceType")

        AllKeys(True)
        UnitID.Text = Settings.GetString("UnitID")
        SampleSequenceType = Settings.GetString("SampleSequenceType")

        ' Mark records how far startup got and goes into the error message; for example, an
        ' exception from GetCurrentSurvey or GetNextSample shows "Startup Error 12" followed by
        ' the exception text.
        Dim Mark As String = "0"
        ' In Re-labeling mode the Samples and COC buttons are turned off and the labels are
        ' renamed; saveButtonState later records these disabled flags, so the restores keep them
        ' off.
        If InspectionType.Text = "Re-labeling" Then
            SamplesButton.Enabled = False
            Label12.Text = "Re-labeling / Survey"
            COCButton.Enabled = False
            SurveyReportButton.Text = "Re-labeling Report"
        End If
        Try
            ' CheckBackupExists handles its own errors, so a failed copy does not stop the rest of
            ' startup or change Mark.
            CheckBackupExists()
            Mark = "1"

            Mark = "2"

            Mark = "11"
            UnitID.Text = Settings.GetString("UnitID")
            Mark = "12"
            GetCurrentSurvey()

            NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
        Catch ex As Exception
            MsgBox("Startup Error " & Mark & " " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the backup database from the source folder into application data only when no file is
    ''' there yet, so an existing backup is never overwritten; any error, such as a missing source
    ''' file, is shown and then swallowed.
    ''' </summary>
    Sub CheckBackupExists()
        Try
            Dim SourceSqlCe As String = "\RennoLor\DeviceLeadWaterBackup.sdf"
            Dim DestinationSqlCe As String = "\application data\DeviceLeadWaterBackup.sdf"

            If Not System.IO.File.Exists(DestinationSqlCe) Then
                System.IO.File.Copy(SourceSqlCe, DestinationSqlCe)
            End If
        Catch ex As Exception

            MsgBox("Error -- Unspecified -- CheckBackupExists" & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Upgrades the schema in place and can run many times: it reads one row and asks for a column
    ''' by name, and the reader throws when that column does not exist, which is the signal to add
    ''' it. If the table is empty nothing is probed and the column is not added.
    ''' </summary>
    Private Sub FixFixtureList()
        'need to add fields as of 20121207
        Dim SelectStatement As String = "SELECT top (1) * FROM  fixtureList;"
        Using TempDB As New SQLCEDatabase
            Dim tempCommand As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader As SqlCeDataReader = TempDB.ExecuteReader(tempCommand)
            Using reader
                If reader.Read Then
                    Try
                        Dim X As Boolean = IsDBNull(reader("ModifiedBy"))
                    Catch ex As Exception
                        Try
                            Try
                                ' The reader and its command are closed before the ALTER so no
                                ' open reader is left on the table being changed; failures while
                                ' closing are ignored on purpose.
                                reader.Close()
                                reader.Dispose()
                                tempCommand.Dispose()
                            Catch ex3 As Exception
                            End Try
                            SelectStatement = "Alter Table fixtureList ADD ModifiedBy nvarchar(25);"
                            Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                            Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
        ' This flag becomes False either when SampleInventoryFromField lacks EnteredBy or when the
        ' query itself throws, for example because the table does not exist yet. An empty table
        ' leaves it True and nothing is created.
        Dim FoundFixtureListVersion As Boolean = True
        'need to add fields as of 20121207
        Try
            Using TempDB As New SQLCEDatabase
                SelectStatement = "SELECT top (1) * FROM  SampleInventoryFromField;"
                Dim tempCommand As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                Dim reader As SqlCeDataReader = TempDB.ExecuteReader(tempCommand)
                Using reader
                    If reader.Read Then
                        Try
                            Dim X As Boolean = IsDBNull(reader("EnteredBy"))
                        Catch ex As Exception
                            FoundFixtureListVersion = False
                        End Try
                    End If
                End Using
            End Using
        Catch ex As Exception
            FoundFixtureListVersion = False
        End Try

        If Not FoundFixtureListVersion Then
            Using TempDB As New SQLCEDatabase
                Try
                    ' Each of the three DDL steps has its own Try, so a failure in one (for
                    ' example, the table already exists) is reported with its own error number and
                    ' the later steps still run.
                    SelectStatement = "CREATE TABLE [SampleInventoryFromField]( [WELDALIASampleID] [nvarchar](25) NOT NULL, [FixtureRef] [nchar](7) NOT NULL, [SampleDate] [nvarchar](25) NULL, [CONSULTANT] [nvarchar](25) NULL, [EnteredBy] [nvarchar](25) NULL, [EnteredDTG] [datetime] NULL, [SampleType] [nvarchar](10) NOT NULL) ;"
                    Dim tempCommand0 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                    Dim count0 As Integer = TempDB.ExecuteNonQuery(tempCommand0)

                Catch ex As Exception
                    MsgBox("FixFixtureList Error 2 " & ex.Message)

                End Try
                Try
                    SelectStatement = "ALTER TABLE [SampleInventoryFromField] ADD CONSTRAINT [PK_SampleInventoryFromField] PRIMARY KEY ( [WELDALIASampleID], [FixtureRef]) ;"
                    Dim tempCommand1 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                    Dim result As Integer = TempDB.ExecuteNonQuery(tempCommand1)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 3 " & ex.Message)
                End Try

                Try
                    SelectStatement = "CREATE INDEX SampleIDIndex ON [SampleInventoryFromField] ([WELDALIASampleID]);"
                    Dim tempCommand7 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                    Dim result As Integer = TempDB.ExecuteNonQuery(tempCommand7)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 4 " & ex.Message)
                End Try

            End Using
        End If
        Using tempdb As New SQLCEDatabase
            Try
                ' This runs on every call, whatever the checks above found, so that SampleType is
                ' nvarchar(10) NOT NULL; a failure is shown as Error 5 and swallowed.
                SelectStatement = "ALTER TABLE [SampleInventoryFromField] ALTER COLUMN  [SampleType] [nvarchar](10) NOT NULL;"
                Dim tempCommand8 As SqlCeCommand = tempdb.GetSqlCommand(SelectStatement)
                Dim count As Integer = tempdb.ExecuteNonQuery(tempCommand8)
            Catch ex As Exception
                MsgBox("FixFixtureList Error 5 " & ex.Message)

            End Try

        End Using
    End Sub
    ''' <summary>
    ''' Adds State_Code and then zip to ActiveBuildings with the same probe-by-column-name method,
    ''' each with its own connection and reader; nothing is added when the table has no rows.
    ''' </summary>
    Private Sub fixActiveBuildings()
        'need to add fields as of 20130211 - add state and zip
        Dim SelectStatement As String = "SELECT top (1) * FROM  ActiveBuildings;"
        Using TempDB As New SQLCEDatabase
            Dim tempCommand As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader As SqlCeDataReader = TempDB.ExecuteReader(tempCommand)
            Using reader
                If reader.Read Then
                    Try
                        Dim X As Boolean = IsDBNull(reader("State_Code"))
                    Catch ex As Exception
                        Try
                            Try
                                reader.Close()
                                reader.Dispose()
                                tempCommand.Dispose()
                            Catch ex3 As Exception
                            End Try
                            SelectStatement = "Alter Table ActiveBuildings ADD State_Code nchar(2);"
                            Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                            Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        ' The second probe reopens the table so it sees the schema after the first ALTER, since
        ' the first reader was closed before that ALTER ran.
        Using TempDB As New SQLCEDatabase
            SelectStatement = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim tempCommand2 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader2 As SqlCeDataReader = TempDB.ExecuteReader(tempCommand2)
            Using reader2
                If reader2.Read Then
                    Try
                        Dim X As Boolean = IsDBNull(reader2("zip"))
                    Catch ex As Exception
                        Try
                            Try
                                reader2.Close()
                                reader2.Dispose()
                                tempCommand2.Dispose()
                            Catch ex3 As Exception
                            End Try
                            SelectStatement = "Alter Table ActiveBuildings ADD zip nchar(5);"
                            Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                            Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Brings SampleInventoryFromField and FixtureList up to date: it seeds a row if needed, adds
    ''' ProjectNumber and SampleSequenceNumber when missing, and creates three indexes only when
    ''' INFORMATION_SCHEMA shows they are absent, so each step does nothing on a later run.
    ''' </summary>
    Private Sub FixSampleInventoryFromField()
        'need to add fields as of 20130516 - ProjectNumber and 20130617 SampleSequenceNumber
        Dim SelectStatement As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
        Using TempDB As New SQLCEDatabase
            Dim tempCommand As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader As SqlCeDataReader = TempDB.ExecuteReader(tempCommand)
            Using reader
                ' An empty table gets a placeholder row with '000' in its three required columns,
                ' because the column probes below only run after reader2.Read returns a row.
                If reader.Read Then
                Else
                    Try
                        Try
                            reader.Close()
                            reader.Dispose()
                            tempCommand.Dispose()
                        Catch ex3 As Exception
                        End Try
                        SelectStatement = "Insert into [SampleInventoryFromField] (WELDALIASampleID, FixtureRef, sampleType) VALUES ('000','000','000');"
                        Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                        Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 1 " & ex2.Message)
                    End Try
                End If
            End Using
        End Using

        ' Each probe uses its own connection and reader, so it sees the columns added by the step
        ' before it.
        Using TempDB As New SQLCEDatabase
            SelectStatement = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim tempCommand2 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader2 As SqlCeDataReader = TempDB.ExecuteReader(tempCommand2)
            Using reader2
                If reader2.Read Then
                    Try
                        Dim X As Boolean = IsDBNull(reader2("ProjectNumber"))
                    Catch ex As Exception
                        Try
                            Try
                                reader2.Close()
                                reader2.Dispose()
                                tempCommand2.Dispose()
                            Catch ex3 As Exception
                            End Try
                            SelectStatement = "Alter Table [SampleInventoryFromField] ADD ProjectNumber nvarchar(30);"
                            Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                            Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                        Catch ex2 As Exception
                            MsgBox("FixSampleInventoryFromField Error 2 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using

        End Using

        Using TempDB As New SQLCEDatabase
            SelectStatement = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim tempCommand2 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader2 As SqlCeDataReader = TempDB.ExecuteReader(tempCommand2)
            Using reader2
                If reader2.Read Then
                    Try
                        Dim X As Boolean = IsDBNull(reader2("SampleSequenceNumber"))
                    Catch ex As Exception
                        Try
                            Try
                                reader2.Close()
                                reader2.Dispose()
                                tempCommand2.Dispose()
                            Catch ex3 As Exception
                            End Try
                            SelectStatement = "Alter Table [SampleInventoryFromField] ADD SampleSequenceNumber smallInt NULL;"
                            Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                            Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                        Catch ex2 As Exception
                            MsgBox("FixSampleInventoryFromField Error 3 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using

        End Using

        Using TempDB As New SQLCEDatabase
            ' An index is created only when this lookup returns no row, so running the routine
            ' again does not try to create an index that already exists.
            SelectStatement = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'SampleInventoryFromField') AND (INDEX_NAME = 'SIFF_FixtureRef')"
            Dim tempCommand2 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader2 As SqlCeDataReader = TempDB.ExecuteReader(tempCommand2)
            Using reader2
                If reader2.Read Then
                Else
                    Try
                        reader2.Close()
                        reader2.Dispose()
                        tempCommand2.Dispose()
                    Catch ex3 As Exception
                    End Try
                    Try
                        SelectStatement = "CREATE INDEX SIFF_FixtureRef ON SampleInventoryFromField (FixtureRef);"
                        Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                        Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 4 " & ex2.Message)
                    End Try
                End If
            End Using

        End Using
        Using TempDB As New SQLCEDatabase
            ' These index checks are for FixtureList, not SampleInventoryFromField, yet their
            ' errors are still reported as FixSampleInventoryFromField Error 5 and Error 6.
            SelectStatement = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingID')"
            Dim tempCommand2 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader2 As SqlCeDataReader = TempDB.ExecuteReader(tempCommand2)
            Using reader2
                If reader2.Read Then
                Else
                    Try
                        reader2.Close()
                        reader2.Dispose()
                        tempCommand2.Dispose()
                    Catch ex3 As Exception
                    End Try
                    Try
                        SelectStatement = "CREATE INDEX FL_BuildingID ON FixtureList (BuildingID);"
                        Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                        Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 5 " & ex2.Message)
                    End Try
                End If
            End Using

        End Using
        Using TempDB As New SQLCEDatabase
            SelectStatement = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingIDFixtureRef')"
            Dim tempCommand2 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
            Dim reader2 As SqlCeDataReader = TempDB.ExecuteReader(tempCommand2)
            Using reader2
                If reader2.Read Then
                Else
                    Try
                        reader2.Close()
                        reader2.Dispose()
                        tempCommand2.Dispose()
                    Catch ex3 As Exception
                    End Try
                    Try
                        SelectStatement = "CREATE INDEX FL_BuildingIDFixtureRef ON FixtureList (BuildingID, FixtureRef);"
                        Dim tempCommand3 As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                        Dim reader3 As Integer = TempDB.ExecuteNonQuery(tempCommand3)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 6 " & ex2.Message)
                    End Try
                End If
            End Using

        End Using

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Turning the timer off at its first tick makes each restart fire at most once; the handler
    ''' does nothing else.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes this form when it was shown modally and returns OK to the
    ''' caller; the buttons are saved and disabled, and nothing here restores them.
    ''' </summary>
    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        saveButtonState()
        AllButtonsOff()
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub SamplesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SamplesButton.Click
        saveButtonState()
        AllButtonsOff()
        ReindexLabel.Visible = True
        Application.DoEvents()
        FixFixtureList()
        fixActiveBuildings()
        FixSampleInventoryFromField()
        ReindexLabel.Visible = False
        Application.DoEvents()
        ' Unlike the survey form, the sample form also receives the current next sample number.
        Using CSE As New CohortSampleEntry
            Timer1.Enabled = False
            CSE.Owner = Me
            CSE.UserName.Text = UserName.Text
            CSE.Version.Text = Version.Text
            CSE.NextSampleNumber.Text = NextSampleNumber.Text
            CSE.InspectionType.Text = InspectionType.Text
            CSE.ShowDialog()
            CSE.Close()
            CSE.Dispose()

            Timer1.Interval = 60000
            Timer1.Enabled = True
            ' The number is worked out again after the form closes, because the samples entered
            ' there may have raised the building's highest sequence number.
            NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

        End Using
        RestoreButtonState()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
    End Sub

    ''' <summary>
    ''' Returns the next three-digit sample number for a building; it counts rows whose FixtureRef
    ''' starts with that four-character building code. If the sequence type is not "Sequential
    ''' SampleIDs" it returns "000", and after a database error it shows a message and returns "0".
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String
        Dim NextSample As String
        If SampleSequenceType <> "Sequential SampleIDs" Then
            Return "000"
        End If
        NextSample = 0
        Try
            Using TempDB As New SQLCEDatabase
                ' MAX over no matching rows, or over rows where every SampleSequenceNumber is
                ' NULL, gives NULL, which the code below turns into 1.
                Dim SelectStatement As String = "SELECT max(SampleSequenceNumber) as NextSampleNumber FROM SampleInventoryFromField  WHERE substring(FixtureRef,1,4) = @BLDG"
                Dim tempCommand As SqlCeCommand = TempDB.GetSqlCommand(SelectStatement)
                tempCommand.Parameters.AddWithValue("@BLDG", CurrentBLDG)
                Dim reader As SqlCeDataReader = TempDB.ExecuteReader(tempCommand)
                Using reader
                If reader.Read Then
                    ' The value is padded with "00" and cut to its last three characters: a
                    ' highest value of 7 gives "008", 41 gives "0042" and so "042", NULL gives
                    ' "001", and 999 gives "001000" and so "000".
                    NextSample = Strings.Right("00" & If(IsDBNull(reader("NextSampleNumber")), 1, Val(reader("NextSampleNumber")) + 1), 3) '001 thru 999
                Else
                    NextSample = "001"
                End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error -- Unspecified -- GetNextSample" & vbNewLine & ex.Message)
        End Try
        Return NextSample
    End Function
    ''' <summary>
    ''' Opens the signature panel for a COC report; the buttons stay disabled until the signature's
    ''' OK or Cancel handler restores them, and OK reads reportType to pick the report.
    ''' </summary>
    Private Sub COCButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COCButton.Click
        reportType = "COC"
        saveButtonState()
        AllButtonsOff()
        ConsultantSignature.Clear()
        signatureOKButton.Visible = True
        SignatureCancelButton.Visible = True
        ClearSigButton.Visible = True
        Signing.Visible = True
        ConsultantSignature.Visible = True
        SignatureCancelButton.Focus()
        surveyButton.Enabled = False
        SamplesButton.Enabled = False
        COCButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Closes the signature panel and wipes the drawing without making a report; RestoreButtonState
    ''' runs last, so the saved flags win over the blanket re-enable above it, which keeps
    ''' Re-labeling's disabled buttons off.
    ''' </summary>
    Private Sub SignatureCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignatureCancelButton.Click
        surveyButton.Enabled = True
        SamplesButton.Enabled = True
        COCButton.Enabled = True
        LogOffButton.Enabled = True
        LogOffButton.Focus()
        signatureOKButton.Visible = False
        SignatureCancelButton.Visible = False
        Signing.Visible = False
        ConsultantSignature.Visible = False
        ClearSigButton.Visible = False
        ConsultantSignature.Clear()
        RestoreButtonState()
    End Sub

    Private Sub signatureOKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles signatureOKButton.Click
        ' Both stamps come from one captured time, so the file name and the stored time always
        ' agree to the second.
        Dim SigNow As Date = Now
        ' Builds a compact stamp: a four-digit year, then month, day, hour, minute and second,
        ' each zero-padded to two digits with Right("0" & n, 2); for example 5 becomes "05", and
        ' 12 becomes "012" and then "12".
        Dim TodaysDate As String = Year(SigNow) & Strings.Right("0" & Month(SigNow), 2) & Strings.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(SigNow), 2) & _
        Strings.Right("0" & Hour(SigNow), 2) & Strings.Right("0" & Minute(SigNow), 2) & Strings.Right("0" & Second(SigNow), 2)
        ' The same fields as the compact stamp, with dash, space and colon separators, stored in
        ' settings as ConsultantOutDTG.
        Dim fullDTGX As String = Year(SigNow) & "-" & Strings.Right("0" & Month(SigNow), 2) & "-" & Strings.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(SigNow), 2) & " " & _
        Strings.Right("0" & Hour(SigNow), 2) & ":" & Strings.Right("0" & Minute(SigNow), 2) & ":" & Strings.Right("0" & Second(SigNow), 2)

        ' When the signature is not valid the panel stays open and the buttons stay disabled, so
        ' the user can sign again, clear the pad or cancel.
        If Not ConsultantSignature.IsValid Then
            MsgBox("Signature Not Valid!")
            ConsultantSignature.Visible = True
        Else
            ' The image file name is the building code followed by the compact stamp, and the same
            ' name is passed to the report so it can use this signature.
            Dim FileName As String = CurrentBLDG.Text & TodaysDate
            ConsultantSignature.SaveImage("\My Documents\" & FileName, CType(0, SignatureControl.ImgFormat), 100)
            Settings.SetValue("ConsultantOutDTG", fullDTGX)
            surveyButton.Enabled = True
            SamplesButton.Enabled = True
            COCButton.Enabled = True
            LogOffButton.Enabled = True
            LogOffButton.Focus()
            signatureOKButton.Visible = False
            SignatureCancelButton.Visible = False
            Signing.Visible = False
            ConsultantSignature.Visible = False
            ClearSigButton.Visible = False

            ' All three reports get the same building details read by GetCurrentSurvey; Survey and
            ' Verification also get the extra "Cohort" argument.
            Dim rep As New reports()
            Select Case reportType
                Case "COC"
                    rep.COCExecute(FileName, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType)
                Case "Survey"
                    rep.SurveyExecute(FileName, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType, "Cohort")
                Case "Verification"
                    rep.VerificationExecute(FileName, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType, "Cohort")
            End Select
            ConsultantSignature.Clear()
            RestoreButtonState()
        End If
    End Sub

    ''' <summary>
    ''' Wipes only the drawing; the signature panel stays open and its buttons keep working.
    ''' </summary>
    Private Sub ClearSigButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSigButton.Click
        AllButtonsOff()
        ConsultantSignature.Clear()
    End Sub

    ''' <summary>
    ''' Opens the signature panel for a Verification report in the same way as the COC and Survey
    ''' Report buttons, differing only in the reportType it sets.
    ''' </summary>
    Private Sub VerificationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        reportType = "Verification"
        saveButtonState()
        AllButtonsOff()
        ConsultantSignature.Clear()
        signatureOKButton.Visible = True
        SignatureCancelButton.Visible = True
        ClearSigButton.Visible = True
        Signing.Visible = True
        ConsultantSignature.Visible = True
        SignatureCancelButton.Focus()
        surveyButton.Enabled = False
        SamplesButton.Enabled = False
        COCButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Stores the Enabled flags of the five main buttons in the matching fields; a second call
    ''' before RestoreButtonState replaces the first snapshot.
    ''' </summary>
    Public Sub saveButtonState()
        SurveyReportButtonState = SurveyReportButton.Enabled
        COCButtonState = COCButton.Enabled
        surveyButtonState = surveyButton.Enabled
        SamplesButtonState = SamplesButton.Enabled
        LogOffButtonState = LogOffButton.Enabled
    End Sub

    ''' <summary>
    ''' Focus moves to the CurrentBLDG label first, which keeps it off the buttons that are about to
    ''' be disabled.
    ''' </summary>
    Public Sub AllButtonsOff()
        CurrentBLDG.Focus()
        SurveyReportButton.Enabled = False
        COCButton.Enabled = False
        surveyButton.Enabled = False
        SamplesButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Reapplies the flags from the last saveButtonState call; before any save has run, all five
    ''' fields are False, so this would disable every button.
    ''' </summary>
    Public Sub RestoreButtonState()
        SurveyReportButton.Enabled = SurveyReportButtonState
        COCButton.Enabled = COCButtonState
        surveyButton.Enabled = surveyButtonState
        SamplesButton.Enabled = SamplesButtonState
        LogOffButton.Enabled = LogOffButtonState
    End Sub

    ''' <summary>
    ''' Opens the signature panel for a Survey report; in Re-labeling mode this button is labelled
    ''' "Re-labeling Report" but still sets reportType to "Survey".
    ''' </summary>
    Private Sub SurveyReportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SurveyReportButton.Click
        reportType = "Survey"
        saveButtonState()
        AllButtonsOff()
        ConsultantSignature.Clear()
        signatureOKButton.Visible = True
        SignatureCancelButton.Visible = True
        ClearSigButton.Visible = True
        Signing.Visible = True
        ConsultantSignature.Visible = True
        SignatureCancelButton.Focus()
        surveyButton.Enabled = False
        SamplesButton.Enabled = False
        COCButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

End Class
