' Reads and writes the rental tables of an OLE DB database: per-student rental and delay grids, a
' rental-history check, batch checkout and batch return. Every public method opens its own
' short-lived connection from the stored connection string, so the class keeps no other state
' between calls. RentBooks and ReturnBooks first validate and trim their whole input. They then
' run one private helper per table inside a single transaction, committing only after every item
' succeeds and rolling back on any exception. GetReturnInfo previews the same late-day calculation
' that ReturnBooks later applies.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.OleDb
Imports System.Linq

Public Class RentRepository
  ''' <summary>
  ''' Set once by the constructor; each method builds a fresh OleDbConnection from it rather than
  ''' sharing an open connection.
  ''' </summary>
  Private ReadOnly _connectionString As String

  ''' <summary>
  ''' Rejects null, empty or whitespace-only strings up front, so a bad setting fails here rather
  ''' than at the first connection open.
  ''' </summary>
  Public Sub New(ByVal connectionString As String)
    If String.IsNullOrWhiteSpace(connectionString) Then
      Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
    End If
    _connectionString = connectionString
  End Sub

  ''' <summary>
  ''' Lists the student's rentals that have no return date, oldest first; the bracketed aliases
  ''' become the DataTable column names seen by callers.
  ''' </summary>
  Public Function GetActiveRentals(ByVal studentId As Integer) As DataTable
    Return LoadStudentTable(
      "SELECT Rents.movie_id AS [קוד_כותר], Movies.movie_name AS [כותר], Rents.date_rent AS [ת_השאלה], " &
      "Rents.executed_by AS [הושאל_עי] " &
      "FROM Rents INNER JOIN Movies ON Rents.movie_id = Movies.movie_id " &
      "WHERE Rents.customer_id = ? AND Rents.date_return IS NULL " &
      "ORDER BY Rents.date_rent ASC",
      studentId)
  End Function

  ''' <summary>
  ''' Lists every Diley row for the student joined to its title, with no date filter or ordering;
  ''' these are the rows AddLateCharge inserts.
  ''' </summary>
  Public Function GetStudentDelays(ByVal studentId As Integer) As DataTable
    Return LoadStudentTable(
      "SELECT Movies.movie_id AS [קוד_כותר], Movies.movie_name AS [כותר], Diley.date_diley AS [ת_החזרה], " &
      "Diley.diley_day AS [חיוב_בימים] " &
      "FROM Movies INNER JOIN Diley ON Movies.movie_id = Diley.movie_id " &
      "WHERE Diley.customer_id = ?",
      studentId)
  End Function

  ''' <summary>
  ''' Counts all Rents rows, open or closed, for this student and title. A blank title id returns
  ''' False without touching the database, and the id is trimmed to match how RentBooks stores it.
  ''' </summary>
  Public Function HasRentalHistory(ByVal studentId As Integer, ByVal bookId As String) As Boolean
    If String.IsNullOrWhiteSpace(bookId) Then
      Return False
    End If

    Using connection As New OleDbConnection(_connectionString)
      connection.Open()

      Using command As New OleDbCommand("SELECT COUNT(*) FROM Rents WHERE customer_id = ? AND movie_id = ?", connection)
        command.Parameters.Add("?", OleDbType.Integer).Value = studentId
        command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId.Trim()
        Return Convert.ToInt32(command.ExecuteScalar()) > 0
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Checks out a set of titles to one student atomically and returns how many were checked out,
  ''' which equals the validated input count because any failure throws instead.
  ''' </summary>
  Public Function RentBooks(ByVal studentId As Integer, ByVal bookIds As IEnumerable(Of String), ByVal executedBy As String, ByVal rentDate As Date) As Integer
    ' Validation runs before the connection opens, so a null, blank, duplicate or empty list
    ' throws with no database work done.
    Dim validatedBookIds As List(Of String) = ValidateRentalBookIds(bookIds)

    Using connection As New OleDbConnection(_connectionString)
      connection.Open()

      Using transaction As OleDbTransaction = connection.BeginTransaction()
        Try
          ' Per title the order matters: GetBookName runs first so an unknown id throws before any
          ' row is written, and the name it returns is copied into the Rents row. Every step
          ' shares the transaction, so one failing title undoes the titles already processed.
          For Each bookId As String In validatedBookIds
            Dim bookName As String = GetBookName(connection, transaction, bookId)
            InsertRent(connection, transaction, studentId, bookId, bookName, executedBy, rentDate)
            InsertHistory(connection, transaction, studentId, bookId, executedBy, rentDate)
            ' Runs once per title, so renting three titles adds 3 to the student's nizol.
            UpdateStudentUsage(connection, transaction, studentId)
            MarkBookAsRented(connection, transaction, bookId)
            ' Removes only this student's Orders row for the title; other students' orders for it
            ' stay.
            DeleteMatchingOrder(connection, transaction, studentId, bookId)
          Next

          transaction.Commit()
        Catch
          ' A failure inside Rollback is swallowed so that the bare Throw below rethrows the
          ' original exception with its stack trace.
          Try
            transaction.Rollback()
          Catch
          End Try

          Throw
        End Try
      End Using
    End Using

    Return validatedBookIds.Count
  End Function

  ''' <summary>
  ''' Previews a return without changing data: late days are computed against the given returnDate,
  ''' and the borrower's name is added from a second query. Returns Nothing for a blank id or when
  ''' the title has no open rental.
  ''' </summary>
  Public Function GetReturnInfo(ByVal bookId As String, ByVal returnDate As Date) As BookReturnInfo
    If String.IsNullOrWhiteSpace(bookId) Then
      Return Nothing
    End If

    Using connection As New OleDbConnection(_connectionString)
      connection.Open()
      ' Nothing is passed for the transaction because this read runs outside any transaction.
      Dim returnInfo = GetActiveReturnInfo(connection, Nothing, bookId.Trim(), returnDate)
      If returnInfo IsNot Nothing Then
        returnInfo.StudentName = GetActiveBorrowerName(connection, bookId.Trim())
      End If
      Return returnInfo
    End Using
  End Function

  ''' <summary>
  ''' Formats the open borrower as sname, a space, then fname, trimmed. With no open rental it
  ''' returns an empty string, and if several rows match only the first one read is used.
  ''' </summary>
  Private Function GetActiveBorrowerName(ByVal connection As OleDbConnection, ByVal bookId As String) As String
    Using command As New OleDbCommand("SELECT Customers.sname, Customers.fname FROM Rents INNER JOIN Customers ON Rents.customer_id = Customers.customer_id WHERE Rents.movie_id = ? AND Rents.date_return IS NULL", connection)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId

      Using reader As OleDbDataReader = command.ExecuteReader()
        If Not reader.Read() Then
          Return String.Empty
        End If

        Return (Convert.ToString(reader("sname")) & " " & Convert.ToString(reader("fname"))).Trim()
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Closes the open rentals for a batch of titles in one transaction. For each title it requires
  ''' an open rental and stamps Rents and History with the returner and date. It then puts the title
  ''' back in store, optionally records a late charge, and notes whether anyone has an order
  ''' waiting.
  ''' </summary>
  Public Function ReturnBooks(ByVal requests As IEnumerable(Of BookReturnRequest), ByVal returnedBy As String, ByVal returnDate As Date) As BookReturnResult
    Dim validatedRequests As List(Of BookReturnRequest) = ValidateReturnRequests(requests)
    Dim hasOpenOrders As Boolean

    Using connection As New OleDbConnection(_connectionString)
      connection.Open()

      Using transaction As OleDbTransaction = connection.BeginTransaction()
        Try
          For Each request As BookReturnRequest In validatedRequests
            ' Reading inside the transaction means late days come from the same state the updates
            ' below change; a title with no open rental aborts and rolls back the whole batch.
            Dim returnInfo = GetActiveReturnInfo(connection, transaction, request.BookId, returnDate)
            If returnInfo Is Nothing Then
              Throw New InvalidOperationException("הכותר " & request.BookId & " אינו מושאל.")
            End If

            UpdateReturnedRental(connection, transaction, returnInfo, request, returnedBy, returnDate)
            UpdateReturnedHistory(connection, transaction, request.BookId, returnedBy, returnDate)
            MarkBookAsAvailable(connection, transaction, request.BookId)

            ' Charging needs both the caller's flag and a positive LateDays, so a title returned
            ' on time is never charged even with the flag set.
            If request.ChargeLateDays AndAlso returnInfo.LateDays > 0 Then
              ' The Diley row is stamped with the current clock time, not with returnDate.
              AddLateCharge(connection, transaction, returnInfo, DateTime.Now)
            End If

            ' Checked after this title is returned. One title with any Orders row, from any
            ' student, makes HasOpenOrders true for the whole result.
            If HasOpenOrder(connection, transaction, request.BookId) Then
              hasOpenOrders = True
            End If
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

    ' ReturnedCount is the validated request count, since reaching this line means every request
    ' succeeded.
    Return New BookReturnResult With {
      .ReturnedCount = validatedRequests.Count,
      .HasOpenOrders = hasOpenOrders
    }
  End Function

  ''' <summary>
  ''' Validates before any connection opens, trimming each BookId in place on the caller's own
  ''' request objects. Duplicates are detected ignoring case, so "ab1" and " AB1 " collide. A null
  ''' request, blank id, duplicate or empty sequence throws InvalidOperationException; a null
  ''' sequence throws ArgumentNullException.
  ''' </summary>
  Private Function ValidateReturnRequests(ByVal requests As IEnumerable(Of BookReturnRequest)) As List(Of BookReturnRequest)
    If requests Is Nothing Then
      Throw New ArgumentNullException(NameOf(requests))
    End If

    Dim result As New List(Of BookReturnRequest)()
    Dim ids As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    For Each request As BookReturnRequest In requests
      If request Is Nothing OrElse String.IsNullOrWhiteSpace(request.BookId) Then
        Throw New InvalidOperationException("נמצאה בקשת החזרה ללא קוד כותר.")
      End If

      request.BookId = request.BookId.Trim()
      If Not ids.Add(request.BookId) Then
        Throw New InvalidOperationException("הכותר " & request.BookId & " מופיע יותר מפעם אחת ברשימת ההחזרה.")
      End If

      result.Add(request)
    Next

    If result.Count = 0 Then
      Throw New InvalidOperationException("לא נמצאו כותרים להחזרה.")
    End If

    Return result
  End Function

  ''' <summary>
  ''' Returns Nothing when the title has no open rental; otherwise only the first open row is used.
  ''' Late days are the whole calendar days between the two dates minus the title's rent_time,
  ''' floored at zero, with a null rent_time treated as 0.
  ''' </summary>
  Private Function GetActiveReturnInfo(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal bookId As String, ByVal returnDate As Date) As BookReturnInfo
    Using command As New OleDbCommand("SELECT Rents.customer_id, Rents.date_rent, Movies.movie_name, Movies.rent_time FROM Rents INNER JOIN Movies ON Rents.movie_id = Movies.movie_id WHERE Rents.movie_id = ? AND Rents.date_return IS NULL", connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId

      Using reader As OleDbDataReader = command.ExecuteReader()
        If Not reader.Read() Then
          Return Nothing
        End If

        Dim dateRent As DateTime = Convert.ToDateTime(reader("date_rent"))
        Dim rentTime As Integer = If(IsDBNull(reader("rent_time")), 0, Convert.ToInt32(reader("rent_time")))
        ' Example: rented on the 1st and returned on the 15th with rent_time 7 gives 14 - 7 = 7
        ' late days; returned on the 5th gives 4 - 7 = -3, clamped to 0. Taking .Date on both
        ' sides ignores the time of day.
        Dim lateDays As Integer = Math.Max(0, (returnDate.Date - dateRent.Date).Days - rentTime)

        Return New BookReturnInfo With {
          .BookId = bookId,
          .BookName = Convert.ToString(reader("movie_name")),
          .StudentId = Convert.ToInt32(reader("customer_id")),
          .RentDate = dateRent,
          .RentalDays = rentTime,
          .LateDays = lateDays,
          .IsLate = lateDays > 0
        }
      End Using
    End Using
  End Function

  ''' <summary>
  ''' OLE DB parameters are positional, so they must be added in the same order as the ? marks; the
  ''' optional movie_name marker and its parameter are added under the same flag to stay aligned.
  ''' </summary>
  Private Sub UpdateReturnedRental(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal returnInfo As BookReturnInfo, ByVal request As BookReturnRequest, ByVal returnedBy As String, ByVal returnDate As Date)
    Dim sql As String = "UPDATE Rents SET returned_by = ?, date_return = ?"
    If request.UpdateBookName Then
      sql = sql & ", movie_name = ?"
    End If
    sql = sql & " WHERE movie_id = ? AND date_return IS NULL"

    Using command As New OleDbCommand(sql, connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = If(returnedBy, String.Empty)
      command.Parameters.Add("?", OleDbType.Date).Value = returnDate

      If request.UpdateBookName Then
        command.Parameters.Add("?", OleDbType.VarWChar).Value = returnInfo.BookName
      End If

      command.Parameters.Add("?", OleDbType.VarWChar).Value = request.BookId

      ' Zero affected rows throws, which rolls back the whole batch in ReturnBooks.
      If command.ExecuteNonQuery() = 0 Then
        Throw New InvalidOperationException("לא נמצאה השאלה פעילה לכותר " & request.BookId & ".")
      End If
    End Using
  End Sub

  Private Sub UpdateReturnedHistory(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal bookId As String, ByVal returnedBy As String, ByVal returnDate As Date)
    Using command As New OleDbCommand("UPDATE History SET returned_by = ?, date_return = ? WHERE movie_id = ? AND date_return IS NULL", connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = If(returnedBy, String.Empty)
      command.Parameters.Add("?", OleDbType.Date).Value = returnDate
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
      ' The affected count is not checked here, so a title with no open History row does not stop
      ' the return.
      command.ExecuteNonQuery()
    End Using
  End Sub

  Private Sub MarkBookAsAvailable(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal bookId As String)
    Using command As New OleDbCommand("UPDATE Movies SET instore = 1 WHERE movie_id = ?", connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
      command.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Adds LateDays to the student's nizol and inserts a matching Diley row, both within the
  ''' caller's transaction.
  ''' </summary>
  Private Sub AddLateCharge(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal returnInfo As BookReturnInfo, ByVal delayDate As Date)
    Using command As New OleDbCommand("UPDATE Customers SET nizol = nizol + ? WHERE customer_id = ?", connection, transaction)
      command.Parameters.Add("?", OleDbType.Integer).Value = returnInfo.LateDays
      command.Parameters.Add("?", OleDbType.Integer).Value = returnInfo.StudentId
      command.ExecuteNonQuery()
    End Using

    Using command As New OleDbCommand("INSERT INTO Diley (customer_id, movie_id, date_diley, diley_day) VALUES (?, ?, ?, ?)", connection, transaction)
      command.Parameters.Add("?", OleDbType.Integer).Value = returnInfo.StudentId
      command.Parameters.Add("?", OleDbType.VarWChar).Value = returnInfo.BookId
      command.Parameters.Add("?", OleDbType.Date).Value = delayDate
      command.Parameters.Add("?", OleDbType.Integer).Value = returnInfo.LateDays
      command.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Counts Orders rows for the title from any customer, read inside the transaction.
  ''' </summary>
  Private Function HasOpenOrder(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal bookId As String) As Boolean
    Using command As New OleDbCommand("SELECT COUNT(*) FROM Orders WHERE movie_id = ?", connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
      Return Convert.ToInt32(command.ExecuteScalar()) > 0
    End Using
  End Function

  ''' <summary>
  ''' Trims each id, rejects blank ids and case-insensitive duplicates, and throws when the sequence
  ''' yields nothing; the trimmed ids are what RentBooks writes.
  ''' </summary>
  Private Function ValidateRentalBookIds(ByVal bookIds As IEnumerable(Of String)) As List(Of String)
    If bookIds Is Nothing Then
      Throw New ArgumentNullException(NameOf(bookIds))
    End If

    Dim result As New List(Of String)()
    Dim ids As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    For Each rawBookId As String In bookIds
      If String.IsNullOrWhiteSpace(rawBookId) Then
        Throw New InvalidOperationException("נמצא קוד כותר ריק בסל ההשאלה.")
      End If

      Dim bookId As String = rawBookId.Trim()
      If Not ids.Add(bookId) Then
        Throw New InvalidOperationException("הכותר " & bookId & " מופיע יותר מפעם אחת בסל ההשאלה.")
      End If

      result.Add(bookId)
    Next

    If result.Count = 0 Then
      Throw New InvalidOperationException("סל ההשאלה ריק.")
    End If

    Return result
  End Function

  ''' <summary>
  ''' Throws when the title id has no Movies row or its name is null, aborting RentBooks before
  ''' anything is inserted for that title.
  ''' </summary>
  Private Function GetBookName(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal bookId As String) As String
    Using command As New OleDbCommand("SELECT movie_name FROM Movies WHERE movie_id = ?", connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId

      Dim result As Object = command.ExecuteScalar()
      If result Is Nothing OrElse result Is DBNull.Value Then
        Throw New InvalidOperationException("הכותר " & bookId & " אינו קיים במערכת.")
      End If

      Return Convert.ToString(result)
    End Using
  End Function

  ''' <summary>
  ''' Writes the open rental row with no date_return; that null is what the active-rental queries
  ''' and the return updates look for. A null executedBy is stored as an empty string.
  ''' </summary>
  Private Sub InsertRent(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal studentId As Integer, ByVal bookId As String, ByVal bookName As String, ByVal executedBy As String, ByVal rentDate As Date)
    Using command As New OleDbCommand("INSERT INTO Rents (customer_id, movie_id, movie_name, date_rent, executed_by) VALUES (?, ?, ?, ?, ?)", connection, transaction)
      command.Parameters.Add("?", OleDbType.Integer).Value = studentId
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookName
      command.Parameters.Add("?", OleDbType.Date).Value = rentDate
      command.Parameters.Add("?", OleDbType.VarWChar).Value = If(executedBy, String.Empty)
      command.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' History gets the same rental without movie_name; UpdateReturnedHistory later fills its return
  ''' columns.
  ''' </summary>
  Private Sub InsertHistory(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal studentId As Integer, ByVal bookId As String, ByVal executedBy As String, ByVal rentDate As Date)
    Using command As New OleDbCommand("INSERT INTO History (customer_id, movie_id, date_rent, executed_by) VALUES (?, ?, ?, ?)", connection, transaction)
      command.Parameters.Add("?", OleDbType.Integer).Value = studentId
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
      command.Parameters.Add("?", OleDbType.Date).Value = rentDate
      command.Parameters.Add("?", OleDbType.VarWChar).Value = If(executedBy, String.Empty)
      command.ExecuteNonQuery()
    End Using
  End Sub

  Private Sub UpdateStudentUsage(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal studentId As Integer)
    Using command As New OleDbCommand("UPDATE Customers SET nizol = nizol + 1 WHERE customer_id = ?", connection, transaction)
      command.Parameters.Add("?", OleDbType.Integer).Value = studentId
      command.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' instore 0 here and 1 in MarkBookAsAvailable are the only availability values this class
  ''' writes.
  ''' </summary>
  Private Sub MarkBookAsRented(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal bookId As String)
    Using command As New OleDbCommand("UPDATE Movies SET instore = 0 WHERE movie_id = ?", connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
      command.ExecuteNonQuery()
    End Using
  End Sub

  Private Sub DeleteMatchingOrder(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal studentId As Integer, ByVal bookId As String)
    Using command As New OleDbCommand("DELETE FROM Orders WHERE movie_id = ? AND customer_id = ?", connection, transaction)
      command.Parameters.Add("?", OleDbType.VarWChar).Value = bookId
      command.Parameters.Add("?", OleDbType.Integer).Value = studentId
      command.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' No explicit Open is needed, because OleDbDataAdapter.Fill opens a closed connection and closes
  ''' it again. The SQL must contain exactly one ? marker, which is bound to studentId.
  ''' </summary>
  Private Function LoadStudentTable(ByVal sql As String, ByVal studentId As Integer) As DataTable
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
End Class
