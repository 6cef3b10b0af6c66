''' <summary>
''' One rental's return view: book, student, rent date, allowed days, and late days kept beside a
''' separately set IsLate flag.
''' </summary>
Public Class BookReturnInfo
    Public Property BookId As String
    Public Property BookName As String
    Public Property StudentId As Integer
    Public Property StudentName As String
    Public Property RentDate As Date
    Public Property RentalDays As Integer
    Public Property LateDays As Integer
    Public Property IsLate As Boolean
End Class
