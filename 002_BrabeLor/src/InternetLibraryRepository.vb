' Works with a separate MySQL book catalog. One method increments the counter column for given
' book ids, and the other searches books by name and counts books with an ISBN. Each call opens
' its own MySqlConnection. Counter updates swallow every error, while catalog loading converts a
' MySqlException into InternetLibraryUnavailableException for the caller.
Imports System.Data
Imports MySql.Data.MySqlClient

Public Class InternetLibraryRepository
    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למאגר האינטרנטי.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    ''' <summary>
    ''' Ids of zero or below are dropped, but duplicates are kept. For example, {3, 0, 3, -1}
    ''' increments book 3 twice.
    ''' </summary>
    Public Sub UpdateBookCounters(bookIds As IEnumerable(Of Integer))
        Dim validIds As New List(Of Integer)
        For Each bookId In bookIds
            If bookId > 0 Then
                validIds.Add(bookId)
            End If
        Next

        ' Returns before opening any connection when nothing is left to update.
        If validIds.Count = 0 Then
            Return
        End If

        Try
            Using connection As New MySqlConnection(_connectionString)
                connection.Open()
                ' One command is built once and reused; only the @BookID value changes on each
                ' pass.
                Using command As New MySqlCommand("UPDATE books SET counter = counter + 1 WHERE ID = @BookID;", connection)
                    command.Parameters.Add("@BookID", MySqlDbType.Int32)
                    For Each bookId In validIds
                        ' The inner Try lets the remaining ids proceed after one update fails. The
                        ' outer Try covers opening the connection, so the method never throws to
                        ' its caller.
                        Try
                            command.Parameters("@BookID").Value = bookId
                            command.ExecuteNonQuery()
                        Catch
                        End Try
                    Next
                End Using
            End Using
        Catch
        End Try
    End Sub

    Public Function LoadCatalog(searchTerm As String) As InternetLibraryCatalogResult
        Dim table As New DataTable()
        Dim booksWithIsbn = 0

        Try
            Using connection As New MySqlConnection(_connectionString)
                connection.Open()

                ' The search term is wrapped in % on both sides for a substring match. A null term
                ' becomes '%%', which matches every non-null book_name.
                Using command As New MySqlCommand("SELECT * FROM books WHERE book_name LIKE @search", connection)
                    command.Parameters.AddWithValue("@search", "%" & (If(searchTerm, String.Empty)) & "%")
                    Using adapter As New MySqlDataAdapter(command)
                        adapter.Fill(table)
                    End Using
                End Using

                ' Counts over the whole table regardless of the search term. Only isbn values
                ' longer than two characters count, and COUNT(isbn) skips nulls.
                Using isbnCommand As New MySqlCommand("SELECT COUNT(isbn) FROM books WHERE LENGTH(isbn) > 2", connection)
                    Dim result = isbnCommand.ExecuteScalar()
                    If result IsNot Nothing AndAlso result IsNot DBNull.Value Then
                        booksWithIsbn = Convert.ToInt32(result)
                    End If
                End Using
            End Using
        Catch ex As MySqlException
            ' Only MySqlException is translated; other exception types propagate unchanged.
            Throw New InternetLibraryUnavailableException("לא ניתן להתחבר למאגר הספרים האינטרנטי.", ex)
        End Try

        Return New InternetLibraryCatalogResult() With {
            .Books = table,
            .BooksWithIsbnCount = booksWithIsbn
        }
    End Function
End Class

''' <summary>
''' Wraps the driver exception as InnerException so callers can catch a single type when the catalog
''' cannot be reached.
''' </summary>
Public Class InternetLibraryUnavailableException
    Inherits Exception

    Public Sub New(message As String, innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
