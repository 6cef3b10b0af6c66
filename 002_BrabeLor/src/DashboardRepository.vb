' Reads dashboard counts and rent statistics from an OLE DB database using Access-style SQL
' functions such as Date(), DateAdd and IIf. Each public method opens its own connection from the
' stored connection string and disposes it before returning. GetSummary reuses one open connection
' for eight scalar counts through ExecuteScalarInt. GetRentYears and GetMonthlyRentTotals read
' grouped rows instead. Only the connection string is kept between calls, so the methods can be
' called in any order.
Imports System.Data.OleDb

Public Class DashboardRepository
    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)
        ' Rejects a null, empty or whitespace-only connection string here, so a bad setting fails
        ' at construction rather than at the first query.
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    Public Function GetSummary() As DashboardSummary
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            ' The eight counts run one after another on the same open connection. The "today"
            ' filters use a half-open window from today's midnight up to tomorrow's midnight, so a
            ' rent or return at any time of day today is counted.
            Return New DashboardSummary() With {
                .BooksCount = ExecuteScalarInt(connection, "SELECT COUNT(*) FROM Movies"),
                .StudentsCount = ExecuteScalarInt(connection, "SELECT COUNT(*) FROM Customers"),
                .ExpiredStudentsCount = ExecuteScalarInt(connection, "SELECT COUNT(*) FROM Customers WHERE end_date < Date()"),
                .OverdueBooksCount = ExecuteScalarInt(connection, GetOverdueBooksSql()),
                .BorrowedBooksCount = ExecuteScalarInt(connection, "SELECT COUNT(*) FROM Rents WHERE date_return IS NULL"),
                .OrdersCount = ExecuteScalarInt(connection, "SELECT COUNT(*) FROM Orders"),
                .TodayRentsCount = ExecuteScalarInt(connection, "SELECT COUNT(*) FROM Rents WHERE date_rent >= Date() AND date_rent < DateAdd('d', 1, Date())"),
                .TodayReturnsCount = ExecuteScalarInt(connection, "SELECT COUNT(*) FROM Rents WHERE date_return >= Date() AND date_return < DateAdd('d', 1, Date())")
            }
        End Using
    End Function

    Public Function GetRentYears() As List(Of Integer)
        Dim years As New List(Of Integer)

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()
            ' Year() of a null date is excluded by the WHERE clause. DISTINCT with a descending
            ' ORDER BY gives each year once, newest first.
            Using command As New OleDbCommand("SELECT DISTINCT Year(date_rent) AS RentYear FROM Rents WHERE date_rent IS NOT NULL ORDER BY Year(date_rent) DESC", connection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    While reader.Read()
                        If reader("RentYear") IsNot DBNull.Value Then
                            years.Add(Convert.ToInt32(reader("RentYear")))
                        End If
                    End While
                End Using
            End Using
        End Using

        Return years
    End Function

    ''' <summary>
    ''' Only months that have at least one rent get a key (1 to 12), so callers must treat a missing
    ''' month as zero.
    ''' </summary>
    Public Function GetMonthlyRentTotals(rentYear As Integer) As Dictionary(Of Integer, Integer)
        Dim totals As New Dictionary(Of Integer, Integer)

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()
            Using command As New OleDbCommand("SELECT Month(date_rent) AS RentMonth, COUNT(*) AS Total FROM Rents WHERE date_rent >= ? AND date_rent < ? GROUP BY Month(date_rent) ORDER BY Month(date_rent)", connection)
                ' OLE DB binds "?" parameters by position, so the lower bound must be added before
                ' the upper bound. For rentYear N the range is 1 January N inclusive to 1 January
                ' N+1 exclusive.
                command.Parameters.Add("?", OleDbType.Date).Value = New Date(rentYear, 1, 1)
                command.Parameters.Add("?", OleDbType.Date).Value = New Date(rentYear + 1, 1, 1)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    While reader.Read()
                        totals(Convert.ToInt32(reader("RentMonth"))) = Convert.ToInt32(reader("Total"))
                    End While
                End Using
            End Using
        End Using

        Return totals
    End Function

    ''' <summary>
    ''' Shared by all GetSummary counts; a null or DBNull scalar becomes 0, and Convert.ToInt32
    ''' narrows whatever numeric type COUNT returns.
    ''' </summary>
    Private Function ExecuteScalarInt(connection As OleDbConnection, sqlText As String) As Integer
        Using command As New OleDbCommand(sqlText, connection)
            Dim result = command.ExecuteScalar()
            If result Is Nothing OrElse result Is DBNull.Value Then
                Return 0
            End If
            Return Convert.ToInt32(result)
        End Using
    End Function

    ''' <summary>
    ''' A rent counts as overdue when it is not returned and the days since date_rent exceed the
    ''' movie's rent_time. Val parses the text, and a null rent_time becomes '0'. Example: rented 10
    ''' days ago with rent_time '7' gives 10 &gt; 7, so it counts. With a null rent_time, any
    ''' unreturned rent older than today counts.
    ''' </summary>
    Private Function GetOverdueBooksSql() As String
        Return "SELECT COUNT(*) FROM Rents " & _
               "INNER JOIN Movies ON Rents.movie_id = Movies.movie_id " & _
               "WHERE Rents.date_return IS NULL AND Rents.date_rent IS NOT NULL " & _
               "AND DateDiff('d', Rents.date_rent, Date()) > Val(IIf(IsNull(Movies.rent_time), '0', Movies.rent_time))"
    End Function
End Class
