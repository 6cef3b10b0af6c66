' Reads and writes book title records in an Access database through OleDb. The Movies table is the
' master, and Rents, History, Diley and Orders hold rows keyed by the same movie_id. A copy of a
' title is its own Movies row whose ID is the parent ID plus a hyphen and a number, so many
' methods find a title's copies with a LIKE 'parent-%' pattern. Each OleDb method opens its own
' connection from the stored connection string, and most multi-table changes run in one
' transaction that is rolled back and rethrown on any error. UpdateMany instead commits statement
' by statement, and RenumberBookIds works through DAO.
Imports System.Data.OleDb

''' <summary>
''' מנהל גישה לנתוני כותרים ב־Access.
''' </summary>
Public Class BookRepository
    ''' <summary>
    ''' Connection string shared by every method; each call builds a fresh connection from it, and
    ''' no connection or transaction outlives a single method call.
    ''' </summary>
    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)
        ' A blank connection string is rejected here, so the error surfaces at construction
        ' instead of on the first query.
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    ''' <summary>
    ''' Returns the distinct non-empty shelf locations, in the order the database's ORDER BY
    ''' produced them, after trimming and a case-insensitive, culture-aware de-duplication.
    ''' </summary>
    Public Function GetLocations() As List(Of String)
        Dim locations As New List(Of String)
        Dim uniqueLocations As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)

        Using conn As New OleDbConnection(_connectionString)
            conn.Open()

            ' DISTINCT and IS NOT NULL narrow the rows in SQL, but values differing only in
            ' surrounding spaces or letter case still arrive separately and are merged below.
            Dim query = "SELECT DISTINCT Mikom FROM Movies WHERE Mikom IS NOT NULL ORDER BY Mikom"

            Using cmd As New OleDbCommand(query, conn)
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim location = Convert.ToString(reader("Mikom")).Trim()
                        ' HashSet.Add returns False for a value already seen, so the first
                        ' spelling wins: for "Shelf A", " shelf a" and "SHELF A" only "Shelf A" is
                        ' kept. Whitespace-only values trim to empty and are dropped.
                        If location <> String.Empty AndAlso uniqueLocations.Add(location) Then
                            locations.Add(location)
                        End If
                    End While
                End Using
            End Using
        End Using

        Return locations
    End Function
    ''' <summary>
    ''' Returns Nothing when no row has this exact movie_id. The ID is not trimmed here, unlike
    ''' ExistsById.
    ''' </summary>
    Public Function GetById(bookId As String) As BookDetails
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            ' SELECT * is needed because ReadBookDetails reads fourteen columns by name from the
            ' current row.
            Using command As New OleDbCommand("SELECT * FROM Movies WHERE movie_id = ?", connection)
                command.Parameters.AddWithValue("?", bookId)

                Using reader = command.ExecuteReader()
                    If Not reader.Read() Then
                        Return Nothing
                    End If

                    Return ReadBookDetails(reader)
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the parent row plus every copy row. A blank parent ID returns an empty list without
    ''' touching the database.
    ''' </summary>
    Public Function GetBookFamily(parentBookId As String) As List(Of BookDetails)
        Dim books As New List(Of BookDetails)()

        If String.IsNullOrWhiteSpace(parentBookId) Then
            Return books
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand(
                "SELECT * FROM Movies WHERE movie_id = ? OR movie_id LIKE ? ORDER BY movie_id",
                connection)
                command.Parameters.Add("?", OleDbType.VarWChar).Value = parentBookId
                ' For parent "12" the two parameters are "12" and "12-%", so rows "12", "12-01"
                ' and "12-15" match but "120" does not. ORDER BY movie_id places the parent first,
                ' since it is a prefix of each copy ID.
                command.Parameters.Add("?", OleDbType.VarWChar).Value = parentBookId & "-%"

                Using reader = command.ExecuteReader()
                    While reader.Read()
                        books.Add(ReadBookDetails(reader))
                    End While
                End Using
            End Using
        End Using

        Return books
    End Function

    ''' <summary>
    ''' Maps the reader's current row to a BookDetails. Text columns rely on DBNull.ToString giving
    ''' an empty string, so they never come back as Nothing. Null rent_time becomes "0", null
    ''' instore becomes False, null publish_date becomes 0 and null register_date becomes
    ''' Date.MinValue.
    ''' </summary>
    Private Function ReadBookDetails(reader As OleDbDataReader) As BookDetails
        Return New BookDetails With {
            .BookId = reader("movie_id").ToString(),
            .Name = reader("movie_name").ToString(),
            .Category = reader("category").ToString(),
            .BookType = reader("stype").ToString(),
            .Author = reader("author").ToString(),
            .Actor = reader("actor").ToString(),
            .RentalDays = If(IsDBNull(reader("rent_time")), "0", reader("rent_time").ToString()),
            .IsInStore = Not IsDBNull(reader("instore")) AndAlso Convert.ToBoolean(reader("instore")),
            .Isbn = reader("isbn").ToString(),
            .Summary = reader("takzir").ToString(),
            .Location = reader("mikom").ToString(),
            .Illustrator = reader("illustrator").ToString(),
            .PublishYear = If(IsDBNull(reader("publish_date")), 0, Convert.ToInt32(reader("publish_date"))),
            .RegisterDate = If(IsDBNull(reader("register_date")), Date.MinValue, Convert.ToDateTime(reader("register_date")))
        }
    End Function
    ''' <summary>
    ''' Returns an empty string for a database null and otherwise the trimmed text of the named
    ''' column.
    ''' </summary>
    Private Function ReadString(reader As OleDbDataReader, fieldName As String) As String
        If IsDBNull(reader(fieldName)) Then
            Return String.Empty
        End If

        Return Convert.ToString(reader(fieldName)).Trim()
    End Function

    ''' <summary>
    ''' A blank ID returns False without a query. Otherwise the trimmed ID is counted with an exact
    ''' match, so stored IDs that carry spaces are not found.
    ''' </summary>
    Public Function ExistsById(bookId As String) As Boolean
        If String.IsNullOrWhiteSpace(bookId) Then
            Return False
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("SELECT COUNT(*) FROM Movies WHERE movie_id = ?", connection)
                command.Parameters.AddWithValue("?", bookId.Trim())
                Return Convert.ToInt32(command.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Compares names only after HebrewSmartSearchService.NormalizeForComparison has been applied
    ''' to both sides, with an ordinal comparison of the results. A name that normalizes to empty is
    ''' treated as not existing.
    ''' </summary>
    Public Function ExistsByName(bookName As String) As Boolean
        Dim normalizedName = HebrewSmartSearchService.NormalizeForComparison(bookName)
        If normalizedName = String.Empty Then
            Return False
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            ' The normalization runs in .NET, not in SQL, so every non-null name is read and
            ' normalized in turn. The loop returns at the first match, and a miss costs a full
            ' pass over the table.
            Using command As New OleDbCommand("SELECT movie_name FROM Movies WHERE movie_name IS NOT NULL", connection)
                Using reader = command.ExecuteReader()
                    While reader.Read()
                        Dim existingName = Convert.ToString(reader("movie_name"))
                        Dim normalizedExistingName = HebrewSmartSearchService.NormalizeForComparison(existingName)
                        If String.Equals(normalizedExistingName, normalizedName, StringComparison.Ordinal) Then
                            Return True
                        End If
                    End While
                End Using
            End Using
        End Using

        Return False
    End Function

    ''' <summary>
    ''' Inserts one new title row inside a transaction and returns True once committed. Any failure,
    ''' including a duplicate key or a non-numeric rental period, rolls back and is rethrown, so the
    ''' method never returns False.
    ''' </summary>
    Public Function Add(book As BookDetails) As Boolean
        If book Is Nothing Then
            Throw New ArgumentNullException(NameOf(book))
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    Using command As New OleDbCommand(
                        "INSERT INTO Movies (movie_id, movie_name, category, stype, author, actor, rent_time, instore, Mikom, isbn, publish_date, register_date, takzir, illustrator) " &
                        "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                        connection,
                        transaction)

                        ' OleDb binds "?" placeholders by position, not by name, so these fourteen
                        ' AddWithValue calls must stay in the same order as the column list above.
                        command.Parameters.AddWithValue("?", book.BookId.Trim())
                        command.Parameters.AddWithValue("?", book.Name.Trim())
                        command.Parameters.AddWithValue("?", book.Category.Trim())
                        command.Parameters.AddWithValue("?", book.BookType.Trim())
                        command.Parameters.AddWithValue("?", book.Author.Trim())
                        command.Parameters.AddWithValue("?", book.Actor.Trim())
                        ' RentalDays is held as text. Convert.ToInt32 throws FormatException for
                        ' text such as "" or "abc", which ends in the rollback below.
                        command.Parameters.AddWithValue("?", Convert.ToInt32(book.RentalDays))
                        ' instore is written as 1 or 0 instead of a Boolean.
                        command.Parameters.AddWithValue("?", If(book.IsInStore, 1, 0))
                        command.Parameters.AddWithValue("?", book.Location.Trim())
                        command.Parameters.AddWithValue("?", book.Isbn.Trim())
                        command.Parameters.AddWithValue("?", book.PublishYear)
                        command.Parameters.AddWithValue("?", book.RegisterDate)
                        command.Parameters.AddWithValue("?", book.Summary.Trim())
                        command.Parameters.AddWithValue("?", book.Illustrator.Trim())

                        command.ExecuteNonQuery()
                    End Using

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
    ''' Rewrites a title's descriptive fields, copies the shared fields to its copies, and renames
    ''' the title in Rents and History, all in one transaction. It never changes movie_id itself;
    ''' originalBookId only picks which row to update. Returns True when the parent row was found by
    ''' either lookup.
    ''' </summary>
    Public Function Update(book As BookDetails,
                           Optional originalBookId As String = Nothing) As Boolean
        If book Is Nothing Then
            Throw New ArgumentNullException(NameOf(book))
        End If

        ' When no originalBookId is given, the book's own BookId is the lookup key. Example:
        ' originalBookId " 12 " gives lookupBookId " 12 " and trimmedLookupBookId "12".
        Dim lookupBookId = If(String.IsNullOrWhiteSpace(originalBookId), book.BookId, originalBookId)
        Dim trimmedLookupBookId = lookupBookId.Trim()
        Dim rowsAffected As Integer

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction = connection.BeginTransaction()
                Try
                    Using command As New OleDbCommand(
                        "UPDATE Movies SET movie_name = ?, category = ?, stype = ?, author = ?, " &
                        "actor = ?, rent_time = ?, Mikom = ?, isbn = ?, publish_date = ?, " &
                        "takzir = ?, illustrator = ? " &
                        "WHERE [movie_id] = ?",
                        connection,
                        transaction)
                        ' The first attempt matches movie_id exactly with the untrimmed lookup ID.
                        AddBookUpdateParameters(command, book, lookupBookId)
                        rowsAffected = command.ExecuteNonQuery()
                    End Using

                    ' Only when the exact match found nothing is a second attempt made, comparing
                    ' the trimmed stored ID with the trimmed lookup ID. This reaches rows stored
                    ' as "12 " that the first statement missed.
                    If rowsAffected = 0 Then
                        Using command As New OleDbCommand(
                            "UPDATE Movies SET movie_name = ?, category = ?, stype = ?, author = ?, " &
                            "actor = ?, rent_time = ?, Mikom = ?, isbn = ?, publish_date = ?, " &
                            "takzir = ?, illustrator = ? " &
                            "WHERE Trim([movie_id]) = ?",
                            connection,
                            transaction)
                            AddBookUpdateParameters(command, book, trimmedLookupBookId)
                            rowsAffected = command.ExecuteNonQuery()
                        End Using
                    End If

                    ' Copies receive only the shared descriptive fields. rent_time and Mikom are
                    ' left as they are on each copy, so a copy keeps its own rental period and
                    ' shelf. This runs even when no parent row was updated.
                    Using command As New OleDbCommand(
                        "UPDATE Movies SET movie_name = ?, category = ?, stype = ?, author = ?, " &
                        "actor = ?, isbn = ?, publish_date = ?, takzir = ?, illustrator = ? " &
                        "WHERE [movie_id] LIKE ? OR Trim([movie_id]) LIKE ?",
                        connection,
                        transaction)
                        command.Parameters.AddWithValue("?", book.Name.Trim())
                        command.Parameters.AddWithValue("?", book.Category.Trim())
                        command.Parameters.AddWithValue("?", book.BookType.Trim())
                        command.Parameters.AddWithValue("?", book.Author.Trim())
                        command.Parameters.AddWithValue("?", book.Actor.Trim())
                        command.Parameters.AddWithValue("?", book.Isbn.Trim())
                        command.Parameters.AddWithValue("?", book.PublishYear)
                        command.Parameters.AddWithValue("?", book.Summary.Trim())
                        command.Parameters.AddWithValue("?", book.Illustrator.Trim())
                        ' Two patterns cover copies whose stored ID or trimmed ID starts with the
                        ' parent ID and a hyphen: for lookup "12" both are "12-%".
                        command.Parameters.AddWithValue("?", lookupBookId & "-%")
                        command.Parameters.AddWithValue("?", trimmedLookupBookId & "-%")
                        command.ExecuteNonQuery()
                    End Using

                    ' The title name is also stored in Rents and History rows, so it is rewritten
                    ' there for the parent and all its copies to keep those rows consistent with
                    ' Movies.
                    UpdateRelatedBookName(connection,
                                          transaction,
                                          "UPDATE Rents SET movie_name = ? WHERE [movie_id] = ? OR Trim([movie_id]) = ? OR [movie_id] LIKE ? OR Trim([movie_id]) LIKE ?",
                                          book,
                                          lookupBookId)
                    UpdateRelatedBookName(connection,
                                          transaction,
                                          "UPDATE History SET movie_name = ? WHERE [movie_id] = ? OR Trim([movie_id]) = ? OR [movie_id] LIKE ? OR Trim([movie_id]) LIKE ?",
                                          book,
                                          lookupBookId)

                    transaction.Commit()
                    ' The result reflects only the parent update. Copies, Rents and History may
                    ' have changed even when this returns False.
                    Return rowsAffected > 0
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Binds the eleven SET values and then the WHERE key, in exactly the placeholder order of both
    ''' parent UPDATE statements in Update. Either statement breaks if its column order changes
    ''' without this list.
    ''' </summary>
    Private Sub AddBookUpdateParameters(command As OleDbCommand,
                                        book As BookDetails,
                                        lookupBookId As String)
        command.Parameters.AddWithValue("?", book.Name.Trim())
        command.Parameters.AddWithValue("?", book.Category.Trim())
        command.Parameters.AddWithValue("?", book.BookType.Trim())
        command.Parameters.AddWithValue("?", book.Author.Trim())
        command.Parameters.AddWithValue("?", book.Actor.Trim())
        command.Parameters.AddWithValue("?", Convert.ToInt32(book.RentalDays))
        command.Parameters.AddWithValue("?", book.Location.Trim())
        command.Parameters.AddWithValue("?", book.Isbn.Trim())
        command.Parameters.AddWithValue("?", book.PublishYear)
        command.Parameters.AddWithValue("?", book.Summary.Trim())
        command.Parameters.AddWithValue("?", book.Illustrator.Trim())
        command.Parameters.AddWithValue("?", lookupBookId)
    End Sub

    ''' <summary>
    ''' Fills the five placeholders of a Rents or History statement: the new name, the untrimmed and
    ''' trimmed IDs for exact matches, then the untrimmed and trimmed "-%" patterns for copies. The
    ''' SQL passed in must use that placeholder order.
    ''' </summary>
    Private Sub UpdateRelatedBookName(connection As OleDbConnection,
                                      transaction As OleDbTransaction,
                                      sql As String,
                                      book As BookDetails,
                                      lookupBookId As String)
        Using command As New OleDbCommand(sql, connection, transaction)
            Dim trimmedLookupBookId = lookupBookId.Trim()
            command.Parameters.AddWithValue("?", book.Name.Trim())
            command.Parameters.AddWithValue("?", lookupBookId)
            command.Parameters.AddWithValue("?", trimmedLookupBookId)
            command.Parameters.AddWithValue("?", lookupBookId & "-%")
            command.Parameters.AddWithValue("?", trimmedLookupBookId & "-%")
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Applies the same field changes to many titles and their copies, and reports progress per
    ''' title in a BookBulkUpdateResult. A Nothing field in changes means leave that column alone,
    ''' while an empty string sets it to empty. No transaction is used, so titles already processed
    ''' stay updated when a later one fails.
    ''' </summary>
    Public Function UpdateMany(bookIds As IEnumerable(Of String),
                               changes As BookBulkUpdate) As BookBulkUpdateResult
        If bookIds Is Nothing Then
            Throw New ArgumentNullException(NameOf(bookIds))
        End If

        If changes Is Nothing Then
            Throw New ArgumentNullException(NameOf(changes))
        End If

        Dim parentSetClauses As New List(Of String)
        Dim parentValues As New List(Of Object)
        Dim copySetClauses As New List(Of String)
        Dim copyValues As New List(Of Object)
        Dim result As New BookBulkUpdateResult

        ' Most fields are added twice: once for the parent statement and once for the copy
        ' statement, so both SET lists and their value lists stay aligned.
        AddBulkTextField(parentSetClauses, parentValues, "isbn", changes.Isbn)
        AddBulkTextField(copySetClauses, copyValues, "isbn", changes.Isbn)
        AddBulkTextField(parentSetClauses, parentValues, "category", changes.Category)
        AddBulkTextField(copySetClauses, copyValues, "category", changes.Category)
        AddBulkTextField(parentSetClauses, parentValues, "stype", changes.BookType)
        AddBulkTextField(copySetClauses, copyValues, "stype", changes.BookType)
        AddBulkTextField(parentSetClauses, parentValues, "actor", changes.Actor)
        AddBulkTextField(copySetClauses, copyValues, "actor", changes.Actor)
        AddBulkTextField(parentSetClauses, parentValues, "author", changes.Author)
        AddBulkTextField(copySetClauses, copyValues, "author", changes.Author)
        AddBulkTextField(parentSetClauses, parentValues, "illustrator", changes.Illustrator)
        AddBulkTextField(copySetClauses, copyValues, "illustrator", changes.Illustrator)
        ' זמן השאלה מוגבל לכותר האב כדי שלא להשפיע ישירות על חישוב ההשאלות לפי עותקים.
        AddBulkTextField(parentSetClauses, parentValues, "rent_time", changes.RentalDays)
        ' Mikom, like rent_time, goes into the parent statement only, so copies keep their own
        ' shelf location.
        AddBulkTextField(parentSetClauses, parentValues, "Mikom", changes.Location)
        AddBulkTextField(parentSetClauses, parentValues, "takzir", changes.Summary)
        AddBulkTextField(copySetClauses, copyValues, "takzir", changes.Summary)

        ' PublishYear is nullable, so HasValue rather than Nothing decides whether publish_date is
        ' changed. The year is written unchanged to parent and copies.
        If changes.PublishYear.HasValue Then
            parentSetClauses.Add("publish_date = ?")
            parentValues.Add(changes.PublishYear.Value)
            copySetClauses.Add("publish_date = ?")
            copyValues.Add(changes.PublishYear.Value)
        End If

        ' The parent list holds every field the copy list holds, so an empty parent list means no
        ' change was requested and an empty result is returned without opening a connection.
        If parentSetClauses.Count = 0 Then
            Return result
        End If

        ' Blank IDs are dropped and duplicates are removed case-insensitively, keeping the first
        ' spelling: "a12", "A12", " " becomes just "a12".
        Dim selectedBookIds = bookIds.
            Where(Function(bookId) Not String.IsNullOrWhiteSpace(bookId)).
            Distinct(StringComparer.OrdinalIgnoreCase).
            ToList()

        Dim parentSql = $"UPDATE Movies SET {String.Join(", ", parentSetClauses)} WHERE movie_id = ?"
        ' copySql stays empty when only parent-only fields (rent_time, Mikom) are changed.
        ' GetCopyBookIds then returns no copies, so the empty statement is never executed.
        Dim copySql = If(copySetClauses.Count = 0,
            String.Empty,
            $"UPDATE Movies SET {String.Join(", ", copySetClauses)} WHERE movie_id = ?")
        ' The builder copies the stored connection string so the pooling setting below changes
        ' only this method's connection.
        Dim connectionBuilder As New OleDbConnectionStringBuilder(_connectionString)

        ' חיבור ייעודי ללא מאגר חיבורים.
        connectionBuilder.OleDbServices = -4

        ' This outer Try only sees failures outside the per-book Try, such as opening the
        ' connection.
        Try
            Using connection As New OleDbConnection(connectionBuilder.ConnectionString)
                connection.Open()

                ' Each book is handled on its own: copy IDs are found first, then the parent row
                ' and then each copy row are updated, and the row counts add up in
                ' affectedRowsForBook.
                For Each bookId In selectedBookIds
                    Dim affectedRowsForBook = 0
                    Dim copyBookIds As List(Of String)

                    Try
                        ' The copy list is fetched before any update, so a failure in this lookup
                        ' leaves affectedRowsForBook at 0 and the book is not recorded as partly
                        ' updated.
                        copyBookIds = GetCopyBookIds(connection, bookId,
                                                    copySetClauses.Count > 0)

                        Using command As New OleDbCommand(parentSql, connection)
                            For Each value As Object In parentValues
                                command.Parameters.AddWithValue("?", value)
                            Next
                            command.Parameters.AddWithValue("?", bookId)
                            ' Parameters follow the SET order built above, with the book ID last
                            ' for the WHERE placeholder.
                            affectedRowsForBook = command.ExecuteNonQuery()
                        End Using

                        For Each copyBookId In copyBookIds
                            Using command As New OleDbCommand(copySql, connection)
                                For Each value As Object In copyValues
                                    command.Parameters.AddWithValue("?", value)
                                Next
                                command.Parameters.AddWithValue("?", copyBookId)
                                affectedRowsForBook += command.ExecuteNonQuery()
                            End Using
                        Next

                        ' Reached only when the parent and all copy statements succeeded. The ID
                        ' is then recorded as fully completed.
                        result.UpdatedBookIds.Add(bookId)
                        result.CompletedBookCount += 1
                        result.AffectedRows += affectedRowsForBook
                    Catch ex As Exception
                        ' A failure after some statements had already run leaves those rows
                        ' changed, because there is no transaction. The book is listed as updated
                        ' and flagged as partial. Example: parent updated (1 row), then the second
                        ' of three copies fails, giving 2 affected rows and a partial flag.
                        If affectedRowsForBook > 0 Then
                            result.UpdatedBookIds.Add(bookId)
                            result.AffectedRows += affectedRowsForBook
                            result.FailedBookWasPartiallyUpdated = True
                        End If

                        result.FailedBookId = bookId
                        result.FailureMessage = ex.Message
                        ' Processing stops at the first failing book, so later IDs are neither
                        ' attempted nor recorded.
                        Exit For
                    End Try
                Next
            End Using
        Catch ex As Exception
            ' When the per-book handler has not already set a failure, the book that was about to
            ' be processed is blamed. For three IDs and a failed open, CompletedBookCount is 0, so
            ' the first ID is reported. With no IDs at all, a fixed placeholder text is used.
            If String.IsNullOrEmpty(result.FailedBookId) Then
                result.FailedBookId = If(result.CompletedBookCount < selectedBookIds.Count,
                                         selectedBookIds(result.CompletedBookCount),
                                         "לא ידוע")
                result.FailureMessage = "פתיחת חיבור ייעודי למסד נכשלה: " & ex.Message
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns the IDs of all rows whose movie_id begins with the book ID and a hyphen. When
    ''' includeCopies is False it returns an empty list without querying, which is how parent-only
    ''' changes skip the copy statement.
    ''' </summary>
    Private Function GetCopyBookIds(connection As OleDbConnection,
                                    bookId As String,
                                    includeCopies As Boolean) As List(Of String)
        Dim copyBookIds As New List(Of String)

        If Not includeCopies Then
            Return copyBookIds
        End If

        Using command As New OleDbCommand(
            "SELECT movie_id FROM Movies WHERE movie_id LIKE ?",
            connection)
            command.Parameters.AddWithValue("?", bookId & "-%")

            Using reader = command.ExecuteReader()
                While reader.Read()
                    ' Null or blank IDs are skipped so that no UPDATE is issued with an empty key.
                    If reader("movie_id") Is DBNull.Value Then
                        Continue While
                    End If

                    Dim copyBookId = Convert.ToString(reader("movie_id"))
                    If Not String.IsNullOrWhiteSpace(copyBookId) Then
                        copyBookIds.Add(copyBookId)
                    End If
                End While
            End Using
        End Using

        Return copyBookIds
    End Function

    ''' <summary>
    ''' Appends one "[column] = ?" clause and its trimmed value to the paired lists. A Nothing value
    ''' adds neither, so the two lists always grow together and their positions match.
    ''' </summary>
    Private Sub AddBulkTextField(fields As List(Of String),
                                 values As List(Of Object),
                                 fieldName As String,
                                 value As String)
        If value Is Nothing Then
            Return
        End If

        fields.Add($"[{fieldName}] = ?")
        values.Add(value.Trim())
    End Sub

    ''' <summary>
    ''' Inserts a batch of imported titles as a single all-or-nothing transaction and returns how
    ''' many rows were inserted. IDs are either generated upward from the current highest numeric ID
    ''' or taken from each item, and taken IDs must not already exist.
    ''' </summary>
    Public Function ImportBooks(items As IEnumerable(Of BookImportItem),
                                generateIds As Boolean,
                                defaultRentalDays As Integer) As ImportResult
        If items Is Nothing Then
            Throw New ArgumentNullException(NameOf(items))
        End If

        ' The items are materialized once so that counting, validating and inserting all see the
        ' same sequence.
        Dim itemsToImport = items.ToList()

        If itemsToImport.Count = 0 Then
            Throw New InvalidOperationException("לא נמצאו שורות תקינות לייבוא.")
        End If

        ' All items are checked before any connection is opened, so a missing name or a duplicate
        ' ID in the file fails without touching the database.
        ValidateBookImportItems(itemsToImport, generateIds)

        Dim importedCount = 0

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    Dim nextGeneratedId As Long = 0

                    If generateIds Then
                        ' The starting number is read inside the same transaction as the inserts,
                        ' and then incremented locally for each item. Example: highest existing
                        ' numeric ID 1500 with three items gives 1501, 1502 and 1503.
                        nextGeneratedId = GetNextImportBookId(connection, transaction)
                    End If

                    For Each item In itemsToImport
                        Dim bookId As String

                        If generateIds Then
                            bookId = nextGeneratedId.ToString()
                            nextGeneratedId += 1
                        Else
                            ' Supplied IDs are trimmed before the existence check and the insert.
                            bookId = item.BookId.Trim()

                            ' The existence check runs inside the transaction, so any row inserted
                            ' earlier in this batch is also seen. A clash throws and rolls back
                            ' every row already inserted.
                            If BookIdExists(connection, transaction, bookId) Then
                                Throw New InvalidOperationException(
                                    "הקוד כבר קיים במערכת: " & bookId)
                            End If
                        End If

                        Using command As New OleDbCommand(
                            "INSERT INTO Movies " &
                            "(movie_id, movie_name, category, stype, actor, author, rent_time, " &
                            "instore, Mikom, isbn, publish_date, register_date, takzir, illustrator) " &
                            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                            connection,
                            transaction)

                            command.Parameters.AddWithValue("?", bookId)
                            command.Parameters.AddWithValue("?", item.Name)
                            command.Parameters.AddWithValue("?", item.Category)
                            command.Parameters.AddWithValue("?", item.BookType)
                            command.Parameters.AddWithValue("?", item.Actor)
                            command.Parameters.AddWithValue("?", item.Author)
                            ' The rental period comes from the caller for every row, every row is
                            ' marked as in store (1), and the registration date is set to today
                            ' below. Item text values are inserted as given, without trimming.
                            command.Parameters.AddWithValue("?", defaultRentalDays)
                            command.Parameters.AddWithValue("?", 1)
                            command.Parameters.AddWithValue("?", item.Location)
                            command.Parameters.AddWithValue("?", item.Isbn)
                            command.Parameters.AddWithValue("?", item.PublishYear)
                            command.Parameters.Add("?", OleDbType.Date).Value = Date.Today
                            command.Parameters.AddWithValue("?", item.Summary)
                            command.Parameters.AddWithValue("?", item.Illustrator)

                            command.ExecuteNonQuery()
                        End Using

                        importedCount += 1
                    Next

                    ' importedCount is only returned after this commit, so a reported count always
                    ' matches rows actually saved.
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
    ''' Throws on the first problem, naming the item's SourceRowNumber: a Nothing item, a blank
    ''' name, or, when IDs are not generated, a blank ID or an ID repeated within the batch.
    ''' </summary>
    Private Sub ValidateBookImportItems(items As IEnumerable(Of BookImportItem),
                                        generateIds As Boolean)
        Dim seenIds As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        For Each item In items
            If item Is Nothing Then
                Throw New InvalidOperationException(
                    "נמצא פריט ייבוא לא תקין.")
            End If

            If String.IsNullOrWhiteSpace(item.Name) Then
                Throw New InvalidOperationException(
                    "שם הכותר חסר בשורה " & item.SourceRowNumber.ToString() & ".")
            End If

            If generateIds Then
                ' הענף הריק פה הוא בכוונה:
                ' כשמוסיפים קודים אוטומטית, כל שורה מקבלת קוד חדש ותקין.
            Else
                If String.IsNullOrWhiteSpace(item.BookId) Then
                    Throw New InvalidOperationException(
                        "קוד הכותר חסר בשורה " & item.SourceRowNumber.ToString() & ".")
                End If

                ' Duplicate detection trims and ignores case, so "A12" and " a12" count as the
                ' same ID.
                If Not seenIds.Add(item.BookId.Trim()) Then
                    Throw New InvalidOperationException(
                        "קוד כפול נמצא בקובץ: " & item.BookId.Trim() &
                        ", שורה " & item.SourceRowNumber.ToString() & ".")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns one more than the largest numeric value of movie_id in Movies, or 1000 when the
    ''' query yields no value, such as on an empty table.
    ''' </summary>
    Private Function GetNextImportBookId(connection As OleDbConnection,
                                         transaction As OleDbTransaction) As Long
        Using command As New OleDbCommand(
            "SELECT MAX(VAL(movie_id)) FROM Movies",
            connection,
            transaction)

            Dim value = command.ExecuteScalar()

            If value Is Nothing OrElse value Is DBNull.Value Then
                Return 1000
            End If

            Return Convert.ToInt64(value) + 1
        End Using
    End Function

    ''' <summary>
    ''' Counts exact matches of the ID within the caller's transaction, so rows inserted earlier in
    ''' that transaction are included.
    ''' </summary>
    Private Function BookIdExists(connection As OleDbConnection,
                                  transaction As OleDbTransaction,
                                  bookId As String) As Boolean
        Using command As New OleDbCommand(
            "SELECT COUNT(*) FROM Movies WHERE movie_id = ?",
            connection,
            transaction)

            command.Parameters.AddWithValue("?", bookId)

            Return Convert.ToInt32(command.ExecuteScalar()) > 0
        End Using
    End Function
    ''' <summary>
    ''' Inserts a single title row without a transaction and with fixed defaults: in store (1),
    ''' empty summary and illustrator, and a database null for a blank location. The publisher
    ''' argument is written to the author column and the author argument to the actor column.
    ''' </summary>
    Public Sub Insert(movieId As String,
                      name As String,
                      category As String,
                      bookType As String,
                      publisher As String,
                      author As String,
                      rentalDays As Integer,
                      publishDate As Integer,
                      isbn As String,
                      location As String,
                      registerDate As Date)
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("INSERT INTO Movies (movie_id, movie_name, category, stype, author, actor, rent_time, instore, Mikom, isbn, publish_date, register_date, takzir, illustrator) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                              connection)
                ' Parameter names are only labels here; OleDb binds "?" placeholders by position,
                ' so this array must stay in the order of the INSERT column list.
                command.Parameters.AddRange(
                    {
                        New OleDbParameter("movie_id", movieId),
                        New OleDbParameter("movie_name", name),
                        New OleDbParameter("category", category),
                        New OleDbParameter("stype", bookType),
                        New OleDbParameter("author", publisher),
                        New OleDbParameter("actor", author),
                        New OleDbParameter("rent_time", rentalDays),
                        New OleDbParameter("instore", 1),
                        New OleDbParameter("Mikom", If(String.IsNullOrWhiteSpace(location), CObj(DBNull.Value), location.Trim())),
                        New OleDbParameter("isbn", isbn),
                        New OleDbParameter("publish_date", publishDate),
                        New OleDbParameter("register_date", registerDate),
                        New OleDbParameter("takzir", String.Empty),
                        New OleDbParameter("illustrator", String.Empty)
                    })
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Returns the smallest free numeric title ID at or above startNumber, ignoring copy IDs (those
    ''' containing a hyphen) and IDs that are not whole numbers.
    ''' </summary>
    Public Function GetNextAvailableId(startNumber As Integer) As Integer
        Dim ids As New List(Of Integer)
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()
            Using command As New OleDbCommand("SELECT movie_id FROM Movies WHERE movie_id NOT LIKE '%-%'", connection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    Dim idStr As String
                    Dim idWithoutHyphens As String
                    Dim idNumber As Integer
                    While reader.Read()
                        idStr = reader(0).ToString()
                        idWithoutHyphens = idStr.Replace("-", "")

                        If Integer.TryParse(idWithoutHyphens, idNumber) Then
                            ids.Add(idNumber)
                        End If
                    End While
                End Using
            End Using
        End Using

        ' After sorting, the loop walks upward from startNumber. Example: startNumber 1000 and IDs
        ' {998, 1000, 1001, 1003}. 998 is skipped, 1000 and 1001 each advance the candidate, and
        ' 1003 is larger than 1002, so 1002 is returned. With no gap the result is one past the
        ' last consecutive ID.
        ids.Sort()
        Dim nextAvailableId = startNumber
        For Each id As Integer In ids
            If id < nextAvailableId Then
                ' Skip ids less than nextAvailableId
            ElseIf id > nextAvailableId Then
                ' Found the first gap
                Return nextAvailableId
            Else
                ' Increment nextAvailableId if id is equal to nextAvailableId
                nextAvailableId += 1
            End If
        Next

        ' If no gaps found, return the next integer after the highest existing ID
        Return nextAvailableId
    End Function

    ''' <summary>
    ''' Renames a title ID and all its copy IDs in Movies and the four related tables within one
    ''' transaction, and stamps each renamed Movies row with today's date. Blank old or new IDs
    ''' throw before the database is touched. The method returns True or throws.
    ''' </summary>
    Public Function ChangeId(oldBookId As String, newBookId As String) As Boolean
        If String.IsNullOrWhiteSpace(oldBookId) OrElse String.IsNullOrWhiteSpace(newBookId) Then
            Throw New ArgumentException("קוד הכותר הישן והחדש נדרשים.")
        End If

        ' The same table list is used for the parent and for each copy, so each related table is
        ' renamed consistently with Movies.
        Dim tablesToUpdate() As String = {"Rents", "History", "Diley", "Orders"}

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    ' שלב 1: עדכון קוד כותר בכל הטבלאות הקשורות ל Movies
                    For Each tableName In tablesToUpdate
                        ' Related tables are updated before Movies for each ID, so every table is
                        ' moved from the old ID to the new one within the same transaction.
                        UpdateBookIdInTable(connection, transaction, tableName, oldBookId, newBookId)
                    Next

                    ' עדכון המזהה בטבלת Movies כולל חותמת תאריך
                    UpdateMovieId(connection, transaction, oldBookId, newBookId)

                    ' שלב 2: טיפול בכותר "אב" ובכותרים המשניים
                    Dim childBookIds = GetChildBookIds(connection, transaction, oldBookId)

                    ' Copies are looked up after the parent row was renamed. Only the exact parent
                    ' ID changed, so copy rows still carry the old prefix and are still found.
                    For Each childBookId In childBookIds
                        ' Example: old "12", new "40", copy "12-03" becomes "40-03".
                        Dim newChildBookId = childBookId.Replace(oldBookId & "-", newBookId & "-")

                        For Each tableName In tablesToUpdate
                            UpdateBookIdInTable(connection, transaction, tableName, childBookId, newChildBookId)
                        Next

                        UpdateMovieId(connection, transaction, childBookId, newChildBookId)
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
    ''' Replaces an exact movie_id in one table. The table name is spliced into the SQL text, so
    ''' only the fixed names from ChangeId reach it. IDs are sent as VarChar.
    ''' </summary>
    Private Sub UpdateBookIdInTable(connection As OleDbConnection, transaction As OleDbTransaction,
                                     tableName As String, oldBookId As String, newBookId As String)
        Dim query = $"UPDATE [{tableName}] SET movie_id = ? " &
                     "WHERE movie_id = ?"

        Using command As New OleDbCommand(query, connection, transaction)
            command.Parameters.Add("?", OleDbType.VarChar).Value = newBookId
            command.Parameters.Add("?", OleDbType.VarChar).Value = oldBookId
            command.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Renames one Movies row and resets its register_date to today in the same statement.
    ''' </summary>
    Private Sub UpdateMovieId(connection As OleDbConnection, transaction As OleDbTransaction,
                               oldBookId As String, newBookId As String)
        ' עדכון חותמת תאריך ומזהה חדש
        Dim query = "UPDATE Movies SET register_date = ?, movie_id = ? WHERE movie_id = ?"

        Using command As New OleDbCommand(query, connection, transaction)
            command.Parameters.Add("?", OleDbType.Date).Value = Date.Today
            command.Parameters.Add("?", OleDbType.VarChar).Value = newBookId
            command.Parameters.Add("?", OleDbType.VarChar).Value = oldBookId
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Lists every ID beginning with the parent ID and a hyphen. The list is fully read and the
    ''' reader closed before the caller starts issuing updates on the same connection.
    ''' </summary>
    Private Function GetChildBookIds(connection As OleDbConnection, transaction As OleDbTransaction, parentBookId As String) As List(Of String)
        Dim childBookIds As New List(Of String)()

        Dim query = "SELECT movie_id FROM Movies WHERE movie_id LIKE ?"

        Using command As New OleDbCommand(query, connection, transaction)
            command.Parameters.Add("?", OleDbType.VarChar).Value = parentBookId & "-%"
            Using reader As OleDbDataReader = command.ExecuteReader()
                While reader.Read()
                    childBookIds.Add(reader("movie_id").ToString())
                End While
            End Using
        End Using

        Return childBookIds
    End Function
    ''' <summary>
    ''' Returns the distinct non-null values of one column for autocomplete lists, unsorted and
    ''' untrimmed.
    ''' </summary>
    Public Function GetAutocompleteValues(fieldName As String) As List(Of String)
        Dim allowedFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "category",
            "author",
            "stype",
            "actor",
            "illustrator",
            "Mikom"
        }

        ' Column names cannot be passed as parameters, so the name is checked case-insensitively
        ' against this fixed set before it is spliced into the SQL.
        If Not allowedFields.Contains(fieldName) Then
            Throw New ArgumentException("שדה ההשלמה האוטומטית אינו חוקי.", NameOf(fieldName))
        End If

        Dim values As New List(Of String)
        Dim query As String =
            $"SELECT DISTINCT [{fieldName}] " &
            "FROM Movies " &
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
    ''' Searches Movies by one column and returns a DataTable whose columns carry display aliases.
    ''' An empty search value returns every row, and results are ordered by the searched column.
    ''' </summary>
    Public Function SearchBooks(selectedColumn As String,
                                searchValue As String,
                                searchType As String) As DataTable
        Dim columnName = NormalizeSearchColumn(selectedColumn)
        ValidateSearchColumn(columnName)

        Dim parameters As New List(Of OleDbParameter)
        Dim whereClause As String = String.Empty
        Dim isDateColumn = columnName.Equals("register_date", StringComparison.OrdinalIgnoreCase)
        Dim isInStoreColumn = columnName.Equals("instore", StringComparison.OrdinalIgnoreCase)
        ' The search type is matched against two fixed strings: one selects an equality test and
        ' one a contains match. Any other value, including Nothing, falls through to a starts-with
        ' match.
        Dim isExtendedSearch = searchType = "חיפוש מורחב"
        Dim isExactSearch = searchType = "חיפוש שווה"

        If isDateColumn Then
            If Not String.IsNullOrWhiteSpace(searchValue) Then
                ' Dates are formatted as dd/MM/yyyy text and matched as a substring. For example
                ' "03/2024" matches any day in March 2024, and "15" matches the 15th of any month
                ' and years containing 15.
                whereClause = $"WHERE FORMAT([{columnName}], 'dd/MM/yyyy') LIKE ?"
                parameters.Add(New OleDbParameter("?", $"%{searchValue}%"))
            End If
        ElseIf isInStoreColumn Then
            If Not String.IsNullOrWhiteSpace(searchValue) Then
                Dim isInStore As Boolean

                ' Only the two exact status strings are accepted; any other non-blank text,
                ' including one with extra spaces, throws ArgumentException.
                Select Case searchValue
                    Case "בספרייה"
                        isInStore = True
                    Case "מושאל"
                        isInStore = False
                    Case Else
                        Throw New ArgumentException("יש להזין 'בספרייה' או 'מושאל' בלבד.")
                End Select

                whereClause = $"WHERE [{columnName}] = ?"
                parameters.Add(New OleDbParameter("?", isInStore))
            End If
        ElseIf Not String.IsNullOrWhiteSpace(searchValue) Then
            If isExactSearch Then
                whereClause = $"WHERE [{columnName}] = ?"
                parameters.Add(New OleDbParameter("?", searchValue))
            ElseIf isExtendedSearch Then
                whereClause = $"WHERE [{columnName}] LIKE ?"
                parameters.Add(New OleDbParameter("?", $"%{searchValue}%"))
            Else
                ' Default starts-with match: value "Har" becomes "Har%".
                whereClause = $"WHERE [{columnName}] LIKE ?"
                parameters.Add(New OleDbParameter("?", $"{searchValue}%"))
            End If
        End If

        ' The status column is turned into one of two display strings by IIF. ORDER BY uses the
        ' underlying column name, which passed the whitelist check.
        Dim query As String =
            "SELECT movie_id AS [קוד_כותר], movie_name AS [כותר], actor AS [סופר], " &
            "author AS [הוצאה], category AS [קטגורייה], stype AS [סוג], " &
            "illustrator AS [מאייר], rent_time AS [זמן השאלה], " &
            "IIF(instore, 'בספרייה', 'מושאל') AS [מצב], mikom AS [מיקום], " &
            "isbn AS [ISBN], register_date AS [ת_רישום], " &
            "publish_date AS [שנת_הוצאה], takzir AS [תקציר] " &
            $"FROM Movies {whereClause} " &
            $"ORDER BY [{columnName}]"

        Dim results As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand(query, connection)
                If parameters.Count > 0 Then
                    command.Parameters.AddRange(parameters.ToArray())
                End If

                ' The connection is not opened here; OleDbDataAdapter.Fill opens a closed
                ' connection itself and closes it again when done.
                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(results)
                End Using
            End Using
        End Using

        Return results
    End Function

    ''' <summary>
    ''' Finds titles currently marked as not in store (instore = 0), matching either the ID or the
    ''' name with a contains pattern.
    ''' </summary>
    Public Function SearchUnavailableBooks(searchByCode As Boolean,
                                           searchValue As String) As DataTable
        Dim columnName = If(searchByCode, "movie_id", "movie_name")
        Dim query =
            "SELECT movie_id AS [קוד_כותר], movie_name AS [כותר] " &
            "FROM Movies " &
            $"WHERE [{columnName}] LIKE ? AND instore = 0"
        Dim results As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand(query, connection)
                ' A Nothing search value becomes an empty string, so the pattern "%%" returns
                ' every unavailable title with a non-null value in the searched column.
                command.Parameters.AddWithValue("?", "%" & (If(searchValue, String.Empty)).Trim() & "%")

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(results)
                End Using
            End Using
        End Using

        Return results
    End Function


    ''' <summary>
    ''' True when at least one row's ID begins with the given code and a hyphen, for example "12-01"
    ''' for code "12".
    ''' </summary>
    Public Function HasCopies(parentCode As String) As Boolean
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using command As New OleDbCommand("SELECT COUNT(*) FROM Movies WHERE movie_id LIKE ?", connection)
                command.Parameters.AddWithValue("?", parentCode & "-%")
                Return Convert.ToInt32(command.ExecuteScalar()) > 0
            End Using
        End Using
    End Function


    ''' <summary>
    ''' True when the PINIQR source has any row for this exact movie_id.
    ''' </summary>
    Public Function HasRentHistory(movieId As String) As Boolean
        Using connection As New OleDbConnection(_connectionString)
            ' Open the database connection
            connection.Open()

            Using command As New OleDbCommand("SELECT COUNT(*) FROM PINIQR WHERE movie_id = ?", connection)
                ' Add the book ID as a parameter
                command.Parameters.Add("?", OleDbType.VarChar).Value = movieId

                ' Execute the command and check if records exist
                Dim result As Integer = Convert.ToInt32(command.ExecuteScalar())
                Return result > 0
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Uses the same column validation and filter rules as SearchBooks, through
    ''' BuildBookSearchWhereClause, but returns every raw Movies column without display aliases.
    ''' </summary>
    Public Function GetBooksForReport(selectedColumn As String,
                                      searchValue As String,
                                      searchType As String) As DataTable
        Dim columnName = NormalizeSearchColumn(selectedColumn)
        ValidateSearchColumn(columnName)

        Dim parameters As New List(Of OleDbParameter)
        Dim whereClause = BuildBookSearchWhereClause(columnName, searchValue, searchType, parameters)
        Dim query =
            "SELECT * FROM Movies " & whereClause & " " &
            $"ORDER BY [{columnName}]"
        Dim results As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand(query, connection)
                If parameters.Count > 0 Then
                    command.Parameters.AddRange(parameters.ToArray())
                End If

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(results)
                End Using
            End Using
        End Using

        Return results
    End Function

    ''' <summary>
    ''' Loads all PINIQR rows for one title, ordered by the date_rent column of Rents as referenced
    ''' in the SQL.
    ''' </summary>
    Public Function GetRentHistoryForReport(bookId As String) As DataTable
        Dim results As New DataTable()

        Using connection As New OleDbConnection(_connectionString)
            Using command As New OleDbCommand("SELECT * FROM PINIQR WHERE movie_id = ? ORDER BY Rents.date_rent", connection)
                command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId

                Using adapter As New OleDbDataAdapter(command)
                    adapter.Fill(results)
                End Using
            End Using
        End Using

        Return results
    End Function


    ''' <summary>
    ''' Trims unnecessary whitespace from Movie names in the Movies database.
    ''' </summary>
    Public Function CleanBookNames() As Integer
        ' Trims leading and trailing whitespace from title names in Movies, Rents and History, and
        ' returns how many titles were changed.
        Dim booksToClean As New List(Of KeyValuePair(Of String, String))()

        ' Open the database connection
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            ' Create a command to retrieve all Books
            Using command As New OleDbCommand("SELECT movie_id, movie_name FROM Movies", connection)

                ' Use a data reader to iterate over the result set
                Using reader As OleDbDataReader = command.ExecuteReader()
                    While reader.Read()
                        ' Null names are skipped, so they are neither counted nor rewritten.
                        If reader("movie_name") Is DBNull.Value Then
                            Continue While
                        End If

                        Dim originalBookName = Convert.ToString(reader("movie_name"))
                        Dim cleanBookName = originalBookName.Trim()

                        ' Check if the Movie name has leading or trailing whitespace
                        If cleanBookName <> originalBookName Then
                            ' Only names that actually change under Trim are kept, paired with
                            ' their ID. Example: "  Dune " is stored as "Dune" for its ID, while
                            ' "Dune" is left out.
                            booksToClean.Add(New KeyValuePair(Of String, String)(
                                             Convert.ToString(reader("movie_id")),
                                             cleanBookName))
                        End If
                    End While
                End Using
            End Using

            ' Returns 0 without opening a transaction when every name is already trimmed.
            If booksToClean.Count = 0 Then
                Return 0
            End If

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    For Each bookToClean In booksToClean
                        ' Each name is rewritten in all three tables inside one transaction, so
                        ' Rents and History keep the same name as Movies or nothing changes.
                        For Each tableName In {"Movies", "Rents", "History"}
                            UpdateBookName(
                                connection,
                                transaction,
                                tableName,
                                bookToClean.Key,
                                bookToClean.Value)
                        Next
                    Next

                    transaction.Commit()
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using

        Return booksToClean.Count
    End Function


    ''' <summary>
    ''' Deletes each distinct, non-blank ID from Movies and the four related tables in one
    ''' transaction. If any ID has no Movies row, the whole batch is rolled back. Copies are removed
    ''' only when their own IDs are in the list, since matching is exact.
    ''' </summary>
    Public Function DeleteBooks(bookIds As IEnumerable(Of String),
                                Optional progress As Action(Of Integer, Integer) = Nothing) As Integer
        If bookIds Is Nothing Then
            Throw New ArgumentNullException(NameOf(bookIds))
        End If

        Dim uniqueBookIds = bookIds.
            Where(Function(id) Not String.IsNullOrWhiteSpace(id)).
            Distinct(StringComparer.OrdinalIgnoreCase).
            ToList()

        If uniqueBookIds.Count = 0 Then
            Throw New InvalidOperationException("לא נבחרו כותרים למחיקה.")
        End If

        Dim completedCount As Integer

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    For Each bookId In uniqueBookIds
                        Dim movieRows = 0

                        ' Movies is deleted first, and its row count decides whether the ID
                        ' existed; the other tables may legitimately have no rows.
                        For Each tableName In {"Movies", "Rents", "History", "Diley", "Orders"}
                            Dim rowsDeleted = DeleteBookFromTable(connection, transaction, tableName, bookId)

                            If tableName = "Movies" Then
                                movieRows = rowsDeleted
                            End If
                        Next

                        ' Throwing here rolls back the deletions of every earlier ID too, so a
                        ' batch is never partly applied.
                        If movieRows = 0 Then
                            Throw New InvalidOperationException("הכותר לא נמצא במסד הנתונים: " & bookId)
                        End If

                        completedCount += 1
                        ' Progress is reported before the commit, so reaching the total does not
                        ' yet mean the deletions are saved.
                        progress?.Invoke(completedCount, uniqueBookIds.Count)
                    Next

                    transaction.Commit()
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using

        ' Returns the number of distinct IDs, which equals the number of titles deleted because
        ' any missing one would have thrown.
        Return uniqueBookIds.Count
    End Function

    ''' <summary>
    ''' Turns a standalone title into the next free copy of another title. It copies the parent's
    ''' descriptive fields onto it, renames it in Rents and History, and then moves its ID to
    ''' "base-NN" in all five tables, returning the new ID. An ID that already contains a hyphen is
    ''' refused before connecting.
    ''' </summary>
    Public Function ConvertToCopy(selectedBookId As String, baseBookId As String) As String
        If selectedBookId.Contains("-") Then
            Throw New InvalidOperationException("הכותר שנבחר כבר מסומן כעותק.")
        End If

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    ' The parent is read inside the transaction so that its details and the copy
                    ' numbering come from the same state.
                    Dim parentBook = GetBookDetails(connection, transaction, baseBookId)
                    Dim copyNumber As Integer
                    Dim newBookId As String

                    If parentBook Is Nothing Then
                        Throw New InvalidOperationException("כותר האב '" & baseBookId & "' לא קיים במערכת.")
                    End If

                    If selectedBookId = baseBookId Then
                        Throw New InvalidOperationException("לא ניתן לשייך כותר לעצמו.")
                    End If

                    ' The lowest unused copy number is taken. Example: base "12" with copies
                    ' "12-01" and "12-02" gives "12-03". ToString("00") pads to two digits but
                    ' does not cut, so copy 100 becomes "12-100".
                    copyNumber = GetMissingCopyNumber(connection, transaction, baseBookId)
                    newBookId = baseBookId & "-" & copyNumber.ToString("00")

                    ' The details and name updates must run before the ID changes below, because
                    ' they still look the row up by its old selectedBookId.
                    UpdateCopyDetailsFromParent(connection, transaction, selectedBookId, parentBook)
                    UpdateBookName(connection, transaction, "Rents", selectedBookId, parentBook.Name)
                    UpdateBookName(connection, transaction, "History", selectedBookId, parentBook.Name)

                    ' The row's rent_time, instore, Mikom and register_date are kept; only its ID
                    ' changes here.
                    For Each tableName In {"Movies", "Rents", "History", "Orders", "Diley"}
                        UpdateBookId(connection, transaction, tableName, selectedBookId, newBookId)
                    Next

                    transaction.Commit()
                    Return newBookId
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same as GetById, but reads through the caller's connection and transaction.
    ''' </summary>
    Private Function GetBookDetails(connection As OleDbConnection, transaction As OleDbTransaction, bookId As String) As BookDetails
        Using command As New OleDbCommand("SELECT * FROM Movies WHERE movie_id = ?", connection, transaction)
            command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId

            Using reader = command.ExecuteReader()
                If Not reader.Read() Then
                    Return Nothing
                End If

                Return ReadBookDetails(reader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Copies name, category, type, author, actor, ISBN, publish year, summary and illustrator from
    ''' the parent onto the selected row. It throws unless exactly one row was updated.
    ''' </summary>
    Private Sub UpdateCopyDetailsFromParent(connection As OleDbConnection,
                                            transaction As OleDbTransaction,
                                            selectedBookId As String,
                                            parentBook As BookDetails)
        Using command As New OleDbCommand(
            "UPDATE Movies SET movie_name = ?, category = ?, stype = ?, author = ?, actor = ?, " &
            "isbn = ?, publish_date = ?, takzir = ?, illustrator = ? " &
            "WHERE movie_id = ?",
            connection,
            transaction)
            command.Parameters.AddWithValue("?", parentBook.Name.Trim())
            command.Parameters.AddWithValue("?", parentBook.Category.Trim())
            command.Parameters.AddWithValue("?", parentBook.BookType.Trim())
            command.Parameters.AddWithValue("?", parentBook.Author.Trim())
            command.Parameters.AddWithValue("?", parentBook.Actor.Trim())
            command.Parameters.AddWithValue("?", parentBook.Isbn.Trim())
            command.Parameters.AddWithValue("?", parentBook.PublishYear)
            command.Parameters.AddWithValue("?", parentBook.Summary.Trim())
            command.Parameters.AddWithValue("?", parentBook.Illustrator.Trim())
            command.Parameters.AddWithValue("?", selectedBookId)

            If command.ExecuteNonQuery() <> 1 Then
                Throw New InvalidOperationException("הכותר שנבחר להפיכה לעותק לא נמצא.")
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Adds one or more copies of a book to the database based on the specified book ID.
    ''' </summary>
    ''' <param name="sourceBookId">The ID of the book to add copies for. If the ID contains a hyphen, it indicates a copy.</param>
    ''' <param name="count">The number of copies to add.</param>
    ''' <returns>A BookCopyResult object containing details about the added copies.</returns>
    Public Function AddCopies(sourceBookId As String,
                              count As Integer,
                              Optional progress As Action(Of Integer, Integer) = Nothing) As BookCopyResult
        ' A count of zero or less throws before any database work.
        If count <= 0 Then
            Throw New ArgumentOutOfRangeException(NameOf(count))
        End If

        ' If the book ID contains a hyphen, it indicates a copy, so we take the part before the hyphen
        Dim baseBookId = GetBaseBookId(sourceBookId)

        Dim result As New BookCopyResult With {
            .BaseBookId = baseBookId
        }

        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    ' If the base book doesn't exist, create the first copy from the source book
                    If Not BookExists(connection, transaction, baseBookId) Then
                        ' When the base title does not exist yet, the source is cloned under the
                        ' base ID instead. The method commits and returns at once with
                        ' ParentCreated set and no copy IDs, whatever count was requested.
                        CloneBook(connection, transaction, sourceBookId, baseBookId)
                        result.ParentCreated = True
                        transaction.Commit()
                        Return result
                    End If

                    ' Get the list of used copy numbers
                    Dim usedCopyNumbers = GetCopyNumbers(connection, transaction, baseBookId)

                    ' Candidates start at 1 and skip numbers already used, filling gaps first.
                    ' Example: used {1, 3} and count 2 gives "base-02" and "base-04".
                    Dim candidateNumber = 1

                    ' Loop until we've added the requested number of copies
                    While result.AddedCopyIds.Count < count
                        ' usedCopyNumbers is not updated inside the loop; that is enough because
                        ' candidateNumber only moves upward and never revisits a number it has
                        ' just used.
                        If Not usedCopyNumbers.Contains(candidateNumber) Then
                            Dim newCopyId = baseBookId & "-" & candidateNumber.ToString("00")
                            CloneBook(connection, transaction, sourceBookId, newCopyId)
                            result.AddedCopyIds.Add(newCopyId)
                            progress?.Invoke(result.AddedCopyIds.Count, count)
                        End If

                        candidateNumber += 1
                    End While

                    transaction.Commit()
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using

        Return result
    End Function

    ''' <summary>
    ''' מעתיק כותר בודד כפריט עצמאי עם הקוד הפנוי הראשון החל מ־1000.
    ''' </summary>
    Public Function DuplicateBook(sourceBookId As String) As String
        ' Free numbers are searched among IDs without a hyphen that parse as integers; non-numeric
        ' IDs are ignored.
        Using connection As New OleDbConnection(_connectionString)
            connection.Open()

            Using transaction As OleDbTransaction = connection.BeginTransaction()
                Try
                    Dim usedIds As New HashSet(Of Integer)()

                    Using command As New OleDbCommand(
                        "SELECT movie_id FROM Movies WHERE movie_id NOT LIKE '%-%'",
                        connection,
                        transaction)
                        Using reader = command.ExecuteReader()
                            While reader.Read()
                                Dim currentId As Integer
                                If Integer.TryParse(Convert.ToString(reader(0)), currentId) Then
                                    usedIds.Add(currentId)
                                End If
                            End While
                        End Using
                    End Using

                    ' Example: used {1000, 1001, 1003} gives 1002. The clone keeps every field of
                    ' the source except its ID, instore (True) and register_date (today).
                    Dim newId As Integer = 1000
                    While usedIds.Contains(newId)
                        newId += 1
                    End While

                    Dim newBookId = newId.ToString()

                    CloneBook(connection, transaction, sourceBookId, newBookId)
                    transaction.Commit()
                    Return newBookId
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Renumbers every Movies row to consecutive IDs from 1000 in movie_id order and carries the
    ''' new IDs into the related tables, all in one DAO transaction. It returns the old-to-new
    ''' mapping with each title's name. Rows are not filtered, so IDs containing a hyphen also
    ''' receive their own new number.
    ''' </summary>
    Public Function RenumberBookIds(Optional progress As Action(Of Integer, Integer) = Nothing) As List(Of BookIdMapping)
        Dim relatedTableNames() As String = {"Rents", "History", "Orders", "Diley"}
        Dim allTableNames() As String = {"Movies", "Rents", "History", "Orders", "Diley"}
        Dim bookMappings As New List(Of BookIdMapping)
        Dim connectionStringBuilder As New OleDbConnectionStringBuilder(_connectionString)
        Dim databasePath = connectionStringBuilder.DataSource
        ' DAO takes the database password separately, so it is read from the OleDb connection
        ' string and passed as ";PWD=..." only when present.
        Dim password = Convert.ToString(connectionStringBuilder("Jet OLEDB:Database Password"))
        Dim connectionPassword = If(String.IsNullOrEmpty(password), String.Empty, ";PWD=" & password)
        Dim daoEngine As DAO.DBEngine = New DAO.DBEngine()
        Dim daoWorkspace As DAO.Workspace = Nothing
        Dim daoDatabase As DAO.Database = Nothing
        Dim isTransactionOpen As Boolean

        Try
            ' מגדילה את מגבלת הנעילות לפני פתיחת מסד הנתונים.
            daoEngine.SetOption(DAO.SetOptionEnum.dbMaxLocksPerFile, 200000)

            daoWorkspace = daoEngine.Workspaces(0)
            daoDatabase = daoWorkspace.OpenDatabase(databasePath, False, False, connectionPassword)
            daoWorkspace.BeginTrans()
            isTransactionOpen = True

            ' מזהה זמני ממופה מקטין סכנת התנגשות בזמן עדכון הטבלאות עם קודים חדשים.
            Try
                ' An earlier run may have left the mapping table behind; it is dropped first, and
                ' a failure to drop a table that does not exist is ignored.
                daoDatabase.Execute("DROP TABLE MapMovieIds", DAO.RecordsetOptionEnum.dbFailOnError)
            Catch
            End Try

            daoDatabase.Execute("CREATE TABLE MapMovieIds (old_id TEXT(50), new_id TEXT(50))",
                                DAO.RecordsetOptionEnum.dbFailOnError)

            Dim completedSteps As Integer = 1
            ' Example: 5 fixed steps plus 4 related tables plus 5 tables gives 14. Counting starts
            ' at 1 after the table is created and reaches 14 after the final drop.
            Dim totalSteps As Integer = 5 + relatedTableNames.Length + allTableNames.Length
            ReportBookProgress(progress, completedSteps, totalSteps)

            ' מיספור כותרים רשמיים סדור לפי המזהה הישן.
            Dim nextBookId As Integer = 1000
            ' A snapshot recordset is a fixed read of the rows, so the mapping list is built from
            ' one consistent pass.
            Dim booksRecordset As DAO.Recordset = daoDatabase.OpenRecordset(
                "SELECT movie_id, movie_name FROM Movies ORDER BY movie_id",
                DAO.RecordsetTypeEnum.dbOpenSnapshot)

            Try
                While Not booksRecordset.EOF
                    ' NewId holds the final plain number, while the mapping table receives it with
                    ' a "P" prefix. Example: three rows in ORDER BY order map to 1000, 1001 and
                    ' 1002.
                    bookMappings.Add(New BookIdMapping With {
                        .OldId = Convert.ToString(booksRecordset.Fields("movie_id").Value),
                        .NewId = nextBookId.ToString(),
                        .BookName = Convert.ToString(booksRecordset.Fields("movie_name").Value)
                    })
                    nextBookId += 1
                    booksRecordset.MoveNext()
                End While
            Finally
                booksRecordset.Close()
            End Try
            completedSteps += 1
            ReportBookProgress(progress, completedSteps, totalSteps)

            For Each bookMapping In bookMappings
                ' שימוש בפרמטרים גורם לקריסה פנימית ב־DAO בהטמעת Access.
                Dim insertSql =
                    "INSERT INTO MapMovieIds (old_id, new_id) VALUES ('" &
                    EscapeAccessText(bookMapping.OldId) & "', 'P" & EscapeAccessText(bookMapping.NewId) & "')"
                ' Values are embedded as text, so EscapeAccessText doubles single quotes: old ID
                ' "O'1" is written as 'O''1'.
                daoDatabase.Execute(insertSql, DAO.RecordsetOptionEnum.dbFailOnError)
            Next
            completedSteps += 1
            ReportBookProgress(progress, completedSteps, totalSteps)

            ' קוד זמני עם קידומת מניע את סדר השינוי הישן→חדש ועוזר להיפטר מהתנגשויות.
            UpdateMappedBookIds(daoDatabase, "Movies")
            completedSteps += 1
            ReportBookProgress(progress, completedSteps, totalSteps)

            ' The related tables are mapped from the same old IDs. Example: a Rents row for "7"
            ' receives "P1000" just as the Movies row for "7" did.
            For Each tableName In relatedTableNames
                UpdateMappedBookIds(daoDatabase, tableName)
                completedSteps += 1
                ReportBookProgress(progress, completedSteps, totalSteps)
            Next

            ' הסרת הקידומת בסוף מבטיחה שאין התנגשות זמנית עם קוד אמיתי גבוה.
            For Each tableName In allTableNames
                ' Every table, Movies included, has the leading "P" removed only after all
                ' mappings are applied. This way no new number collides with an old ID still
                ' waiting to be mapped.
                RemoveTemporaryBookPrefix(daoDatabase, tableName)
                completedSteps += 1
                ReportBookProgress(progress, completedSteps, totalSteps)
            Next

            ' The mapping table is dropped inside the transaction, so a rollback also restores it
            ' as it was.
            daoDatabase.Execute("DROP TABLE MapMovieIds", DAO.RecordsetOptionEnum.dbFailOnError)
            completedSteps += 1
            ReportBookProgress(progress, completedSteps, totalSteps)
            ' dbForceOSFlush asks DAO to flush the committed changes to disk before returning.
            daoWorkspace.CommitTrans(DAO.CommitTransOptionsEnum.dbForceOSFlush)
            isTransactionOpen = False
        Catch
            ' Rollback is attempted only when BeginTrans succeeded and CommitTrans has not yet
            ' run; the original exception is then rethrown.
            If isTransactionOpen AndAlso daoWorkspace IsNot Nothing Then
                daoWorkspace.Rollback()
            End If
            Throw
        Finally
            ' סגירה ישירה חשובה כדי לשחרר את קובץ הנתונים ואת קובץ הנעילה.
            If daoDatabase IsNot Nothing Then
                daoDatabase.Close()
            End If
        End Try

        Return bookMappings
    End Function

    ''' <summary>
    ''' Replaces every movie_id in the table that has an entry in MapMovieIds with its mapped value,
    ''' using a single join update. IDs with no mapping are left unchanged.
    ''' </summary>
    Private Sub UpdateMappedBookIds(database As DAO.Database, tableName As String)
        Dim sql =
            $"UPDATE [{tableName}] " &
            "INNER JOIN MapMovieIds " &
            $"ON [{tableName}].movie_id = MapMovieIds.old_id " &
            $"SET [{tableName}].movie_id = MapMovieIds.new_id"
        database.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
    End Sub

    ''' <summary>
    ''' Strips the first character from every movie_id that begins with "P": "P1000" becomes "1000".
    ''' </summary>
    Private Sub RemoveTemporaryBookPrefix(database As DAO.Database, tableName As String)
        Dim sql =
            $"UPDATE [{tableName}] " &
            "SET movie_id = MID(movie_id, 2) " &
            "WHERE LEFT(movie_id, 1) = 'P'"
        database.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
    End Sub

    ''' <summary>
    ''' Treats Nothing as an empty string and doubles single quotes, the Access escape for text
    ''' inside '...' literals.
    ''' </summary>
    Private Function EscapeAccessText(value As String) As String
        Return If(value, String.Empty).Replace("'", "''")
    End Function

    ''' <summary>
    ''' OleDb counterpart of the DAO join update above: sets each table's movie_id to the mapped ID
    ''' within the given transaction.
    ''' </summary>
    Private Sub UpdateMappedBookIds(connection As OleDbConnection,
                                    transaction As OleDbTransaction,
                                    tableName As String)
        Dim sql =
            $"UPDATE [{tableName}] " &
            "INNER JOIN MapMovieIds " &
            $"ON [{tableName}].movie_id = MapMovieIds.old_id " &
            $"SET [{tableName}].movie_id = MapMovieIds.new_id"

        Using command As New OleDbCommand(sql, connection, transaction)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' OleDb counterpart of the DAO prefix removal: drops the leading "P" from each movie_id that
    ''' has one.
    ''' </summary>
    Private Sub RemoveTemporaryBookPrefix(connection As OleDbConnection,
                                          transaction As OleDbTransaction,
                                          tableName As String)
        Dim sql =
            $"UPDATE [{tableName}] " &
            "SET movie_id = MID(movie_id, 2) " &
            "WHERE LEFT(movie_id, 1) = 'P'"

        Using command As New OleDbCommand(sql, connection, transaction)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Calls the progress callback only when one was supplied.
    ''' </summary>
    Private Sub ReportBookProgress(progress As Action(Of Integer, Integer),
                                   completed As Integer,
                                   total As Integer)
        If progress IsNot Nothing Then
            progress(completed, total)
        End If
    End Sub

    ''' <summary>
    ''' Clones a book from the Movies table.
    ''' </summary>
    ''' <param name="connection">The OleDbConnection to use.</param>
    ''' <param name="transaction">The OleDbTransaction to use.</param>
    ''' <param name="sourceBookId">The ID of the book to clone.</param>
    ''' <param name="newBookId">The ID for the new cloned book.</param>
    Private Sub CloneBook(connection As OleDbConnection,
                          transaction As OleDbTransaction,
                          sourceBookId As String,
                          newBookId As String)
        ' INSERT ... SELECT copies the source row in one statement, overriding only the ID,
        ' instore (True) and register_date (today).
        Using command As New OleDbCommand(
            "INSERT INTO Movies (movie_id, movie_name, category, stype, author, " &
                "actor, rent_time, instore, Mikom, isbn, publish_date, " &
                "register_date, takzir, illustrator) " &
            "SELECT ?, movie_name, category, stype, author, actor, rent_time, ?, Mikom, " &
                "isbn, publish_date, ?, takzir, illustrator " &
            "FROM Movies " &
            "WHERE movie_id = ?",
            connection,
            transaction)

            command.Parameters.Add("?", OleDbType.VarWChar).Value = newBookId
            command.Parameters.Add("?", OleDbType.Boolean).Value = True
            command.Parameters.Add("?", OleDbType.Date).Value = Date.Today
            command.Parameters.Add("?", OleDbType.VarWChar).Value = sourceBookId

            ' Zero inserted rows means the source ID was not found; the exception then rolls back
            ' the caller's transaction.
            If command.ExecuteNonQuery() <> 1 Then
                Throw New InvalidOperationException("כותר המקור לא נמצא.")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Checks if a book exists in the database.
    ''' </summary>
    ''' <param name="connection">The OleDbConnection to use.</param>
    ''' <param name="transaction">The OleDbTransaction to use.</param>
    ''' <param name="bookId">The ID of the book to check.</param>
    ''' <returns>True if the book exists, False otherwise.</returns>
    Private Function BookExists(connection As OleDbConnection,
                                transaction As OleDbTransaction,
                                bookId As String) As Boolean
        ' Counts exact, untrimmed matches within the caller's transaction.
        Using command As New OleDbCommand(
            "SELECT COUNT(*) FROM Movies WHERE movie_id = ?",
            connection,
            transaction)

            command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
            Return Convert.ToInt32(command.ExecuteScalar()) > 0
        End Using
    End Function

    ''' <summary>
    ''' Retrieves the first missing copy number for the given book.
    ''' </summary>
    ''' <param name="connection">The OleDbConnection to use.</param>
    ''' <param name="transaction">The OleDbTransaction to use.</param>
    ''' <param name="baseBookId">The base book ID.</param>
    ''' <returns>The first missing copy number.</returns>
    Private Function GetMissingCopyNumber(connection As OleDbConnection,
                                          transaction As OleDbTransaction,
                                          baseBookId As String) As Integer
        ' Returns the smallest positive number not in use: used {1, 2, 4} gives 3, and no copies
        ' gives 1.
        Dim copyNumbers = GetCopyNumbers(connection, transaction, baseBookId)
        Dim candidate = 1

        While copyNumbers.Contains(candidate)
            candidate += 1
        End While

        Return candidate
    End Function

    ''' <summary>
    ''' Retrieves the set of used copy numbers for the given book.
    ''' </summary>
    ''' <param name="connection">The OleDbConnection to use.</param>
    ''' <param name="transaction">The OleDbTransaction to use.</param>
    ''' <param name="baseBookId">The base book ID.</param>
    ''' <returns>A HashSet of integers representing the used copy numbers.</returns>
    Private Function GetCopyNumbers(connection As OleDbConnection,
                                    transaction As OleDbTransaction,
                                    baseBookId As String) As HashSet(Of Integer)
        ' Collects the numeric suffixes of "base-N" IDs. Only IDs with exactly one hyphen and an
        ' integer after it count, so "12-03" yields 3 while "12-03-1" and "12-x" are ignored.
        Dim copyNumbers As New HashSet(Of Integer)()

        Using command As New OleDbCommand(
            "SELECT movie_id FROM Movies WHERE movie_id LIKE ?",
            connection,
            transaction)

            ' Search for book IDs that start with the base book ID and a hyphen
            command.Parameters.Add("?", OleDbType.VarWChar).Value = baseBookId & "-%"

            ' Extract copy numbers from the retrieved book IDs
            Using reader = command.ExecuteReader()
                While reader.Read()
                    Dim parts = Convert.ToString(reader("movie_id")).Split("-"c)
                    Dim copyNumber As Integer

                    If parts.Length = 2 AndAlso Integer.TryParse(parts(1), copyNumber) Then
                        copyNumbers.Add(copyNumber)
                    End If
                End While
            End Using
        End Using

        Return copyNumbers
    End Function

    ''' <summary>
    ''' Updates the book ID in a specific table.
    ''' </summary>
    ''' <param name="connection">The OleDbConnection to use.</param>
    ''' <param name="transaction">The OleDbTransaction to use.</param>
    ''' <param name="tableName">The name of the table to update.</param>
    ''' <param name="oldBookId">The old book ID to replace.</param>
    ''' <param name="newBookId">The new book ID to set.</param>
    Private Sub UpdateBookId(connection As OleDbConnection,
                             transaction As OleDbTransaction,
                             tableName As String,
                             oldBookId As String,
                             newBookId As String)
        ' Replaces an exact movie_id in the named table; ConvertToCopy passes only fixed table
        ' names into the SQL text.
        Dim query As String = $"UPDATE [{tableName}] SET movie_id = ? " & "WHERE movie_id = ?"

        ' Update the book ID in the specified table
        Using command As New OleDbCommand(query, connection, transaction)
            command.Parameters.Add("?", OleDbType.VarWChar).Value = newBookId
            command.Parameters.Add("?", OleDbType.VarWChar).Value = oldBookId
            command.ExecuteNonQuery()
        End Using
    End Sub


    ''' <summary>
    ''' Retrieves the base book ID from a given book ID.
    ''' </summary>
    ''' <param name="bookId">The book ID.</param>
    ''' <returns>The base book ID.</returns>
    Private Function GetBaseBookId(bookId As String) As String
        ' Split the book ID by the hyphen if it contains one
        If bookId.Contains("-") Then
            ' Returns the part before the first hyphen: "12-03" gives "12", and an ID with no
            ' hyphen is returned unchanged.
            Dim parts = bookId.Split("-"c)
            Return parts(0)
        End If

        Return bookId
    End Function
    ''' <summary>
    ''' Builds the WHERE clause for a search and adds its single parameter to the caller's list. An
    ''' empty string means no filter. The rules match the inline ones in SearchBooks: a dd/MM/yyyy
    ''' substring for dates, two fixed status strings, then exact, contains or starts-with text
    ''' matching.
    ''' </summary>
    Private Function BuildBookSearchWhereClause(columnName As String,
                                                searchValue As String,
                                                searchType As String,
                                                parameters As List(Of OleDbParameter)) As String
        If String.IsNullOrWhiteSpace(searchValue) Then
            Return String.Empty
        End If

        If columnName.Equals("register_date", StringComparison.OrdinalIgnoreCase) Then
            parameters.Add(New OleDbParameter("?", "%" & searchValue & "%"))
            Return $"WHERE FORMAT([{columnName}], 'dd/MM/yyyy') LIKE ?"
        End If

        If columnName.Equals("instore", StringComparison.OrdinalIgnoreCase) Then
            Dim isInStore As Boolean

            If searchValue = "בספרייה" Then
                isInStore = True
            ElseIf searchValue = "מושאל" Then
                isInStore = False
            Else
                Throw New ArgumentException("יש להזין 'בספרייה' או 'מושאל' בלבד.")
            End If

            parameters.Add(New OleDbParameter("?", isInStore))
            Return $"WHERE [{columnName}] = ?"
        End If

        ' Any search type other than the two fixed strings falls back to a starts-with pattern.
        Dim searchPattern As String

        If searchType = "חיפוש שווה" Then
            searchPattern = searchValue
        ElseIf searchType = "חיפוש מורחב" Then
            searchPattern = "%" & searchValue & "%"
        Else
            searchPattern = searchValue & "%"
        End If

        parameters.Add(New OleDbParameter("?", searchPattern))

        ' The exact search type uses "=" so that its unmodified value is compared literally rather
        ' than as a LIKE pattern.
        If searchType = "חיפוש שווה" Then
            Return $"WHERE [{columnName}] = ?"
        End If

        Return $"WHERE [{columnName}] LIKE ?"
    End Function

    ''' <summary>
    ''' Sets movie_name for every row in the named table with this exact ID.
    ''' </summary>
    Private Sub UpdateBookName(connection As OleDbConnection,
                               transaction As OleDbTransaction,
                               tableName As String,
                               bookId As String,
                               cleanName As String)
        Dim query As String =
            $"UPDATE [{tableName}] SET movie_name = ? " &
            "WHERE movie_id = ?"

        Using command As New OleDbCommand(query, connection, transaction)
            command.Parameters.Add("?", OleDbType.VarWChar).Value = cleanName
            command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the number of rows deleted, which DeleteBooks uses on Movies to detect an unknown
    ''' ID.
    ''' </summary>
    Private Function DeleteBookFromTable(connection As OleDbConnection,
                                         transaction As OleDbTransaction,
                                         tableName As String,
                                         bookId As String) As Integer
        ' מחיקת הרשומות של הכותר מהטבלה
        Dim deleteQuery As String =
            $"DELETE FROM [{tableName}] WHERE movie_id = ?"

        Using deleteCommand As New OleDbCommand(deleteQuery, connection, transaction)
            ' הוספת קוד הכותר כפרמטר
            deleteCommand.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
            Return deleteCommand.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Maps the status display label to the instore column; any other name passes through unchanged
    ''' for validation.
    ''' </summary>
    Private Function NormalizeSearchColumn(selectedColumn As String) As String
        If selectedColumn = "מצב" Then
            Return "instore"
        End If

        Return selectedColumn
    End Function

    Private Sub ValidateSearchColumn(columnName As String)
        ' Any column placed in the search SQL text must be in this case-insensitive set; anything
        ' else throws ArgumentException before a query is built.
        Dim allowedColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "movie_id",
            "movie_name",
            "actor",
            "author",
            "category",
            "stype",
            "illustrator",
            "instore",
            "rent_time",
            "mikom",
            "isbn",
            "register_date",
            "publish_date",
            "takzir"
        }

        If Not allowedColumns.Contains(columnName) Then
            Throw New ArgumentException("עמודת החיפוש שנבחרה אינה חוקית.")
        End If
    End Sub
End Class
