''' <summary>
''' Carries one user's ID, name, password and admin flag, plus separate permissions to add or edit
''' books and students and to rent or return books.
''' </summary>
Public Class UserDetails
    Public Property UserId As Integer
    Public Property UserName As String
    Public Property Password As String
    Public Property IsAdmin As Boolean
    Public Property CanAddBooks As Boolean
    Public Property CanEditBooks As Boolean
    Public Property CanAddStudents As Boolean
    Public Property CanEditStudents As Boolean
    Public Property CanRentBooks As Boolean
    Public Property CanReturnBooks As Boolean
End Class
