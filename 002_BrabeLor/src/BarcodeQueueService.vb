''' <summary>
''' Keeps an in-memory queue of LabelItem records keyed by קוד_כותר, and every lookup compares that
''' key without regard to case. Add refuses a duplicate key. UpdateBook and ApplyBulkChanges edit
''' queued items in place, while Remove and Clear take items out. The same list object is shared
''' with callers through Items.
''' </summary>
Public Class BarcodeQueueService

    Private ReadOnly _items As List(Of LabelItem)

    Public Sub New()
        _items = New List(Of LabelItem)()
    End Sub

    ''' <summary>
    ''' Returns the internal list itself, so anything added through it skips Add's duplicate check.
    ''' </summary>
    Public ReadOnly Property Items As List(Of LabelItem)
        Get
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Returns False for Nothing or when the key is already queued; for example, "ab1" is refused
    ''' if "AB1" is present.
    ''' </summary>
    Public Function Add(item As LabelItem) As Boolean

        If item Is Nothing Then Return False

        Dim exists = _items.Any(
            Function(existingItem) _
                String.Equals(
                    existingItem.קוד_כותר,
                    item.קוד_כותר,
                    StringComparison.OrdinalIgnoreCase
                )
        )

        If exists Then Return False

        _items.Add(item)
        Return True

    End Function

    ''' <summary>
    ''' Removes every item whose key matches and reports whether at least one was removed.
    ''' </summary>
    Public Function Remove(bookId As String) As Boolean

        Dim removedCount = _items.RemoveAll(
            Function(item) _
                String.Equals(
                    item.קוד_כותר,
                    bookId,
                    StringComparison.OrdinalIgnoreCase
                )
        )

        Return removedCount > 0

    End Function

    ''' <summary>
    ''' Copies Name, Actor and Location onto the first queued item whose key equals BookId; an
    ''' unknown id changes nothing.
    ''' </summary>
    Public Sub UpdateBook(book As BookDetails)

        If book Is Nothing Then Return

        Dim existingItem = _items.FirstOrDefault(
            Function(item) _
                String.Equals(
                    item.קוד_כותר,
                    book.BookId,
                    StringComparison.OrdinalIgnoreCase
                )
        )

        If existingItem Is Nothing Then Return

        existingItem.כותר = book.Name
        existingItem.סופר = book.Actor
        existingItem.מיקום = book.Location

    End Sub

    Public Sub ApplyBulkChanges(bookIds As IEnumerable(Of String), changes As BookBulkUpdate)

        If bookIds Is Nothing OrElse changes Is Nothing Then Exit Sub

        Dim selectedIds As New HashSet(Of String)(
            bookIds,
            StringComparer.OrdinalIgnoreCase
        )

        For Each item In _items

            ' An item counts as selected on an exact key match, or when its key starts with a
            ' selected id plus "-". Selecting "A12" hits "a12" and "A12-3" but not "A123".
            Dim isSelectedBook As Boolean = selectedIds.Any(
                Function(bookId) _
                    String.Equals(
                        item.קוד_כותר,
                        bookId,
                        StringComparison.OrdinalIgnoreCase
                    ) OrElse
                    item.קוד_כותר.StartsWith(
                        bookId & "-",
                        StringComparison.OrdinalIgnoreCase
                    )
            )

            If Not isSelectedBook Then Continue For

            ' A blank or whitespace Actor leaves סופר unchanged.
            If Not String.IsNullOrWhiteSpace(changes.Actor) Then
                item.סופר = changes.Actor.Trim()
            End If

            ' Location is applied only to exact matches, not to the "-" suffixed keys. Nothing
            ' leaves it unchanged, while an empty or all-space value clears it to "".
            If selectedIds.Contains(item.קוד_כותר) AndAlso Not changes.Location Is Nothing Then
                item.מיקום = changes.Location.Trim()
            End If

        Next

    End Sub

    Public Sub Clear()
        _items.Clear()
    End Sub

End Class
