''' <summary>
''' Names a book to return, with flags for late charging and renaming.
''' </summary>
Public Class BookReturnRequest
    Public Property BookId As String
    Public Property ChargeLateDays As Boolean
    Public Property UpdateBookName As Boolean
End Class
