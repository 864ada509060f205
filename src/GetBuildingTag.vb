' Takes one barcode scan per dialog and stores the trimmed text as the asset tag of the building
' named in CurrentBldg. The UPDATE statement is first appended to an hourly upload-queue CSV file,
' then run against the local SQL CE database through SQLCEDatabase. After that the scanner is
' turned off and the dialog returns OK. Load configures the reader before enabling it, and Cancel
' turns the scanner off without writing anything.
Imports System.Data.SqlServerCe

Public Class GetBuildingTag

    Private Sub myBarcode2_ScanNotify() Handles Barcode_Login.OnRead
        Dim NewTag As String = Barcode_Login.ReaderData.Text
        Dim rdType As String = CInt(Barcode_Login.ReaderData.Type)
        If IsDBNull(NewTag) Then Exit Sub
        ' Blank or whitespace-only scans return early, so the dialog stays open for another read.
        If Len(LTrim(RTrim(NewTag))) = 0 Then Exit Sub
        NewTag = LTrim(RTrim(NewTag))
        ' Single quotes are doubled so the values stay inside the SQL literals; for example, a tag
        ' A'1 is written as 'A''1'.
        Dim sSQL As String = "UPDATE ActiveBuildings SET BuildingAssetTag = '" & Replace(NewTag, "'", "''") & "' WHERE BLDG = '" & Replace(CurrentBldg.Text, "'", "''") & "';"
        Dim sqlDb As New SQLCEDatabase
        Using (sqlDb)
            Dim strID As String
            strID = "SQL," & sSQL
            ' The statement is queued to file before it executes, so the queue line is written
            ' whatever the execution outcome.
            saveline(strID)
            Dim eCmd As System.Data.SqlServerCe.SqlCeCommand
            eCmd = sqlDb.GetSqlCommand(sSQL)
            Try

                sqlDb.ExecuteNonQuery(eCmd)

            Catch excpt As Exception
            End Try
        End Using
        Try
            Me.disableScanner()
        Catch ex As Exception

        End Try
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Return

    End Sub
    Private Sub saveline(ByVal StringData As Object)
        Dim filename As String
        ' Initialise and audit trail
        Dim fTS As String = Year(Now) & Strings.Right("0" & Month(Now), 2) & Strings.Right("0" & DateAndTime.Day(Now), 2) & Strings.Right("0" & Hour(Now), 2)

        If Not System.IO.Directory.Exists("\my documents\" & fTS) Then
            System.IO.Directory.CreateDirectory("\my documents\" & fTS)
        End If

        ' The same stamp, extended with minutes and seconds, names the queue file.
        Dim fTG As String = Year(Now) & Strings.Right("0" & Month(Now), 2) & Strings.Right("0" & DateAndTime.Day(Now), 2) & Strings.Right("0" & Hour(Now), 2) & Strings.Right("0" & Minute(Now), 2) & Strings.Right("0" & Second(Now), 2)

        filename = "\my documents\" & fTS & "\" & "UploadQueue" & fTG & "-0.csv"
        Dim counter As Integer = 1
        ' When a file for this second already exists, the suffix counts up from -1 until a free
        ' name is found.
        While System.IO.File.Exists(filename)
            filename = "\my documents\\" & fTS & "\" & "UploadQueue" & fTG & "-" & counter & ".csv"
            counter += 1
        End While

        ' Open the file stream with append enabled
        Dim oStream As System.IO.StreamWriter
        oStream = New System.IO.StreamWriter(filename, True)
        oStream.WriteLine(StringData)
        oStream.Close()
    End Sub
    Public Sub enableScanner()
        ' A failing step is skipped, so the later settings are still applied.
        On Error Resume Next
        Barcode_Login.EnableScanner = True
        Barcode_Login.Reader.Actions.Enable()
        ' Interleaved 2 of 5 codes from 2 to 55 characters are accepted, and SetParameters applies
        ' these decoder settings to the reader.
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
    End Sub
    Public Sub disableScanner()
        Try
            Barcode_Login.EnableScanner = False
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GetBuildingTag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A new reader is created on every load and configured before enableScanner applies the
        ' same settings and switches scanning on.
        Barcode_Login.Reader = New Symbol.Barcode.Reader
        Barcode_Login.Reader.Actions.Enable()
        Barcode_Login.Reader.Decoders.I2OF5.MaximumLength = 55
        Barcode_Login.Reader.Decoders.I2OF5.MinimumLength = 2
        Barcode_Login.Reader.Actions.SetParameters()
        Me.enableScanner()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Try
            Me.disableScanner()
        Catch ex As Exception

        End Try
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Label1_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.ParentChanged

    End Sub


End Class
