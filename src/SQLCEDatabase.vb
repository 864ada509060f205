' Wraps one SQL Server Compact connection, created lazily from a fixed connection string and
' shared by every command this class builds. Callers get a text command from GetSqlCommand, attach
' typed input or output parameters through the AddInParameter and AddOutParameter overloads, then
' run it with one of the Execute methods. Every step that touches the database first opens the
' shared connection if it is not already open, so callers need not manage its state. The class
' itself releases the connection only in Dispose.
Imports System.Data.SqlServerCe

'Class Named DAL Data Access Lib, clsDataAcces...this handles the database portion
Public Class SQLCEDatabase
    Implements IDisposable

    ''' <summary>
    ''' Stays Nothing until Connection is first read, and is set back to Nothing by Dispose.
    ''' </summary>
    Private _Connection As SqlCeConnection = Nothing
    Public ReadOnly Property Connection() As SqlCeConnection
        Get
            ' Lazy creation, so an instance that never runs a command never allocates a
            ' connection.
            If _Connection Is Nothing Then
                _Connection = New SqlCeConnection
                _Connection.ConnectionString = Me.ConnectionString
            End If
            Return _Connection
        End Get
    End Property

    ''' <summary>
    ''' Read only when Connection builds the connection; with no setter, every instance targets the
    ''' same database file.
    ''' </summary>
    Private _ConnectionString As String = "datasource=\RennoLor\DeviceLeadWater.sdf;Password=YOUR_DATABASE_PASSWORD;Persist Security Info=True"
    Public ReadOnly Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
    End Property

#Region "  Public Methods  "
    ''' <summary>
    ''' Only plain SQL text is exposed; the command comes back bound to the shared connection, ready
    ''' for parameters.
    ''' </summary>
    Public Function GetSqlCommand(ByVal sql As String) As SqlCeCommand
        Return Me.GetCommand(sql, CommandType.Text)
    End Function
#End Region

#Region "  Protected Methods  "

    Protected Function GetCommand(ByVal commandText As String, ByVal commandType As CommandType) As SqlCeCommand
        ' Opening before CreateCommand means a freshly built command can run at once without
        ' another open.
        If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()

        Dim cmd As SqlCeCommand = Connection.CreateCommand
        cmd.CommandType = commandType
        cmd.CommandText = commandText
        Return cmd
    End Function

    ''' <summary>
    ''' Input overloads differ only in whether size or precision and scale are set, then delegate to
    ''' the matching AddParameter.
    ''' </summary>
    Public Function AddInParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType, ByVal value As Object) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Input, value)
    End Function

    Public Function AddInParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType, ByVal size As Integer, ByVal value As Object) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Input, size, value)
    End Function

    Public Function AddInParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType, ByVal precision As Integer, ByVal scale As Integer, ByVal value As Object) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Input, precision, scale, value)
    End Function

    Public Function AddOutParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType) As SqlCeParameter
        ' Output parameters start as DBNull; the command fills Value after it runs, so read the
        ' returned parameter afterwards.
        Return AddParameter(cmd, name, type, ParameterDirection.Output, Convert.DBNull)
    End Function

    Public Function AddOutParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType, ByVal size As Integer) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Output, size, Convert.DBNull)
    End Function

    Protected Function AddParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType, ByVal direction As ParameterDirection, ByVal value As Object) As SqlCeParameter
        Dim result As SqlCeParameter = cmd.CreateParameter
        result.SqlDbType = type
        result.ParameterName = name
        result.Value = value
        result.Direction = direction
        cmd.Parameters.Add(result)
        Return result
    End Function

    Protected Function AddParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType, ByVal direction As ParameterDirection, ByVal size As Integer, ByVal value As Object) As SqlCeParameter
        Dim result As SqlCeParameter = cmd.CreateParameter
        result.SqlDbType = type
        result.ParameterName = name
        result.Size = size
        result.Value = value
        result.Direction = direction
        cmd.Parameters.Add(result)
        Return result
    End Function

    Protected Function AddParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As SqlDbType, ByVal direction As ParameterDirection, ByVal precision As Integer, ByVal scale As Integer, ByVal value As Object) As SqlCeParameter
        Dim result As SqlCeParameter = cmd.CreateParameter
        result.SqlDbType = type
        result.ParameterName = name
        ' CByte throws an OverflowException for precision or scale outside 0 to 255, before the
        ' parameter is added.
        result.Precision = CByte(precision)
        result.Scale = CByte(scale)
        result.Value = value
        result.Direction = direction
        cmd.Parameters.Add(result)
        Return result
    End Function

    Public Function ExecuteNonQuery(ByVal cmd As SqlCeCommand) As Integer
        ' Rechecked here because the connection may have been closed since the command was built,
        ' for example by a reader run with CommandBehavior.CloseConnection.
        If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()

        Return cmd.ExecuteNonQuery()
    End Function

    Public Function ExecuteScalar(Of T)(ByVal cmd As SqlCeCommand) As T
        If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()

        Dim value As Object = cmd.ExecuteScalar()
        ' A database NULL becomes Nothing, which for a value type such as Integer yields its
        ' default, so a NULL and a real 0 look the same.
        If (value Is DBNull.Value) Then Return Nothing
        ' CType converts the returned object to T; an incompatible type throws an
        ' InvalidCastException.
        Return CType(value, T)
    End Function

    Public Function ExecuteReader(ByVal cmd As SqlCeCommand) As SqlCeDataReader
        If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()

        ' Only this overload prepares the command before running it; the overload taking a
        ' behavior skips Prepare.
        cmd.Prepare()
        Return cmd.ExecuteReader()
    End Function

    Public Function ExecuteReader(ByVal cmd As SqlCeCommand, ByVal behavior As CommandBehavior) As SqlCeDataReader
        If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()

        ' The behavior is passed straight through, so CommandBehavior.CloseConnection closes the
        ' shared connection when the reader closes; later calls reopen it.
        Return cmd.ExecuteReader(behavior)
    End Function

#End Region

#Region "IDisposable Support"

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Guard so a second Dispose does not touch the connection again.
        If Not Me.disposedValue Then
            If disposing Then
                If (Me._Connection IsNot Nothing) Then
                    Me._Connection.Dispose()
                    Me._Connection = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Dispose(True) has already released the connection, so finalization is not needed.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
