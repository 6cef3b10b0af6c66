' Stands in for DAO 3.6 (Microsoft DAO 3.6 Object Library) and JRO (Jet and Replication Objects):
' the engine classes behind the interfaces of 002_BrabeLor/src/DAO/DAO.vb, working on the same
' SQLite database files as the OleDb stand-in.
Imports Mono.Data.Sqlite
Imports System.Data.OleDb

Namespace Global.DAO

    ''' <summary>The declarations DAO.vb's interfaces inherit or return, with the members called.</summary>
    Public Interface _DAO
    End Interface

    Public Interface _Collection
    End Interface

    Public Interface _DynaCollection
        Inherits _Collection
    End Interface

    Public Interface TableDef
        Inherits _DAO
        ReadOnly Property Name As String
    End Interface

    Public Interface Field
        Inherits _DAO
        ReadOnly Property Value As Object
    End Interface

    Public Enum SetOptionEnum
        dbMaxLocksPerFile = 62
    End Enum

    Public Enum CommitTransOptionsEnum
        dbForceOSFlush = 1
    End Enum

    ''' <summary>
    ''' The engine with its one default workspace. Options set are kept; SQLite locks the whole
    ''' file, so a lock limit such as dbMaxLocksPerFile never comes into play.
    ''' </summary>
    Public Class DBEngine
        Implements _DBEngine

        Private ReadOnly _workspaces As New JetWorkspaces()
        Friend ReadOnly Options As New Dictionary(Of Integer, Object)()

        Public ReadOnly Property Workspaces As Workspaces Implements _DBEngine.Workspaces
            Get
                Return _workspaces
            End Get
        End Property

        Public Function OpenDatabase(Name As String, Options As Object, [ReadOnly] As Object, Connect As Object) As Database Implements _DBEngine.OpenDatabase
            Return _workspaces(0).OpenDatabase(Name, Options, [ReadOnly], Connect)
        End Function

        Public Sub SetOption([Option] As Integer, Value As Object) Implements _DBEngine.SetOption
            Options([Option]) = Value
        End Sub
    End Class

    Friend Class JetWorkspaces
        Implements Workspaces

        Private ReadOnly _default As New JetWorkspace()

        Default Public ReadOnly Property Item(Index As Object) As Workspace Implements Workspaces.Item
            Get
                ' Only the default workspace is here, so any index but 0 throws; DAO's Workspaces
                ' collection can also hold further workspaces.
                If Convert.ToInt32(Index) <> 0 Then Throw New IndexOutOfRangeException("Item not found in this collection.")
                Return _default
            End Get
        End Property
    End Class

    ''' <summary>A transaction begun here spans every database the workspace opened.</summary>
    Friend Class JetWorkspace
        Implements Workspace, Databases

        Private ReadOnly _databases As New List(Of JetDaoDatabase)()

        Public ReadOnly Property Databases As Databases Implements Workspace.Databases
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Item(Index As Object) As Database Implements Databases.Item
            Get
                ' Only a position is accepted here; DAO's Databases collection also finds an open
                ' database by its name.
                Return _databases(Convert.ToInt32(Index))
            End Get
        End Property

        ''' <summary>
        ''' Connect carries the password as ";pwd=…". Options (exclusive) and ReadOnly ask for
        ''' locks SQLite takes by itself for each transaction, so they change nothing here.
        ''' </summary>
        Public Function OpenDatabase(Name As String, Options As Object, [ReadOnly] As Object, Connect As Object) As Database Implements Workspace.OpenDatabase
            Dim password As String = String.Empty
            For Each part As String In Convert.ToString(Connect).Split(";"c)
                Dim pair As String() = part.Split({"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim().Equals("pwd", StringComparison.OrdinalIgnoreCase) Then password = pair(1)
            Next
            Dim database As New JetDaoDatabase(Me, JetDatabase.Open(Name, password))
            _databases.Add(database)
            Return database
        End Function

        Friend Sub Closed(database As JetDaoDatabase)
            _databases.Remove(database)
        End Sub

        Public Sub BeginTrans() Implements Workspace.BeginTrans
            For Each database In _databases
                database.BeginTrans()
            Next
        End Sub

        ''' <summary>
        ''' Options is ignored here; in DAO, dbForceOSFlush makes the commit flush its changes to
        ''' disk before returning.
        ''' </summary>
        Public Sub CommitTrans(Optional Options As Integer = 0) Implements Workspace.CommitTrans
            For Each database In _databases
                database.EndTrans(True)
            Next
        End Sub

        Public Sub Rollback() Implements Workspace.Rollback
            For Each database In _databases
                database.EndTrans(False)
            Next
        End Sub
    End Class

    Friend Class JetDaoDatabase
        Implements Database, TableDefs

        Private ReadOnly _workspace As JetWorkspace
        Private _connection As SqliteConnection
        Private _transaction As SqliteTransaction

        Public Sub New(workspace As JetWorkspace, connection As SqliteConnection)
            _workspace = workspace
            _connection = connection
        End Sub

        Friend Sub BeginTrans()
            _transaction = _connection.BeginTransaction()
        End Sub

        Friend Sub EndTrans(commit As Boolean)
            If _transaction Is Nothing Then Return
            If commit Then _transaction.Commit() Else _transaction.Rollback()
            _transaction = Nothing
        End Sub

        Private Function Translate(sql As String) As String
            Return JetSql.Translate(sql, Function(name) JetDatabase.IsView(_connection, name), 0)
        End Function

        ''' <summary>Each statement is all-or-nothing in SQLite, which is what dbFailOnError asks.</summary>
        Public Sub Execute(Query As String, Options As Object) Implements Database.Execute
            JetDatabase.Execute(_connection, Translate(Query))
        End Sub

        ''' <summary>A snapshot: the rows are read when the recordset opens. A bare name opens its table.</summary>
        Public Function OpenRecordset(Name As String, Type As Object, Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset Implements Database.OpenRecordset
            Dim sql As String = If(Name.Trim().Contains(" "), Name, "SELECT * FROM [" & Name.Trim() & "]")
            Using command As SqliteCommand = _connection.CreateCommand()
                command.CommandText = Translate(sql)
                Using reader As SqliteDataReader = command.ExecuteReader()
                    Dim names As New List(Of String)()
                    For ordinal As Integer = 0 To reader.FieldCount - 1
                        names.Add(reader.GetName(ordinal))
                    Next
                    Dim rows As New List(Of Object())()
                    While reader.Read()
                        rows.Add(Enumerable.Range(0, reader.FieldCount).Select(Function(i) JetDatabase.JetValue(reader.GetValue(i))).ToArray())
                    End While
                    Return New JetRecordset(names, rows)
                End Using
            End Using
        End Function

        ''' <summary>The old password must be the database's own; an empty new one removes it.</summary>
        Public Sub NewPassword(bstrOld As String, bstrNew As String) Implements Database.NewPassword
            If Not String.Equals(JetDatabase.ReadPassword(_connection), If(bstrOld, String.Empty), StringComparison.Ordinal) Then
                Throw New InvalidOperationException("Not a valid password.")
            End If
            JetDatabase.WritePassword(_connection, bstrNew)
        End Sub

        ''' <summary>Closing with a transaction still open rolls it back, as DAO does.</summary>
        Public Sub Close() Implements Database.Close
            If _connection Is Nothing Then Return
            EndTrans(False)
            _connection.Dispose()
            _connection = Nothing
            _workspace.Closed(Me)
        End Sub

        Public ReadOnly Property TableDefs As TableDefs Implements Database.TableDefs
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Item(Index As Object) As TableDef Implements TableDefs.Item
            Get
                ' The index is always read as a table name, so a position such as 0 finds no table
                ' here, where DAO's TableDefs also accepts a position.
                Dim name As String = Convert.ToString(Index)
                Using command As SqliteCommand = _connection.CreateCommand()
                    command.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE"
                    command.Parameters.Add(New SqliteParameter() With {.Value = name})
                    Dim found As Object = command.ExecuteScalar()
                    If found Is Nothing Then Throw New InvalidOperationException("Item not found in this collection.")
                    Return New JetTableDef(CStr(found))
                End Using
            End Get
        End Property
    End Class

    Friend Class JetTableDef
        Implements TableDef

        Public ReadOnly Property Name As String Implements TableDef.Name

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Friend Class JetRecordset
        Implements Recordset, Fields

        Private ReadOnly _names As List(Of String)
        Private ReadOnly _rows As List(Of Object())
        Private _position As Integer

        Public Sub New(names As List(Of String), rows As List(Of Object()))
            _names = names
            _rows = rows
        End Sub

        Public ReadOnly Property EOF As Boolean Implements Recordset.EOF
            Get
                Return _position >= _rows.Count
            End Get
        End Property

        Public Sub MoveNext() Implements Recordset.MoveNext
            If EOF Then Throw New InvalidOperationException("No current record.")
            _position += 1
        End Sub

        Public Sub Close() Implements Recordset.Close
            ' Close only empties the rows, so the recordset then reads as at EOF instead of
            ' raising an error on further use, as a closed DAO recordset does.
            _rows.Clear()
        End Sub

        Public ReadOnly Property Fields As Fields Implements Recordset.Fields
            Get
                Return Me
            End Get
        End Property

        ''' <summary>A field by name (any letter case) or ordinal, in the current record.</summary>
        Public ReadOnly Property Item(Index As Object) As Field Implements Fields.Item
            Get
                If EOF Then Throw New InvalidOperationException("No current record.")
                Dim ordinal As Integer = If(TypeOf Index Is String, _names.FindIndex(Function(n) n.Equals(CStr(Index), StringComparison.OrdinalIgnoreCase)), Convert.ToInt32(Index))
                If ordinal < 0 OrElse ordinal >= _names.Count Then Throw New IndexOutOfRangeException("Item not found in this collection.")
                Return New JetField(_rows(_position)(ordinal))
            End Get
        End Property
    End Class

    Friend Class JetField
        Implements Field

        Public ReadOnly Property Value As Object Implements Field.Value

        Public Sub New(value As Object)
            Me.Value = value
        End Sub
    End Class

End Namespace

Namespace Global.JRO

    ''' <summary>JRO's engine: compaction into a new file (JetDatabase.Compact).</summary>
    Public Class JetEngine
        Public Sub CompactDatabase(SourceConnection As String, Destconnection As String)
            JetDatabase.Compact(SourceConnection, Destconnection)
        End Sub
    End Class

End Namespace
