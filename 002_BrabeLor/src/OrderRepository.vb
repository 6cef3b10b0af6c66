' Reads, checks, deletes and inserts rows of the Orders table in the OLE DB database. GetAll
' returns a display-ready DataTable with localized column aliases, and HasReturnedOrderedBooks
' only tests whether Qr3 has any row. Delete and Save modify Orders through positional "?"
' parameters. Every method opens and disposes its own connection.
Imports System.Data
Imports System.Data.OleDb

Public Class OrderRepository
    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    Public Function GetAll() As DataTable
        Dim table As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            ' The inner joins omit orders whose customer or movie row is missing. The status
            ' column picks one of two text labels from Movies.instore. The connection is not
            ' opened here because Fill opens and closes a closed connection itself.
            Using command As New OleDbCommand("SELECT Orders.order_id AS [קוד_הזמנה], Customers.customer_id AS [קוד_תלמיד], sname & ' ' & fname AS [שם_התלמיד], Customers.phone AS [טלפון], Customers.mobile AS [נייד], Orders.movie_id AS [קוד_כותר], Movies.movie_name AS [כותר], Orders.date_order AS [תאריך_הזמנה], IIf([Movies.instore], 'חזר לספרייה', 'עדיין מושאל') AS [מצב] FROM Customers INNER JOIN (Orders INNER JOIN Movies ON Orders.movie_id = Movies.movie_id) ON Customers.customer_id = Orders.customer_id", connection)
                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(table)
                End Using
            End Using
        End Using

        Return table
    End Function

    Public Function HasReturnedOrderedBooks() As Boolean
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()
            ' Only existence matters: TOP 1 limits the work, and HasRows is checked without
            ' reading any row.
            Using command As New OleDbCommand("SELECT TOP 1 * FROM Qr3", connection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    Return reader.HasRows
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' An orderId that matches no row deletes nothing and raises no error.
    ''' </summary>
    Public Sub Delete(orderId As Integer)
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()
            Using command As New OleDbCommand("DELETE FROM Orders WHERE order_id = ?", connection)
                command.Parameters.AddWithValue("?", orderId)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Any exception, including a null bookId failing at Trim, is caught and reported as False
    ''' instead of being thrown.
    ''' </summary>
    Public Function Save(studentId As Integer, bookId As String, orderDate As Date) As Boolean
        Try
            Using connection As New OleDbConnection(_connectionString)
                connection.Open()
                Using command As New OleDbCommand("INSERT INTO Orders (customer_id, movie_id, date_order) VALUES (?, ?, ?)", connection)
                    ' Values bind by position, so they must be added in the column order
                    ' customer_id, movie_id, date_order. The movie id is stored as trimmed text.
                    command.Parameters.AddWithValue("?", studentId)
                    command.Parameters.AddWithValue("?", bookId.Trim())
                    command.Parameters.AddWithValue("?", orderDate)
                    command.ExecuteNonQuery()
                End Using
            End Using

            Return True
        Catch
            Return False
        End Try
    End Function
End Class
