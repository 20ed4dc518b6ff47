' Stand-in for System.Data.OleDb, used because Mono has no Jet provider and its own OleDb throws
' NotImplementedException (even from its finalizer): the .mdb file named by the connection string
' is worked through Mono.Data.Sqlite instead. Only what the program calls is here.

Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _inner As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return FileName()
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' A fixed value, given even while the connection is closed; the real
                ' OleDbConnection gets it from the provider and throws InvalidOperationException
                ' while closed.
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(_inner Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Inner As SqliteConnection
            Get
                If _inner Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
                Return _inner
            End Get
        End Property

        ' The file of "Data Source", with |DataDirectory| resolved and \ turned into the platform
        ' separator (SQLite is native code and does not see MONO_IOMAP).
        Friend Function FileName() As String
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = _connectionString
            Dim path As String = ""
            ' Only "Data Source" is read here. Provider and every other keyword are ignored, so
            ' any provider name opens the file through SQLite, where the real connection loads the
            ' named provider.
            If builder.ContainsKey("Data Source") Then path = CStr(builder("Data Source"))
            If path = "" Then Throw New InvalidOperationException("The connection string has no Data Source.")
            If path.Contains("|DataDirectory|") Then
                Dim folder As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                If String.IsNullOrEmpty(folder) Then folder = AppDomain.CurrentDomain.BaseDirectory
                path = path.Replace("|DataDirectory|", folder.TrimEnd("\"c, "/"c) & "\")
            End If
            path = path.Replace("\"c, IO.Path.DirectorySeparatorChar).Replace("/"c, IO.Path.DirectorySeparatorChar)
            Return IO.Path.GetFullPath(path)
        End Function

        Public Overrides Sub Open()
            If _inner IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim file As String = FileName()
            ' Jet refuses a missing file, where SQLite would create it.
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("Could not find file '" & file & "'.", file)
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = file
            Dim connection As New SqliteConnection(builder.ConnectionString)
            connection.Open()
            _inner = connection
        End Sub

        Public Overrides Sub Close()
            If _inner IsNot Nothing Then
                Dim connection As SqliteConnection = _inner
                _inner = Nothing
                connection.Dispose()
            End If
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' The isolation level is ignored, and the caller gets a SqliteTransaction rather than
            ' an OleDbTransaction, so a cast to OleDbTransaction fails here though it works with
            ' the real class.
            Return Inner.BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ' Only OleDbSchemaGuid.Tables; the fourth restriction is the table type ("TABLE" or
        ' "VIEW"). SQLite's own tables are never listed.
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            If schema <> OleDbSchemaGuid.Tables Then Throw New NotSupportedException("Only OleDbSchemaGuid.Tables is supported.")
            Dim tableType As Object = If(restrictions IsNot Nothing AndAlso restrictions.Length > 3, restrictions(3), Nothing)
            ' The result has only TABLE_NAME and TABLE_TYPE, where the real schema table also
            ' carries catalog, schema, GUID, description and dates. The catalog, schema and name
            ' restrictions are ignored.
            Dim result As New DataTable("Tables")
            result.Columns.Add("TABLE_NAME", GetType(String))
            result.Columns.Add("TABLE_TYPE", GetType(String))
            Using cmd As New SqliteCommand("SELECT name, upper(type) FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name", Inner)
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        If tableType Is Nothing OrElse String.Equals(tableType.ToString, reader.GetString(1), StringComparison.OrdinalIgnoreCase) Then
                            result.Rows.Add(reader.GetString(0), reader.GetString(1))
                        End If
                    End While
                End Using
            End Using
            Return result
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private _connection As OleDbConnection
        Private _transaction As DbTransaction
        Private _parameters As New OleDbParameterCollection()
        Private _commandText As String = ""
        Private _commandTimeout As Integer = 30
        Private _inner As SqliteCommand

        Public Sub New()
        End Sub

        Public Sub New(commandText As String)
            _commandText = commandText
        End Sub

        Public Sub New(commandText As String, connection As OleDbConnection)
            _commandText = commandText
            _connection = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _commandText
            End Get
            Set(value As String)
                _commandText = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' Stored but never passed to the SqliteCommand, so no timeout applies here, unlike the
        ''' real command.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer
            Get
                Return _commandTimeout
            End Get
            Set(value As Integer)
                _commandTimeout = value
            End Set
        End Property

        ''' <summary>
        ''' CommandType is stored but MakeInner never reads it, so StoredProcedure and TableDirect
        ''' run the text as plain SQL, unlike the real command.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
            Set(value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
            Set(value As DbConnection)
                _connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transaction
            End Get
            Set(value As DbTransaction)
                _transaction = value
            End Set
        End Property

        ''' <summary>
        ''' Does nothing here; the real command asks the provider to cancel a running command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' Does nothing here; the real command prepares the statement with the provider.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ' A SqliteCommand for the Jet text, its ? bound in order to the parameters, as OLE DB does,
        ' whatever names they carry.
        Private Function MakeInner() As SqliteCommand
            If _connection Is Nothing OrElse _connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection.")
            End If
            Dim count As Integer
            Dim sql As String = JetSql.ToSqlite(_commandText, count)
            If count > _parameters.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            If _inner IsNot Nothing Then _inner.Dispose()
            _inner = New SqliteCommand(sql, _connection.Inner)
            ' A transaction that is not a SqliteTransaction is dropped. A command given no
            ' transaction still runs inside the connection's open SQLite transaction, where the
            ' real OleDbCommand throws InvalidOperationException if the connection has a pending
            ' local transaction.
            If TypeOf _transaction Is SqliteTransaction Then _inner.Transaction = CType(_transaction, SqliteTransaction)
            For i As Integer = 0 To count - 1
                Dim value As Object = _parameters(i).Value
                If value Is Nothing Then value = DBNull.Value
                _inner.Parameters.Add(New SqliteParameter("@p" & i, value))
            Next
            Return _inner
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return MakeInner().ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return MakeInner().ExecuteScalar()
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            ' The reader would close the SQLite connection, not this one.
            Return MakeInner().ExecuteReader(behavior And Not CommandBehavior.CloseConnection)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _inner IsNot Nothing Then
                _inner.Dispose()
                _inner = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Overrides Property DbType As DbType = DbType.Object
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        ''' <summary>
        ''' Only Value reaches SQLite, bound by position in MakeInner. DbType, Size, Direction and
        ''' the rest are kept but ignored, so output parameters never receive values, unlike the
        ''' real parameter.
        ''' </summary>
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.Object
        End Sub
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _items As New List(Of OleDbParameter)()

        ''' <summary>
        ''' Neither Add checks for null or for a parameter already held by another collection; the
        ''' real collection throws ArgumentNullException or ArgumentException in those cases.
        ''' </summary>
        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            _items.Add(value)
            Return value
        End Function

        Public Overloads Overrides Function Add(value As Object) As Integer
            _items.Add(CType(value, OleDbParameter))
            Return _items.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each value As Object In values
                Add(value)
            Next
        End Sub

        Public Overrides Sub Clear()
            _items.Clear()
        End Sub

        Public Overloads Overrides Function Contains(value As Object) As Boolean
            Return _items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(_items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return CType(_items, ICollection).SyncRoot
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _items.GetEnumerator()
        End Function

        Default Public Shadows Property Item(index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
            Set(value As OleDbParameter)
                _items(index) = value
            End Set
        End Property

        Protected Overloads Overrides Function GetParameter(index As Integer) As DbParameter
            Return _items(index)
        End Function

        Protected Overloads Overrides Function GetParameter(parameterName As String) As DbParameter
            ' A name that is not found gives index -1, so List throws ArgumentOutOfRangeException
            ' here, where the real collection throws IndexOutOfRangeException. RemoveAt and
            ' SetParameter by name behave the same way.
            Return _items(IndexOf(parameterName))
        End Function

        Public Overloads Overrides Function IndexOf(value As Object) As Integer
            Return _items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(parameterName As String) As Integer
            Return _items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            _items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            _items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(index As Integer)
            _items.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(parameterName As String)
            _items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overloads Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _items(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        ''' <summary>
        ''' Only RowUpdating exists here, as a generic EventHandler. The real adapter raises
        ''' OleDbRowUpdatingEventHandler and OleDbRowUpdatedEventHandler events, and there is no
        ''' RowUpdated in this stub.
        ''' </summary>
        Public Event RowUpdating As EventHandler(Of RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(selectCommandText As String, selectConnectionString As String)
            SelectCommand = New OleDbCommand(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub

        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub
    End Class

    ' Builds the INSERT, UPDATE and DELETE that an adapter is missing, with ? placeholders, when
    ' the adapter updates (hooked to its RowUpdating, as the real one is).
    Public NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
        End Sub

        Public Sub New(adapter As OleDbDataAdapter)
            DataAdapter = adapter
        End Sub

        Public Shadows Function GetUpdateCommand() As OleDbCommand
            Return CType(MyBase.GetUpdateCommand(), OleDbCommand)
        End Function

        ''' <summary>
        ''' Empty here. The real builder sets each parameter's OleDbType, precision and scale from
        ''' the table's schema, whereas these parameters keep DbType.Object and only their Value
        ''' matters.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub

        Protected Overloads Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overloads Overrides Function GetParameterName(parameterName As String) As String
            Return parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
            Dim oleDbAdapter As OleDbDataAdapter = CType(adapter, OleDbDataAdapter)
            If adapter Is DataAdapter Then
                RemoveHandler oleDbAdapter.RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler oleDbAdapter.RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(sender As Object, e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class

    ' Turns the Jet SQL the program writes into SQLite's.
    Friend NotInheritable Class JetSql

        ' ? outside literals and -- comments becomes @p0, @p1...; [name] becomes "name"; "text"
        ' becomes 'text'; in CREATE TABLE the Jet type AUTOINCREMENT becomes INTEGER, so that with
        ' PRIMARY KEY the column numbers itself.
        Public Shared Function ToSqlite(sql As String, ByRef placeholders As Integer) As String
            Dim result As New StringBuilder()
            Dim isCreate As Boolean = sql.TrimStart().StartsWith("CREATE", StringComparison.OrdinalIgnoreCase)
            Dim previous As String = ""
            Dim beforePrevious As String = ""
            Dim i As Integer = 0
            placeholders = 0

            While i < sql.Length
                Dim c As Char = sql(i)
                Dim token As String

                If c = "'"c OrElse c = """"c Then
                    Dim text As String = ReadQuoted(sql, i, c, c)
                    result.Append("'").Append(text.Replace("'", "''")).Append("'")
                    token = "'"
                ElseIf c = "["c Then
                    Dim text As String = ReadQuoted(sql, i, "["c, "]"c)
                    result.Append("""").Append(text.Replace("""", """""")).Append("""")
                    token = "name"
                ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                    Dim lineEnd As Integer = sql.IndexOf(vbLf, i)
                    If lineEnd < 0 Then lineEnd = sql.Length
                    result.Append(sql, i, lineEnd - i)
                    i = lineEnd
                    Continue While
                ElseIf c = "?"c Then
                    result.Append("@p").Append(placeholders)
                    placeholders += 1
                    i += 1
                    token = "?"
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim start As Integer = i
                    While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                        i += 1
                    End While
                    Dim word As String = sql.Substring(start, i - start)
                    Dim upper As String = word.ToUpperInvariant()
                    If isCreate AndAlso upper = "AUTOINCREMENT" AndAlso previous = "name" AndAlso (beforePrevious = "(" OrElse beforePrevious = ",") Then
                        result.Append("INTEGER")
                        token = "type"
                    Else
                        result.Append(word)
                        token = "name"
                    End If
                ElseIf Char.IsWhiteSpace(c) Then
                    result.Append(c)
                    i += 1
                    Continue While
                Else
                    result.Append(c)
                    i += 1
                    token = c.ToString()
                End If

                beforePrevious = previous
                previous = token
            End While

            Return result.ToString()
        End Function

        ' Reads from sql(i) = opening to the closing character, a doubled closing character
        ' standing for itself; i is left after it.
        Private Shared Function ReadQuoted(sql As String, ByRef i As Integer, opening As Char, closing As Char) As String
            Dim text As New StringBuilder()
            i += 1
            While i < sql.Length
                If sql(i) = closing Then
                    If i + 1 < sql.Length AndAlso sql(i + 1) = closing Then
                        text.Append(closing)
                        i += 2
                        Continue While
                    End If
                    i += 1
                    Return text.ToString()
                End If
                text.Append(sql(i))
                i += 1
            End While
            Throw New InvalidOperationException("Unclosed " & opening & " in: " & sql)
        End Function

    End Class

End Namespace
