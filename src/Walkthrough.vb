' Runs the walkthrough home screen of a handheld survey program on a local SQL Server CE database.
' On load it reads the current building and survey from settings, fills the building's details
' from ActiveBuildings, and shows the next sample number. Before the survey entry dialog opens,
' three routines bring the database schema up to date, one added column, table or index at a time.
' The report buttons switch the form into signing mode. The OK button saves the signature as a
' bitmap and passes it, with the building fields, to the report selected earlier. Three
' button-state fields let each mode disable the main buttons and later put them back.
Imports Symbol
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe

Public Class Walkthrough
    Private reportType As String
    ''' <summary>
    ''' Windows CE native call, made once during Load with True.
    ''' </summary>
    Private Declare Function AllKeys Lib "coredll.dll" Alias "AllKeys" (ByVal bAllKeys As Boolean) As Boolean
    ''' <summary>
    ''' Loaded from settings in Load. GetNextSample compares it with "Sequential SampleIDs", and
    ''' both report calls receive it.
    ''' </summary>
    Private SampleSequenceType As String
    Dim VerificationButtonState As Boolean
    ''' <summary>
    ''' WalkThroughReportState, surveyButtonState and LogOffButtonState are the values
    ''' saveButtonState captures and RestoreButtonState writes back.
    ''' </summary>
    Dim WalkThroughReportState As Boolean
    Dim surveyButtonState As Boolean
    Dim LogOffButtonState As Boolean
    Dim signatureOKButtonState As Boolean
    Dim ClearSigButtonState As Boolean
    Dim SignatureCancelButtonState As Boolean

    ''' <summary>
    ''' The schema fixes run here, each time before the survey dialog opens. Any column or index
    ''' they add already exists by the time survey entry reads or writes those tables.
    ''' </summary>
    Private Sub surveyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles surveyButton.Click

        ' saveButtonState must run before AllButtonsOff. Otherwise the saved flags would all be
        ' False, and RestoreButtonState would leave every button disabled.
        saveButtonState()
        AllButtonsOff()
        ReindexLabel.Visible = True
        ' Lets the form repaint so the reindex label is visible during the schema work, which runs
        ' on the UI thread.
        Application.DoEvents()
        FixFixtureList()
        fixActiveBuildings()
        FixSampleInventoryFromField()
        ReindexLabel.Visible = False
        Application.DoEvents()

        Using AddChiller As New WalkThroughSurveyEntry
            ' The timer is stopped while the modal dialog is open. After the dialog closes it is
            ' restarted with a 60000 ms interval, so it ticks once about a minute later.
            Timer1.Enabled = False
            AddChiller.Owner = Me
            AddChiller.UserName.Text = UserName.Text
            AddChiller.Version.Text = Version.Text
            AddChiller.InspectionType.Text = InspectionType.Text
            AddChiller.ShowDialog()
            AddChiller.Close()
            AddChiller.Dispose()
            Timer1.Interval = 60000
            Timer1.Enabled = True

        End Using

        RestoreButtonState()
    End Sub


    ''' <summary>
    ''' Reloads UnitID each time the form regains focus, so a value changed in settings while
    ''' another form was open shows on return.
    ''' </summary>
    Private Sub HomeScreen_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        UnitID.Text = Settings.GetString("UnitID")
    End Sub

    ''' <summary>
    ''' Fills the building labels for the building id stored in settings. A NULL column becomes an
    ''' empty string. If no ActiveBuildings row matches, the labels keep whatever text they already
    ''' had.
    ''' </summary>
    Private Sub GetCurrentSurvey()
        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")
        CurrentSurvey.Text = Settings.GetString("CurrentSurvey")
        Dim sqlText As String = "select BNAME, ADDRESS, GEO_DIST, BORO, State_Code, Zip from ActiveBuildings" & _
                                " where BLDG = @BLDG;"
        Using retData As New SQLCEDatabase
            Dim cmd = retData.GetSqlCommand(sqlText)
            ' The id goes in as a parameter rather than being concatenated into the SQL text.
            cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)

            Using MyReader = retData.ExecuteReader(cmd)
                If MyReader.Read Then
                    BUILDINGNAME.Text = If(IsDBNull(MyReader("BNAME")), "", MyReader("BNAME"))
                    ADDRESS.Text = If(IsDBNull(MyReader("ADDRESS")), "", MyReader("ADDRESS"))
                    GEO_DIST.Text = If(IsDBNull(MyReader("GEO_DIST")), "", MyReader("GEO_DIST"))
                    Boro.Text = If(IsDBNull(MyReader("BORO")), "", MyReader("BORO"))
                    State_Code.Text = If(IsDBNull(MyReader("State_Code")), "", MyReader("State_Code"))
                    Zip.Text = If(IsDBNull(MyReader("Zip")), "", MyReader("Zip"))
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Order matters here. GetCurrentSurvey sets CurrentBLDG.Text, and GetNextSample reads it on
    ''' the next line.
    ''' </summary>
    Private Sub HomeScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SampleSequenceType = Settings.GetString("SampleSequenceType")
        AllKeys(True)
        UnitID.Text = Settings.GetString("UnitID")
        SampleSequenceType = Settings.GetString("SampleSequenceType")
        ' CurrentLine records how far startup got. If anything throws, the message box names the
        ' last step reached, for example "12" if GetCurrentSurvey or GetNextSample failed.
        Dim CurrentLine As String = "0"
        Try
            CheckBackupExists()
            CurrentLine = "1"
            CurrentLine = "2"

            CurrentLine = "11"
            UnitID.Text = Settings.GetString("UnitID")
            CurrentLine = "12"

            GetCurrentSurvey()
            NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

        Catch exp As Exception
            MsgBox("Startup Error " & CurrentLine & " " & exp.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the backup database from the device folder into application data only when no copy is
    ''' already there, so an existing copy is never overwritten. A missing source or any other copy
    ''' failure is reported in a message box and does not stop startup.
    ''' </summary>
    Public Sub CheckBackupExists()

        Dim Source As String
        Dim Destination As String

        Try
            Source = "\RennoLor\DeviceLeadWaterBackup.sdf"
            Destination = "\application data\DeviceLeadWaterBackup.sdf"
            If Not System.IO.File.Exists(Destination) Then
                System.IO.File.Copy(Source, Destination)
            End If
        Catch exp As Exception
            MsgBox("Error -- Unspecified -- CheckBackupExists" & vbCrLf & exp.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Brings the fixtureList and SampleInventoryFromField schemas up to date. Each fix is tried
    ''' separately, and each failure gets its own numbered message, so a later step still runs after
    ''' an earlier one fails.
    ''' </summary>
    Private Sub FixFixtureList()

        Dim FixFailed As Boolean

        ' Test to see if the ModifiedBy field exists in the fixture list; add it if missing
        Using retData As New SQLCEDatabase
            ' Checks whether a column exists by reading it by name from the first row. The
            ' reader's name lookup throws for an unknown column, and that exception is what
            ' triggers the ALTER. With an empty table no row is read and nothing is added.
            Dim sqlText As String = "SELECT top (1) * FROM  fixtureList;"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If MyReader.Read Then
                    Try
                        If IsDBNull(MyReader("ModifiedBy")) Then
                        End If
                    Catch exp As Exception
                        Try
                            Try
                                ' Releases the reader and the probing command before the ALTER
                                ' runs against the same table. Errors during this cleanup are
                                ' ignored so the ALTER is still attempted.
                                MyReader.Close()
                                MyReader.Dispose()
                                cmd.Dispose()
                            Catch ex As Exception
                            End Try
                            sqlText = "Alter Table fixtureList ADD ModifiedBy nvarchar(25);"
                            Dim cmd1 As SqlCeCommand
                            cmd1 = retData.GetSqlCommand(sqlText)
                            retData.ExecuteNonQuery(cmd1)
                        Catch ex As Exception
                            MsgBox("FixFixtureList Error 1 " & ex.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        ' True means the table looks usable. It becomes False when the EnteredBy probe throws or
        ' the probe query itself fails, for example when the table is missing. Only then are the
        ' table, primary key and index created. A table with no rows keeps True and is left alone.
        FixFailed = True

        ' Testing for fix the table when Datalogic compact database failed
        ' The Fixed tabled looses Primary Key and needs an Index
        ' See if the SampleInventoryFromField EnteredBy column exists

        Try
            Using retData As New SQLCEDatabase
                Dim sqlText As String = "SELECT top (1) * FROM  SampleInventoryFromField;"
                Dim cmd = retData.GetSqlCommand(sqlText)
                Using MyReader = retData.ExecuteReader(cmd)
                    If MyReader.Read Then
                        Try
                            If IsDBNull(MyReader("EnteredBy")) Then
                            End If
                        Catch exp As Exception
                            FixFailed = False
                        End Try
                    End If
                End Using
            End Using
        Catch exp As Exception
            FixFailed = False
        End Try

        If Not FixFailed Then

            Using retData As New SQLCEDatabase
                Try
                    ' Each of the three creation steps has its own Try. If the table already
                    ' exists, the primary key and index are still attempted, and each reports its
                    ' own error.
                    Dim sqlText As String = "CREATE TABLE [SampleInventoryFromField]( [WELDALIASampleID] [nvarchar](25) NOT NULL, " &
                                            "[FixtureRef] [nchar](7) NOT NULL, [SampleDate] [nvarchar](25) NULL, " &
                                            "[CONSULTANT] [nvarchar](25) NULL, [EnteredBy] [nvarchar](25) NULL, " &
                                            "[EnteredDTG] [datetime] NULL, [SampleType] [nvarchar](10) NOT NULL) ;"
                    Dim cmd = retData.GetSqlCommand(sqlText)
                    retData.ExecuteNonQuery(cmd)
                Catch exp As Exception
                    MsgBox("FixFixtureList Error 2 " & exp.Message)
                End Try
                Try
                    Dim sqlText As String = "ALTER TABLE [SampleInventoryFromField] ADD CONSTRAINT [PK_SampleInventoryFromField] " & _
                                            "PRIMARY KEY ( [WELDALIASampleID], [FixtureRef]) ;"

                    Dim cmd = retData.GetSqlCommand(sqlText)
                    retData.ExecuteNonQuery(cmd)
                Catch exp As Exception
                    MsgBox("FixFixtureList Error 3 " & exp.Message)
                End Try
                Try
                    Dim sqlText As String = "CREATE INDEX SampleIDIndex ON [SampleInventoryFromField] ([WELDALIASampleID]);"
                    Dim cmd = retData.GetSqlCommand(sqlText)
                    retData.ExecuteNonQuery(cmd)
                Catch exp As Exception
                    MsgBox("FixFixtureList Error 4 " & exp.Message)
                End Try
            End Using
        End If
        ' Runs on every call, whichever branch was taken above. It makes SampleType nvarchar(10)
        ' NOT NULL whether the table was just created or already existed.
        Using retData As New SQLCEDatabase
            Try
                Dim sqlText As String = "ALTER TABLE [SampleInventoryFromField] ALTER COLUMN  [SampleType] [nvarchar](10) NOT NULL;"
                Dim cmd = retData.GetSqlCommand(sqlText)
                retData.ExecuteNonQuery(cmd)
            Catch exp As Exception
                MsgBox("FixFixtureList Error 5 " & exp.Message)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Adds State_Code (nchar(2)) and zip (nchar(5)) to ActiveBuildings if missing, using the same
    ''' probe-by-name pattern as FixFixtureList. Each column is checked on its own connection and
    ''' reader. Both checks need at least one row in ActiveBuildings to run.
    ''' </summary>
    Private Sub fixActiveBuildings()

        ' Add the State_Code and zip columns to ActiveBuildings if they are missing

        Using retData As New SQLCEDatabase
            Dim sqlText As String = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If MyReader.Read Then
                    Try
                        If IsDBNull(MyReader("State_Code")) Then
                        End If
                    Catch exp As Exception
                        Try
                            Try
                                MyReader.Close()
                                MyReader.Dispose()
                                cmd.Dispose()
                            Catch ex As Exception
                            End Try
                            sqlText = "Alter Table ActiveBuildings ADD State_Code nchar(2);"
                            Dim cmd1 As SqlCeCommand
                            cmd1 = retData.GetSqlCommand(sqlText)
                            retData.ExecuteNonQuery(cmd1)
                        Catch ex As Exception
                            MsgBox("FixFixtureList Error 1 " & ex.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using retData As New SQLCEDatabase
            Dim sqlText As String = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If MyReader.Read Then
                    Try
                        If IsDBNull(MyReader("zip")) Then
                        End If
                    Catch exp As Exception
                        Try
                            Try
                                MyReader.Close()
                                MyReader.Dispose()
                                cmd.Dispose()
                            Catch ex As Exception
                            End Try
                            sqlText = "Alter Table ActiveBuildings ADD zip nchar(5);"
                            Dim cmd1 As SqlCeCommand
                            cmd1 = retData.GetSqlCommand(sqlText)
                            retData.ExecuteNonQuery(cmd1)
                        Catch ex As Exception
                            MsgBox("FixFixtureList Error 1 " & ex.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Extends SampleInventoryFromField with ProjectNumber and SampleSequenceNumber, and creates
    ''' three indexes when they are absent. The column probes only work when a row exists, so an
    ''' empty table first gets a placeholder row.
    ''' </summary>
    Private Sub FixSampleInventoryFromField()
        Using retData As New SQLCEDatabase
            Dim sqlText As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If Not MyReader.Read Then
                    Try
                        Try
                            MyReader.Close()
                            MyReader.Dispose()
                            cmd.Dispose()
                        Catch ex As Exception
                        End Try
                        ' The placeholder fills only the NOT NULL key and type columns with '000'.
                        ' The column probes below then have a row to read.
                        sqlText = "Insert into [SampleInventoryFromField] (WELDALIASampleID, FixtureRef, sampleType) VALUES ('000','000','000');"
                        Dim cmd1 As SqlCeCommand
                        cmd1 = retData.GetSqlCommand(sqlText)
                        retData.ExecuteNonQuery(cmd1)
                    Catch ex As Exception
                        MsgBox("FixSampleInventoryFromField Error 1 " & ex.Message)
                    End Try
                End If
            End Using
        End Using

        Using retData As New SQLCEDatabase
            Dim sqlText As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If MyReader.Read Then
                    Try
                        If IsDBNull(MyReader("ProjectNumber")) Then
                        End If
                    Catch exp As Exception
                        Try
                            Try
                                MyReader.Close()
                                MyReader.Dispose()
                                cmd.Dispose()
                            Catch ex As Exception
                            End Try
                            sqlText = "Alter Table [SampleInventoryFromField] ADD ProjectNumber nvarchar(30);"
                            Dim cmd1 As SqlCeCommand
                            cmd1 = retData.GetSqlCommand(sqlText)
                            retData.ExecuteNonQuery(cmd1)
                        Catch ex As Exception
                            MsgBox("FixSampleInventoryFromField Error 2 " & ex.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        ' the table is changed to add a SampleSequenceNumber smallInt - check to see if is already there
        Using retData As New SQLCEDatabase
            Dim sqlText As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If MyReader.Read Then
                    Try
                        If IsDBNull(MyReader("SampleSequenceNumber")) Then
                        End If
                    Catch exp As Exception
                        Try
                            Try
                                MyReader.Close()
                                MyReader.Dispose()
                                cmd.Dispose()
                            Catch ex As Exception
                            End Try
                            ' SampleSequenceNumber is the column GetNextSample takes the maximum
                            ' of. The column must exist before that query can succeed.
                            sqlText = "Alter Table [SampleInventoryFromField] ADD SampleSequenceNumber smallInt NULL;"
                            Dim cmd1 As SqlCeCommand
                            cmd1 = retData.GetSqlCommand(sqlText)
                            retData.ExecuteNonQuery(cmd1)
                        Catch ex As Exception
                            MsgBox("FixSampleInventoryFromField Error 3 " & ex.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        ' Check to see if the Index on FixtureRef exists, if not create it
        Using retData As New SQLCEDatabase
            ' Index existence is read from INFORMATION_SCHEMA.INDEXES instead of from a data row.
            ' These checks work even on an empty table, and any returned row counts as "exists".
            Dim sqlText As String = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'SampleInventoryFromField') AND (INDEX_NAME = 'SIFF_FixtureRef')"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If Not MyReader.Read Then
                    Try
                        MyReader.Close()
                        MyReader.Dispose()
                        cmd.Dispose()
                    Catch ex As Exception
                    End Try
                    Try
                        sqlText = "CREATE INDEX SIFF_FixtureRef ON SampleInventoryFromField (FixtureRef);"
                        Dim cmd1 As SqlCeCommand
                        cmd1 = retData.GetSqlCommand(sqlText)
                        retData.ExecuteNonQuery(cmd1)
                    Catch ex As Exception
                        MsgBox("FixSampleInventoryFromField Error 4 " & ex.Message)
                    End Try
                End If
            End Using
        End Using

        ' create two indexes, one for BuildingID and one for Composite key of BuilddingID and FixtureRef to speed up Compact

        Using retData As New SQLCEDatabase
            ' The FixtureList indexes follow the same check-then-create pattern. Each one is
            ' independent, so one failing does not block the other.
            Dim sqlText As String = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingID')"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If Not MyReader.Read Then
                    Try
                        MyReader.Close()
                        MyReader.Dispose()
                        cmd.Dispose()
                    Catch ex As Exception
                    End Try
                    Try
                        sqlText = "CREATE INDEX FL_BuildingID ON FixtureList (BuildingID);"
                        Dim cmd1 As SqlCeCommand
                        cmd1 = retData.GetSqlCommand(sqlText)
                        retData.ExecuteNonQuery(cmd1)
                    Catch ex As Exception
                        MsgBox("FixSampleInventoryFromField Error 5 " & ex.Message)
                    End Try
                End If
            End Using
        End Using
        Using retData As New SQLCEDatabase
            Dim sqlText As String = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingIDFixtureRef')"
            Dim cmd = retData.GetSqlCommand(sqlText)
            Using MyReader = retData.ExecuteReader(cmd)
                If Not MyReader.Read Then
                    Try
                        MyReader.Close()
                        MyReader.Dispose()
                        cmd.Dispose()
                    Catch ex As Exception
                    End Try
                    Try
                        sqlText = "CREATE INDEX FL_BuildingIDFixtureRef ON FixtureList (BuildingID, FixtureRef);"
                        Dim cmd1 As SqlCeCommand
                        cmd1 = retData.GetSqlCommand(sqlText)
                        retData.ExecuteNonQuery(cmd1)
                    Catch ex As Exception
                        MsgBox("FixSampleInventoryFromField Error 6 " & ex.Message)
                    End Try
                End If
            End Using
        End Using
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' A tick only turns the timer off, so each enable gives at most one tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form when it was shown modally and returns OK to its caller.
    ''' The buttons stay disabled because no restore follows.
    ''' </summary>
    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click

        saveButtonState()
        AllButtonsOff()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)

    End Sub

    ''' <summary>
    ''' Returns the next three-digit sample id for a building. Existing samples are matched on the
    ''' first four characters of FixtureRef, which are compared with the building id. When
    ''' sequential ids are not in use, the result is always "000".
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String

        If SampleSequenceType = "Sequential SampleIDs" Then


            ' If the query throws, this 0 is the return value, converted to the string "0".
            GetNextSample = 0

            Try
                Using retData As New SQLCEDatabase
                    Dim sqlText As String = "SELECT max(SampleSequenceNumber) as NextSampleNumber FROM SampleInventoryFromField " & _
                                            " WHERE substring(FixtureRef,1,4) = @BLDG"

                    Dim cmd = retData.GetSqlCommand(sqlText)
                    cmd.Parameters.AddWithValue("@BLDG", CurrentBLDG)

                    Dim MyReader = retData.ExecuteReader(cmd)
                    Using MyReader
                    If MyReader.Read Then
                        ' The value is the highest sequence number plus one, padded with "00" and
                        ' cut to its last three characters. A maximum of 7 gives "008", 123 gives
                        ' "124", and 1234 gives "235". NULL, meaning no sample for the building
                        ' yet, gives "001".
                        GetNextSample = Strings.Right("00" & CStr(If(IsDBNull(MyReader("NextSampleNumber")), 1, Val(MyReader("NextSampleNumber")) + 1)), 3)
                    Else
                        ' Reached only if the reader returns no row at all.
                        GetNextSample = "001"
                    End If
                    End Using

                End Using
            Catch exp As Exception
                MsgBox("Error -- Unspecified -- GetNextSample" & vbCrLf & exp.Message)
            End Try


        Else
            GetNextSample = "000"

        End If

    End Function

    ''' <summary>
    ''' Leaves signing mode without saving anything. It hides the signature controls, wipes the
    ''' drawn signature, and puts back the button states saved when signing started.
    ''' </summary>
    Private Sub SignatureCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignatureCancelButton.Click
        surveyButton.Enabled = True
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


    ''' <summary>
    ''' Saves the drawn signature and runs the report chosen by the button that opened signing mode.
    ''' The bitmap name and the building labels are passed to the report methods.
    ''' </summary>
    Private Sub signatureOKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles signatureOKButton.Click
        Dim signatureTime As String
        Dim BMPFilename As String
        Dim rpt As reports

        Dim SigNow As Date = Now
        ' The timestamp is a four-digit year followed by two-digit month, day, hour (0–23), minute
        ' and second. Each part is zero-padded with "0" and Right(…, 2), so minute 5 becomes "05"
        ' and the whole string sorts by time.
        signatureTime = Year(SigNow) & _
                        Strings.Right("0" & CStr(Month(SigNow)), 2) & _
                        Strings.Right("0" & CStr(DateAndTime.Day(SigNow)), 2) & _
                        Strings.Right("0" & CStr(Hour(SigNow)), 2) & _
                        Strings.Right("0" & CStr(Minute(SigNow)), 2) & _
                        Strings.Right("0" & CStr(Second(SigNow)), 2)

        ' An invalid signature keeps the form in signing mode with nothing saved. The user can try
        ' again or cancel.
        If Not ConsultantSignature.IsValid Then
            MsgBox("Signature Not Valid!")
            ConsultantSignature.Visible = True
            Exit Sub
        End If

        ' Building id plus timestamp names both the saved bitmap and the reference passed to the
        ' report. Two signings within the same second for one building would produce the same
        ' name.
        BMPFilename = CurrentBLDG.Text & signatureTime

        ' Save the image
        ConsultantSignature.SaveImage("\My Documents\" & BMPFilename, HandHeldProducts.Embedded.SignatureUserControl.SignatureControl.ImgFormat.Bmp, 100)
        ' These enables are overridden by RestoreButtonState at the end. The final button state is
        ' the one saved when signing began.
        surveyButton.Enabled = True
        LogOffButton.Enabled = True
        LogOffButton.Focus()
        signatureOKButton.Visible = False
        SignatureCancelButton.Visible = False
        Signing.Visible = False

        ConsultantSignature.Visible = False
        ClearSigButton.Visible = False

        rpt = New reports
        ' reportType was set by the button that opened signing mode. Any other value, including
        ' Nothing, saves the signature but runs no report.
        Select Case reportType
            Case "WalkThrough"
                rpt.SurveyExecute(BMPFilename, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType, "WalkThrough")

            Case "Verification"
                rpt.VerificationExecute(BMPFilename, CurrentBLDG.Text, UserName.Text, BUILDINGNAME.Text, GEO_DIST.Text, ADDRESS.Text, State_Code.Text, Boro.Text, Zip.Text, SampleSequenceType, "WalkThrough")
        End Select

        ConsultantSignature.Clear()
        RestoreButtonState()

    End Sub
    Private Sub ClearSigButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSigButton.Click
        ConsultantSignature.Clear()
    End Sub

    ''' <summary>
    ''' Verification counterpart of WalkThroughReportButton_Click. It differs only in the reportType
    ''' it sets, which later selects VerificationExecute.
    ''' </summary>
    Private Sub VerificationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'disable all buttons
        reportType = "Verification"
        saveButtonState()
        AllButtonsOff()
        ConsultantSignature.Clear()

        ' Enable necessary buttons
        signatureOKButton.Visible = True

        SignatureCancelButton.Visible = True
        ClearSigButton.Visible = True
        Signing.Visible = True
        ConsultantSignature.Visible = True
        SignatureCancelButton.Focus()
        surveyButton.Enabled = False
        LogOffButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Captures the three main buttons' Enabled flags. Calling it twice without a restore in
    ''' between overwrites the first snapshot.
    ''' </summary>
    Sub saveButtonState()
        WalkThroughReportState = WalkThroughReportButton.Enabled
        surveyButtonState = surveyButton.Enabled
        LogOffButtonState = LogOffButton.Enabled
    End Sub

    Sub AllButtonsOff()
        ' Focus moves to the building field first, so the focused control is not one of the
        ' buttons about to be disabled.
        CurrentBLDG.Focus()
        WalkThroughReportButton.Enabled = False
        surveyButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes back the flags saved by the most recent saveButtonState call.
    ''' </summary>
    Sub RestoreButtonState()
        WalkThroughReportButton.Enabled = WalkThroughReportState
        surveyButton.Enabled = surveyButtonState
        LogOffButton.Enabled = LogOffButtonState
    End Sub


    ''' <summary>
    ''' Enters signing mode for a walkthrough report. It records the report type, saves and disables
    ''' the main buttons, wipes any earlier signature, and shows the signature pad with OK, Cancel
    ''' and Clear. OK or Cancel later restores the saved buttons.
    ''' </summary>
    Private Sub WalkThroughReportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WalkThroughReportButton.Click
        reportType = "WalkThrough"
        saveButtonState()
        AllButtonsOff()
        ConsultantSignature.Clear()

        ' Enable necessary buttons
        signatureOKButton.Visible = True

        SignatureCancelButton.Visible = True
        ClearSigButton.Visible = True
        Signing.Visible = True
        ConsultantSignature.Visible = True
        SignatureCancelButton.Focus()
        surveyButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

End Class
