' Reads and writes student records in an OLE DB database: the Customers table, the tables linked
' to it by customer_id (Rents, History, Diley, Orders, Snew), and the PINIQR and Qr1 sources used
' for rent data. Each public method opens its own connection from the stored connection string and
' disposes it before returning, so no connection, reader or transaction outlives a call. Most
' multi-statement writes run inside one transaction that is committed after the last statement; on
' any exception it is rolled back and the exception is rethrown. Table and column names placed
' into SQL text come from fixed lists or are checked against one. Values are passed as positional
' '?' parameters, so the order in which parameters are added must match the order of the
' placeholders.
Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' Holds only the connection string, so one instance can serve any number of calls; every method
''' builds its own connection and commands.
''' </summary>
Public Class StudentRepository
    ''' <summary>
    ''' Set once in the constructor and never changed; every method creates a fresh OleDbConnection
    ''' from it.
    ''' </summary>
    Private ReadOnly _connectionString As String

    ''' <summary>
    ''' Rejects a null, empty or whitespace-only connection string up front, so a missing setting
    ''' fails here and not at the first query.
    ''' </summary>
    Public Sub New(connectionString As String)
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    ''' <summary>
    ''' Returns the student grid with Hebrew display aliases, filtered by one column and sorted
    ''' ascending by that same column. The column is checked first because it is placed into both
    ''' the WHERE and ORDER BY text. The filter text and its parameters come from
    ''' BuildStudentSearchWhereClause.
    ''' </summary>
    Public Function SearchStudents(selectedColumn As String, searchValue As String, searchType As String) As DataTable
        ValidateSearchColumn(selectedColumn)

        ' Filled by BuildStudentSearchWhereClause; it stays empty when the search value is empty,
        ' and then no parameters are attached.
        Dim parameters As New List(Of OleDbParameter)()
        Dim whereClause = BuildStudentSearchWhereClause(selectedColumn, searchValue, searchType, parameters)

        ' The ORDER BY uses the raw column name, not the alias. This works only because
        ' ValidateSearchColumn has already limited it to known Customers columns.
        Dim query = "SELECT customer_id AS [קוד_תלמיד], sname AS [שם_משפחה], fname AS [שם_פרטי], id AS [ת_ז], Class AS [כיתה], town AS [ישוב], " &
                    "email AS [מייל], phone AS [טלפון], mobile AS [נייד], number_of_movies AS [הגבלה], nizol AS [ניצול], end_date AS [תאריך_סיום], " &
                    "date_in AS [תאריך_הצטרפות], pay AS [תשלום], [memo] AS [הערות] " &
                    $"FROM Customers {whereClause} " &
                    $"ORDER BY [{selectedColumn}] ASC"

        Dim result As New DataTable()

        ' The connection is opened explicitly here; Fill would also open and close it on its own,
        ' as the report methods below rely on.
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(query, connection)
                If parameters.Count > 0 Then
                    command.Parameters.AddRange(parameters.ToArray())
                End If

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Uses the same filter and sort as SearchStudents but selects every Customers column under its
    ''' stored name, for report binding.
    ''' </summary>
    Public Function GetStudentsForReport(selectedColumn As String, searchValue As String, searchType As String) As DataTable
        ValidateSearchColumn(selectedColumn)

        Dim parameters As New List(Of OleDbParameter)()
        Dim whereClause = BuildStudentSearchWhereClause(selectedColumn, searchValue, searchType, parameters)

        ' selectedColumn has been validated above, which is what allows it to go straight into the
        ' bracketed ORDER BY.
        Dim query = $"SELECT * FROM Customers {whereClause} " &
                    $"ORDER BY [{selectedColumn}] ASC"

        Dim result As New DataTable()

        ' The connection is never opened here; OleDbDataAdapter.Fill opens a closed connection
        ' itself and closes it again when it finishes.
        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand(query, connection)
                If parameters.Count > 0 Then
                    command.Parameters.AddRange(parameters.ToArray())
                End If

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Loads every PINIQR row for one student, ordered by the rent date of the joined Rents data.
    ''' </summary>
    Public Function GetRentHistoryForReport(studentId As Integer) As DataTable
        Return LoadStudentReportTable("SELECT * FROM PINIQR WHERE customer_id = ? ORDER BY Rents.date_rent", studentId)
    End Function

    ''' <summary>
    ''' Loads only the Qr1 rows whose date_return is still NULL, meaning books not yet returned, for
    ''' one student.
    ''' </summary>
    Public Function GetDelayedBooksForReport(studentId As Integer) As DataTable
        Return LoadStudentReportTable("SELECT * FROM Qr1 WHERE customer_id = ? AND date_return IS NULL ORDER BY Rents.date_rent", studentId)
    End Function

    ''' <summary>
    ''' Shared by the two report loaders. The SQL must contain exactly one '?' placeholder, which
    ''' receives the student id as an Integer parameter.
    ''' </summary>
    Private Function LoadStudentReportTable(sql As String, studentId As Integer) As DataTable
        Dim result As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand(sql, connection)
                command.Parameters.Add("?", OleDbType.Integer).Value = studentId

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Builds the WHERE text and appends its single parameter to the caller's list. The search type
    ''' picks the match style: the exact-search label gives equality, the extended-search label
    ''' gives a contains match (%value%), and any other value gives a starts-with match (value%).
    ''' For example, searchValue "12" on nizol with the extended label gives "WHERE CStr([nizol])
    ''' LIKE ?" with parameter "%12%".
    ''' </summary>
    Private Function BuildStudentSearchWhereClause(selectedColumn As String, searchValue As String, searchType As String, parameters As List(Of OleDbParameter)) As String
        Dim normalizedColumn = selectedColumn.ToLower()
        Dim isNumericColumn = normalizedColumn = "customer_id" OrElse normalizedColumn = "number_of_movies" OrElse normalizedColumn = "nizol"
        Dim isDateColumn = normalizedColumn = "end_date" OrElse normalizedColumn = "date_in"
        Dim isExactSearch = searchType = "חיפוש שווה"
        Dim isLooseSearch = searchType = "חיפוש מורחב"

        ' An empty or null value means no filter: the caller's query then returns every student
        ' and no parameter is added.
        If String.IsNullOrEmpty(searchValue) Then
            Return String.Empty
        End If

        ' The case-insensitive match on the lowercased name lets "Customer_ID" be treated as
        ' numeric, just like "customer_id".
        If isNumericColumn Then
            ' All() is true for an empty string, but empty input has already returned above, so at
            ' least one digit is present here. Signs, spaces and decimal points are rejected.
            If Not searchValue.All(Function(character) Char.IsDigit(character)) Then
                Throw New ArgumentException("נדרש ערך מספרי חוקי.")
            End If

            ' Exact numeric matching converts to Int64. A digit string too long for Int64 throws
            ' an OverflowException from Convert.
            If isExactSearch Then
                parameters.Add(New OleDbParameter("?", Convert.ToInt64(searchValue)))
                Return $"WHERE [{selectedColumn}] = ?"
            End If

            ' Non-exact numeric searches turn the column into text with CStr, so LIKE can do a
            ' prefix or contains match on the digits.
            parameters.Add(New OleDbParameter("?", If(isLooseSearch, $"%{searchValue}%", $"{searchValue}%")))
            Return $"WHERE CStr([{selectedColumn}]) LIKE ?"
        End If

        ' Date columns are compared as text in dd/MM/yyyy form. The search value must therefore be
        ' typed in that day/month/four-digit-year layout to match.
        If isDateColumn Then
            If isExactSearch Then
                parameters.Add(New OleDbParameter("?", searchValue))
                ' Exact date search compares the formatted text with the whole value, so a partial
                ' date only matches through the LIKE branch below.
                Return $"WHERE FORMAT([{selectedColumn}], " & "'dd/MM/yyyy') = ?"
            End If

            parameters.Add(New OleDbParameter("?", If(isLooseSearch, $"%{searchValue}%", $"{searchValue}%")))
            Return $"WHERE FORMAT([{selectedColumn}], " & "'dd/MM/yyyy') LIKE ?"
        End If

        ' Text columns get one parameter: the raw value for an exact search, otherwise the value
        ' wrapped with the same wildcards as the other branches.
        parameters.Add(New OleDbParameter("?", If(isExactSearch, searchValue, If(isLooseSearch, $"%{searchValue}%", $"{searchValue}%"))))
        If isExactSearch Then
            Return $"WHERE [{selectedColumn}] = ?"
        End If

        Return $"WHERE [{selectedColumn}] LIKE ?"
    End Function

    ''' <summary>
    ''' Powers a quick student picker. Mode 0 matches "last first" full names, mode 1 the student
    ''' code, and mode 2 the identity number. Every mode is a contains match on the trimmed input,
    ''' and any other mode throws.
    ''' </summary>
    Public Function SearchStudentPicker(searchMode As Integer, searchValue As String) As DataTable
        Dim searchField As String
        Dim orderField As String

        ' Only these three fixed fragments ever reach the SQL text, so searchMode never injects
        ' anything into the query.
        Select Case searchMode
            Case 0
                searchField = "sname & ' ' & fname LIKE ?"
                orderField = "sname"
            Case 1
                searchField = "customer_id LIKE ?"
                orderField = "customer_id"
            Case 2
                searchField = "[id] LIKE ?"
                orderField = "[id]"
            Case Else
                Throw New ArgumentOutOfRangeException(NameOf(searchMode))
        End Select

        Dim query = "SELECT customer_id AS [קוד_תלמיד], sname & ' ' & fname AS [שם_התלמיד], class AS [כיתה], [id] AS [ת_ז] " &
                    $"FROM Customers WHERE {searchField} " &
                    $"ORDER BY {orderField}"

        Dim result As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand(query, connection)
                ' A null value becomes "%%", which matches every row where the searched expression
                ' is not NULL.
                command.Parameters.AddWithValue("?", "%" & If(searchValue, String.Empty).Trim() & "%")

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Returns true when PINIQR has at least one row for the code; the code is passed as a string
    ''' parameter.
    ''' </summary>
    Public Function HasRentHistory(studentId As String) As Boolean
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("SELECT COUNT(*) FROM PINIQR WHERE customer_id = ?", connection)
                command.Parameters.AddWithValue("?", studentId)
                Return Convert.ToInt32(command.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns true when Qr1 has at least one row for the student with no return date, meaning at
    ''' least one book is still out.
    ''' </summary>
    Public Function HasDelayedBooks(studentId As String) As Boolean
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("SELECT COUNT(*) FROM Qr1 WHERE customer_id = ? AND date_return IS NULL", connection)
                command.Parameters.AddWithValue("?", studentId)
                Return Convert.ToInt32(command.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the student's unreturned rows from PINIQR, ordered by rent date. Fill puts them in a
    ''' single table inside the DataSet.
    ''' </summary>
    Public Function GetActiveRents(studentId As String) As DataSet
        Dim result As New DataSet()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand("SELECT * FROM PINIQR WHERE customer_id = ? AND date_return IS NULL ORDER BY Rents.date_rent", connection)
                command.Parameters.AddWithValue("?", studentId)

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Loads all Qr1 rows for one student, with no date_return filter, unlike the delayed-books
    ''' report.
    ''' </summary>
    Public Function GetLetterData(studentId As Integer) As DataTable
        Dim result As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand("SELECT * FROM Qr1 WHERE customer_id = ?", connection)
                command.Parameters.AddWithValue("?", studentId)

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Maps one Customers row to StudentDetails. Returns Nothing when the code is not found.
    ''' Nullable text columns become empty strings, because DBNull.ToString() returns an empty
    ''' string.
    ''' </summary>
    Public Function GetById(studentId As Integer) As StudentDetails
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("SELECT * FROM Customers WHERE customer_id = ?", connection)
                command.Parameters.AddWithValue("?", studentId)

                Using reader As OleDbDataReader = command.ExecuteReader()
                    If Not reader.Read() Then
                        Return Nothing
                    End If

                    ' Both dates are converted with Convert.ToDateTime below, which cannot take
                    ' DBNull, so a row missing either date is reported as a DataException instead.
                    If IsDBNull(reader("date_in")) OrElse IsDBNull(reader("end_date")) Then
                        Throw New DataException("לתלמיד חסר תאריך הצטרפות או תאריך סיום.")
                    End If

                    ' Numeric columns such as number_of_movies and nizol are read back as text.
                    ' Only customer_id is converted to Integer.
                    Return New StudentDetails With {
                        .StudentId = Convert.ToInt32(reader("customer_id")),
                        .FirstName = reader("fname").ToString(),
                        .LastName = reader("sname").ToString(),
                        .IdentityNumber = reader("id").ToString(),
                        .Street = reader("street").ToString(),
                        .Town = reader("town").ToString(),
                        .Email = reader("email").ToString(),
                        .Phone = reader("phone").ToString(),
                        .Mobile = reader("mobile").ToString(),
                        .DateIn = Convert.ToDateTime(reader("date_in")),
                        .EndDate = Convert.ToDateTime(reader("end_date")),
                        .NumberOfMovies = reader("number_of_movies").ToString(),
                        .Status = reader("status").ToString(),
                        .Utilized = reader("nizol").ToString(),
                        .ClassName = reader("class").ToString(),
                        .Payment = reader("pay").ToString(),
                        .Memo = reader("memo").ToString()
                    }
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Blank or whitespace input returns False without touching the database. Otherwise the trimmed
    ''' code is counted in Customers.
    ''' </summary>
    Public Function ExistsById(studentId As String) As Boolean
        If String.IsNullOrWhiteSpace(studentId) Then
            Return False
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("SELECT COUNT(*) FROM Customers WHERE customer_id = ?", connection)
                command.Parameters.AddWithValue("?", studentId.Trim())
                Return Convert.ToInt32(command.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Inserts one student and returns true when a row was written. Every string property except
    ''' Payment is trimmed, so each must be non-null or Trim throws a NullReferenceException. A null
    ''' Payment is stored as an empty string.
    ''' </summary>
    Public Function Add(student As StudentDetails) As Boolean
        If student Is Nothing Then
            Throw New ArgumentNullException(NameOf(student))
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("INSERT INTO Customers (customer_id, fname, sname, id, street, town, email, phone, mobile, date_in, " &
                                              "number_of_movies, status, nizol, class, [memo], pay, end_date) " &
                                              "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", connection)
                ' The seventeen parameters follow the column list in the INSERT text one-for-one;
                ' adding, removing or reordering a column means changing both together.
                command.Parameters.Add("?", OleDbType.Integer).Value = student.StudentId
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.FirstName.Trim()
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.LastName.Trim()
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.IdentityNumber.Trim()
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.Street.Trim()
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.Town.Trim()
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.Email.Trim()
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.Phone.Trim()
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.Mobile.Trim()
                command.Parameters.Add("?", OleDbType.Date).Value = student.DateIn
                command.Parameters.Add("?", OleDbType.Integer).Value = student.NumberOfMovies
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.Status.Trim()
                command.Parameters.Add("?", OleDbType.Integer).Value = student.Utilized
                command.Parameters.Add("?", OleDbType.VarChar).Value = student.ClassName.Trim()
                command.Parameters.Add("?", OleDbType.LongVarChar).Value = student.Memo.Trim()
                ' Payment alone is null-tolerant here, matching how Update treats it.
                command.Parameters.Add("?", OleDbType.VarChar).Value = If(student.Payment, String.Empty).Trim()
                command.Parameters.Add("?", OleDbType.Date).Value = student.EndDate

                Return command.ExecuteNonQuery() > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Overwrites every editable column of the row whose customer_id equals StudentId. Returns
    ''' false when no row has that code. The student code itself is not changed here; ChangeId does
    ''' that.
    ''' </summary>
    Public Function Update(student As StudentDetails) As Boolean
        If student Is Nothing Then
            Throw New ArgumentNullException(NameOf(student))
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("UPDATE Customers SET fname = ?, sname = ?, [id] = ?, street = ?, town = ?, email = ?, " &
                                              "phone = ?, mobile = ?, [date_in] = ?, number_of_movies = ?, status = ?, nizol = ?, " &
                                              "[class] = ?, [memo] = ?, pay = ?, end_date = ? WHERE Customer_id = ?", connection)
                ' Parameters are positional: these sixteen follow the SET list in order, and the
                ' last one feeds the WHERE clause.
                command.Parameters.AddWithValue("?", student.FirstName.Trim())
                command.Parameters.AddWithValue("?", student.LastName.Trim())
                command.Parameters.AddWithValue("?", student.IdentityNumber.Trim())
                command.Parameters.AddWithValue("?", student.Street.Trim())
                command.Parameters.AddWithValue("?", student.Town.Trim())
                command.Parameters.AddWithValue("?", student.Email.Trim())
                command.Parameters.AddWithValue("?", student.Phone.Trim())
                command.Parameters.AddWithValue("?", student.Mobile.Trim())
                command.Parameters.AddWithValue("?", student.DateIn)
                command.Parameters.AddWithValue("?", student.NumberOfMovies.Trim())
                command.Parameters.AddWithValue("?", student.Status.Trim())
                command.Parameters.AddWithValue("?", student.Utilized.Trim())
                command.Parameters.AddWithValue("?", student.ClassName.Trim())
                command.Parameters.AddWithValue("?", student.Memo.Trim())
                command.Parameters.AddWithValue("?", If(student.Payment, String.Empty).Trim())
                command.Parameters.AddWithValue("?", student.EndDate)
                ' Added last because the WHERE placeholder comes after all SET placeholders in the
                ' SQL text.
                command.Parameters.AddWithValue("?", student.StudentId)

                Return command.ExecuteNonQuery() > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Applies the same set of changes to many students in one transaction and returns the total
    ''' number of rows updated. Text fields left null or empty in the changes are not touched, so
    ''' this method cannot clear a column. When no field is set, it returns 0 before opening a
    ''' connection.
    ''' </summary>
    Public Function UpdateMany(studentIds As IEnumerable(Of Integer), changes As StudentBulkUpdate) As Integer
        If studentIds Is Nothing Then
            Throw New ArgumentNullException(NameOf(studentIds))
        End If

        If changes Is Nothing Then
            Throw New ArgumentNullException(NameOf(changes))
        End If

        Dim fields As New List(Of String)()
        Dim values As New List(Of Object)()

        ' Each call appends a "[column] = ?" fragment and its value at the same position, keeping
        ' the fields and values lists aligned for positional binding.
        AddBulkTextField(fields, values, "street", changes.Street)
        AddBulkTextField(fields, values, "town", changes.Town)
        AddBulkTextField(fields, values, "number_of_movies", changes.NumberOfMovies)
        AddBulkTextField(fields, values, "class", changes.ClassName)
        AddBulkTextField(fields, values, "pay", changes.Payment)
        AddBulkTextField(fields, values, "memo", changes.Memo)

        ' EndDate is set only when it has a value; the Date itself is passed, not text.
        If changes.EndDate.HasValue Then
            fields.Add("end_date = ?")
            values.Add(changes.EndDate.Value)
        End If

        ' Without this check the SET list would be empty and the UPDATE text invalid.
        If fields.Count = 0 Then
            Return 0
        End If

        ' Duplicate ids are removed so each student is updated once and counted once. An empty id
        ' list runs no statements and returns 0 after an empty commit.
        Dim uniqueIds = studentIds.Distinct().ToList()
        Dim connectionString = "UPDATE Customers SET " & String.Join(", ", fields) & " " &
                               "WHERE customer_id = ?"
        Dim updatedRows As Integer = 0

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            ' One command per student is created on the transaction; if any ExecuteNonQuery fails,
            ' all earlier updates in the loop are rolled back.
            Using transaction = connection.BeginTransaction()
                Try
                    For Each studentId In uniqueIds
                        Using command As New OleDbCommand(connectionString, connection, transaction)
                            For Each value In values
                                command.Parameters.AddWithValue("?", value)
                            Next

                            command.Parameters.AddWithValue("?", studentId)
                            updatedRows += command.ExecuteNonQuery()
                        End Using
                    Next

                    transaction.Commit()
                Catch
                    ' Rethrowing after rollback lets the caller see the original failure while the
                    ' database stays unchanged.
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using

        Return updatedRows
    End Function

    ''' <summary>
    ''' Skips null or empty values. The field name is always one of the fixed literals passed by
    ''' UpdateMany.
    ''' </summary>
    Private Sub AddBulkTextField(fields As List(Of String), values As List(Of Object), fieldName As String, value As String)
        If String.IsNullOrEmpty(value) Then
            Return
        End If

        fields.Add($"[{fieldName}] = ?")
        values.Add(value)
    End Sub

    ''' <summary>
    ''' Finds the lowest free integer code at or above startNumber. Codes containing "-" are
    ''' excluded and non-numeric ones are skipped. Example: codes 1, 2, 3, 5 with start 1 walk
    ''' nextId from 1 up to 4, then 5 &gt; 4 returns 4. With no codes at or above the start, it
    ''' returns startNumber unchanged, or the value just past the last consecutive code.
    ''' </summary>
    Public Function GetNextAvailableId(startNumber As Integer) As Integer
        Dim ids As New List(Of Integer)()

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            ' Each value is read as text and parsed, so only codes that parse as Integer take part
            ' in the gap search.
            Using command As New OleDbCommand("SELECT customer_id FROM Customers WHERE customer_id NOT LIKE '%-%'", connection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim column = reader(0).ToString()
                        Dim numericValue = column.Replace("-", "")
                        Dim id As Integer

                        If Integer.TryParse(numericValue, id) Then
                            ids.Add(id)
                        End If
                    End While
                End Using
            End Using
        End Using

        ' Sorting is required: the walk below assumes ascending order to detect the first gap.
        ids.Sort()

        ' Codes below nextId, including duplicates of a code already passed, are skipped. An equal
        ' code moves nextId up by one, and a larger code means nextId is free.
        Dim nextId = startNumber
        For Each id In ids
            If id < nextId Then
                Continue For
            End If

            If id > nextId Then
                Return nextId
            End If

            nextId += 1
        Next

        Return nextId
    End Function

    ''' <summary>
    ''' Moves one student from oldStudentId to newStudentId in every listed table inside one
    ''' transaction. It returns True on success and throws otherwise, so it never returns False.
    ''' </summary>
    Public Function ChangeId(oldStudentId As Integer, newStudentId As Integer) As Boolean
        ' Customers is listed first, so a missing student aborts before any related table is
        ' touched.
        Dim tables = {"Customers", "History", "Diley", "Orders", "Rents", "Snew"}

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    For Each tableName In tables
                        Dim query = $"UPDATE [{tableName}] SET " &
                                    "customer_id = ? WHERE customer_id = ?"

                        Using command As New OleDbCommand(query, connection, transaction)
                            command.Parameters.Add("?", OleDbType.Integer).Value = newStudentId
                            command.Parameters.Add("?", OleDbType.Integer).Value = oldStudentId

                            Dim affectedRows = command.ExecuteNonQuery()

                            ' Exactly one Customers row must change. Zero means the old code does
                            ' not exist, and the throw rolls back the whole transaction.
                            If tableName = "Customers" AndAlso affectedRows <> 1 Then
                                Throw New InvalidOperationException("התלמיד המבוקש לא נמצא במסד הנתונים.")
                            End If
                        End Using
                    Next

                    transaction.Commit()
                    Return True
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the distinct non-null values of class or town, used for autocomplete lists. Any
    ''' other field name, compared case-insensitively, is rejected before it can reach the SQL text.
    ''' </summary>
    Public Function GetAutocompleteValues(fieldName As String) As List(Of String)
        Dim allowedFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "class",
            "town"
        }

        ' The check matters because fieldName is placed inside brackets in the query, where a
        ' parameter cannot be used.
        If Not allowedFields.Contains(fieldName) Then
            Throw New ArgumentException("שדה ההשלמה האוטומטית אינו חוקי.", NameOf(fieldName))
        End If

        Dim values As New List(Of String)()
        Dim query = $"SELECT DISTINCT [{fieldName}] " &
                    "FROM Customers " &
                    $"WHERE [{fieldName}] IS NOT NULL"

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(query, connection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    While reader.Read()
                        values.Add(reader(0).ToString())
                    End While
                End Using
            End Using
        End Using

        Return values
    End Function

    ''' <summary>
    ''' Previews MovePhoneNumbers on one connection without changing data. The normalization count
    ''' is taken on the current mobile values, whereas MovePhoneNumbers computes normalizations
    ''' after the transfers have been applied.
    ''' </summary>
    Public Function GetPhoneTransferCounts(onlyEmptyMobile As Boolean) As PhoneTransferCounts
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Return New PhoneTransferCounts With {
                .TransferCount = GetPhoneTransfers(connection, onlyEmptyMobile).Count,
                .NormalizationCount = GetMobileNormalizations(connection).Count
            }
        End Using
    End Function

    ''' <summary>
    ''' In one transaction, moves normalizable phone numbers into the mobile column and clears
    ''' phone, then rewrites remaining mobile values into normalized form. Only the transfer updates
    ''' are counted in the return value; normalization updates are not.
    ''' </summary>
    Public Function MovePhoneNumbers(onlyEmptyMobile As Boolean) As Integer
        Dim updatedRows As Integer = 0

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    ' The lists are read on the same transaction, so the second read sees the
                    ' transfers already made in this pass.
                    Dim transfers = GetPhoneTransfers(connection, onlyEmptyMobile, transaction)

                    ' One prepared command is reused; only the two parameter values change per
                    ' row, in the same order as the placeholders.
                    Using transferCommand As New OleDbCommand("UPDATE Customers SET [mobile] = ?, [phone] = '' WHERE customer_id = ?", connection, transaction)
                        transferCommand.Parameters.Add("?", OleDbType.VarChar, 50)
                        transferCommand.Parameters.Add("?", OleDbType.Integer)

                        For Each transfer In transfers
                            transferCommand.Parameters(0).Value = transfer.Phone
                            transferCommand.Parameters(1).Value = transfer.StudentId
                            updatedRows += transferCommand.ExecuteNonQuery()
                        Next
                    End Using

                    ' Runs after the transfers so that mobile values written above are included in
                    ' the normalization scan.
                    Dim normalizations = GetMobileNormalizations(connection, transaction)

                    Using normalizeCommand As New OleDbCommand("UPDATE Customers SET [mobile] = ? WHERE customer_id = ?", connection, transaction)
                        normalizeCommand.Parameters.Add("?", OleDbType.VarChar, 50)
                        normalizeCommand.Parameters.Add("?", OleDbType.Integer)

                        For Each normalization In normalizations
                            normalizeCommand.Parameters(0).Value = normalization.Phone
                            normalizeCommand.Parameters(1).Value = normalization.StudentId
                            normalizeCommand.ExecuteNonQuery()
                        Next
                    End Using

                    ' Commit happens only after both passes succeed; a failure in either pass
                    ' undoes both.
                    transaction.Commit()
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using

        Return updatedRows
    End Function

    ''' <summary>
    ''' Pairs a student code with a normalized number. It carries both transfer and normalization
    ''' candidates between the read and update steps.
    ''' </summary>
    Private Class PhoneTransfer
        Public Property StudentId As Integer
        Public Property Phone As String
    End Class

    ''' <summary>
    ''' Collects students whose phone value normalizes to a non-empty mobile number. When
    ''' onlyEmptyMobile is true, students who already have a non-blank mobile are left out. The
    ''' optional transaction must be passed whenever the connection has one open, so the read joins
    ''' it.
    ''' </summary>
    Private Function GetPhoneTransfers(connection As OleDbConnection, onlyEmptyMobile As Boolean, Optional transaction As OleDbTransaction = Nothing) As List(Of PhoneTransfer)
        Dim transfers As New List(Of PhoneTransfer)()

        Using command As New OleDbCommand("SELECT customer_id, [phone], [mobile] FROM Customers WHERE [phone] IS NOT NULL", connection)
            command.Transaction = transaction

            Using reader As OleDbDataReader = command.ExecuteReader()
                While reader.Read()
                    Dim phone = reader("phone").ToString().Trim()
                    ' A NULL mobile is treated like an empty one, so it never blocks a transfer
                    ' when onlyEmptyMobile is set.
                    Dim mobile = If(reader("mobile") Is DBNull.Value, String.Empty, reader("mobile").ToString().Trim())
                    Dim normalizedPhone = NormalizeMobilePhone(phone)

                    ' An empty result from the normalizer means the phone is not usable as a
                    ' mobile number, and the row is skipped.
                    If normalizedPhone = String.Empty Then
                        Continue While
                    End If

                    ' With onlyEmptyMobile false, existing mobile numbers are replaced by the
                    ' transferred phone.
                    If onlyEmptyMobile AndAlso Not String.IsNullOrWhiteSpace(mobile) Then
                        Continue While
                    End If

                    transfers.Add(New PhoneTransfer With {
                        .StudentId = Convert.ToInt32(reader("customer_id")),
                        .Phone = normalizedPhone
                    })
                End While
            End Using
        End Using

        Return transfers
    End Function

    ''' <summary>
    ''' Collects mobile values that normalize to something different from what is stored. Values
    ''' already normalized, or ones the normalizer rejects, are skipped.
    ''' </summary>
    Private Function GetMobileNormalizations(connection As OleDbConnection, Optional transaction As OleDbTransaction = Nothing) As List(Of PhoneTransfer)
        Dim normalizations As New List(Of PhoneTransfer)()

        Using command As New OleDbCommand("SELECT customer_id, [mobile] FROM Customers WHERE [mobile] IS NOT NULL", connection)
            command.Transaction = transaction

            Using reader As OleDbDataReader = command.ExecuteReader()
                While reader.Read()
                    Dim mobile = reader("mobile").ToString()
                    Dim normalizedMobile = NormalizeMobilePhone(mobile)

                    ' The raw stored value, untrimmed, is compared ordinally, so surrounding
                    ' spaces alone make a row a candidate for rewriting.
                    If normalizedMobile = String.Empty OrElse String.Equals(mobile, normalizedMobile, StringComparison.Ordinal) Then
                        Continue While
                    End If

                    normalizations.Add(New PhoneTransfer With {
                        .StudentId = Convert.ToInt32(reader("customer_id")),
                        .Phone = normalizedMobile
                    })
                End While
            End Using
        End Using

        Return normalizations
    End Function

    ''' <summary>
    ''' Delegates to PhoneNumberService so that transfers and normalizations share one rule.
    ''' </summary>
    Private Function NormalizeMobilePhone(phone As String) As String
        Return PhoneNumberService.NormalizeMobilePhone(phone)
    End Function

    ''' <summary>
    ''' Inserts imported students in one transaction, either with their own codes or with new ones
    ''' counting up from MAX(customer_id)+1. All rows are validated before the connection opens. Any
    ''' failure, including an existing code, rolls back every row.
    ''' </summary>
    Public Function ImportStudents(items As IEnumerable(Of StudentImportItem), generateIds As Boolean) As ImportResult
        If items Is Nothing Then
            Throw New ArgumentNullException(NameOf(items))
        End If

        Dim itemList = items.ToList()
        If itemList.Count = 0 Then
            Throw New InvalidOperationException("לא נמצאו שורות תקינות לייבוא.")
        End If

        ' Validation happens before any database work, so bad or duplicate rows in the file stop
        ' the import without opening a connection.
        ValidateStudentImportItems(itemList, generateIds)

        Dim importedCount As Integer = 0

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    ' Read inside the transaction so the starting code reflects the table as this
                    ' import sees it. Example: with a current maximum of 40, three rows get 41, 42
                    ' and 43.
                    Dim nextStudentId = 0
                    If generateIds Then
                        nextStudentId = GetNextImportStudentId(connection, transaction)
                    End If

                    For Each item In itemList
                        ' With generateIds false, StudentId.Value is safe here because validation
                        ' has already rejected rows without a code.
                        Dim studentId = If(generateIds, nextStudentId, item.StudentId.Value)

                        If generateIds Then
                            nextStudentId += 1
                        ElseIf StudentIdExists(connection, transaction, studentId) Then
                            Throw New InvalidOperationException("קוד התלמיד כבר קיים במערכת: " & studentId.ToString())
                        End If

                        Using command As New OleDbCommand("INSERT INTO Customers (customer_id, fname, sname, id, class, street, town, phone, mobile, email, [memo], date_in, " &
                                                          "number_of_movies, status, nizol, pay, end_date) " &
                                                          "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", connection, transaction)
                            command.Parameters.AddWithValue("?", studentId)
                            command.Parameters.AddWithValue("?", item.FirstName)
                            command.Parameters.AddWithValue("?", item.LastName)
                            command.Parameters.AddWithValue("?", item.IdentityNumber)
                            command.Parameters.AddWithValue("?", item.ClassName)
                            command.Parameters.AddWithValue("?", item.Street)
                            command.Parameters.AddWithValue("?", item.Town)
                            command.Parameters.AddWithValue("?", item.Phone)
                            command.Parameters.AddWithValue("?", item.Mobile)
                            command.Parameters.AddWithValue("?", item.Email)
                            command.Parameters.AddWithValue("?", item.Memo)
                            ' New students get fixed defaults: joined today, a limit of 3, the
                            ' new-subscription status text, zero utilized, pay "0.00", and an end
                            ' date 365 days from today.
                            command.Parameters.Add("?", OleDbType.Date).Value = Date.Today
                            command.Parameters.AddWithValue("?", 3)
                            command.Parameters.AddWithValue("?", "מנוי חדש")
                            command.Parameters.AddWithValue("?", 0)
                            command.Parameters.AddWithValue("?", "0.00")
                            command.Parameters.Add("?", OleDbType.Date).Value = Date.Today.AddDays(365)

                            command.ExecuteNonQuery()
                        End Using

                        importedCount += 1
                    Next

                    transaction.Commit()
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using

        Return New ImportResult With {
            .ImportedCount = importedCount
        }
    End Function

    ''' <summary>
    ''' Requires a non-null item with first name, last name and identity number on every row,
    ''' reporting the source row number. Only when codes are not generated does it also require a
    ''' code and reject a code seen earlier in the file.
    ''' </summary>
    Private Sub ValidateStudentImportItems(items As IEnumerable(Of StudentImportItem), generateIds As Boolean)
        Dim usedStudentIds As New HashSet(Of Integer)()

        For Each item In items
            If item Is Nothing Then
                Throw New InvalidOperationException("נמצא פריט ייבוא לא תקין.")
            End If

            If String.IsNullOrWhiteSpace(item.FirstName) Then
                Throw New InvalidOperationException("השם הפרטי חסר בשורה " & item.SourceRowNumber.ToString() & ".")
            End If

            If String.IsNullOrWhiteSpace(item.LastName) Then
                Throw New InvalidOperationException("שם המשפחה חסר בשורה " & item.SourceRowNumber.ToString() & ".")
            End If

            If String.IsNullOrWhiteSpace(item.IdentityNumber) Then
                Throw New InvalidOperationException("תעודת הזהות חסרה בשורה " & item.SourceRowNumber.ToString() & ".")
            End If

            ' Generated codes make the file's own code column irrelevant, so both checks below are
            ' skipped.
            If generateIds Then
                Continue For
            End If

            If Not item.StudentId.HasValue Then
                Throw New InvalidOperationException("קוד התלמיד חסר בשורה " & item.SourceRowNumber.ToString() & ".")
            End If

            ' HashSet.Add returns false for a code already seen, which marks the second occurrence
            ' as the duplicate row.
            If Not usedStudentIds.Add(item.StudentId.Value) Then
                Throw New InvalidOperationException("קוד תלמיד כפול נמצא בקובץ: " & item.StudentId.Value.ToString() & ", שורה " & item.SourceRowNumber.ToString() & ".")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns MAX(customer_id)+1, or 1 when the table is empty and MAX yields NULL.
    ''' </summary>
    Private Function GetNextImportStudentId(connection As OleDbConnection, transaction As OleDbTransaction) As Integer
        Using command As New OleDbCommand("SELECT MAX(customer_id) FROM Customers", connection, transaction)
            Dim maxId = command.ExecuteScalar()

            ' ExecuteScalar returns DBNull for MAX over an empty table; Nothing is checked as
            ' well.
            If maxId Is Nothing OrElse maxId Is DBNull.Value Then
                Return 1
            End If

            Return Convert.ToInt32(maxId) + 1
        End Using
    End Function

    ''' <summary>
    ''' Counts Customers rows with the code inside the import transaction, so rows inserted earlier
    ''' in the same import are also seen.
    ''' </summary>
    Private Function StudentIdExists(connection As OleDbConnection, transaction As OleDbTransaction, studentId As Integer) As Boolean
        Using command As New OleDbCommand("SELECT COUNT(*) FROM Customers WHERE customer_id = ?", connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId
            Return Convert.ToInt32(command.ExecuteScalar()) > 0
        End Using
    End Function

    ''' <summary>
    ''' Deletes each distinct student and their related data in one transaction. progress is called
    ''' after each student with (done, total). The return value is the number of distinct ids; a
    ''' missing student throws and undoes the whole batch.
    ''' </summary>
    Public Function DeleteStudents(studentIds As IEnumerable(Of Integer), Optional progress As Action(Of Integer, Integer) = Nothing) As Integer
        Dim uniqueIds = ValidateStudentIds(studentIds)
        Dim deletedCount As Integer

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    For Each studentId In uniqueIds
                        ' DeleteStudentData throws when the Customers row is absent, which sends
                        ' control to the rollback below.
                        DeleteStudentData(connection, transaction, studentId)
                        deletedCount += 1
                        ' uniqueIds.Count is the total because duplicates were removed by
                        ' ValidateStudentIds.
                        If progress IsNot Nothing Then progress.Invoke(deletedCount, uniqueIds.Count)
                    Next

                    transaction.Commit()
                Catch
                    ' A failing rollback is swallowed so that the bare Throw below rethrows the
                    ' original exception, not the rollback error.
                    Try
                        transaction.Rollback()
                    Catch
                    End Try

                    Throw
                End Try
            End Using
        End Using

        ' Counting uniqueIds is correct here because reaching this line means every id was
        ' deleted.
        Return uniqueIds.Count
    End Function

    ''' <summary>
    ''' Clears the returned-rent history of each distinct student in one transaction, reporting
    ''' progress per student. The students themselves stay in Customers.
    ''' </summary>
    Public Function DeleteStudentHistories(studentIds As IEnumerable(Of Integer), Optional progress As Action(Of Integer, Integer) = Nothing) As Integer
        Dim uniqueIds = ValidateStudentIds(studentIds)
        Dim deletedCount As Integer

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    For Each studentId In uniqueIds
                        DeleteStudentHistoryData(connection, transaction, studentId)
                        deletedCount += 1
                        If progress IsNot Nothing Then progress.Invoke(deletedCount, uniqueIds.Count)
                    Next

                    transaction.Commit()
                Catch
                    Try
                        transaction.Rollback()
                    Catch
                    End Try

                    Throw
                End Try
            End Using
        End Using

        Return uniqueIds.Count
    End Function

    ''' <summary>
    ''' Renumbers every student code to 1..n in ascending order of the old code, across Customers
    ''' and all related tables, in one transaction. A temporary MapCustomerIds table holds old→new
    ''' pairs. Example: codes 4, 9 and 12 become 1, 2 and 3 everywhere.
    ''' </summary>
    Public Sub RenumberStudentIds(Optional progress As Action(Of Integer, Integer) = Nothing)
        Dim tables = {"Customers", "Diley", "History", "Orders", "Rents", "Snew"}
        Dim completedSteps As Integer

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    ' Drops any leftover mapping table from an earlier run; the error when it does
                    ' not exist is ignored.
                    Try
                        Using command As New OleDbCommand("DROP TABLE MapCustomerIds", connection, transaction)
                            command.ExecuteNonQuery()
                        End Using
                    Catch
                    End Try

                    Using command As New OleDbCommand("CREATE TABLE MapCustomerIds (old_id INTEGER, new_id INTEGER)", connection, transaction)
                        command.ExecuteNonQuery()
                    End Using

                    completedSteps += 1
                    ' The total is 3 here because the number of students is not yet known; later
                    ' reports use the full total.
                    ReportProgress(progress, completedSteps, 3)

                    Dim customerIds As New List(Of Integer)()

                    Using command As New OleDbCommand("SELECT customer_id FROM Customers ORDER BY customer_id", connection, transaction)
                        Using reader As OleDbDataReader = command.ExecuteReader()
                            While reader.Read()
                                customerIds.Add(Convert.ToInt32(reader("customer_id")))
                            End While
                        End Using
                    End Using

                    ' Steps counted: create table, read codes, one insert per student, one update
                    ' per table, and the final drop. That gives 3 + n + 6.
                    Dim totalSteps = 3 + customerIds.Count + tables.Length
                    completedSteps += 1
                    ReportProgress(progress, completedSteps, totalSteps)

                    Using command As New OleDbCommand("INSERT INTO MapCustomerIds (old_id, new_id) VALUES (?, ?)", connection, transaction)
                        command.Parameters.Add("?", OleDbType.Integer)
                        command.Parameters.Add("?", OleDbType.Integer)

                        ' New codes follow the ascending ORDER BY of the read above, so relative
                        ' order between students is kept.
                        Dim newId = 1
                        For Each oldId In customerIds
                            command.Parameters(0).Value = oldId
                            command.Parameters(1).Value = newId
                            command.ExecuteNonQuery()
                            newId += 1
                            completedSteps += 1
                            ReportProgress(progress, completedSteps, totalSteps)
                        Next
                    End Using

                    ' Each table is updated in one statement joined to the mapping, so every row
                    ' takes its new code from its old code in a single pass.
                    For Each tableName In tables
                        Dim query As String = $"UPDATE [{tableName}] " &
                                              "INNER JOIN MapCustomerIds " &
                                              $"ON [{tableName}].customer_id = " &
                                              "MapCustomerIds.old_id " &
                                              $"SET [{tableName}].customer_id = " &
                                              "MapCustomerIds.new_id"

                        Using command As New OleDbCommand(query, connection, transaction)
                            command.ExecuteNonQuery()
                        End Using

                        completedSteps += 1
                        ReportProgress(progress, completedSteps, totalSteps)
                    Next

                    ' Removed within the same transaction, so a rollback also undoes its creation.
                    Using command As New OleDbCommand("DROP TABLE MapCustomerIds", connection, transaction)
                        command.ExecuteNonQuery()
                    End Using

                    completedSteps += 1
                    ReportProgress(progress, completedSteps, totalSteps)

                    transaction.Commit()
                Catch
                    Try
                        transaction.Rollback()
                    Catch
                    End Try

                    Throw
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Null-tolerant wrapper so the renumbering steps can report progress without checking the
    ''' callback each time.
    ''' </summary>
    Private Sub ReportProgress(progress As Action(Of Integer, Integer), completed As Integer, total As Integer)
        If progress IsNot Nothing Then
            progress.Invoke(completed, total)
        End If
    End Sub

    ''' <summary>
    ''' Rejects a null or empty selection and removes duplicate ids, so delete counts and progress
    ''' totals count each student once.
    ''' </summary>
    Private Function ValidateStudentIds(studentIds As IEnumerable(Of Integer)) As List(Of Integer)
        If studentIds Is Nothing Then
            Throw New ArgumentNullException(NameOf(studentIds))
        End If

        Dim uniqueIds = studentIds.Distinct().ToList()
        If uniqueIds.Count = 0 Then
            Throw New InvalidOperationException("לא נבחרו תלמידים לביצוע הפעולה.")
        End If

        Return uniqueIds
    End Function

    ''' <summary>
    ''' Deletes one student inside the caller's transaction. Open rents are read before they are
    ''' deleted so the affected books can be freed. Related tables are cleared before the Customers
    ''' row, which must be exactly one row or the method throws.
    ''' </summary>
    Private Sub DeleteStudentData(connection As OleDbConnection, transaction As OleDbTransaction, studentId As Integer)
        Dim affectedBookIds As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        ' Must run before the Rents delete below; afterwards these book ids could no longer be
        ' found.
        Using command As New OleDbCommand("SELECT movie_id FROM Rents WHERE customer_id = ? AND date_return IS NULL", connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId

            Using reader As OleDbDataReader = command.ExecuteReader()
                While reader.Read()
                    affectedBookIds.Add(Convert.ToString(reader("movie_id")))
                End While
            End Using
        End Using

        ' Removes all of the student's Rents rows, open and returned.
        ExecuteStudentDelete(connection, transaction, "Rents", studentId)

        ' A book is marked in store only when no other student still holds it with an open rent.
        For Each bookId In affectedBookIds
            If Not HasActiveRent(connection, transaction, bookId) Then
                MarkBookAvailable(connection, transaction, bookId)
            End If
        Next

        Dim studentTables = {
            "History",
            "Diley",
            "Orders",
            "Snew"
        }

        For Each tableName In studentTables
            ExecuteStudentDelete(connection, transaction, tableName, studentId)
        Next

        ' Deleted last, after all rows that point to it are gone.
        Using command As New OleDbCommand("DELETE FROM Customers WHERE customer_id = ?", connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId

            ' Zero rows means an unknown code. The throw makes the caller roll back every student
            ' in the batch.
            If command.ExecuteNonQuery() <> 1 Then
                Throw New InvalidOperationException("התלמיד " & studentId.ToString() & " לא נמצא במסד הנתונים.")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Counts open rents of a book across all students, within the transaction, so deletions
    ''' already made are taken into account.
    ''' </summary>
    Private Function HasActiveRent(connection As OleDbConnection, transaction As OleDbTransaction, bookId As String) As Boolean
        Using command As New OleDbCommand("SELECT COUNT(*) FROM Rents WHERE movie_id = ? AND date_return IS NULL", connection, transaction)
            command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
            Return Convert.ToInt32(command.ExecuteScalar()) > 0
        End Using
    End Function

    ''' <summary>
    ''' Sets instore to 1 for the book; other Movies columns are left unchanged.
    ''' </summary>
    Private Sub MarkBookAvailable(connection As OleDbConnection, transaction As OleDbTransaction, bookId As String)
        Using command As New OleDbCommand("UPDATE Movies SET instore = 1 WHERE movie_id = ?", connection, transaction)
            command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' tableName goes into the SQL text, so callers pass only fixed table names from this class.
    ''' </summary>
    Private Sub ExecuteStudentDelete(connection As OleDbConnection, transaction As OleDbTransaction, tableName As String, studentId As Integer)
        Dim query As String = $"DELETE FROM [{tableName}] WHERE customer_id = ?"

        Using command As New OleDbCommand(query, connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Resets a student's history: sets nizol to the number of books still out, deletes returned
    ''' rows from History and Rents, and deletes all of the student's Diley rows. Open rents are
    ''' kept.
    ''' </summary>
    Private Sub DeleteStudentHistoryData(connection As OleDbConnection, transaction As OleDbTransaction, studentId As Integer)
        Dim rentCount As Integer

        ' The count is taken before any delete, though only returned rows are deleted below, so
        ' the order does not change the result.
        Using command As New OleDbCommand("SELECT COUNT(*) FROM Rents WHERE customer_id = ? AND date_return IS NULL", connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId
            rentCount = Convert.ToInt32(command.ExecuteScalar())
        End Using

        ' nizol is overwritten with the open-rent count. Example: two books still out means nizol
        ' becomes 2, whatever it was before.
        Using command As New OleDbCommand("UPDATE Customers SET nizol = ? WHERE customer_id = ?", connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = rentCount
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId
            command.ExecuteNonQuery()
        End Using

        ' Only returned rows (date_return set) are removed; open History rows remain.
        Dim deleteQuery As String = "DELETE FROM [History] " &
                                    "WHERE customer_id = ? AND date_return IS NOT NULL"

        Using command As New OleDbCommand(deleteQuery, connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId
            command.ExecuteNonQuery()
        End Using

        Dim deleteRentsQuery As String = "DELETE FROM [Rents] " &
                                         "WHERE customer_id = ? AND date_return IS NOT NULL"

        Using command As New OleDbCommand(deleteRentsQuery, connection, transaction)
            command.Parameters.Add("?", OleDbType.Integer).Value = studentId
            command.ExecuteNonQuery()
        End Using

        ' Unlike History and Rents, Diley is cleared completely with no date filter.
        ExecuteStudentDelete(connection, transaction, "Diley", studentId)
    End Sub

    ''' <summary>
    ''' Returns code, last name and first name for every student, unsorted, for bulk name editing.
    ''' </summary>
    Public Function GetStudentNames() As DataTable
        Dim students As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand("SELECT customer_id, sname, fname FROM Customers", connection)
                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(students)
                End Using
            End Using
        End Using

        Return students
    End Function

    ''' <summary>
    ''' Writes each non-null name change with its own command, with no transaction. If one update
    ''' fails, the earlier ones stay saved. An update whose code is not found changes nothing and
    ''' raises no error.
    ''' </summary>
    Public Sub UpdateStudentNames(updates As IEnumerable(Of StudentNameUpdate))
        If updates Is Nothing Then
            Throw New ArgumentNullException(NameOf(updates))
        End If

        ' One connection is shared by all updates in the loop.
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            For Each studentName In updates
                If studentName Is Nothing Then
                    Continue For
                End If

                Using command As New OleDbCommand("UPDATE Customers SET sname = ?, fname = ? WHERE customer_id = ?", connection)
                    command.Parameters.AddWithValue("?", studentName.LastName)
                    command.Parameters.AddWithValue("?", studentName.FirstName)
                    command.Parameters.AddWithValue("?", studentName.StudentId)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Moves every student up one grade; grades with no next grade are left as they are.
    ''' </summary>
    Public Function UpgradeClasses() As Boolean
        Return UpdateClasses(AddressOf GetNextClass)
    End Function

    Public Function DowngradeClasses() As Boolean
        Return UpdateClasses(AddressOf GetPreviousClass)
    End Function

    ''' <summary>
    ''' Reads every code and class, maps each class through classConverter, and writes only the
    ''' non-empty results, all in one transaction. Returns True or throws.
    ''' </summary>
    Private Function UpdateClasses(classConverter As Func(Of String, String)) As Boolean
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    ' Updates are buffered so that the reader is closed before any UPDATE runs on
                    ' the same connection.
                    Dim updatedClasses As New List(Of Tuple(Of Integer, String))()

                    Using command As New OleDbCommand("SELECT customer_id, class FROM Customers", connection, transaction)
                        Using reader As OleDbDataReader = command.ExecuteReader()
                            While reader.Read()
                                Dim customerId = Convert.ToInt32(reader("customer_id"))
                                Dim newClass = classConverter(reader("class").ToString())

                                ' An empty result means the class was not recognized or has no
                                ' neighbor in that direction, and the student keeps the current
                                ' class.
                                If Not String.IsNullOrEmpty(newClass) Then
                                    updatedClasses.Add(Tuple.Create(customerId, newClass))
                                End If
                            End While
                        End Using
                    End Using

                    ' A new command is built per update; parameter order is class first, then
                    ' code, matching the placeholders.
                    For Each classUpdate In updatedClasses
                        Using updateCommand As New OleDbCommand("UPDATE Customers SET class = ? WHERE customer_id = ?", connection, transaction)
                            updateCommand.Parameters.AddWithValue("?", classUpdate.Item2)
                            updateCommand.Parameters.AddWithValue("?", classUpdate.Item1)
                            updateCommand.ExecuteNonQuery()
                        End Using
                    Next

                    transaction.Commit()
                    Return True
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Maps each Hebrew grade letter to the next one. The top grade has no entry, so it is not
    ''' upgraded.
    ''' </summary>
    Private Function GetNextClass(currentClass As String) As String
        Return ConvertClass(currentClass, New Dictionary(Of String, String) From {
            {"א", "ב"},
            {"ב", "ג"},
            {"ג", "ד"},
            {"ד", "ה"},
            {"ה", "ו"},
            {"ו", "ז"},
            {"ז", "ח"},
            {"ח", "ט"},
            {"ט", "י"},
            {"י", "יא"},
            {"יא", "יב"},
            {"יב", "יג"},
            {"יג", "יד"},
            {"יד", "יה"}
        })
    End Function

    ''' <summary>
    ''' The reverse of GetNextClass. The lowest grade has no entry, so it is not downgraded.
    ''' </summary>
    Private Function GetPreviousClass(currentClass As String) As String
        Return ConvertClass(currentClass, New Dictionary(Of String, String) From {
            {"ב", "א"},
            {"ג", "ב"},
            {"ד", "ג"},
            {"ה", "ד"},
            {"ו", "ה"},
            {"ז", "ו"},
            {"ח", "ז"},
            {"ט", "ח"},
            {"י", "ט"},
            {"יא", "י"},
            {"יב", "יא"},
            {"יג", "יב"},
            {"יד", "יג"},
            {"יה", "יד"}
        })
    End Function

    ''' <summary>
    ''' Splits a class such as a grade letter plus section number into the letter part and the
    ''' digits, maps the letter part, and puts the digits back. Example: "ו2" gives letters "ו" and
    ''' suffix "2"; upgrading returns "ז2".
    ''' </summary>
    Private Function ConvertClass(currentClass As String, classMap As Dictionary(Of String, String)) As String
        ' Removes slashes, quote marks, parentheses and square brackets first, so a class written
        ' with an apostrophe, such as "ה'", cleans to "ה".
        Dim cleanClass = System.Text.RegularExpressions.Regex.Replace(currentClass, "[/'""()\[\]]", String.Empty)
        ' Takes the first run of Hebrew letters, skips spaces, backticks, hyphens or apostrophes,
        ' then captures any digits. Separators are dropped, so "י-3" upgrades to "יא3".
        Dim regex As New System.Text.RegularExpressions.Regex("([א-ת]+)[\s`\-']*(\d*)")
        Dim match As System.Text.RegularExpressions.Match = regex.Match(cleanClass)

        Dim originalClass As String
        Dim suffix As String = String.Empty

        ' Without a Hebrew letter the whole cleaned text is looked up, which finds nothing in
        ' either map.
        If match.Success Then
            originalClass = match.Groups(1).Value
            suffix = match.Groups(2).Value
        Else
            originalClass = cleanClass
        End If

        ' Dictionary lookup is case- and form-exact; the letters must match a key exactly.
        If classMap.ContainsKey(originalClass) Then
            Return classMap(originalClass) & suffix
        End If

        ' An empty string tells UpdateClasses to leave this student's class unchanged.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Column names cannot be passed as parameters, so the search column is checked,
    ''' case-insensitively, against the columns the search grid shows before it is placed inside
    ''' brackets in SQL.
    ''' </summary>
    Private Sub ValidateSearchColumn(columnName As String)
        Dim allowedColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "customer_id",
            "sname",
            "fname",
            "id",
            "Class",
            "town",
            "email",
            "phone",
            "mobile",
            "number_of_movies",
            "nizol",
            "pay",
            "end_date",
            "date_in",
            "memo"
        }

        ' Throws before any SQL is built, so an unknown column never reaches
        ' BuildStudentSearchWhereClause or the ORDER BY.
        If Not allowedColumns.Contains(columnName) Then
            Throw New ArgumentException("עמודת החיפוש שנבחרה אינה חוקית.")
        End If
    End Sub
End Class
