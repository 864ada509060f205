Imports System.IO
Imports Rebex.Net
Imports Rebex.IO
Imports Microsoft.WindowsCE.Forms
Imports System.Data.SqlServerCe
Imports Microsoft.Win32

Partial Public Class Login
    Inherits System.Windows.Forms.Form

    Private WithEvents lblState As System.Windows.Forms.Label
    Private WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Private WithEvents txtlog As System.Windows.Forms.TextBox
    Private WithEvents LocalPath As System.Windows.Forms.TextBox
    Private WithEvents RemotePath As System.Windows.Forms.TextBox

    Public Sub UpdateStatusBar(ByVal t As String)

        StatusBar1.Text = t
        StatusBar1.Update()
        txtlog.Text = txtlog.Text & t
    End Sub

    Public Enum TransferMethod

        ''' <summary>
        ''' File(s) will be transfered from remote to local folder.
        ''' </summary>
        Download

        ''' <summary>
        ''' File(s) will be transfered from local folder to remote.
        ''' </summary>
        Upload
        Delete
    End Enum

    '
    ' Contains transfer progress information.
    '
    Public Function Transfer(ByVal tm As TransferMethod, _
    ByVal ftp As Sftp) As Integer
        Dim response As Integer = 0
        Dim bytesTransfered As Long

        Try

            Cursor.Current = Cursors.WaitCursor


            Dim remote As String = RemotePath.Text
            Dim local As String = LocalPath.Text

            Select Case tm

                '
                ' (download)
                '
                ' Remote -> Local
                '
                Case TransferMethod.Download
                    UpdateStatusBar("Download")

                    pbProgress.Visible = True
                    lblState.Visible = True
                    lblState.Text = "Download " & remote

                    ' The remote length is read before the download so progress has a total to
                    ' scale against.
                    _fileSize = ftp.GetFileLength(remote)


                    bytesTransfered = ftp.GetFile(remote, local)

                    pbProgress.Visible = False
                    lblState.Visible = False
                    Application.DoEvents()
                Case TransferMethod.Upload
                    '
                    ' (upload)
                    '
                    ' Local -> Remote
                    '
                    UpdateStatusBar("Upload")

                    pbProgress.Visible = True
                    lblState.Visible = True
                    lblState.Text = "Upload " & remote
                    ' This temp file operation creates a basic locking scheme between the sender and the host.
                    ' the sender will make a copy of the file then rename it to the original name when the transfer is completed.
                    ' the host will not import the file until it exist by the original name
                    ' thus eliminating the chance that the file is partially loaded on the host.
                    Dim TempRemote As String
                    ' The upload goes first to the remote name with its last character replaced by
                    ' "_", so "S12.csv" is sent as "S12.cs_". The remote name must be at least one
                    ' character long; an empty one fails here and the call returns -1.
                    TempRemote = Mid(remote, 1, Len(remote) - 1) & "_"

                    Dim fi As New System.IO.FileInfo(local)


                    ' The local file must exist. If it does not, FileInfo.Length throws and
                    ' nothing is sent.
                    _fileSize = fi.Length

                    bytesTransfered = ftp.PutFile(local, TempRemote)

                    'we need to determine the root of the file name that we will use to try for a unique filename on the remote system.
                    'Duplicate samples may exist, and each duplicate will eventually in some way be corrected on the host before import,
                    'thus enabling a convention where an "_#" will be appended to the remote file name that is unique only on the remote host.
                    Dim StrippedPath As String
                    Dim Extention As String

                    ' A dot fifth from the end means a four-letter extension, otherwise a
                    ' three-letter one is assumed: "A.xlsx" splits into "A" and "xlsx", "S12.csv"
                    ' into "S12" and "csv".
                    If Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(remote, 5), 1) = "." Then
                        StrippedPath = Microsoft.VisualBasic.Left(remote, Len(remote) - 5)
                        Extention = Microsoft.VisualBasic.Right(remote, 4)
                    Else
                        StrippedPath = Microsoft.VisualBasic.Left(remote, Len(remote) - 4)
                        Extention = Microsoft.VisualBasic.Right(remote, 3)
                    End If
                    Dim tryNumber As Integer

                    Dim NewName As String
                    ' Up to five final names are tried: the plain name, then "_1" to "_4", e.g.
                    ' "S12_1.csv". Any exception from a rename moves on to the next suffix. If all
                    ' five fail, the file stays under the temporary name and the call returns -1.
                    For tryNumber = 0 To 4
                        If tryNumber = 0 Then
                            NewName = StrippedPath & "." & Extention
                        Else
                            NewName = StrippedPath & "_" & tryNumber & "." & Extention
                        End If

                        Try

                            ftp.Rename(TempRemote, NewName)
                            'if we made it this far, then we are done ands can quit trying
                            Exit For
                        Catch ex As Exception
                            'there is a problem using this name.  Leave just continue in the loop to try again. 
                        End Try

                    Next
                    If tryNumber > 4 Then
                        Throw New IOException("Could not rename uploaded file " & TempRemote)
                    End If
                    pbProgress.Visible = False
                    lblState.Visible = False
                    Application.DoEvents()

                Case TransferMethod.Delete
                    '
                    ' Delete
                    '
                    UpdateStatusBar("Delete")


                    _fileSize = 0
                    ftp.DeleteFile(remote)
                    bytesTransfered = 1
            End Select

            If tm <> TransferMethod.Delete Then

                UpdateStatusBar(String.Format("Transferred {0} bytes.", bytesTransfered))
            Else

                UpdateStatusBar(String.Format("File Deleted - {0}.", remote))
            End If
            ' Delete reports 1, so a positive result means success and -1 means failure. A
            ' transfer larger than Integer.MaxValue bytes overflows here and is also reported as
            ' -1.
            response = CInt(bytesTransfered)

            Cursor.Current = Cursors.Default
        Catch ex As Exception

            Cursor.Current = Cursors.Default
            response = -1
            pbProgress.Visible = False
            lblState.Visible = False
        End Try

        Return response
    End Function

    Public Sub TransferProgress(ByVal sender As Object, ByVal e As SftpTransferProgressEventArgs)

        _bytesTransferred = e.BytesTransferred
        ' Invoke runs the refresh on the thread that owns the form's controls. The byte count is
        ' passed through the field, not the event arguments.
        Me.Invoke(New EventHandler(AddressOf TransferProgressRefresh))
    End Sub

    '
    ' Called by TransferProgress if refresh is requested.
    '
    Private Sub TransferProgressRefresh(ByVal sender As Object, ByVal e As EventArgs)

        ' At zero bytes no progress is shown; the label shows the connection state instead.
        If _bytesTransferred = 0 Then

            StateRefresh(sender, e)
            Return
        End If

        lblState.Text = String.Format("{0}{1}", _bytesTransferred, " Bytes")

        ' update progress bar (Status progress)  
        If (_fileSize > 0) Then
            Dim val As Decimal
            ' Progress is scaled to 0–10000, e.g. 250 of 1000 bytes gives 2500, so the bar's
            ' Maximum must be at least 10000.
            val = 10000D * _bytesTransferred / _fileSize


            If (val <= 0) Then
                pbProgress.Value = 0
            End If
            If (val >= 10000) Then
            
                ' Once the expected size is reached, it is doubled so later updates fall back
                ' below full. For a 1000-byte file, 1000 bytes fills the bar and the size becomes
                ' 2000. A later 1500 bytes then shows 7500.
                _fileSize = _fileSize * 2
                pbProgress.Value = 10000
            Else

                pbProgress.Value = Convert.ToInt32(val)

            End If
        End If

        Application.DoEvents()

    End Sub

    '
    ' Channel state changed
    '
    Public Sub StateChanged(ByVal sender As Object, ByVal e As SftpStateChangedEventArgs)

        _state = e.NewState
        ' The new state is kept in a field because StateRefresh takes only EventHandler arguments.
        Me.Invoke(New EventHandler(AddressOf StateRefresh))
    End Sub

    '
    ' Called by StateChanged if refresh is requested.
    '
    Private Sub StateRefresh(ByVal sender As Object, ByVal e As EventArgs)
        Select Case _state

            Case CType(0, SftpState), CType(4, SftpState)
                lblState.Text = "Not connected"

            Case CType(3, SftpState)

                lblState.Text = "Ready"

            Case Else

                lblState.Text = "Working"

        End Select
    End Sub

    Public Sub GetTerminalSN()
        terminalSN = LTrim(RTrim(CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", Nothing))))
    End Sub


    Private Sub GetCurrentSurvey()
        CurrentBLDG.Text = _
        Settings.GetString("CurrentBLDG")

        Dim execSQL As String
        ' Makes sure OutletLookup holds a row whose outletType is empty, inserting one only when
        ' the query finds none. A failing insert is ignored.
        execSQL = "SELECT outletType from OutletLookup WHERE  outletType = '';"
        Application.DoEvents()

        Using [MyClass] As New SQLCEDatabase
            Dim cmd As SqlCeCommand = [MyClass].GetSqlCommand(execSQL)
            Using data As SqlCeDataReader = [MyClass].ExecuteReader(cmd)
                If data.Read = False Then
                    execSQL = "INSERT INTO outletLookup (outletType) VALUES ('');"
                    cmd = [MyClass].GetSqlCommand(execSQL)
                    Try
                        [MyClass].ExecuteNonQuery(cmd)
                    Catch ex As Exception
                    End Try

                End If
            End Using

        End Using

        'Update the database specifying the field column width across all records
        execSQL = "UPDATE SampleInventoryFromField SET SampleSequenceNumber = '00' + SampleSequenceNumber " & _
         "WHERE (Len(SampleSequenceNumber) = 1);"
        Using db As New SQLCEDatabase()
            Dim dbcmd As SqlCeCommand = db.GetSqlCommand(execSQL)
            Try
                dbcmd.ExecuteNonQuery()
            Catch myexception As Exception
            End Try
        End Using

        ' Together with the update above, every one- or two-character sequence number ends as
        ' three characters: "7" becomes "007" and "42" becomes "042". Longer values are left as
        ' they are. Failures in either update are ignored.
        execSQL = "UPDATE SampleInventoryFromField SET SampleSequenceNumber = '0' + SampleSequenceNumber " & _
         "WHERE (Len(SampleSequenceNumber) = 2);"
        Using db As New SQLCEDatabase()
            Dim dbcmd As SqlCeCommand = db.GetSqlCommand(execSQL)
            Try
                dbcmd.ExecuteNonQuery()
            Catch myexception As Exception
            End Try
        End Using

    End Sub

End Class
