Imports System.Data.Common
Imports System.Data.OleDb

''' <summary>
''' Reads and writes the Users table over OLE DB, opening a fresh connection in each method that
''' touches the database.
''' </summary>
Public Class UserRepository

    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)

        If String.IsNullOrWhiteSpace(connectionString) Then _
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))

        _connectionString = connectionString

    End Sub

    ''' <summary>
    ''' Returns Nothing when no row has the id.
    ''' </summary>
    Public Function GetById(userId As Integer) As UserDetails

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "SELECT * FROM Users WHERE user_id = ?",
                connection
            )
                ' OLE DB binds "?" placeholders by position, not by name, so the order of the
                ' AddWithValue calls must match their order in the SQL.
                command.Parameters.AddWithValue("?", userId)

                Using reader = command.ExecuteReader()

                    If Not reader.Read() Then Return Nothing

                    Return ReadUser(reader)

                End Using

            End Using

        End Using

    End Function

    Public Function HasUsers() As Boolean

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "SELECT COUNT(*) FROM Users",
                connection
            )
                Return Convert.ToInt32(command.ExecuteScalar()) > 0

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Trims both user name and password before comparing them, and returns the first matching row,
    ''' or Nothing if none match.
    ''' </summary>
    Public Function Authenticate(userName As String, password As String) As UserDetails

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "SELECT * FROM Users WHERE user_name = ? AND user_password = ?",
                connection
            )
                command.Parameters.AddWithValue("?", userName.Trim())
                command.Parameters.AddWithValue("?", password.Trim())

                Using reader = command.ExecuteReader()

                    If Not reader.Read() Then Return Nothing

                    Return ReadUser(reader)

                End Using

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Fill opens and closes a closed connection itself, so no Open call is needed. IIf turns
    ''' is_admin into one of two display labels, and every column comes back under its alias.
    ''' </summary>
    Public Function GetAll() As DataTable

        Dim table As New DataTable()

        Using connection As New OleDbConnection(_connectionString)

            Using command As New OleDbCommand(
                "SELECT user_id AS [קוד_משתמש], user_name AS [שם_משתמש], IIf([is_admin], 'מנהל מערכת', 'משתמש') AS [מצב] FROM Users",
                connection
            )

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(table)
                End Using

            End Using

        End Using

        Return table

    End Function

    ''' <summary>
    ''' -1 means no exclusion; any other id ignores that user's own row. For example, renaming user
    ''' 7 to a name held only by user 7 returns False.
    ''' </summary>
    Public Function UserNameExists(userName As String, Optional excludedUserId As Integer = -1) As Boolean

        Dim query As String = "SELECT COUNT(*) FROM Users WHERE user_name = ?"

        If excludedUserId <> -1 Then
            query &= " AND user_id <> ?"
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(query, connection)

                command.Parameters.AddWithValue("?", userName.Trim())

                If excludedUserId <> -1 Then
                    command.Parameters.AddWithValue("?", excludedUserId)
                End If

                Return Convert.ToInt32(command.ExecuteScalar()) > 0

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Parameters follow the SET list: book flags, then customer flags, with user_id last for the
    ''' WHERE clause. Flags are written as 1 or 0, and the user name is trimmed while the password
    ''' is stored as given. Returns False when no row has UserId.
    ''' </summary>
    Public Function UpdateUser(user As UserDetails) As Boolean

        If user Is Nothing Then Throw New ArgumentNullException(NameOf(user))

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "UPDATE Users SET user_name = ?, user_password = ?, is_admin = ?, add_books = ?, edit_books = ?, add_customers = ?, edit_customers = ?, rent_books = ?, return_books = ? WHERE user_id = ?",
                connection)

                command.Parameters.AddWithValue("?", user.UserName.Trim())
                command.Parameters.AddWithValue("?", user.Password)
                command.Parameters.AddWithValue("?", If(user.IsAdmin, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanAddBooks, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanEditBooks, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanAddStudents, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanEditStudents, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanRentBooks, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanReturnBooks, 1, 0))
                command.Parameters.AddWithValue("?", user.UserId)

                Return command.ExecuteNonQuery() > 0

            End Using

        End Using

    End Function

    ''' <summary>
    ''' The INSERT column list puts customer flags before book flags, and the parameters follow that
    ''' order; user_id is not supplied.
    ''' </summary>
    Public Function AddUser(user As UserDetails) As Boolean

        If user Is Nothing Then Throw New ArgumentNullException(NameOf(user))

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "INSERT INTO Users (user_name, user_password, is_admin, add_customers, edit_customers, add_books, edit_books, rent_books, return_books) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)",
                connection)

                command.Parameters.AddWithValue("?", user.UserName.Trim())
                command.Parameters.AddWithValue("?", user.Password)
                command.Parameters.AddWithValue("?", If(user.IsAdmin, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanAddStudents, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanEditStudents, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanAddBooks, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanEditBooks, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanRentBooks, 1, 0))
                command.Parameters.AddWithValue("?", If(user.CanReturnBooks, 1, 0))

                Return command.ExecuteNonQuery() > 0

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns True only when a row with that id was deleted.
    ''' </summary>
    Public Function DeleteUser(userId As Integer) As Boolean

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "DELETE FROM Users WHERE user_id = ?",
                connection
            )
                command.Parameters.AddWithValue("?", userId)
                Return command.ExecuteNonQuery() > 0

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Removes every row, after which HasUsers returns False.
    ''' </summary>
    Public Sub DeleteAllUsers()

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "DELETE FROM Users",
                connection
            )
                command.ExecuteNonQuery()
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' The add_customers and edit_customers columns fill CanAddStudents and CanEditStudents, and
    ''' every flag passes through ReadBoolean.
    ''' </summary>
    Private Function ReadUser(reader As DbDataReader) As UserDetails

        Return New UserDetails With {
            .UserId = Convert.ToInt32(reader("user_id")),
            .UserName = reader("user_name").ToString(),
            .Password = reader("user_password").ToString(),
            .IsAdmin = ReadBoolean(reader("is_admin")),
            .CanAddBooks = ReadBoolean(reader("add_books")),
            .CanEditBooks = ReadBoolean(reader("edit_books")),
            .CanAddStudents = ReadBoolean(reader("add_customers")),
            .CanEditStudents = ReadBoolean(reader("edit_customers")),
            .CanRentBooks = ReadBoolean(reader("rent_books")),
            .CanReturnBooks = ReadBoolean(reader("return_books"))
            }

    End Function

    ''' <summary>
    ''' Accepts Boolean values, integer text (any non-zero value, such as -1, means True) and
    ''' "True"/"False" text. Nothing and DBNull give False; anything else throws
    ''' InvalidCastException.
    ''' </summary>
    Private Function ReadBoolean(value As Object) As Boolean

        If value Is Nothing OrElse value Is DBNull.Value Then Return False

        If TypeOf value Is Boolean Then Return CBool(value)

        Dim numericValue As Integer
        If Integer.TryParse(value.ToString(), numericValue) Then
            Return numericValue <> 0
        End If

        Dim boolValue As Boolean
        If Boolean.TryParse(value.ToString(), boolValue) Then
            Return boolValue
        End If

        Throw New InvalidCastException("ערך ההרשאה במסד הנתונים אינו חוקי.")

    End Function

End Class
