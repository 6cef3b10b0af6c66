''' <summary>
''' Reports a base book id, a parent-created flag, and added copy ids, initially empty.
''' </summary>
Public Class BookCopyResult
    Public Property BaseBookId As String
    Public Property ParentCreated As Boolean
    Public Property AddedCopyIds As New List(Of String)
End Class
