' Stands in for System.Data.OleDb with the Jet 4.0 provider (Mono's OleDb throws in every
' constructor). Declared in BrabeLor's own source, these classes are bound before Mono's; they hand
' the work to SQLite (JetDatabase, JetSql) or, for Excel files, to ExcelDataReader (JetWorkbook).
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly _connectionString As String
        Friend Sqlite As SqliteConnection
        Friend Workbook As JetWorkbook

        Public Sub New(connectionString As String)
            _connectionString = connectionString
        End Sub

        ''' <summary>
        ''' Extended Properties naming Excel make the file a workbook; anything else is a database.
        ''' </summary>
        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The connection is already open.")
            Dim settings As DbConnectionStringBuilder = JetDatabase.ReadConnectionString(_connectionString)
            Dim dataSource As String = JetDatabase.Setting(settings, "Data Source")
            If JetDatabase.Setting(settings, "Extended Properties").StartsWith("Excel", StringComparison.OrdinalIgnoreCase) Then
                Workbook = JetWorkbook.Load(dataSource)
            Else
                Sqlite = JetDatabase.Open(dataSource, JetDatabase.Setting(settings, "Jet OLEDB:Database Password"))
            End If
        End Sub

        Friend ReadOnly Property IsOpen As Boolean
            Get
                Return Sqlite IsNot Nothing OrElse Workbook IsNot Nothing
            End Get
        End Property

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
            Workbook = Nothing
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(RequireDatabase().BeginTransaction())
        End Function

        Friend Function RequireDatabase() As SqliteConnection
            If Sqlite Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Return Sqlite
        End Function

        ''' <summary>For a workbook, Tables lists its sheets as Name$, as Jet's Excel driver does.</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            ' The schema Guid and the restrictions are ignored in this stub, so every call returns
            ' this two-column list of tables and views. The OleDb provider instead returns the
            ' rowset that the Guid names (columns, indexes and so on), filtered by the
            ' restrictions and carrying more columns than these two.
            Dim table As New DataTable("Tables")
            table.Columns.Add("TABLE_NAME", GetType(String))
            table.Columns.Add("TABLE_TYPE", GetType(String))
            If Workbook IsNot Nothing Then
                For Each name As String In Workbook.Sheets.Keys
                    table.Rows.Add(name & "$", "TABLE")
                Next
            Else
                Using command As SqliteCommand = RequireDatabase().CreateCommand()
                    command.CommandText = "SELECT name, upper(type) FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE 'MSys%'"
                    Using reader As SqliteDataReader = command.ExecuteReader()
                        While reader.Read()
                            table.Rows.Add(reader.GetString(0), If(reader.GetString(1) = "VIEW", "VIEW", "TABLE"))
                        End While
                    End Using
                End Using
            End If
            Return table
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Private _transaction As SqliteTransaction

        Friend Sub New(transaction As SqliteTransaction)
            _transaction = transaction
        End Sub

        Public Sub Commit()
            _transaction.Commit()
        End Sub

        Public Sub Rollback()
            _transaction.Rollback()
        End Sub

        ''' <summary>A transaction neither committed nor rolled back is rolled back here.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _transaction.Dispose()
        End Sub
    End Class

    ''' <summary>A value bound by position; the name is not used, as with Jet's ? markers.</summary>
    Public Class OleDbParameter
        Public Property Value As Object
        Friend Property DeclaredType As OleDbType?

        Public Sub New(name As String, value As Object)
            Me.Value = value
        End Sub

    End Class

    ''' <summary>Parameters bind by position to the ? markers; their names are not used.</summary>
    Public Class OleDbParameterCollection
        Inherits Collection(Of OleDbParameter)

        Public Overloads Function Add(name As String, type As OleDbType) As OleDbParameter
            Dim parameter As New OleDbParameter(name, Nothing) With {.DeclaredType = type}
            Add(parameter)
            Return parameter
        End Function

        ''' <summary>
        ''' The size is dropped in this stub, whereas in System.Data.OleDb it sets the parameter's
        ''' Size.
        ''' </summary>
        Public Overloads Function Add(name As String, type As OleDbType, size As Integer) As OleDbParameter
            Return Add(name, type)
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter(name, value)
            Add(parameter)
            Return parameter
        End Function

        Public Sub AddRange(parameters As OleDbParameter())
            For Each parameter As OleDbParameter In parameters
                Add(parameter)
            Next
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        ''' <summary>
        ''' Unlike OleDbCommand, where CommandText and Connection are settable properties, here they
        ''' are read-only fields fixed by the constructor.
        ''' </summary>
        Friend ReadOnly CommandText As String
        Friend ReadOnly Connection As OleDbConnection
        ''' <summary>SQLite runs every statement of a connection inside its open transaction.</summary>
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New(commandText As String, connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Sub New(commandText As String, connection As OleDbConnection, transaction As OleDbTransaction)
            Me.New(commandText, connection)
            Me.Transaction = transaction
        End Sub

        ''' <summary>
        ''' The SQLite command for this Jet statement, its ? markers bound in order. Fewer values
        ''' than markers fail as in Jet.
        ''' </summary>
        Friend Function CreateSqliteCommand() As SqliteCommand
            Dim database As SqliteConnection = Connection.RequireDatabase()
            Dim markerCount As Integer
            Dim sql As String = JetSql.Translate(CommandText, Function(name) JetDatabase.IsView(database, name), markerCount)
            If Parameters.Count < markerCount Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            Dim command As SqliteCommand = database.CreateCommand()
            command.CommandText = sql
            For index As Integer = 0 To markerCount - 1
                command.Parameters.Add(New SqliteParameter() With {.Value = JetDatabase.StoredValue(Parameters(index).Value, Parameters(index).DeclaredType)})
            Next
            Return command
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = CreateSqliteCommand()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using command As SqliteCommand = CreateSqliteCommand()
                Dim value As Object = command.ExecuteScalar()
                Return If(value Is Nothing, Nothing, JetDatabase.JetValue(value))
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim command As SqliteCommand = CreateSqliteCommand()
            Return New OleDbDataReader(command, command.ExecuteReader())
        End Function

        ''' <summary>Holds nothing to release: each execution makes and disposes its own SQLite command.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Reads rows forward, each value turned to Jet's type (JetDatabase.JetValue).</summary>
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _command As SqliteCommand
        Private ReadOnly _reader As SqliteDataReader

        Friend Sub New(command As SqliteCommand, reader As SqliteDataReader)
            _command = command
            _reader = reader
        End Sub

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return JetDatabase.JetValue(_reader.GetValue(ordinal))
        End Function

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return _reader.Read()
        End Function

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        ''' <summary>A TOP query's rank column (JetSql.TopRankColumn) is not one of the query's own.</summary>
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Dim count As Integer = _reader.FieldCount
                Return If(count > 0 AndAlso _reader.GetName(count - 1) = JetSql.TopRankColumn, count - 1, count)
            End Get
        End Property

        Public Overrides Function GetName(ordinal As Integer) As String
            Return _reader.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return _reader.GetOrdinal(name)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return _reader.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return _reader.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return _reader.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetValues(values As Object()) As Integer
            Dim count As Integer = Math.Min(values.Length, FieldCount)
            For index As Integer = 0 To count - 1
                values(index) = GetValue(index)
            Next
            Return count
        End Function

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer As Byte(), bufferOffset As Integer, length As Integer) As Long
            Return _reader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer As Char(), bufferOffset As Integer, length As Integer) As Long
            Return _reader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return _reader.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function NextResult() As Boolean
            Return False
        End Function

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _reader.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _reader.RecordsAffected
            End Get
        End Property

        Public Overrides Sub Close()
            _reader.Close()
            _command.Dispose()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Fills a table from its command, opening and closing a closed connection as Jet's adapter
    ''' does. Column types follow Jet's: a table column's own type, else the values' common type.
    ''' </summary>
    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly _command As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            _command = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, connection As OleDbConnection)
            _command = New OleDbCommand(selectCommandText, connection)
        End Sub

        Public Function Fill(dataSet As DataSet) As Integer
            Dim table As DataTable = If(dataSet.Tables.Contains("Table"), dataSet.Tables("Table"), dataSet.Tables.Add("Table"))
            Return Fill(table)
        End Function

        Public Function Fill(dataTable As DataTable) As Integer
            Dim connection As OleDbConnection = _command.Connection
            Dim opened As Boolean = Not connection.IsOpen
            If opened Then connection.Open()
            Try
                If connection.Workbook IsNot Nothing Then Return connection.Workbook.Fill(_command.CommandText, dataTable)

                Dim names As New List(Of String)()
                Dim types As New List(Of Type)()
                Dim rows As New List(Of Object())()
                Using reader As OleDbDataReader = _command.ExecuteReader()
                    For ordinal As Integer = 0 To reader.FieldCount - 1
                        names.Add(reader.GetName(ordinal))
                        types.Add(JetColumnType(reader.GetDataTypeName(ordinal)))
                    Next
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        reader.GetValues(values)
                        rows.Add(values)
                    End While
                End Using

                Dim columns As New List(Of DataColumn)()
                For ordinal As Integer = 0 To names.Count - 1
                    Dim name As String = names(ordinal)
                    If dataTable.Columns.Contains(name) AndAlso columns.Contains(dataTable.Columns(name)) Then name &= ordinal.ToString()
                    If Not dataTable.Columns.Contains(name) Then
                        Dim type As Type = If(types(ordinal), CommonType(rows.Select(Function(values) values(ordinal))))
                        dataTable.Columns.Add(name, type)
                    End If
                    columns.Add(dataTable.Columns(name))
                Next
                dataTable.BeginLoadData()
                For Each values As Object() In rows
                    Dim row As DataRow = dataTable.NewRow()
                    For ordinal As Integer = 0 To columns.Count - 1
                        row(columns(ordinal)) = values(ordinal)
                    Next
                    dataTable.Rows.Add(row)
                Next
                dataTable.EndLoadData()
                Return rows.Count
            Finally
                If opened Then connection.Close()
            End Try
        End Function

        Private Shared Function JetColumnType(declaredType As String) As Type
            Select Case If(declaredType, String.Empty).ToUpperInvariant()
                Case "INTEGER"
                    Return GetType(Integer)
                Case "TEXT"
                    Return GetType(String)
                Case "DATETIME"
                    Return GetType(DateTime)
                Case "YESNO"
                    Return GetType(Boolean)
                Case "CURRENCY"
                    Return GetType(Decimal)
                Case "REAL"
                    Return GetType(Double)
                Case "BLOB"
                    Return GetType(Byte())
            End Select
            Return Nothing
        End Function

        Private Shared Function CommonType(values As IEnumerable(Of Object)) As Type
            Dim found As List(Of Type) = values.Where(Function(v) v IsNot Nothing AndAlso v IsNot DBNull.Value).Select(Function(v) v.GetType()).Distinct().ToList()
            If found.Count = 1 Then Return found(0)
            If found.Count > 0 AndAlso found.All(Function(t) t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Double)) Then Return GetType(Double)
            Return If(found.Count = 0, GetType(String), GetType(Object))
        End Function

        ''' <summary>Holds nothing to release; Fill closes what it opened.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Reads and rewrites the keywords of a Jet connection string.</summary>
    Public Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' DataSource can only be read here, while OleDbConnectionStringBuilder.DataSource can also
        ''' be set.
        ''' </summary>
        Public ReadOnly Property DataSource As String
            Get
                Return JetDatabase.Setting(Me, "Data Source")
            End Get
        End Property

        ''' <summary>OLE DB Services = -4 turns off pooling; SQLite connections are never pooled here.</summary>
        Public WriteOnly Property OleDbServices As Integer
            Set(value As Integer)
                ' This stub has only a setter, while the OleDb builder's OleDbServices can also be
                ' read back.
                Me("OLE DB Services") = value
            End Set
        End Property
    End Class

End Namespace
