' Wraps one lazily created SqlCeConnection to a local SQL Server Compact database and offers
' helpers to build text commands, attach typed parameters and run them. Callers take a command
' from GetSqlCommand, add parameters with AddInParameter or AddOutParameter, then pass it to an
' Execute method. Every command comes from the same shared connection, which each helper opens
' when it is not already open. The connection stays open until Dispose releases it, so an instance
' should be disposed once its commands and readers are finished.
Imports System.Data
Imports System.Data.SqlServerCe
Public Class SQLCEDatabaseBackup
    Implements IDisposable

    ''' <summary>
    ''' Created on the first read of Connection and cleared by Dispose, so a read after Dispose
    ''' builds a new, unopened connection.
    ''' </summary>
    Private _Connection As SqlCeConnection = Nothing

    Public ReadOnly Property Connection() As SqlCeConnection
        Get
            If _Connection Is Nothing Then
                _Connection = New SqlCeConnection
                _Connection.ConnectionString = ConnectionString
            End If
            Return _Connection
        End Get
    End Property

    Private _ConnectionString As String = "datasource=\Application Data\DeviceLeadWaterBackup.sdf;Password=<password>;Persist Security Info=True"
    ''' <summary>
    ''' No member changes this value, so every connection the class builds targets the same
    ''' database.
    ''' </summary>
    Public ReadOnly Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
    End Property

    Public Function GetSqlCommand(ByVal sql As String) As SqlCeCommand
        GetSqlCommand = GetCommand(sql, CommandType.Text)
    End Function

    Protected Function GetCommand(ByVal commandText As String, ByVal commandType As System.Data.CommandType) As SqlCeCommand
        ' Opening here hands back a command bound to a live connection; the Execute methods check
        ' again in case the connection was closed in between.
        If Connection.State <> ConnectionState.Open Then
            Connection.Open()
        End If
        Dim cmd As SqlCeCommand = Connection.CreateCommand
        cmd.CommandType = commandType
        cmd.CommandText = commandText
        Return CType(cmd, SqlCeCommand)
    End Function

    Public Function AddInParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType, ByVal value As Object) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Input, value)
    End Function

    Public Function AddInParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType, ByVal size As Integer, ByVal value As Object) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Input, size, value)
    End Function

    Public Function AddInParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType, ByVal precision As Integer, ByVal scale As Integer, ByVal value As Object) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Input, precision, scale, value)
    End Function

    Public Function AddOutParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType) As SqlCeParameter
        ' Output parameters start as DBNull; the caller reads the result from the returned
        ' parameter after execution.
        Return AddParameter(cmd, name, type, ParameterDirection.Output, Convert.DBNull)
    End Function

    Public Function AddOutParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType, ByVal size As Integer) As SqlCeParameter
        Return AddParameter(cmd, name, type, ParameterDirection.Output, size, Convert.DBNull)
    End Function

    Protected Function AddParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType, ByVal direction As System.Data.ParameterDirection, ByVal value As Object) As SqlCeParameter
        Dim parameter As SqlCeParameter = cmd.CreateParameter
        parameter.SqlDbType = type
        parameter.ParameterName = name
        parameter.Value = value
        parameter.Direction = direction
        cmd.Parameters.Add(parameter)
        Return CType(parameter, SqlCeParameter)
    End Function

    ''' <summary>
    ''' Size bounds the length of variable-length types such as NVarChar; it is set before Value so
    ''' both reach the parameter together.
    ''' </summary>
    Protected Function AddParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType, ByVal direction As System.Data.ParameterDirection, ByVal size As Integer, ByVal value As Object) As SqlCeParameter
        Dim parameter As SqlCeParameter = cmd.CreateParameter
        parameter.SqlDbType = type
        parameter.ParameterName = name
        parameter.Size = size
        parameter.Value = value
        parameter.Direction = direction
        cmd.Parameters.Add(parameter)
        Return CType(parameter, SqlCeParameter)
    End Function

    Protected Function AddParameter(ByVal cmd As SqlCeCommand, ByVal name As String, ByVal type As System.Data.SqlDbType, ByVal direction As System.Data.ParameterDirection, ByVal precision As Integer, ByVal scale As Integer, ByVal value As Object) As SqlCeParameter
        Dim parameter As SqlCeParameter = cmd.CreateParameter
        parameter.SqlDbType = type
        parameter.ParameterName = name
        ' CType to Byte throws OverflowException for values outside 0 to 255, so a precision of
        ' 300 fails here before the command runs.
        parameter.Precision = CType(precision, System.Byte)
        parameter.Scale = CType(scale, System.Byte)
        parameter.Value = value
        parameter.Direction = direction
        cmd.Parameters.Add(parameter)
        Return CType(parameter, SqlCeParameter)
    End Function

    Public Function ExecuteNonQuery(ByVal cmd As SqlCeCommand) As Integer
        If Connection.State <> ConnectionState.Open Then
            Connection.Open()
        End If
        ExecuteNonQuery = cmd.ExecuteNonQuery()
    End Function

    Public Function ExecuteScalar(Of T)(ByVal cmd As SqlCeCommand) As T
        If Connection.State <> ConnectionState.Open Then
            Connection.Open()
        End If
        Dim value As Object = cmd.ExecuteScalar()
        ' A database NULL becomes Nothing, which for a value type T such as Integer reads back as
        ' 0 and cannot be told apart from a stored zero.
        If value Is DBNull.Value Then
            Return Nothing
        Else
            Return CType(value, T)
        End If
    End Function

    Public Function ExecuteReader(ByVal cmd As SqlCeCommand) As SqlCeDataReader
        If Connection.State <> ConnectionState.Open Then
            Connection.Open()
        End If
        ' Only this overload prepares the command; the overload taking a behavior runs it
        ' unprepared.
        cmd.Prepare()
        ' The reader reads through the shared connection, so it has to be closed before this
        ' object is disposed.
        ExecuteReader = cmd.ExecuteReader
    End Function

    Public Function ExecuteReader(ByVal cmd As SqlCeCommand, ByVal behavior As CommandBehavior) As SqlCeDataReader
        If Connection.State <> ConnectionState.Open Then
            Connection.Open()
        End If
        ' With CommandBehavior.CloseConnection, closing the reader closes the shared connection,
        ' and the next helper call reopens it through the State check.
        ExecuteReader = cmd.ExecuteReader(behavior)
    End Function


    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' A repeated Dispose call skips this block, so the connection is released at most once.
        If Not Me.disposedValue Then
            If disposing Then
                ' Checks the field rather than the property, so disposing never creates a
                ' connection only to dispose it.
                If _Connection IsNot Nothing Then
                    _Connection.Dispose()
                    _Connection = Nothing
                End If
            End If
        End If
        ' Set even when disposing is False, so a later Dispose(True) no longer releases the
        ' connection.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing True releases the connection through the overridable overload, where derived
        ' classes add their own cleanup.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
