' Runs the post-remediation home screen on a handheld device. On load it makes sure a local backup
' database file exists, shows the current building and survey from settings, and computes the next
' sample number. Before the survey or sample entry dialogs open, it brings the local SQL CE schema
' up to date by probing for columns, tables and indexes and adding any that are missing. The
' report buttons open an on-screen signature panel, whose OK handler saves the signature as a GIF
' and calls the reports class for the chosen report type. Most actions wrap their work in
' saveButtonState, AllButtonsOff and RestoreButtonState, so buttons stay disabled while work runs
' and then return to their earlier state.
Imports System.Text.Encoding
Imports System.Data.SqlServerCe
Imports System.Runtime.InteropServices

Public Class PostRemediation
    ''' <summary>
    ''' Set by the COC, Survey and Verification button handlers. signatureOKButton_Click reads it in
    ''' its Select Case to decide which report to produce.
    ''' </summary>
    Dim reportType As String
    ''' <summary>
    ''' Loaded from settings at form load. GetNextSample only numbers samples when it equals
    ''' "Sequential SampleIDs", and the value is also passed to every report call.
    ''' </summary>
    Dim SampleSequenceType As String
    Dim VerificationButtonState As Boolean
    ''' <summary>
    ''' This flag and the COC, survey, Samples and LogOff flags hold the snapshot that
    ''' saveButtonState takes and RestoreButtonState writes back.
    ''' </summary>
    Dim SurveyReportButtonState As Boolean
    Dim COCButtonState As Boolean
    Dim surveyButtonState As Boolean
    Dim SamplesButtonState As Boolean
    Dim LogOffButtonState As Boolean
    Dim signatureOKButtonState As Boolean
    Dim ClearSigButtonState As Boolean
    Dim SignatureCancelButtonState As Boolean

    ''' <summary>
    ''' Imports the AllKeys export from coredll.dll. HomeScreen_Load calls it once with True, and
    ''' SetLastError lets a failure code be read through Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="AllKeys", SetLastError:=True)> _
    Private Shared Function AllKeys(ByVal bAllKeys As Boolean) As Boolean
    End Function

    Private Sub surveyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles surveyButton.Click

        ' The snapshot must be taken before AllButtonsOff, or RestoreButtonState would bring back
        ' the all-disabled state.
        saveButtonState()
        AllButtonsOff()
        ReindexLabel.Visible = True
        ' DoEvents lets the form repaint, so the reindex label appears before the schema checks
        ' block the UI thread.
        Windows.Forms.Application.DoEvents()
        ' Order matters: FixFixtureList can create SampleInventoryFromField, which
        ' FixSampleInventoryFromField then seeds with a row and extends.
        FixFixtureList()
        fixActiveBuildings()
        FixSampleInventoryFromField()
        ReindexLabel.Visible = False
        Windows.Forms.Application.DoEvents()


        Using am As New PostRemediationSurveyEntry()

            ' The timer is paused while the modal dialog runs and re-armed for 60000 ms
            ' afterwards. Its Tick handler only disables it again.
            Timer1.Enabled = False
            am.Owner = Me
            am.UserName.Text = UserName.Text
            am.Version.Text = Version.Text
            am.InspectionType.Text = InspectionType.Text
            am.ShowDialog()
            am.Close()
            am.Dispose()
            Timer1.Interval = 60000
            Timer1.Enabled = True
        End Using
        RestoreButtonState()
    End Sub

    Private Sub HomeScreen_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Reloads the unit ID from settings each time the form regains focus, so a value changed
        ' while the form was in the background shows up on return.
        UnitID.Text = Settings.GetString("UnitID")
    End Sub
    ''' <summary>
    ''' Fills the building and survey labels from settings, then looks up the building's name and
    ''' address fields in ActiveBuildings by BLDG code.
    ''' </summary>
    Private Sub GetCurrentSurvey()

        Dim sqlstring As String

        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")
        CurrentSurvey.Text = Settings.GetString("CurrentSurvey")

        sqlstring = "select BNAME, ADDRESS, GEO_DIST, BORO, State_Code, Zip from ActiveBuildings where BLDG = @BLDG;"
        Using db As New SQLCEDatabase()
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using (rdr)
                ' Only the first matching row is used. NULL columns become empty strings, and with
                ' no match the address labels keep their previous text.
                If rdr.Read Then
                    BUILDINGNAME.Text = If(IsDBNull(rdr("BNAME")), "", rdr("BNAME"))
                    ADDRESS.Text = If(IsDBNull(rdr("ADDRESS")), "", rdr("ADDRESS"))
                    GEO_DIST.Text = If(IsDBNull(rdr("GEO_DIST")), "", rdr("GEO_DIST"))
                    Boro.Text = If(IsDBNull(rdr("BORO")), "", rdr("BORO"))
                    State_Code.Text = If(IsDBNull(rdr("State_Code")), "", rdr("State_Code"))
                    Zip.Text = If(IsDBNull(rdr("Zip")), "", rdr("Zip"))
                End If
            End Using
        End Using
    End Sub
    Private Sub HomeScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SampleSequenceType = Settings.GetString("SampleSequenceType")
        AllKeys(True)

        UnitID.Text = Settings.GetString("UnitID")
        'Switch here on sample ID type
        SampleSequenceType = Settings.GetString("SampleSequenceType")
        ' startupstate records how far startup got, so the error box names the stage that failed.
        ' For example, "12" means the building lookup or the sample-number query threw.
        Dim startupstate As String = "0"
        Try
            ' CheckBackupExists catches its own errors, so a failed copy shows its own message box
            ' and startup goes on.
            CheckBackupExists()
            startupstate = "1"

            startupstate = "2"
            startupstate = "11"

            UnitID.Text = Settings.GetString("UnitID")

            startupstate = "12"
            GetCurrentSurvey()
            ' Must run after GetCurrentSurvey, because it reads the building code that
            ' GetCurrentSurvey just put into CurrentBLDG.
            NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
        Catch ex As Exception
            MsgBox("Startup Error " & startupstate & " " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the backup database from its source folder into \application data the first time
    ''' only. An existing destination file is never overwritten. Any failure is reported in a
    ''' message box rather than raised.
    ''' </summary>
    Public Sub CheckBackupExists()
        Try
            Dim communityBackupFolder As String = "\RennoLor\DeviceLeadWaterBackup.sdf"
            Dim applicationLWFile As String = "\application data\DeviceLeadWaterBackup.sdf"
            If (Not System.IO.File.Exists(applicationLWFile)) Then
                System.IO.File.Copy(communityBackupFolder, applicationLWFile)
            End If

        Catch ex As Exception
            MsgBox("Error -- Unspecified -- CheckBackupExists" + vbNewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs idempotent schema upgrades: it adds ModifiedBy to fixtureList, creates
    ''' SampleInventoryFromField with its key and index when the table is missing, and then always
    ''' re-asserts the SampleType column type.
    ''' </summary>
    Private Sub FixFixtureList()

        Dim sqlstring As String = "SELECT top (1) * FROM  fixtureList;"
        Using db As New SQLCEDatabase()
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                    ' A missing column makes the reader's name indexer throw, so the Catch branch
                    ' is the "column absent" case. The probe only runs when the table has at least
                    ' one row; an empty table is skipped.
                    Try
                        ' test for column existence.
                        Dim TEST As String = If(IsDBNull(rdr("ModifiedBy")), "", rdr("ModifiedBy"))
                    Catch ex As Exception
                        ' The reader and command are released first, so the ALTER does not run
                        ' while a reader is still open on the same connection.
                        Try
                            rdr.Close()
                            rdr.Dispose()
                            cmd.Dispose()
                        Catch
                        End Try

                        Try
                            sqlstring = "Alter Table fixtureList ADD ModifiedBy nvarchar(25);"
                            Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                            db.ExecuteNonQuery(sqlcmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
        ' test for old SampleInventoryFromField 'EnteredBy
        Dim sampleInventoryFromFieldExists As Boolean = True
        ' If the table does not exist, ExecuteReader throws and the flag becomes False. An empty
        ' existing table leaves it True, because Read returns False and nothing is probed.
        Try
            sqlstring = "SELECT top (1) * FROM  SampleInventoryFromField;"
            Using db As New SQLCEDatabase()
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
                Using rdr
                    If rdr.Read Then
                        Try
                            Dim test As String = If(IsDBNull(rdr("EnteredBy")), "", rdr("EnteredBy"))
                        Catch ex As Exception
                            sampleInventoryFromFieldExists = False
                        End Try
                    End If
                End Using
            End Using
        Catch ex As Exception
            sampleInventoryFromFieldExists = False
        End Try
        ' Create, primary key and index each have their own Try, so a failure in one step is
        ' reported and the later steps are still attempted.
        If (Not sampleInventoryFromFieldExists) Then
            Using db As New SQLCEDatabase()
                Try
                    sqlstring = "CREATE TABLE [SampleInventoryFromField]( " & _
                    "[WELDALIASampleID] [nvarchar](25) NOT NULL, [FixtureRef] [nchar](7) NOT NULL, " & _
                    "[SampleDate] [nvarchar](25) NULL, [CONSULTANT] [nvarchar](25) NULL, " & _
                    "[EnteredBy] [nvarchar](25) NULL, [EnteredDTG] [datetime] NULL, " & _
                    "[SampleType] [nvarchar](10) NOT NULL) ;"
                    Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                    db.ExecuteNonQuery(cmd)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 2 " & ex.Message)
                End Try
                Try
                    ' Only one row can exist per (WELDALIASampleID, FixtureRef) pair.
                    sqlstring = "ALTER TABLE [SampleInventoryFromField] ADD CONSTRAINT [PK_SampleInventoryFromField] PRIMARY KEY ( [WELDALIASampleID], [FixtureRef]) ;"
                    Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                    db.ExecuteNonQuery(cmd)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 3 " & ex.Message)
                End Try
                Try
                    ' The secondary index on WELDALIASampleID serves lookups by sample ID alone,
                    ' on top of the two-column primary key.
                    sqlstring = "CREATE INDEX SampleIDIndex ON [SampleInventoryFromField] ([WELDALIASampleID]);"
                    Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                    db.ExecuteNonQuery(cmd)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 4 " & ex.Message)
                End Try
            End Using
        End If

        ' need to fix type

        Using db As New SQLCEDatabase()
            ' Runs unconditionally on every call. On a database already in the right state it
            ' either succeeds again or shows "Error 5".
            Try
                sqlstring = "ALTER TABLE [SampleInventoryFromField] ALTER COLUMN  [SampleType] [nvarchar](10) NOT NULL;"
                Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                db.ExecuteNonQuery(cmd)
            Catch ex As Exception
                MsgBox("FixFixtureList Error 5 " & ex.Message)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Adds the State_Code and zip columns to ActiveBuildings when a probe of the first row shows
    ''' they are missing. Its message text reuses the FixFixtureList label.
    ''' </summary>
    Private Sub fixActiveBuildings()

        '20121228 old activebuildings in system cause crashes.
        Dim sqlstring As String = "SELECT top (1) * FROM  ActiveBuildings;"
        Using db As New SQLCEDatabase()
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                    Try
                        ' test for column existence.
                        Dim TEST As String = If(IsDBNull(rdr("State_Code")), "", rdr("State_Code"))
                    Catch ex As Exception
                        Try
                            rdr.Close()
                            rdr.Dispose()
                            cmd.Dispose()
                        Catch
                        End Try

                        Try
                            sqlstring = "Alter Table ActiveBuildings ADD State_Code nchar(2);"
                            Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                            db.ExecuteNonQuery(sqlcmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
        ' A fresh connection and reader are opened, because the first probe may have disposed its
        ' reader and command before its ALTER.
        Using db As New SQLCEDatabase()
            sqlstring = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                    Try
                        ' test for column existence.
                        Dim TEST As String = If(IsDBNull(rdr("zip")), "", rdr("zip"))
                    Catch ex As Exception
                        Try
                            rdr.Close()
                            rdr.Dispose()
                            cmd.Dispose()
                        Catch
                        End Try

                        Try
                            sqlstring = "Alter Table ActiveBuildings ADD zip nchar(5);"
                            Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                            db.ExecuteNonQuery(sqlcmd)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Seeds an empty SampleInventoryFromField with a placeholder row, adds the ProjectNumber and
    ''' SampleSequenceNumber columns, and creates the SIFF_FixtureRef, FL_BuildingID and
    ''' FL_BuildingIDFixtureRef indexes when absent.
    ''' </summary>
    Private Sub FixSampleInventoryFromField()

        Using db As New SQLCEDatabase()

            Dim sqlstring As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                ' The empty-table branch inserts a '000' row. The column probes below depend on
                ' rdr.Read being True, so on a brand-new table they would otherwise never fire.
                If rdr.Read Then
                Else
                    Try
                        Try
                            rdr.Close()
                            rdr.Dispose()
                            cmd.Dispose()
                        Catch
                        End Try
                        '  next line for columns in table
                        '  [WELDALIASampleID], [FixtureRef], [sampleType]
                        sqlstring = "Insert into [SampleInventoryFromField] (WELDALIASampleID, FixtureRef, sampleType) VALUES ('000','000','000');"
                        Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                        db.ExecuteNonQuery(sqlcmd)
                    Catch ex As Exception
                        MsgBox("FixSampleInventoryFromField Error 1 " & ex.Message)
                    End Try
                End If
            End Using
        End Using
        Using db As New SQLCEDatabase()
            Dim sqlstring As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                    Try
                        ' Same probe pattern as above: if reading ProjectNumber throws, the column
                        ' is added as nvarchar(30).
                        Dim test As String = If(IsDBNull(rdr("ProjectNumber")), "", rdr("ProjectNumber"))
                    Catch ex As Exception

                        Try
                            rdr.Close()
                            rdr.Dispose()
                            cmd.Dispose()
                        Catch
                        End Try
                        Try
                            sqlstring = "Alter Table [SampleInventoryFromField] ADD ProjectNumber nvarchar(30);"
                            Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                            db.ExecuteNonQuery(sqlcmd)
                        Catch ex2 As Exception
                            MsgBox("FixSampleInventoryFromField Error 2 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
        Using db As New SQLCEDatabase()
            Dim sqlstring As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                    Try
                        ' The probe reads into Int16 to match the smallint column that the Catch
                        ' branch adds.
                        Dim test As Int16 = If(IsDBNull(rdr("SampleSequenceNumber")), 0, rdr("SampleSequenceNumber"))
                    Catch ex As Exception
                        Try
                            rdr.Close()
                            rdr.Dispose()
                            cmd.Dispose()
                        Catch
                        End Try
                        Try
                            sqlstring = "Alter Table [SampleInventoryFromField] ADD SampleSequenceNumber smallInt NULL;"
                            Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                            db.ExecuteNonQuery(sqlcmd)
                        Catch ex2 As Exception
                            MsgBox("FixSampleInventoryFromField Error 3 " & ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using db As New SQLCEDatabase()
            ' INFORMATION_SCHEMA.INDEXES returns a row only when the named index exists, so an
            ' empty result is the signal to create it.
            Dim sqlstring As String = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'SampleInventoryFromField') AND (INDEX_NAME = 'SIFF_FixtureRef')"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                Else
                    Try
                        rdr.Close()
                        rdr.Dispose()
                        cmd.Dispose()
                    Catch
                    End Try

                    Try
                        sqlstring = "CREATE INDEX SIFF_FixtureRef ON SampleInventoryFromField (FixtureRef);"
                        Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                        db.ExecuteNonQuery(sqlcmd)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 4 " & ex2.Message)

                    End Try
                End If
            End Using
        End Using
        Using db As New SQLCEDatabase()
            ' Same existence check for the FixtureList index on BuildingID.
            Dim sqlstring As String = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingID')"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                Else
                    Try
                        rdr.Close()
                        rdr.Dispose()
                        cmd.Dispose()
                    Catch
                    End Try

                    Try
                        sqlstring = "CREATE INDEX FL_BuildingID ON FixtureList (BuildingID);"
                        Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                        db.ExecuteNonQuery(sqlcmd)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 5 " & ex2.Message)

                    End Try
                End If
            End Using
        End Using
        Using db As New SQLCEDatabase()
            ' Same check for the composite index on BuildingID and FixtureRef.
            Dim sqlstring As String = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingIDFixtureRef')"
            Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
            Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
            Using rdr
                If rdr.Read Then
                Else
                    Try
                        rdr.Close()
                        rdr.Dispose()
                        cmd.Dispose()
                    Catch
                    End Try

                    Try
                        sqlstring = "CREATE INDEX FL_BuildingIDFixtureRef ON FixtureList (BuildingID, FixtureRef);"
                        Dim sqlcmd As SqlCeCommand = db.GetSqlCommand(sqlstring)
                        db.ExecuteNonQuery(sqlcmd)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 6 " & ex2.Message)

                    End Try
                End If
            End Using
        End Using
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The tick does nothing but switch the timer off, so after each dialog closes it fires at
        ' most once, 60 seconds later.
        Timer1.Enabled = False
    End Sub

    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        saveButtonState()
        AllButtonsOff()
        ' Setting DialogResult closes this form when it was shown modally and hands OK to the
        ' caller. Buttons stay disabled because nothing restores them here.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Same flow as surveyButton_Click: schema fixes first, then the sample-entry dialog, which
    ''' also receives the current next sample number.
    ''' </summary>
    Private Sub SamplesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SamplesButton.Click
        saveButtonState()
        AllButtonsOff()
        ReindexLabel.Visible = True
        Windows.Forms.Application.DoEvents()
        FixFixtureList()
        fixActiveBuildings()
        FixSampleInventoryFromField()
        ReindexLabel.Visible = False
        Windows.Forms.Application.DoEvents()

        Using am As New PostRemediationSampleEntry()

            Timer1.Enabled = False
            am.Owner = Me
            am.UserName.Text = UserName.Text
            am.Version.Text = Version.Text
            am.NextSampleNumber.Text = NextSampleNumber.Text
            am.InspectionType.Text = InspectionType.Text
            am.ShowDialog()
            am.Close()
            am.Dispose()
            Timer1.Interval = 60000
            Timer1.Enabled = True
            ' Recomputed after the dialog closes, because samples entered there may have raised
            ' the building's highest sequence number.
            NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

        End Using
        RestoreButtonState()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
    End Sub
    ''' <summary>
    ''' Returns a three-character sample number for the building. It returns "000" when sequencing
    ''' is off, and "0" (from the earlier GetNextSample = 0) if the query throws.
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String
        If SampleSequenceType = "Sequential SampleIDs" Then
            GetNextSample = 0
            Try
                Using db As New SQLCEDatabase()

                    ' A sample belongs to the building when the first four characters of its
                    ' FixtureRef equal the building code. For example, FixtureRef "1234A01"
                    ' matches BLDG "1234".
                    Dim sqlString As String = "SELECT max(SampleSequenceNumber) as NextSampleNumber FROM SampleInventoryFromField " _
                            & " WHERE substring(FixtureRef,1,4) = @BLDG"
                    Dim cmd As SqlCeCommand = db.GetSqlCommand(sqlString)
                    cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG)
                    Dim rdr As SqlCeDataReader = db.ExecuteReader(cmd)
                    Using rdr
                    If rdr.Read Then
                        ' MAX over no matching rows returns a single NULL row, so a building with
                        ' no samples starts at 1. Otherwise the number is the highest value plus
                        ' 1, for example 7 becomes 8.
                        Dim test As String = If(IsDBNull(rdr("NextSampleNumber")), 1, Val(rdr("NextSampleNumber")) + 1)
                        ' Pads to three digits by keeping the last three characters: 8 gives "008"
                        ' and 123 gives "123". Values of 1000 or more keep only their last three
                        ' digits, so 1235 gives "235".
                        Return Strings.Right("00" & test, 3)
                    Else
                        Return "001"
                        ' new sample 
                    End If
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error -- Unspecified -- GetNextSample" + vbNewLine & ex.Message)
            End Try
        Else
            Return "000"
        End If
    End Function

    Private Sub COCButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COCButton.Click

        ' Each report button sets reportType, disables the main buttons and shows the signature
        ' panel. The report itself is produced only when OK is pressed.
        reportType = "COC"
        saveButtonState()
        AllButtonsOff()
        ConsultantSignature.Clear()
        signatureOKButton.Visible = True
        SignatureCancelButton.Visible = True
        ClearSigButton.Visible = True
        Signing.Visible = True
        ConsultantSignature.Visible = True
        ' Focus goes to Cancel, so the default action on the panel is to back out.
        SignatureCancelButton.Focus()
        surveyButton.Enabled = False
        SamplesButton.Enabled = False
        COCButton.Enabled = False
        LogOffButton.Enabled = False

    End Sub
    ''' <summary>
    ''' Hides the signature panel and clears the drawing. RestoreButtonState then reapplies the
    ''' snapshot taken when the panel was opened.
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
        Dim SigNow As Date = Now
        ' Builds a yyyyMMddHHmmss stamp with every part after the year zero-padded to two digits
        ' (month 3 becomes "03"). Two signatures for the same building in the same second would
        ' get the same file name.
        Dim uniqueIDToday As String = Year(SigNow) & Strings.Right("0" & Month(SigNow), 2) & Strings.Right("0" & DateAndTime.Day(SigNow), 2) & _
                                      Strings.Right("0" & Hour(SigNow), 2) & Strings.Right("0" & Minute(SigNow), 2) & Strings.Right("0" & Second(SigNow), 2)
        ' With an invalid signature the panel stays open and the buttons stay disabled, so the
        ' user can sign again or cancel.
        If Not ConsultantSignature.IsValid Then
            MsgBox("Signature Not Valid!")
            ConsultantSignature.Visible = True
            Exit Sub
        End If
        ' The file name is the building code followed by the timestamp. The same name is passed to
        ' the report call below.
        Dim fileName As String = CurrentBLDG.Text & uniqueIDToday
        ConsultantSignature.SaveImage("\My Documents\" & fileName, HandHeldProducts.Embedded.SignatureUserControl.SignatureControl.ImgFormat.Gif, 100)

        ' The Enabled settings here are overwritten moments later by RestoreButtonState, which
        ' reapplies the snapshot.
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
        Dim report As New reports
        ' reportType, set by whichever report button opened the panel, decides which reports
        ' method runs. Survey and Verification also pass "PostRemediation" as the last argument.
        Select Case reportType
            Case "COC"
                report.COCExecute(fileName, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType)
            Case "Survey"
                report.SurveyExecute(fileName, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType, "PostRemediation")
            Case "Verification"
                report.VerificationExecute(fileName, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType, "PostRemediation")
        End Select
        ConsultantSignature.Clear()
        RestoreButtonState()
    End Sub
    Private Sub ClearSigButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSigButton.Click
        ' Disables the main buttons again while the drawing is wiped. The signature panel stays
        ' visible.
        AllButtonsOff()
        ConsultantSignature.Clear()
    End Sub
    ''' <summary>
    ''' Opens the signature panel for the Survey report, in the same way as the COC button.
    ''' </summary>
    Private Sub SurveyReportButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SurveyReportButton.Click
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

    ''' <summary>
    ''' Must be called before AllButtonsOff. Calling it twice without a restore in between would
    ''' overwrite the good snapshot with the disabled state.
    ''' </summary>
    Public Sub saveButtonState()
        SurveyReportButtonState = SurveyReportButton.Enabled
        COCButtonState = COCButton.Enabled
        surveyButtonState = surveyButton.Enabled
        SamplesButtonState = SamplesButton.Enabled
        LogOffButtonState = LogOffButton.Enabled
    End Sub
    Public Sub AllButtonsOff()
        ' Focus moves to the CurrentBLDG label first, so no button that is about to be disabled
        ' keeps the input focus.
        CurrentBLDG.Focus()

        SurveyReportButton.Enabled = False
        COCButton.Enabled = False
        surveyButton.Enabled = False
        SamplesButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Reapplies only the five flags that saveButtonState records. The signature panel controls are
    ''' not touched.
    ''' </summary>
    Public Sub RestoreButtonState()
        SurveyReportButton.Enabled = SurveyReportButtonState
        COCButton.Enabled = COCButtonState
        surveyButton.Enabled = surveyButtonState
        SamplesButton.Enabled = SamplesButtonState
        LogOffButton.Enabled = LogOffButtonState
    End Sub
    ''' <summary>
    ''' Opens the signature panel for the Verification report, in the same way as the COC button.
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

End Class
