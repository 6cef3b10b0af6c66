''' <summary>
''' Runs the read-only queries behind a set of rental reports, and each one returns a filled
''' DataTable whose columns carry Hebrew aliases. Every public Load method first checks up to two
''' search field names against its own allow-list. It then turns each field and its search text, or
''' the dateFrom..dateTo range, into WHERE conditions with positional ? placeholders, adds a
''' field-based ORDER BY and passes the SQL and the value list to LoadTable. Conditions and their
''' values are appended in step, because OleDb binds values by position, not by name. The ForPrint
''' variants select every column from PINIQR or Qr1.
''' </summary>
Public Class ReportRepository
    ''' <summary>
    ''' Connection string for every OleDb connection that LoadTable opens. It is set only in the
    ''' constructor.
    ''' </summary>
    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)
        ' Null, empty and whitespace-only strings are rejected here, so the error appears at
        ' construction rather than at the first report query.
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    ''' <summary>
    ''' Opens a new connection on each call and binds each value to the ? placeholders in sequence
    ''' order. It then fills a fresh DataTable. A null parameters list runs the SQL with no bound
    ''' values.
    ''' </summary>
    Private Function LoadTable(sql As String, parameters As IEnumerable(Of Object)) As DataTable
        If String.IsNullOrWhiteSpace(sql) Then
            Throw New ArgumentException("לא הוגדרה שאילתת דוח.", NameOf(sql))
        End If

        Dim result As New DataTable()

        Using connection As New OleDb.OleDbConnection(_connectionString)
            Using command As New OleDb.OleDbCommand(sql, connection)
                If parameters IsNot Nothing Then
                    For Each item In parameters
                        ' OleDb ignores parameter names and matches values by position, so the
                        ' order of the list must equal the order of the ? marks in sql.
                        command.Parameters.AddWithValue("?", item)
                    Next
                End If

                Using adapter As New OleDb.OleDbDataAdapter(command)
                    ' Fill opens and closes the connection itself. The Using blocks dispose the
                    ' adapter, command and connection even when Fill throws.
                    adapter.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Lists titles from RentCount by rent count, highest first. An empty field or empty search
    ''' text adds no filter, so with both empty every row is returned.
    ''' </summary>
    Public Function LoadRentRanking(field1 As String, search1 As String, field2 As String, search2 As String) As DataTable
        ' Field names are later pasted into the SQL text as they stand, so they are checked
        ' against the ranking allow-list before any SQL is built.
        ValidateRankingField(field1)
        ValidateRankingField(field2)

        Dim conditions As New List(Of String)()
        Dim parameters As New List(Of Object)()
        AddRankingCondition(conditions, parameters, field1, search1)
        AddRankingCondition(conditions, parameters, field2, search2)

        ' With no conditions the WHERE keyword is left out entirely. Two conditions give " WHERE a
        ' LIKE ? AND b LIKE ?".
        Dim whereClause As String = String.Empty
        If conditions.Count > 0 Then
            whereClause = " WHERE " & String.Join(" AND ", conditions)
        End If

        Dim sql As String =
            "SELECT movie_id AS [קוד_כותר], movie_name AS [כותר], Total AS [מס_השאלות] " &
            $"FROM RentCount{whereClause} " &
            "ORDER BY Total DESC"

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Lists all rents from PINIQR filtered by up to two fields. A date field filters by the
    ''' dateFrom..dateTo range instead of by search text.
    ''' </summary>
    Public Function LoadAllRents(field1 As String, search1 As String, field2 As String, search2 As String, dateFrom As Date, dateTo As Date) As DataTable
        ValidateAllRentsField(field1)
        ValidateAllRentsField(field2)

        Dim conditions As New List(Of String)()
        Dim parameters As New List(Of Object)()
        AddRentCondition(conditions, parameters, field1, search1, dateFrom, dateTo)
        AddRentCondition(conditions, parameters, field2, search2, dateFrom, dateTo)

        Dim whereClause As String = String.Empty
        If conditions.Count > 0 Then
            whereClause = " WHERE " & String.Join(" AND ", conditions)
        End If

        ' Sorts by field1 when it is set and falls back to field2. With both empty, no ORDER BY is
        ' added.
        Dim orderField As String = If(Not String.IsNullOrWhiteSpace(field1), field1, field2)
        Dim orderClause As String = String.Empty
        If Not String.IsNullOrWhiteSpace(orderField) Then
            orderClause = $" ORDER BY {orderField}"
        End If

        Dim sql As String =
            "SELECT customer_id AS [קוד_תלמיד], sname & ' ' & fname AS [שם_התלמיד], class AS [כיתה], id AS [ת_ז], movie_id AS [קוד_כותר], movie_name AS [כותר], date_rent AS [תאריך_השאלה], date_return AS [תאריך_החזרה], executed_by AS [הושאל_עי], returned_by AS [הוחזר_עי] " &
            $"FROM PINIQR{whereClause}{orderClause}"

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Uses the same filters as LoadAllRents but selects every PINIQR column and sorts by field1.
    ''' </summary>
    Public Function LoadAllRentsForPrint(field1 As String, search1 As String, field2 As String, search2 As String, dateFrom As Date, dateTo As Date) As DataTable
        ValidateAllRentsField(field1)
        ValidateAllRentsField(field2)

        Dim conditions As New List(Of String)()
        Dim parameters As New List(Of Object)()
        AddRentCondition(conditions, parameters, field1, search1, dateFrom, dateTo)

        ' When both slots name the same column, ignoring case, the second filter is skipped, so
        ' only search1 applies. The non-print methods add both filters in that case.
        If Not String.Equals(field2, field1, StringComparison.OrdinalIgnoreCase) Then
            AddRentCondition(conditions, parameters, field2, search2, dateFrom, dateTo)
        End If

        Dim whereClause As String = String.Empty
        If conditions.Count > 0 Then
            whereClause = " WHERE " & String.Join(" AND ", conditions)
        End If

        Dim sql As String = "SELECT * FROM PINIQR" & whereClause & $" ORDER BY {field1}"

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Lists rents that have no return date, with a computed count of days left until each is due.
    ''' </summary>
    Public Function LoadActiveRents(field1 As String, search1 As String, field2 As String, search2 As String, dateFrom As Date, dateTo As Date) As DataTable
        ValidateActiveRentsField(field1)
        ValidateActiveRentsField(field2)

        ' This seed condition is always present, so the WHERE keyword below is written without
        ' checking the count.
        Dim conditions As New List(Of String) From {"date_return IS NULL"}
        Dim parameters As New List(Of Object)()
        AddRentCondition(conditions, parameters, field1, search1, dateFrom, dateTo)
        AddRentCondition(conditions, parameters, field2, search2, dateFrom, dateTo)

        Dim orderField As String = If(Not String.IsNullOrWhiteSpace(field1), field1, field2)
        Dim orderClause As String = String.Empty
        If Not String.IsNullOrWhiteSpace(orderField) Then
            orderClause = $" ORDER BY {orderField}"
        End If

        ' In the days-left column, rent_time & '' turns a null into an empty string, and Val gives
        ' 0 for it. The due date is date_rent plus rent_time days, measured from today. For
        ' example, rent_time 14 and a rent made 10 days ago give 4, and a negative result means
        ' the due date has passed.
        Dim sql As String =
            "SELECT customer_id AS [קוד_תלמיד], sname & ' ' & fname AS [שם_התלמיד], class AS [כיתה], id AS [ת_ז], movie_id AS [קוד_כותר], movie_name AS [כותר], date_rent AS [תאריך_השאלה], executed_by AS [הושאל_עי] , DateDiff('d', Date(), DateAdd('d', Val(rent_time & ''), date_rent)) AS [ימים_נשארו] " &
            "FROM PINIQR WHERE " & String.Join(" AND ", conditions) & orderClause

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Print form of LoadActiveRents: every PINIQR column, only rows with no return date, sorted by
    ''' field1.
    ''' </summary>
    Public Function LoadActiveRentsForPrint(field1 As String, search1 As String, field2 As String, search2 As String, dateFrom As Date, dateTo As Date) As DataTable
        ValidateActiveRentsField(field1)
        ValidateActiveRentsField(field2)

        Dim conditions As New List(Of String) From {"date_return IS NULL"}
        Dim parameters As New List(Of Object)()
        AddRentCondition(conditions, parameters, field1, search1, dateFrom, dateTo)

        If Not String.Equals(field2, field1, StringComparison.OrdinalIgnoreCase) Then
            AddRentCondition(conditions, parameters, field2, search2, dateFrom, dateTo)
        End If

        Dim sql As String =
            "SELECT * FROM PINIQR WHERE " & String.Join(" AND ", conditions) &
            $" ORDER BY {field1}"

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Charge history built by joining Diley with Customers and Movies.
    ''' </summary>
    Public Function LoadDelayHistory(field1 As String, search1 As String, field2 As String, search2 As String, dateFrom As Date, dateTo As Date) As DataTable
        ValidateDelayHistoryField(field1)
        ValidateDelayHistoryField(field2)

        Dim conditions As New List(Of String)()
        Dim parameters As New List(Of Object)()
        Dim orderClause As String = String.Empty
        ' If either slot is the charge date, the report switches to a pure date-range search, and
        ' both text searches are ignored.
        Dim isDateSearch As Boolean = field1 = "Diley.date_diley" OrElse field2 = "Diley.date_diley"

        If isDateSearch Then
            conditions.Add("Diley.date_diley BETWEEN ? AND ?")
            parameters.Add(dateFrom.Date)
            ' Moves the upper bound to the last second of dateTo's day, so charges recorded at any
            ' time that day still match. The lower bound stays at midnight of dateFrom.
            parameters.Add(dateTo.Date.AddDays(1).AddSeconds(-1))
            orderClause = " ORDER BY Diley.date_diley"
        Else
            ' On the text path, each field that has non-empty search text adds a substring
            ' condition.
            AddTextCondition(conditions, parameters, field1, search1)
            AddTextCondition(conditions, parameters, field2, search2)

            Dim orderField As String = If(Not String.IsNullOrWhiteSpace(field1), field1, field2)
            If Not String.IsNullOrWhiteSpace(orderField) Then
                orderClause = $" ORDER BY {orderField}"
            End If
        End If

        Dim whereClause As String = String.Empty
        If conditions.Count > 0 Then
            whereClause = " WHERE " & String.Join(" AND ", conditions)
        End If

        ' The parenthesised nesting is how Jet SQL chains joins across three tables. Because these
        ' are inner joins, Diley rows without a matching customer or title are dropped.
        Dim sql As String =
            "SELECT Customers.customer_id AS [קוד_תלמיד], Customers.sname & ' ' & Customers.fname AS [שם_התלמיד], Customers.id AS [ת_ז], Customers.class AS [כיתה], Diley.movie_id AS [קוד_כותר], Movies.movie_name AS [כותר], Diley.date_diley AS [תאריך_חיוב], Diley.diley_day AS [מספר_ימי_חיוב] FROM Movies INNER JOIN (Customers INNER JOIN Diley ON Customers.customer_id = Diley.customer_id) ON Movies.movie_id = Diley.movie_id" &
            whereClause & orderClause

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Lists unreturned, overdue rents with contact numbers and the number of days late.
    ''' </summary>
    Public Function LoadLateBooks(field1 As String, search1 As String, field2 As String, search2 As String, dateFrom As Date, dateTo As Date) As DataTable
        ValidateLateBooksField(field1)
        ValidateLateBooksField(field2)

        ' A rent is overdue when date_rent plus rent_time days falls before today. A rent due
        ' today does not appear.
        Dim conditions As New List(Of String) From {
            "DateAdd('d', [rent_time], [date_rent]) < Date()",
            "Rents.date_return IS NULL"
        }
        Dim parameters As New List(Of Object)()
        AddLateBooksCondition(conditions, parameters, field1, search1, dateFrom, dateTo)
        AddLateBooksCondition(conditions, parameters, field2, search2, dateFrom, dateTo)

        Dim orderField As String = If(Not String.IsNullOrWhiteSpace(field1), field1, field2)
        Dim orderClause As String = String.Empty
        If Not String.IsNullOrWhiteSpace(orderField) Then
            orderClause = $" ORDER BY {orderField}"
        End If

        ' For example, rent_time 7 and a rent made 10 days ago give an expected date 3 days ago,
        ' so the days-late column shows 3.
        Dim sql As String =
            "SELECT Rents.customer_id AS [קוד_תלמיד], sname & ' ' & fname AS [שם_התלמיד], Customers.class AS [כיתה], Customers.id AS [ת_ז], Rents.movie_id AS [קוד_כותר], Rents.movie_name AS [כותר], phone AS [טלפון], mobile AS [נייד], Movies.rent_time AS [זמן_השאלה], DateAdd('d', [rent_time], [date_rent]) AS [תאריך_משוער], Rents.date_rent AS [תאריך_השאלה], DateDiff('d', DateAdd('d', [rent_time], [date_rent]), Date()) AS [ימי_איחור] " &
            "FROM Customers INNER JOIN (Rents INNER JOIN Movies ON Rents.movie_id = Movies.movie_id) ON Customers.customer_id = Rents.customer_id " &
            "WHERE " & String.Join(" AND ", conditions) & orderClause

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Print form of LoadLateBooks. It reads every column from Qr1.
    ''' </summary>
    Public Function LoadLateBooksForPrint(field1 As String, search1 As String, field2 As String, search2 As String, dateFrom As Date, dateTo As Date) As DataTable
        ValidateLateBooksField(field1)
        ValidateLateBooksField(field2)

        Dim sortField As String = field1
        ' Queries against Qr1 use a column named fullname in place of the name expression allowed
        ' by validation. The expression is therefore renamed for both the filter and the sort.
        If String.Equals(field1, "Customers.sname & ' ' & Customers.fname", StringComparison.OrdinalIgnoreCase) Then
            sortField = "fullname"
        End If

        ' Only the no-return-date condition is seeded here. The overdue test from LoadLateBooks is
        ' not part of this SQL.
        Dim conditions As New List(Of String) From {"date_return IS NULL"}
        Dim parameters As New List(Of Object)()
        AddLatePrintCondition(conditions, parameters, sortField, search1, dateFrom, dateTo)

        If Not String.Equals(field2, field1, StringComparison.OrdinalIgnoreCase) Then
            ' Applies the same fullname renaming to field2 when it differs from field1.
            AddLatePrintCondition(conditions, parameters, If(String.Equals(field2, "Customers.sname & ' ' & Customers.fname", StringComparison.OrdinalIgnoreCase), "fullname", field2), search2, dateFrom, dateTo)
        End If

        Dim sql As String =
            "SELECT * FROM Qr1 WHERE " & String.Join(" AND ", conditions) &
            $" ORDER BY {sortField}"

        Return LoadTable(sql, parameters)
    End Function

    ''' <summary>
    ''' Builds one Qr1 filter. date_rent takes the date range, and any other field takes a substring
    ''' match that is skipped when the search text is empty.
    ''' </summary>
    Private Sub AddLatePrintCondition(conditions As List(Of String), parameters As List(Of Object), fieldName As String, searchValue As String, dateFrom As Date, dateTo As Date)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        If fieldName = "date_rent" Then
            conditions.Add("date_rent BETWEEN ? AND ?")
            ' Both bounds are taken at midnight, unlike the end-of-day bound in LoadDelayHistory.
            parameters.Add(dateFrom.Date)
            parameters.Add(dateTo.Date)
            Return
        End If

        If String.IsNullOrWhiteSpace(searchValue) Then
            Return
        End If

        ' Wraps the text in % wildcards, so a search for "av" matches any value that contains
        ' "av". Any % or _ the user types also acts as a wildcard.
        conditions.Add($"{fieldName} LIKE ?")
        parameters.Add($"%{searchValue}%")
    End Sub

    ''' <summary>
    ''' Uses the same rules as AddLatePrintCondition, applied to the joined Rents, Customers and
    ''' Movies tables in LoadLateBooks.
    ''' </summary>
    Private Sub AddLateBooksCondition(conditions As List(Of String), parameters As List(Of Object), fieldName As String, searchValue As String, dateFrom As Date, dateTo As Date)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        If fieldName = "date_rent" Then
            conditions.Add("date_rent BETWEEN ? AND ?")
            parameters.Add(dateFrom.Date)
            parameters.Add(dateTo.Date)
            Return
        End If

        If String.IsNullOrWhiteSpace(searchValue) Then
            Return
        End If

        conditions.Add($"{fieldName} LIKE ?")
        parameters.Add($"%{searchValue}%")
    End Sub

    ''' <summary>
    ''' Adds a substring filter only, with no date handling. It is used by the text path of the
    ''' charge history.
    ''' </summary>
    Private Sub AddTextCondition(conditions As List(Of String), parameters As List(Of Object), fieldName As String, searchValue As String)
        If String.IsNullOrWhiteSpace(fieldName) OrElse String.IsNullOrWhiteSpace(searchValue) Then
            Return
        End If

        conditions.Add($"{fieldName} LIKE ?")
        parameters.Add($"%{searchValue}%")
    End Sub

    ''' <summary>
    ''' Builds one rent filter. date_rent and date_return take the inclusive dateFrom..dateTo range
    ''' at midnight, and other fields take a substring match.
    ''' </summary>
    Private Sub AddRentCondition(conditions As List(Of String), parameters As List(Of Object), fieldName As String, searchValue As String, dateFrom As Date, dateTo As Date)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        ' A date field ignores the search text, so an empty search still filters by the date
        ' range.
        If fieldName = "date_rent" OrElse fieldName = "date_return" Then
            conditions.Add($"{fieldName} BETWEEN ? AND ?")
            parameters.Add(dateFrom.Date)
            parameters.Add(dateTo.Date)
            Return
        End If

        If String.IsNullOrWhiteSpace(searchValue) Then
            Return
        End If

        conditions.Add($"{fieldName} LIKE ?")
        parameters.Add($"%{searchValue}%")
    End Sub

    ''' <summary>
    ''' An empty name is allowed and means no filter in that slot. Matching ignores case, and only
    ''' listed entries, including the name concatenation, can reach the SQL text.
    ''' </summary>
    Private Sub ValidateAllRentsField(fieldName As String)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        Dim allowedFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "customer_id",
            "sname & ' ' & fname",
            "class",
            "id",
            "movie_id",
            "movie_name",
            "date_rent",
            "date_return",
            "executed_by",
            "returned_by"
        }

        ' Rejecting here keeps any other text out of the WHERE and ORDER BY clauses that the
        ' callers build.
        If Not allowedFields.Contains(fieldName) Then
            Throw New ArgumentException("שדה החיפוש בכלל ההשאלות אינו חוקי.")
        End If
    End Sub

    ''' <summary>
    ''' The allowed fields for active rents leave out the return-related columns, since every row in
    ''' that report has no return date.
    ''' </summary>
    Private Sub ValidateActiveRentsField(fieldName As String)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        Dim allowedFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "customer_id",
            "sname & ' ' & fname",
            "class",
            "id",
            "movie_id",
            "movie_name",
            "date_rent",
            "executed_by"
        }

        If Not allowedFields.Contains(fieldName) Then
            Throw New ArgumentException("שדה החיפוש בהשאלות הפעילות אינו חוקי.")
        End If
    End Sub

    ''' <summary>
    ''' Most names are table-qualified because the charge query joins three tables, and "class" is
    ''' left unqualified.
    ''' </summary>
    Private Sub ValidateDelayHistoryField(fieldName As String)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        Dim allowedFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "Customers.customer_id",
            "Customers.sname & ' ' & Customers.fname",
            "Customers.id",
            "class",
            "Diley.movie_id",
            "Movies.movie_name",
            "Diley.date_diley",
            "Diley.diley_day"
        }

        If Not allowedFields.Contains(fieldName) Then
            Throw New ArgumentException("שדה החיפוש בהיסטוריית האיחורים אינו חוקי.")
        End If
    End Sub

    ''' <summary>
    ''' The fields for late books mix qualified and unqualified names. The name expression among
    ''' them is renamed to fullname only by LoadLateBooksForPrint.
    ''' </summary>
    Private Sub ValidateLateBooksField(fieldName As String)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        Dim allowedFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "Rents.customer_id",
            "Customers.sname & ' ' & Customers.fname",
            "Class",
            "id",
            "Rents.movie_id",
            "Rents.movie_name",
            "phone",
            "mobile",
            "date_rent"
        }

        If Not allowedFields.Contains(fieldName) Then
            Throw New ArgumentException("שדה החיפוש בכותרים שבאיחור אינו חוקי.")
        End If
    End Sub

    ''' <summary>
    ''' Builds one ranking filter. An empty field or empty search text adds nothing.
    ''' </summary>
    Private Sub AddRankingCondition(conditions As List(Of String), parameters As List(Of Object), fieldName As String, searchValue As String)
        If String.IsNullOrWhiteSpace(fieldName) OrElse String.IsNullOrWhiteSpace(searchValue) Then
            Return
        End If

        If fieldName = "Total" AndAlso IsNumeric(searchValue) Then
            conditions.Add("Total = ?")
            ' Numeric text is compared exactly: "12" becomes 12.0 and matches only rows whose
            ' Total equals 12.
            parameters.Add(CDbl(searchValue))
        Else
            ' Any non-numeric text, including text searched against Total, becomes a substring
            ' LIKE match.
            conditions.Add($"{fieldName} LIKE ?")
            parameters.Add($"%{searchValue}%")
        End If
    End Sub

    ''' <summary>
    ''' Only three ranking fields are accepted, ignoring case, and empty means no filter.
    ''' </summary>
    Private Sub ValidateRankingField(fieldName As String)
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return
        End If

        Dim allowedFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "movie_id",
            "movie_name",
            "Total"
        }

        If Not allowedFields.Contains(fieldName) Then
            Throw New ArgumentException("שדה החיפוש בדירוג ההשאלות אינו חוקי.")
        End If
    End Sub

End Class
