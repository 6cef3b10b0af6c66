' Stands in for the Jet 4.0 database engine (Alretix.mdb): the file at the .mdb path is a SQLite
' database, opened through Mono.Data.Sqlite; its password is kept inside the file.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Opens, creates, compacts and guards with a password the database files. A missing file with
    ''' a .sql script of the same name beside it is created from that script, as the installer that
    ''' ships Alretix.mdb would.
    ''' </summary>
    Friend Module JetDatabase

        Private Const PasswordTable As String = "MSysPassword"
        Private ReadOnly DatePattern As New Text.RegularExpressions.Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}$")
        ' One creation at a time: the program's background queries can open a missing file at once.
        Private ReadOnly CreationLock As New Object()

        ''' <summary>The parts of a Jet connection string the stand-in reads, by keyword.</summary>
        Friend Function ReadConnectionString(connectionString As String) As DbConnectionStringBuilder
            Return New DbConnectionStringBuilder() With {.ConnectionString = connectionString}
        End Function

        Friend Function Setting(settings As DbConnectionStringBuilder, keyword As String) As String
            Dim value As Object = Nothing
            Return If(settings.TryGetValue(keyword, value), Convert.ToString(value).Trim(), String.Empty)
        End Function

        Friend Function Open(databasePath As String, password As String) As SqliteConnection
            SyncLock CreationLock
                If Not File.Exists(databasePath) Then
                    Dim scriptPath As String = Path.ChangeExtension(databasePath, ".sql")
                    If Not File.Exists(scriptPath) Then Throw New FileNotFoundException("Could not find file '" & databasePath & "'.", databasePath)
                    CreateFromScript(databasePath, scriptPath, password)
                End If
            End SyncLock

            Dim connection As SqliteConnection = Connect(databasePath)
            Try
                ' A database without a password opens with any; one with a password only with it.
                Dim stored As String = ReadPassword(connection)
                If stored <> String.Empty AndAlso Not String.Equals(stored, password, StringComparison.Ordinal) Then
                    Throw New InvalidOperationException("Not a valid password.")
                End If
            Catch
                connection.Dispose()
                Throw
            End Try
            Return connection
        End Function

        Private Function Connect(databasePath As String) As SqliteConnection
            ' Default Timeout is how long a statement waits for another connection's lock.
            Dim connection As New SqliteConnection("Data Source=" & databasePath & ";Version=3;Default Timeout=5")
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' Runs the script one statement a line into a new file, then puts the file in place, so a
        ''' failed creation leaves no half-made database behind.
        ''' </summary>
        Private Sub CreateFromScript(databasePath As String, scriptPath As String, password As String)
            Dim newPath As String = databasePath & ".new"
            If File.Exists(newPath) Then File.Delete(newPath)
            Using connection As SqliteConnection = Connect(newPath)
                Using transaction As SqliteTransaction = connection.BeginTransaction()
                    For Each line As String In File.ReadAllLines(scriptPath, Text.Encoding.UTF8)
                        If line.Trim() = String.Empty OrElse line.TrimStart().StartsWith("--") Then Continue For
                        Execute(connection, JetSql.Translate(line, Function(name) IsView(connection, name), 0))
                    Next
                    WritePassword(connection, password)
                    transaction.Commit()
                End Using
            End Using
            File.Move(newPath, databasePath)
        End Sub

        Friend Sub Execute(connection As SqliteConnection, sql As String)
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = sql
                command.ExecuteNonQuery()
            End Using
        End Sub

        Friend Function IsView(connection As SqliteConnection, name As String) As Boolean
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE type = 'view' AND name = ? COLLATE NOCASE"
                command.Parameters.Add(New SqliteParameter() With {.Value = name})
                Return Convert.ToInt32(command.ExecuteScalar()) > 0
            End Using
        End Function

        Friend Function ReadPassword(connection As SqliteConnection) As String
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE type = 'table' AND name = '" & PasswordTable & "'"
                If Convert.ToInt32(command.ExecuteScalar()) = 0 Then Return String.Empty
                command.CommandText = "SELECT pwd FROM " & PasswordTable
                Return Convert.ToString(command.ExecuteScalar())
            End Using
        End Function

        ''' <summary>An empty password removes it, as Jet's NewPassword to "" does.</summary>
        Friend Sub WritePassword(connection As SqliteConnection, password As String)
            Execute(connection, "CREATE TABLE IF NOT EXISTS " & PasswordTable & " (pwd TEXT)")
            Execute(connection, "DELETE FROM " & PasswordTable)
            If String.IsNullOrEmpty(password) Then Return
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = "INSERT INTO " & PasswordTable & " (pwd) VALUES (?)"
                command.Parameters.Add(New SqliteParameter() With {.Value = password})
                command.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' JRO's compaction: the source is opened with its password, the copy is written compacted
        ''' and gets the password of the destination's connection string (none if it names none).
        ''' </summary>
        Friend Sub Compact(sourceConnection As String, destinationConnection As String)
            Dim source As DbConnectionStringBuilder = ReadConnectionString(sourceConnection)
            Dim destination As DbConnectionStringBuilder = ReadConnectionString(destinationConnection)
            Dim destinationPath As String = Setting(destination, "Data Source")
            If File.Exists(destinationPath) Then Throw New IOException("Database already exists.")

            Using connection As SqliteConnection = Open(Setting(source, "Data Source"), Setting(source, "Jet OLEDB:Database Password"))
                Execute(connection, "VACUUM INTO '" & destinationPath.Replace("'", "''") & "'")
            End Using
            Using connection As SqliteConnection = Connect(destinationPath)
                WritePassword(connection, Setting(destination, "Jet OLEDB:Database Password"))
            End Using
        End Sub

        ''' <summary>
        ''' Jet's types for a value read back: Long as Integer, dates (stored as sortable text) as
        ''' Date. Yes/No and Currency columns already come back as Boolean and Decimal.
        ''' </summary>
        Friend Function JetValue(value As Object) As Object
            If TypeOf value Is Long Then
                Dim number As Long = CLng(value)
                If number >= Integer.MinValue AndAlso number <= Integer.MaxValue Then Return CInt(number)
            ElseIf TypeOf value Is String AndAlso DatePattern.IsMatch(CStr(value)) Then
                Return DateTime.ParseExact(CStr(value), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            End If
            Return value
        End Function

        ''' <summary>
        ''' A parameter's value as SQLite stores it: dates as sortable text, Yes/No as 1/0, and the
        ''' value turned to the parameter's declared type first where Jet would do so.
        ''' </summary>
        Friend Function StoredValue(value As Object, type As OleDbType?) As Object
            If value Is Nothing OrElse value Is DBNull.Value Then Return DBNull.Value
            If type.HasValue AndAlso TypeOf value Is String Then
                Dim text As String = CStr(value)
                Select Case type.Value
                    Case OleDbType.Integer, OleDbType.BigInt, OleDbType.SmallInt
                        Dim number As Long
                        If Long.TryParse(text, number) Then value = number
                    Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp
                        value = Convert.ToDateTime(text)
                    Case OleDbType.Currency, OleDbType.Decimal, OleDbType.Numeric, OleDbType.Double
                        Dim number As Decimal
                        If Decimal.TryParse(text, number) Then value = number
                End Select
            End If
            If TypeOf value Is DateTime Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
            If TypeOf value Is Decimal Then Return Convert.ToDouble(value)
            If TypeOf value Is [Enum] Then Return Convert.ToInt32(value)
            If type.HasValue AndAlso type.Value = OleDbType.Boolean Then Return If(Convert.ToBoolean(value), 1, 0)
            Return value
        End Function

    End Module

End Namespace
