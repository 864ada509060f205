' Drives a handheld home screen for building flush surveys, kept on a local SQL Server CE
' database. Load reads settings, makes sure a backup database file exists, shows the current
' building's details and computes the next sample number. The survey button first brings the
' FixtureList, SampleInventoryFromField and ActiveBuildings tables up to the expected columns and
' indexes, then opens the survey entry dialog. The report buttons open a signature panel, and its
' OK button saves the signature as a bitmap and hands it to the reports class. The save, disable
' and restore helpers keep the three main buttons in step around each of these modes.
Imports System.Data.SqlServerCe
Imports System.IO


Partial Public Class Flush
    ''' <summary>
    ''' Set to "Flush" or "Verification" by the button that opens the signature panel, and read by
    ''' signatureOKButton_Click to pick the report.
    ''' </summary>
    Dim reportType As String
    ''' <summary>
    ''' Read from settings on load; GetNextSample and the report calls both depend on it.
    ''' </summary>
    Dim SampleSequenceType As String

    ''' <summary>
    ''' Windows CE call; load passes True so the form receives all key presses, hardware keys
    ''' included.
    ''' </summary>
    Private Declare Function AllKeys Lib "coredll.dll" (ByVal bAllKeys As Boolean) As Boolean

    Dim VerificationButtonState As Boolean
    ''' <summary>
    ''' Snapshot of the enabled state of the report, survey and log-off buttons, written by
    ''' saveButtonState and put back by RestoreButtonState.
    ''' </summary>
    Dim FlushReportButtonState As Boolean
    Dim surveyButtonState As Boolean
    Dim LogOffButtonState As Boolean
    Dim signatureOKButtonState As Boolean
    Dim ClearSigButtonState As Boolean
    Dim SignatureCancelButtonState As Boolean

    Private Sub surveyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles surveyButton.Click
        ' The snapshot must be taken before AllButtonsOff, or RestoreButtonState would bring back
        ' the disabled state.
        saveButtonState()
        AllButtonsOff()
        ReindexLabel.Visible = True
        ' DoEvents lets the label paint before the blocking schema work starts. FixFixtureList
        ' runs first because it can create SampleInventoryFromField, which
        ' FixSampleInventoryFromField then fills and alters.
        Application.DoEvents()
        FixFixtureList()
        fixActiveBuildings()
        FixSampleInventoryFromField()

        ReindexLabel.Visible = False
        Application.DoEvents()


        Using theForm As RennoLor.FlushSurveyEntry = New RennoLor.FlushSurveyEntry
            ' The timer is off while the dialog is open and is re-armed for one minute after it
            ' closes; its Tick handler only switches it off again.
            Timer1.Enabled = False
            theForm.Owner = Me
            theForm.UserName.Text = UserName.Text
            theForm.Version.Text = Version.Text
            theForm.InspectionType.Text = Me.InspectionType.Text
            ' ShowDialog blocks until the dialog closes, so the timer and button restore below run
            ' only after the survey entry is done.
            theForm.ShowDialog()
            theForm.Close()
            theForm.Dispose()
            Timer1.Interval = 60000
            Timer1.Enabled = True
        End Using
        RestoreButtonState()
    End Sub

    Private Sub HomeScreen_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Re-read on every focus gain so the label follows any change to the UnitID setting.
        UnitID.Text = Settings.GetString("UnitID")
    End Sub

    ''' <summary>
    ''' Reads the current building and survey from settings, then fills the building labels from
    ''' ActiveBuildings. If no row matches, the labels keep whatever text they had before, and each
    ''' NULL column shows as an empty string.
    ''' </summary>
    Private Sub GetCurrentSurvey()
        CurrentBLDG.Text = Settings.GetString("CurrentBLDG")
        CurrentSurvey.Text = Settings.GetString("CurrentSurvey")
        ' State_Code and Zip may be missing on an older database; fixActiveBuildings adds them.
        Dim strSQL As String = "select BNAME, ADDRESS, GEO_DIST, BORO, State_Code, Zip from ActiveBuildings where BLDG = @BLDG;"
        Using csdata As New SQLCEDatabase
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            command.Parameters.Add(New SqlCeParameter("@BLDG", CurrentBLDG.Text))
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If reader.Read() Then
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
    ''' <summary>
    ''' Order matters here: SampleSequenceType must be set and GetCurrentSurvey must fill
    ''' CurrentBLDG before GetNextSample uses both.
    ''' </summary>
    Private Sub HomeScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SampleSequenceType = Settings.GetString("SampleSequenceType")

        AllKeys(True)

        UnitID.Text = Settings.GetString("UnitID")
        SampleSequenceType = Settings.GetString("SampleSequenceType")
        ' Progress marker shown in the startup error message. It reads "0" if the backup check
        ' throws, "11" after it, and "12" once UnitID is re-read, so a failure in GetCurrentSurvey
        ' or GetNextSample reports "12".
        Dim step1 As String = "0"
        Try

            CheckBackupExists()
            step1 = "1"
            step1 = "2"
            step1 = "11"

            UnitID.Text = Settings.GetString("UnitID")
            step1 = "12"
            GetCurrentSurvey()
            NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
        Catch ex As Exception
            MsgBox("Startup Error " + step1 + " " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the template database to the backup location only when the backup is absent, so an
    ''' existing backup is never overwritten. A failure shows a message and startup carries on.
    ''' </summary>
    Public Sub CheckBackupExists()
        Try
            Dim strTempFilename As String = "\RennoLor\DeviceLeadWaterBackup.sdf"
            Dim strTargetFilename = "\application data\DeviceLeadWaterBackup.sdf"
            If Not System.IO.File.Exists(strTargetFilename) Then
                System.IO.File.Copy(strTempFilename, strTargetFilename)
            End If
        Catch ex As Exception
            MsgBox("Error -- Unspecified -- CheckBackupExists" & Chr(13) & Chr(10) & ex.Message())
        End Try

    End Sub

    ''' <summary>
    ''' Brings the schema up to date by probing and altering. FixtureList gains ModifiedBy,
    ''' SampleInventoryFromField is created with its key and index when absent or missing EnteredBy,
    ''' and its SampleType column is reset.
    ''' </summary>
    Private Sub FixFixtureList()
        Dim strSQL As String = "SELECT top (1) * FROM  fixtureList;"
        Using csdata As New SQLCEDatabase
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If reader.Read() Then
                    Try
                        ' Reading a column by name throws when the column does not exist, so the
                        ' exception is what signals a missing column. The probe needs at least one
                        ' row; on an empty table Read is false and nothing is added.
                        Dim Ndx = IsDBNull(reader("ModifiedBy"))
                    Catch ex As Exception
                        Try
                            ' The reader and command are released before the ALTER is sent through
                            ' the same csdata.
                            reader.Close()
                            reader.Dispose()
                            command.Dispose()
                        Catch ex1 As Exception ' if the reader is already closed, it causes an exception
                        End Try
                        Try
                            strSQL = "Alter Table fixtureList ADD ModifiedBy nvarchar(25);"
                            Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                            Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " + ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
        ' Becomes False when the table cannot be selected at all or when its first row has no
        ' EnteredBy column.
        Dim GoodStructure As Boolean = True

        Try
            Using csdata As New SQLCEDatabase
                strSQL = "SELECT top (1) * FROM  SampleInventoryFromField;"
                Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
                Using reader

                    If reader.Read() Then
                        Try
                            Dim Ndx = IsDBNull(reader("EnteredBy"))
                        Catch ex As Exception
                            GoodStructure = False
                        End Try
                    End If
                End Using
            End Using
        Catch ex As Exception
            GoodStructure = False
        End Try

        If GoodStructure = False Then
            Using csdata As New SQLCEDatabase
                ' Each DDL step has its own Try, so a failing CREATE TABLE (for example, when the
                ' table exists but lacks EnteredBy) still lets the key and index steps run, each
                ' reporting its own error number.
                Try
                    strSQL = "CREATE TABLE [SampleInventoryFromField](" & _
" [WELDALIASampleID] [nvarchar](25) NOT NULL," & _
" [FixtureRef] [nchar](7) NOT NULL," & _
" [SampleDate] [nvarchar](25) NULL," & _
" [CONSULTANT] [nvarchar](25) NULL," & _
" [EnteredBy] [nvarchar](25) NULL," & _
" [EnteredDTG] [datetime] NULL," & _
" [SampleType] [nvarchar](10) NOT NULL" & _
") ;"
                    Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                    Dim reader As Integer = csdata.ExecuteNonQuery(command)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 2 " + ex.Message)
                End Try
                Try
                    ' The key spans both columns, so one sample ID may repeat across different
                    ' fixtures but not within one fixture.
                    strSQL = "ALTER TABLE [SampleInventoryFromField] ADD CONSTRAINT [PK_SampleInventoryFromField] PRIMARY KEY" & _
                    " ( [WELDALIASampleID], [FixtureRef]) ;"
                    Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                    Dim reader As Integer = csdata.ExecuteNonQuery(command)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 3 " + ex.Message)
                End Try
                Try
                    strSQL = "CREATE INDEX SampleIDIndex" & _
                    " ON [SampleInventoryFromField] ([WELDALIASampleID]);"
                    Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                    Dim reader As Integer = csdata.ExecuteNonQuery(command)
                Catch ex As Exception
                    MsgBox("FixFixtureList Error 4 " + ex.Message)
                End Try
            End Using
        End If


        ' Runs on every call whatever GoodStructure was, forcing SampleType to nvarchar(10) NOT
        ' NULL.
        Using csdata As New SQLCEDatabase
            Try

                strSQL = "ALTER TABLE [SampleInventoryFromField] ALTER COLUMN  [SampleType] [nvarchar](10) NOT NULL;"
                Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                Dim reader As Integer = csdata.ExecuteNonQuery(command)
            Catch ex As Exception
                MsgBox("FixFixtureList Error 5 " + ex.Message)
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Adds the State_Code (2 chars) and zip (5 chars) columns to ActiveBuildings when they are
    ''' missing, using the same first-row probe as FixFixtureList. GetCurrentSurvey reads both, so
    ''' this must run first on an older database.
    ''' </summary>
    Private Sub fixActiveBuildings()
        Dim strSQL As String = "SELECT top (1) * FROM  ActiveBuildings;"
        Using csdata As New SQLCEDatabase
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If reader.Read() Then
                    Try
                        Dim Ndx = IsDBNull(reader("State_Code"))
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            command.Dispose()
                        Catch ex1 As Exception ' if the reader is already closed, it causes an exception
                        End Try
                        Try
                            strSQL = "Alter Table ActiveBuildings ADD State_Code nchar(2);"
                            Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                            Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " + ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
        ' A fresh connection and reader are used because the first probe may have closed its
        ' reader and command.
        Using csdata As New SQLCEDatabase

            strSQL = "SELECT top (1) * FROM  ActiveBuildings;"
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If reader.Read() Then
                    Try
                        Dim Ndx = IsDBNull(reader("zip"))
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            command.Dispose()
                        Catch ex1 As Exception ' if the reader is already closed, it causes an exception
                        End Try
                        Try
                            strSQL = "Alter Table ActiveBuildings ADD zip nchar(5);"
                            Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                            Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                        Catch ex2 As Exception
                            MsgBox("FixFixtureList Error 1 " + ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Makes sure SampleInventoryFromField has a row, the ProjectNumber and SampleSequenceNumber
    ''' columns, and three indexes. The placeholder row comes first because the column probes below
    ''' only work when a row can be read.
    ''' </summary>
    Private Sub FixSampleInventoryFromField()
        Dim strSQL As String = "SELECT top (1) * FROM  [SampleInventoryFromField];"
        Using csdata As New SQLCEDatabase
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If reader.Read() Then
                Else
                    Try
                        reader.Close()
                        reader.Dispose()
                        command.Dispose()
                    Catch ex1 As Exception ' if the reader is already closed, it causes an exception
                    End Try
                    Try
                        ' Placeholder row with "000" as sample ID, fixture and type, which gives
                        ' the later column probes something to read.
                        strSQL = "Insert into [SampleInventoryFromField] (WELDALIASampleID, FixtureRef, sampleType) VALUES ('000','000','000');"
                        Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                        Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 1 " + ex2.Message)
                    End Try
                End If
            End Using
        End Using
        Using csdata As New SQLCEDatabase

            strSQL = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If reader.Read() Then
                    Try
                        Dim Ndx = IsDBNull(reader("ProjectNumber"))
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            command.Dispose()
                        Catch ex1 As Exception ' if the reader is already closed, it causes an exception
                        End Try
                        Try
                            strSQL = "Alter Table [SampleInventoryFromField] ADD ProjectNumber nvarchar(30);"
                            Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                            Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                        Catch ex2 As Exception
                            MsgBox("FixSampleInventoryFromField Error 2 " + ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using csdata As New SQLCEDatabase
            strSQL = "SELECT top (1) * FROM  [SampleInventoryFromField];"
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If reader.Read() Then
                    Try
                        Dim Ndx = IsDBNull(reader("SampleSequenceNumber"))
                    Catch ex As Exception
                        Try
                            reader.Close()
                            reader.Dispose()
                            command.Dispose()
                        Catch ex1 As Exception ' if the reader is already closed, it causes an exception
                        End Try
                        Try
                            ' GetNextSample takes max() of this column; it is nullable, so older
                            ' rows without a number are skipped by max().
                            strSQL = "Alter Table [SampleInventoryFromField] ADD SampleSequenceNumber smallInt NULL;"
                            Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                            Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                        Catch ex2 As Exception
                            MsgBox("FixSampleInventoryFromField Error 3 " + ex2.Message)
                        End Try
                    End Try
                End If
            End Using
        End Using

        Using csdata As New SQLCEDatabase
            ' Indexes are checked through INFORMATION_SCHEMA.INDEXES rather than by probing a row,
            ' so an empty result means the index is created.
            strSQL = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'SampleInventoryFromField') AND (INDEX_NAME = 'SIFF_FixtureRef')"
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If Not reader.Read() Then
                    Try
                        reader.Close()
                        reader.Dispose()
                        command.Dispose()
                    Catch ex As Exception ' if the reader is already closed, it causes an exception
                    End Try
                    Try
                        ' Supports the FixtureRef prefix filter used by GetNextSample.
                        strSQL = "CREATE INDEX SIFF_FixtureRef ON SampleInventoryFromField (FixtureRef);"
                        Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                        Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 4 " + ex2.Message)
                    End Try
                End If
            End Using
        End Using

        Using csdata As New SQLCEDatabase
            strSQL = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingID')"
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If Not reader.Read() Then
                    Try
                        reader.Close()
                        reader.Dispose()
                        command.Dispose()
                    Catch ex As Exception ' if the reader is already closed, it causes an exception
                    End Try
                    Try
                        ' Index on FixtureList.BuildingID; the next block adds a composite
                        ' BuildingID plus FixtureRef index with the same check-then-create
                        ' pattern.
                        strSQL = "CREATE INDEX FL_BuildingID ON FixtureList (BuildingID);"
                        Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                        Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 5 " + ex2.Message)
                    End Try
                End If
            End Using
        End Using

        Using csdata As New SQLCEDatabase
            strSQL = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE (TABLE_NAME = 'FixtureList') AND (INDEX_NAME = 'FL_BuildingIDFixtureRef')"
            Dim command As SqlCeCommand = csdata.GetSqlCommand(strSQL)
            Dim reader As SqlCeDataReader = csdata.ExecuteReader(command)
            Using reader

                If Not reader.Read() Then
                    Try
                        reader.Close()
                        reader.Dispose()
                        command.Dispose()
                    Catch ex As Exception ' if the reader is already closed, it causes an exception
                    End Try
                    Try
                        strSQL = "CREATE INDEX FL_BuildingIDFixtureRef ON FixtureList (BuildingID, FixtureRef);"
                        Dim command1 As SqlCeCommand = csdata.GetSqlCommand(strSQL)
                        Dim reader1 As Integer = csdata.ExecuteNonQuery(command1)
                    Catch ex2 As Exception
                        MsgBox("FixSampleInventoryFromField Error 6 " + ex2.Message)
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

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stops after one tick; surveyButton_Click re-arms it with a one-minute interval.
        Timer1.Enabled = False

    End Sub


    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click
        saveButtonState()
        AllButtonsOff()
        ' Setting DialogResult ends the form when it is shown modally and returns OK to the
        ' caller; the buttons are left disabled.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Recomputes the next sample number for the current building, the same way load does.
        NextSampleNumber.Text = GetNextSample(CurrentBLDG.Text)
    End Sub

    ''' <summary>
    ''' Returns the next three-digit sample number for a building when sequential IDs are on, and
    ''' "000" otherwise. It takes the highest SampleSequenceNumber among samples whose FixtureRef
    ''' starts with the four-character building code and adds one.
    ''' </summary>
    Private Function GetNextSample(ByVal CurrentBLDG As String) As String
        If SampleSequenceType = "Sequential SampleIDs" Then
            ' The Integer 0 becomes the string "0", which is what comes back if the query throws.
            GetNextSample = 0
            Try
                Using csdata As New SQLCEDatabase
                    Dim command As SqlCeCommand
                    Dim reader As SqlCeDataReader
                    Dim strSQL As String = "SELECT max(SampleSequenceNumber) as NextSampleNumber FROM SampleInventoryFromField " & _
                        " WHERE substring(FixtureRef,1,4) = @BLDG"
                    command = csdata.GetSqlCommand(strSQL)
                    command.Parameters.Add(New SqlCeParameter("@BLDG", CurrentBLDG))
                    reader = csdata.ExecuteReader(command)
                    Using reader
                    If reader.Read() Then
                        ' Pads with "00" and keeps the last three characters. A max of 7 gives
                        ' "008", 41 gives "042", 123 gives "124", and 999 gives "000" because only
                        ' the last three digits of 1000 are kept. When no rows match, max() still
                        ' returns one NULL row, so the result is "001".
                        GetNextSample = Microsoft.VisualBasic.Right("00" & _
                            If(IsDBNull(reader("NextSampleNumber")), 1, Microsoft.VisualBasic.Val(reader("NextSampleNumber")) + 1), 3)
                    Else
                        GetNextSample = "001"
                    End If
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error -- Unspecified -- GetNextSample" & Chr(13) & Chr(10) & ex.Message())
            End Try
        Else
            GetNextSample = "000"
        End If
    End Function

    ''' <summary>
    ''' Closes the signature panel without saving. The buttons enabled here are then overridden by
    ''' RestoreButtonState with the snapshot taken when the panel opened.
    ''' </summary>
    Private Sub SignatureCancelButton_Click(sender As System.Object, e As System.EventArgs) Handles SignatureCancelButton.Click
        surveyButton.Enabled = True
        LogOffButton.Enabled = True
        Me.LogOffButton.Focus()
        signatureOKButton.Visible = False
        SignatureCancelButton.Visible = False
        Signing.Visible = False
        ConsultantSignature.Visible = False
        ClearSigButton.Visible = False
        Me.ConsultantSignature.Clear()
        RestoreButtonState()
    End Sub

    Private Sub signatureOKButton_Click(sender As System.Object, e As System.EventArgs) Handles signatureOKButton.Click
        Dim SigNow As Date = Now
        ' Builds a 14-digit year-month-day-hour-minute-second stamp, with each part zero-padded to
        ' two digits (month 3 becomes "03", minute 5 becomes "05"), so the file names sort by
        ' time.
        Dim signatureTime As String = Year(SigNow) & Microsoft.VisualBasic.Right("0" & Month(SigNow), 2) & _
                Microsoft.VisualBasic.Right("0" & DateAndTime.Day(SigNow), 2) & Microsoft.VisualBasic.Right("0" & Hour(SigNow), 2) & _
                Microsoft.VisualBasic.Right("0" & Minute(SigNow), 2) & Microsoft.VisualBasic.Right("0" & Second(SigNow), 2)
        ' An invalid signature leaves the panel open so the user can sign again.
        If Not ConsultantSignature.IsValid Then
            MsgBox("Signature Not Valid!")
            ConsultantSignature.Visible = True
        Else
            ' The file name is the building code followed by the stamp, so building "1234" gives
            ' "1234" plus 14 digits. It is saved as a full-quality bitmap under \My Documents\,
            ' and the same name is passed to the report.
            Dim signatureFileName As String = CurrentBLDG.Text & signatureTime
            ConsultantSignature.SaveImage("\My Documents\" & signatureFileName, HandHeldProducts.Embedded.SignatureUserControl.SignatureControl.ImgFormat.Bmp, 100)

            surveyButton.Enabled = True
            LogOffButton.Enabled = True
            Me.LogOffButton.Focus()
            signatureOKButton.Visible = False
            SignatureCancelButton.Visible = False
            Signing.Visible = False
            ConsultantSignature.Visible = False
            ClearSigButton.Visible = False
            Dim reports As reports = New reports()
            ' Both report kinds receive the same building fields and pass "Flush" as the last
            ' argument. A reportType other than these two produces no report, but the panel still
            ' closes.
            Select Case reportType
                Case "Flush"
                    reports.SurveyExecute(signatureFileName, _
                 CurrentBLDG.Text, _
                 UserName.Text, _
                 BUILDINGNAME.Text, _
                   GEO_DIST.Text, _
                   ADDRESS.Text, _
                   State_Code.Text, _
                   Boro.Text, _
                   Zip.Text, _
                   SampleSequenceType, "Flush")

                Case "Verification"
                    reports.VerificationExecute(signatureFileName, _
                 CurrentBLDG.Text, _
                 UserName.Text, _
                 BUILDINGNAME.Text, _
                   GEO_DIST.Text, _
                   ADDRESS.Text, _
                   State_Code.Text, _
                   Boro.Text, _
                   Zip.Text, _
                   SampleSequenceType, "Flush")

            End Select
            Me.ConsultantSignature.Clear()
            RestoreButtonState()
        End If
    End Sub

    ''' <summary>
    ''' Clears the pad and keeps the buttons off. No new snapshot is taken, so a later restore still
    ''' uses the state from before the panel opened.
    ''' </summary>
    Private Sub ClearSigButton_Click(sender As System.Object, e As System.EventArgs) Handles ClearSigButton.Click
        AllButtonsOff()
        Me.ConsultantSignature.Clear()
    End Sub

    Private Sub Version_ParentChanged(sender As System.Object, e As System.EventArgs) Handles Version.ParentChanged

    End Sub

    ''' <summary>
    ''' Opens the signature panel for a verification report, exactly as the flush report button does
    ''' apart from the report type.
    ''' </summary>
    Private Sub VerificationButton_Click(sender As System.Object, e As System.EventArgs)
        reportType = "Verification"
        saveButtonState()
        AllButtonsOff()
        Me.ConsultantSignature.Clear()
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
    ''' Opens the signature panel for a flush report. The button snapshot is taken before everything
    ''' is disabled, and survey and log-off stay off until OK or Cancel restores them.
    ''' </summary>
    Private Sub FlushReportButton_Click(sender As System.Object, e As System.EventArgs) Handles FlushReportButton.Click
        reportType = "Flush"
        saveButtonState()
        AllButtonsOff()
        Me.ConsultantSignature.Clear()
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
    ''' Only these three buttons are recorded. Calling this while they are already disabled records
    ''' the disabled state, which RestoreButtonState would then bring back.
    ''' </summary>
    Public Sub saveButtonState()
        FlushReportButtonState = FlushReportButton.Enabled
        surveyButtonState = surveyButton.Enabled
        LogOffButtonState = LogOffButton.Enabled
    End Sub
    Public Sub AllButtonsOff()
        ' Focus moves to CurrentBLDG first, off the buttons that are about to be disabled.
        CurrentBLDG.Focus()
        FlushReportButton.Enabled = False
        surveyButton.Enabled = False
        LogOffButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Puts back whatever saveButtonState last recorded; a later call to saveButtonState replaces
    ''' the earlier snapshot.
    ''' </summary>
    Public Sub RestoreButtonState()
        FlushReportButton.Enabled = FlushReportButtonState
        surveyButton.Enabled = surveyButtonState
        LogOffButton.Enabled = LogOffButtonState
    End Sub
End Class
