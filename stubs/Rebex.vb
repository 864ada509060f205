' Stand-in for the commercial Rebex components the handheld used: SFTP (Rebex.Net.Sftp and its
' items, events and SshPrivateKey), NTP (Rebex.Net.Ntp) and licensing (Rebex.Licensing.Key).
' Everything SFTP hands on to the NuGet package SSH.NET (Renci.SshNet). Only the members the program
' calls are here. Remote paths are absolute or relative to the folder given to ChangeDirectory.
' Local paths are opened with System.IO.File, so MONO_IOMAP=all maps the handheld's "\My Documents\x".
' Transfers run on the calling thread and raise TransferProgress there, once per 32 KB block.
Imports System.IO
Imports Renci.SshNet

Namespace Rebex
    Public NotInheritable Class Licensing
        Private Sub New()
        End Sub
        ''' <summary>Accepted and unused.</summary>
        Public Shared Property Key As String
    End Class
End Namespace

Namespace Rebex.Net
    Public Enum SftpState
        Disconnected = 0
        Connecting = 1
        Connected = 2
        Ready = 3
        Disposed = 4
    End Enum

    Public Class SftpStateChangedEventArgs
        Inherits EventArgs
        Public Property NewState As SftpState
    End Class

    Public Class SftpTransferProgressEventArgs
        Inherits EventArgs
        Public Sub New(ByVal bytes As Long)
            BytesTransferred = bytes
        End Sub
        Public ReadOnly Property BytesTransferred As Long
    End Class

    Public Class SftpItem
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
    End Class

    Public Class SftpItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of SftpItem)
    End Class

    ''' <summary>A private key file in any format SSH.NET reads (OpenSSH, PEM, ssh.com, PuTTY .ppk);
    ''' a file it cannot read throws here, as the caller's Try expects.</summary>
    Public Class SshPrivateKey
        Friend ReadOnly File As PrivateKeyFile
        Public Sub New(ByVal path As String, ByVal password As String)
            File = If(String.IsNullOrEmpty(password), New PrivateKeyFile(path), New PrivateKeyFile(path, password))
        End Sub
    End Class

    ''' <summary>Setting the clock is the device's part: this leaves it alone and sends nothing.</summary>
    Public NotInheritable Class Ntp
        Private Sub New()
        End Sub
        Public Shared Function SynchronizeSystemClock(ByVal server As String) As TimeSpan
            Return TimeSpan.Zero
        End Function
    End Class

    Public Class Sftp
        Implements IDisposable

        Private _host As String
        Private _port As Integer
        Private _client As SftpClient

        Public Event TransferProgress As EventHandler(Of SftpTransferProgressEventArgs)

        ''' <summary>Checks that the server answers; the SSH session starts at Login (SSH.NET needs the
        ''' credentials to connect).</summary>
        Public Sub Connect(ByVal serverName As String, ByVal serverPort As Integer)
            Disconnect()
            Using probe As New System.Net.Sockets.TcpClient()
                probe.Connect(serverName, serverPort)
            End Using
            _host = serverName
            _port = serverPort
        End Sub

        Public Sub Login(ByVal userName As String, ByVal password As String)
            Open(New PasswordConnectionInfo(_host, _port, userName, If(password, "")))
        End Sub

        Public Sub Login(ByVal userName As String, ByVal privateKey As SshPrivateKey)
            Open(New PrivateKeyConnectionInfo(_host, _port, userName, privateKey.File))
        End Sub

        Private Sub Open(ByVal info As ConnectionInfo)
            If _host Is Nothing Then Throw New InvalidOperationException("Not connected.")
            If _client IsNot Nothing Then Throw New InvalidOperationException("Already logged in.")
            Dim c As New SftpClient(info)
            Try
                c.Connect()
            Catch
                c.Dispose()
                Throw
            End Try
            _client = c
        End Sub

        ''' <summary>Safe when not connected.</summary>
        Public Sub Disconnect()
            Dim c As SftpClient = _client
            _client = Nothing
            _host = Nothing
            If c Is Nothing Then Return
            Try
                c.Disconnect()
            Catch
            End Try
            c.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Disconnect()
        End Sub

        Private ReadOnly Property Client As SftpClient
            Get
                If _client Is Nothing OrElse Not _client.IsConnected Then Throw New InvalidOperationException("Not connected.")
                Return _client
            End Get
        End Property

        Public Sub ChangeDirectory(ByVal remotePath As String)
            Client.ChangeDirectory(remotePath)
        End Sub

        ' A relative path is taken from the current folder (SSH.NET resolves a relative name that
        ' does not exist yet from the login folder instead).
        Private Function Full(ByVal remotePath As String) As String
            If remotePath.StartsWith("/") Then Return remotePath
            Return Client.WorkingDirectory.TrimEnd("/"c) & "/" & remotePath
        End Function

        ''' <summary>The current folder's entries, without "." and "..".</summary>
        Public Function GetList() As SftpItemCollection
            Dim list As New SftpItemCollection()
            For Each f In Client.ListDirectory(".")
                If f.Name <> "." AndAlso f.Name <> ".." Then list.Add(New SftpItem(f.Name))
            Next
            Return list
        End Function

        Public Function GetFileLength(ByVal remotePath As String) As Long
            Return Client.GetAttributes(Full(remotePath)).Size
        End Function

        ''' <summary>Downloads to the local file (replaced if present); returns the bytes copied.</summary>
        Public Function GetFile(ByVal remotePath As String, ByVal localPath As String) As Long
            Using src As Stream = Client.OpenRead(Full(remotePath))
                Using dst As Stream = File.Create(localPath)
                    Return Copy(src, dst)
                End Using
            End Using
        End Function

        ''' <summary>Uploads the local file, replacing the remote one; returns the bytes copied.</summary>
        Public Function PutFile(ByVal localPath As String, ByVal remotePath As String) As Long
            Using src As Stream = File.OpenRead(localPath)
                Using dst As Stream = Client.Open(Full(remotePath), FileMode.Create, FileAccess.Write)
                    Return Copy(src, dst)
                End Using
            End Using
        End Function

        ''' <summary>Plain SFTP rename: OpenSSH refuses it when the new name exists, and this throws.</summary>
        Public Sub Rename(ByVal fromPath As String, ByVal toPath As String)
            Client.RenameFile(Full(fromPath), Full(toPath))
        End Sub

        Public Sub DeleteFile(ByVal remotePath As String)
            Client.DeleteFile(Full(remotePath))
        End Sub

        Private Function Copy(ByVal src As Stream, ByVal dst As Stream) As Long
            Dim buf(32767) As Byte
            Dim total As Long = 0
            Do
                Dim n As Integer = src.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                dst.Write(buf, 0, n)
                total += n
                RaiseEvent TransferProgress(Me, New SftpTransferProgressEventArgs(total))
            Loop
            dst.Flush()
            Return total
        End Function
    End Class
End Namespace
