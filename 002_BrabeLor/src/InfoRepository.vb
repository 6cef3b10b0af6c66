' Builds label/value points (InfoChartPoint) for charts from the same OLE DB database. The four
' chart methods hand a SQL text and its label and value column names to LoadPoints, which opens a
' connection per call and maps every row to one point. GetGeneralStatistics instead opens a single
' connection and runs six scalar counts through GetCount, producing six points in a fixed order.
' Nothing but the connection string is kept between calls.
Imports System.Data.OleDb

Public Class InfoRepository
    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)
        ' Same early check as the other repositories: a blank connection string is refused at
        ' construction.
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    Public Function GetWeeklyRentals() As List(Of InfoChartPoint)
        ' Groups by week-of-year text across all years, so the same week number from different
        ' years merges into one point. Ordering by MIN(DatePart) sorts weeks numerically, where
        ' sorting the text label would put '10' before '2'.
        Return LoadPoints("SELECT Format(date_rent, 'ww') AS WeekNum, COUNT(*) AS Total FROM Rents GROUP BY Format(date_rent, 'ww') ORDER BY MIN(DatePart('ww', date_rent))", "WeekNum", "Total")
    End Function

    Public Function GetMonthlyRentals() As List(Of InfoChartPoint)
        ' Only rents from the current calendar year are included. The zero-padded 'yyyy-mm' label
        ' makes text order match date order, so months come newest first.
        Return LoadPoints("SELECT Format(Rents.date_rent, 'yyyy-mm') AS GMonth, COUNT(*) AS Total FROM Rents WHERE Rents.date_rent IS NOT NULL AND Year(Rents.date_rent) = Year(Date()) GROUP BY Format(Rents.date_rent, 'yyyy-mm') ORDER BY Format(Rents.date_rent, 'yyyy-mm') DESC", "GMonth", "Total")
    End Function

    Public Function GetTopStudents() As List(Of InfoChartPoint)
        ' Groups on surname and first name rather than customer_id, so two customers with
        ' identical names merge into one point. The label is surname, a space, then first name.
        Return LoadPoints("SELECT TOP 5 Customers.sname & ' ' & Customers.fname AS Name, COUNT(*) AS Num FROM Rents INNER JOIN Customers ON Rents.customer_id = Customers.customer_id GROUP BY Customers.sname, Customers.fname ORDER BY COUNT(*) DESC", "Name", "Num")
    End Function

    Public Function GetTopBooks() As List(Of InfoChartPoint)
        ' Grouped by movie_name, so distinct movies sharing a title are counted together.
        Return LoadPoints("SELECT TOP 5 Movies.movie_name AS Name, COUNT(*) AS Num FROM Rents INNER JOIN Movies ON Rents.movie_id = Movies.movie_id GROUP BY Movies.movie_name ORDER BY COUNT(*) DESC", "Name", "Num")
    End Function

    ''' <summary>
    ''' referenceDate is used only by the expired-membership count, which counts end_date strictly
    ''' before it.
    ''' </summary>
    Public Function GetGeneralStatistics(referenceDate As Date) As List(Of InfoChartPoint)
        Dim result As New List(Of InfoChartPoint)()

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            ' Points are appended in a fixed order, and each label is the text shown for that
            ' statistic.
            result.Add(New InfoChartPoint() With {
                .Label = "פג תוקף המנוי",
                .Value = GetCount(connection, "SELECT COUNT(customer_id) FROM Customers WHERE end_date < ?", referenceDate)
            })

            result.Add(New InfoChartPoint() With {
                .Label = "כותרים בהזמנה",
                .Value = GetCount(connection, "SELECT COUNT(customer_id) FROM Orders")
            })

            ' Counts rows of Qr7, Qr6 and Qr1, whose definitions are held in the database rather
            ' than in this code.
            result.Add(New InfoChartPoint() With {
                .Label = "כותרים הוחזרו היום",
                .Value = GetCount(connection, "SELECT COUNT(*) FROM Qr7")
            })

            result.Add(New InfoChartPoint() With {
                .Label = "כותרים הושאלו היום",
                .Value = GetCount(connection, "SELECT COUNT(*) FROM Qr6")
            })

            result.Add(New InfoChartPoint() With {
                .Label = "כותרים באיחור",
                .Value = GetCount(connection, "SELECT COUNT(customer_id) FROM Qr1")
            })

            result.Add(New InfoChartPoint() With {
                .Label = "כותרים בהשאלה",
                .Value = GetCount(connection, "SELECT COUNT(customer_id) FROM Rents WHERE date_return IS NULL")
            })
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Convert.ToString turns a DBNull label into an empty string. The value column is converted
    ''' with Convert.ToInt32, so it must be non-null, as the COUNT columns used here are.
    ''' </summary>
    Private Function LoadPoints(sql As String, labelColumn As String, valueColumn As String) As List(Of InfoChartPoint)
        Dim result As New List(Of InfoChartPoint)()

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()
            Using command As New OleDbCommand(sql, connection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    While reader.Read()
                        result.Add(New InfoChartPoint() With {
                            .Label = Convert.ToString(reader(labelColumn)),
                            .Value = Convert.ToInt32(reader(valueColumn))
                        })
                    End While
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' A parameter is added only when dateValue is supplied, so SQL passed with a date must contain
    ''' exactly one "?".
    ''' </summary>
    Private Function GetCount(connection As OleDbConnection, sql As String, Optional dateValue As Date? = Nothing) As Integer
        Using command As New OleDbCommand(sql, connection)
            If dateValue.HasValue Then
                command.Parameters.Add("?", OleDbType.Date).Value = dateValue.Value
            End If

            Dim result = command.ExecuteScalar()
            If result Is Nothing OrElse result Is DBNull.Value Then
                Return 0
            End If

            Return Convert.ToInt32(result)
        End Using
    End Function
End Class
