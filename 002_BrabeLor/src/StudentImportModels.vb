''' <summary>
''' Two plain data holders: one imported student row that keeps its source row number, and a name
''' change keyed by a student ID.
''' </summary>
Public Class StudentImportItem
    Public Property SourceRowNumber As Integer
    ''' <summary>
    ''' Nullable, so an imported row may carry no ID.
    ''' </summary>
    Public Property StudentId As Integer?
    Public Property FirstName As String
    Public Property LastName As String
    Public Property IdentityNumber As String
    Public Property ClassName As String
    Public Property Street As String
    Public Property Town As String
    Public Property Phone As String
    Public Property Mobile As String
    Public Property Email As String
    Public Property Memo As String
End Class

''' <summary>
''' Unlike the import row, the ID here is required.
''' </summary>
Public Class StudentNameUpdate
    Public Property StudentId As Integer
    Public Property LastName As String
    Public Property FirstName As String
End Class
