' Stands in for SQL Server Compact's System.Data.SqlServerCe and hands on to SQLite through
' Mono.Data.Sqlite. The .sdf files are SQLite files. Only the members the program calls are here.
' Each command's T-SQL is rewritten for SQLite before it runs (see SqlCeCommand.Translate).
' A reader reads its whole result at once and holds no lock, so other commands and connections
' can write to the same file while it is open; a busy timeout covers writers that meet.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Implements IDisposable
        Public Property ConnectionString As String
        Friend Inner As SqliteConnection

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
            End Get
        End Property

        Public Sub Open()
            If Inner IsNot Nothing Then Return
            Dim c As New SqliteConnection("Data Source=" & FilePath(ConnectionString) & ";FailIfMissing=True;Default Timeout=30")
            c.Open()
            Using cmd As New SqliteCommand("PRAGMA busy_timeout=30000", c)
                cmd.ExecuteNonQuery()
            End Using
            Inner = c
        End Sub

        ' "datasource=\Dir\x.sdf;..." or "Data Source =file:/dir\x.sdf;..." -> /Dir/x.sdf, /dir/x.sdf
        Private Shared Function FilePath(cs As String) As String
            For Each part As String In If(cs, "").Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso part.Substring(0, eq).Replace(" ", "").ToLowerInvariant() = "datasource" Then
                    Dim p As String = part.Substring(eq + 1).Trim().Trim(""""c, "'"c)
                    If p.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then p = p.Substring(5)
                    p = p.Replace("\"c, "/"c)
                    While p.StartsWith("//") : p = p.Substring(1) : End While
                    Return p
                End If
            Next
            Throw New ArgumentException("No Data Source in the connection string")
        End Function

        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand() With {.Connection = Me}
        End Function

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Dispose()
            Inner = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public Property ParameterName As String
        Public Property Value As Object
        Public Property SqlDbType As SqlDbType
        Public Property DbType As DbType
        Public Property Direction As ParameterDirection = ParameterDirection.Input
        Public Property Size As Integer
        Public Property Precision As Byte
        Public Property Scale As Byte

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            ParameterName = name : Me.Value = value
        End Sub

        ''' <summary>
        ''' isNullable, sourceColumn and sourceVersion are dropped here. The real SqlCeParameter
        ''' keeps them in its IsNullable, SourceColumn and SourceVersion properties.
        ''' </summary>
        Public Sub New(name As String, type As SqlDbType, size As Integer, direction As ParameterDirection, isNullable As Boolean,
                       precision As Byte, scale As Byte, sourceColumn As String, sourceVersion As DataRowVersion, value As Object)
            ParameterName = name : SqlDbType = type : Me.Size = size : Me.Direction = direction
            Me.Precision = precision : Me.Scale = scale : Me.Value = value
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Inherits List(Of SqlCeParameter)

        Public Function AddWithValue(name As String, value As Object) As SqlCeParameter
            Dim p As New SqlCeParameter(name, value)
            Add(p)
            Return p
        End Function
    End Class

    Public Class SqlCeCommand
        Implements IDisposable
        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As SqlCeConnection
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Public Function CreateParameter() As SqlCeParameter
            Return New SqlCeParameter()
        End Function

        ''' <summary>
        ''' Does nothing here, because each run builds fresh SQLite commands. SQL Server Compact's
        ''' Prepare makes a compiled form of the command on the data source.
        ''' </summary>
        Public Sub Prepare()
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Dim n As Integer = 0
            For Each c As SqliteCommand In Build()
                Using c
                    n += c.ExecuteNonQuery()
                End Using
            Next
            Return n
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Function ExecuteReader(behavior As CommandBehavior) As SqlCeDataReader
            Dim cmds As List(Of SqliteCommand) = Build()
            Dim result As SqlCeDataReader = Nothing
            ' When the text becomes several statements, each one runs and the reader keeps only
            ' the last one's rows. SQL Server Compact itself takes one statement per command.
            For Each c As SqliteCommand In cmds
                Using c
                    Using r As SqliteDataReader = c.ExecuteReader()
                        result = New SqlCeDataReader(r)
                    End Using
                End Using
            Next
            If result Is Nothing Then result = New SqlCeDataReader(Nothing)
            If (behavior And CommandBehavior.CloseConnection) <> 0 Then result.CloseWith = Connection
            Return result
        End Function

        Public Function ExecuteScalar() As Object
            Using r As SqlCeDataReader = ExecuteReader()
                Return If(r.Read() AndAlso r.Names.Length > 0, r.Row(0), Nothing)
            End Using
        End Function

        ''' <summary>
        ''' Does nothing here, since Build's commands are disposed after each run. The real command
        ''' releases its own resources when disposed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' A fresh SqliteCommand per statement on each run, on this command's own connection.
        Private Function Build() As List(Of SqliteCommand)
            If Connection Is Nothing OrElse Connection.Inner Is Nothing Then
                Throw New InvalidOperationException("The connection is not open.")
            End If
            Dim list As New List(Of SqliteCommand)
            For Each sql As String In Translate(CommandText)
                Dim c As New SqliteCommand(Connection.Inner)
                Dim used As New Dictionary(Of String, SqlCeParameter)(StringComparer.OrdinalIgnoreCase)
                ' Parameter names bind without regard to case: write each as it was declared.
                sql = Regex.Replace(sql, "@(\w+)",
                    Function(m)
                        Dim p As SqlCeParameter = Parameters.Find(Function(x) String.Equals(If(x.ParameterName, "").TrimStart("@"c), m.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
                        If p Is Nothing Then Return m.Value
                        used(m.Groups(1).Value) = p
                        Return "@" & p.ParameterName.TrimStart("@"c)
                    End Function)
                c.CommandText = sql
                For Each p As SqlCeParameter In used.Values
                    Dim v As Object = If(p.Value, DBNull.Value)
                    If TypeOf v Is Char Then v = v.ToString()
                    ' SqlDbType, DbType, Size, Precision, Scale and Direction are not passed on.
                    ' SQL Server Compact binds the value as the declared SqlDbType instead.
                    c.Parameters.Add(New SqliteParameter("@" & p.ParameterName.TrimStart("@"c), v)) ' bound by the value's own type
                Next
                list.Add(c)
            Next
            Return list
        End Function

        Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        ' T-SQL as SQL CE takes it -> SQLite statements (none for a no-op). Work is done on the text
        ' with its '...' literals masked, so nothing inside a literal is touched.
        Friend Shared Function Translate(sql As String) As List(Of String)
            Dim lits As New List(Of String)
            Dim s As String = Regex.Replace(If(sql, ""), "'(?:[^']|'')*'",
                Function(m)
                    lits.Add(m.Value)
                    Return ChrW(1) & (lits.Count - 1).ToString() & ChrW(1)
                End Function).Trim().TrimEnd(";"c).Trim()
            Dim out As New List(Of String)
            Dim m2 As Match
            If Regex.IsMatch(s, "^ALTER\s+TABLE\s+\S+\s+ALTER\s+COLUMN\b", Opt) Then
                Return out ' SQLite can't change a column's type and doesn't need to
            End If
            m2 = Regex.Match(s, "^ALTER\s+TABLE\s+(\S+)\s+ADD\s+CONSTRAINT\s+(\S+)\s+PRIMARY\s+KEY\s*(\(.*\))$", Opt)
            If m2.Success Then
                ' Unlike a SQL Server Compact primary key, this unique index lets the key columns
                ' hold NULL, and more than one row may have NULL there.
                out.Add("CREATE UNIQUE INDEX IF NOT EXISTS " & m2.Groups(2).Value & " ON " & m2.Groups(1).Value & " " & m2.Groups(3).Value)
            Else
                m2 = Regex.Match(s, "^ALTER\s+TABLE\s+(\S+)\s+ADD\s+(?:COLUMN\s+)?(?!CONSTRAINT\b)(.*)$", Opt)
                If m2.Success Then ' one ADD COLUMN per column
                    For Each col As String In SplitTop(m2.Groups(2).Value)
                        out.Add(NoCase("ALTER TABLE " & m2.Groups(1).Value & " ADD COLUMN " & col.Trim()))
                    Next
                ElseIf Regex.IsMatch(s, "^CREATE\s+TABLE\b", Opt) Then
                    out.Add(NoCase(s))
                Else
                    out.Add(s)
                End If
            End If
            For i As Integer = 0 To out.Count - 1
                Dim t As String = out(i)
                ' SELECT TOP (n) ... -> SELECT ... LIMIT n
                Dim top As Match = Regex.Match(t, "\bSELECT\s+(DISTINCT\s+)?TOP\s*(?:\(\s*(\d+)\s*\)|(\d+))", Opt)
                If top.Success Then
                    t = t.Substring(0, top.Index) & "SELECT " & top.Groups(1).Value & t.Substring(top.Index + top.Length) &
                        " LIMIT " & top.Groups(2).Value & top.Groups(3).Value
                End If
                t = Regex.Replace(t, "\bINFORMATION_SCHEMA\.INDEXES\b",
                    "(SELECT name COLLATE NOCASE AS INDEX_NAME, tbl_name COLLATE NOCASE AS TABLE_NAME FROM sqlite_master WHERE type = 'index')", Opt)
                t = Regex.Replace(t, "\bN(?=\x01)", "", Opt)                        ' N'..' -> '..'
                t = Regex.Replace(t, "(\x01\d+\x01)\s*\+(?!\s*\x01)", "$1 ||")      ' '00' + col -> '00' || col
                t = Regex.Replace(t, "(?<!\x01\s*)\+\s*(\x01\d+\x01)", "|| $1")     ' col + 'x'  -> col || 'x'
                t = Regex.Replace(t, "(\x01\d+\x01)\s*\+\s*(\x01\d+\x01)", "$1 || $2")
                t = Calls(t, "LEN", Function(a) "length(rtrim(" & a & "))")        ' LEN ignores trailing spaces
                t = Calls(t, "CONVERT",
                    Function(a)
                        Dim parts As List(Of String) = SplitTop(a)
                        Dim ty As String = parts(0).Trim()
                        If Regex.IsMatch(ty, "int", Opt) Then ty = "INTEGER" Else If Regex.IsMatch(ty, "char|text", Opt) Then ty = "TEXT"
                        Return "CAST(" & parts(1).Trim() & " AS " & ty & ")"
                    End Function)
                out(i) = Regex.Replace(t, "\x01(\d+)\x01", Function(m) lits(Integer.Parse(m.Groups(1).Value)))
            Next
            Return out
        End Function

        ' Text columns compare without regard to case, as in SQL CE.
        Private Shared Function NoCase(s As String) As String
            If Regex.IsMatch(s, "\bCOLLATE\b", Opt) Then Return s
            Return Regex.Replace(s, "\[?\b(?:n?varchar|n?char|n?text)\b\]?(?:\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE", Opt)
        End Function

        ' Rewrites each NAME( args ) with f(args), the arguments rewritten first.
        Private Shared Function Calls(s As String, name As String, f As Func(Of String, String)) As String
            Dim rx As New Regex("\b" & name & "\s*\(", Opt)
            Dim m As Match = rx.Match(s)
            While m.Success
                Dim start As Integer = m.Index + m.Length, i As Integer = start, depth As Integer = 1
                While i < s.Length AndAlso depth > 0
                    If s(i) = "("c Then depth += 1
                    If s(i) = ")"c Then depth -= 1
                    i += 1
                End While
                If depth > 0 Then Exit While
                Dim rep As String = f(Calls(s.Substring(start, i - 1 - start), name, f))
                s = s.Substring(0, m.Index) & rep & s.Substring(i)
                m = rx.Match(s, m.Index + rep.Length)
            End While
            Return s
        End Function

        ' Splits at commas outside parentheses.
        Private Shared Function SplitTop(s As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim depth As Integer = 0, last As Integer = 0
            For i As Integer = 0 To s.Length - 1
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then depth -= 1
                If s(i) = ","c AndAlso depth = 0 Then parts.Add(s.Substring(last, i - last)) : last = i + 1
            Next
            parts.Add(s.Substring(last))
            Return parts
        End Function
    End Class

    ' Holds the whole result, read when the command ran.
    Public Class SqlCeDataReader
        Implements IDisposable
        Friend Names As String() = {}
        Friend Rows As New List(Of Object())
        Friend CloseWith As SqlCeConnection
        Private pos As Integer = -1

        Friend Sub New(r As SqliteDataReader)
            If r Is Nothing Then Return
            ReDim Names(r.FieldCount - 1)
            Dim isDate(r.FieldCount - 1) As Boolean
            For i As Integer = 0 To r.FieldCount - 1
                Names(i) = r.GetName(i)
                Dim t As String = If(r.GetDataTypeName(i), "")
                isDate(i) = t.IndexOf("date", StringComparison.OrdinalIgnoreCase) >= 0 OrElse t.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0
            Next
            While r.Read()
                Dim vals(Names.Length - 1) As Object
                For i As Integer = 0 To Names.Length - 1
                    vals(i) = If(isDate(i), DateValue(r, i), r.GetValue(i))
                Next
                Rows.Add(vals)
            End While
        End Sub

        ' datetime columns come back as DateTime; text the program stored there with the device's
        ' date format (Now as a String) is parsed too; text that is no date comes back as it is.
        Private Shared Function DateValue(r As SqliteDataReader, i As Integer) As Object
            If r.IsDBNull(i) Then Return DBNull.Value
            Try
                Return r.GetValue(i)
            Catch ex As Exception
            End Try
            Dim s As String = r.GetString(i)
            Dim d As DateTime
            If DateTime.TryParse(s, d) OrElse DateTime.TryParse(s, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
            Return s
        End Function

        Public Function Read() As Boolean
            If pos < Rows.Count Then pos += 1
            Return pos < Rows.Count
        End Function

        Friend ReadOnly Property Row As Object()
            Get
                If pos < 0 OrElse pos >= Rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return Rows(pos)
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Names.Length
            End Get
        End Property

        ' A column that isn't in the result throws, as SQL CE does.
        Public Function GetOrdinal(name As String) As Integer
            Dim i As Integer = Array.FindIndex(Names, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New IndexOutOfRangeException(name)
            Return i
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Row(GetOrdinal(name))
            End Get
        End Property

        Public Sub Close()
            pos = Rows.Count
            If CloseWith IsNot Nothing Then CloseWith.Close()
            CloseWith = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Public Property SelectCommand As SqlCeCommand
        Public Property InsertCommand As SqlCeCommand
        Public Property UpdateCommand As SqlCeCommand
        Public Property DeleteCommand As SqlCeCommand
        Public ReadOnly Property TableMappings As New DataTableMappingCollection()

        ' Opens the connection if needed (and closes it again), and loads the rows into the table,
        ' matching columns by name without regard to case and adding the ones it lacks.
        Public Function Fill(table As DataTable) As Integer
            Dim conn As SqlCeConnection = SelectCommand.Connection
            Dim opened As Boolean = conn IsNot Nothing AndAlso conn.State <> ConnectionState.Open
            If opened Then conn.Open()
            Dim r As SqlCeDataReader
            Try
                r = SelectCommand.ExecuteReader()
            Finally
                If opened Then conn.Close()
            End Try
            Dim map As DataTableMapping = If(TableMappings.Contains("Table"), TableMappings("Table"), Nothing)
            Dim cols(r.Names.Length - 1) As DataColumn
            For i As Integer = 0 To cols.Length - 1
                Dim name As String = r.Names(i)
                If map IsNot Nothing AndAlso map.ColumnMappings.Contains(name) Then name = map.ColumnMappings(name).DataSetColumn
                ' A column the table lacks is added here as String. The real DbDataAdapter gives
                ' an added column the type of the result column.
                cols(i) = If(table.Columns.Contains(name), table.Columns(name), table.Columns.Add(name, GetType(String)))
            Next
            table.BeginLoadData()
            Try
                For Each row As Object() In r.Rows
                    Dim vals(table.Columns.Count - 1) As Object
                    For i As Integer = 0 To cols.Length - 1
                        Dim s As String = TryCast(row(i), String)
                        If s IsNot Nothing AndAlso cols(i).MaxLength >= 0 AndAlso s.Length > cols(i).MaxLength Then cols(i).MaxLength = -1
                        vals(cols(i).Ordinal) = row(i)
                    Next
                    table.LoadDataRow(vals, True)
                Next
            Finally
                table.EndLoadData()
            End Try
            Return r.Rows.Count
        End Function
    End Class

End Namespace
