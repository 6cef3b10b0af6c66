''' <summary>
''' Pairs a book's old id with its new id and name.
''' </summary>
Public Class BookIdMapping
    Public Property OldId As String
    Public Property NewId As String
    Public Property BookName As String
End Class
