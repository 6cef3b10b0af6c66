''' <summary>
''' Plain integer counters: books, students, expired students, overdue and borrowed books, orders,
''' and today's rents and returns, each 0 until set.
''' </summary>
Public Class DashboardSummary
    Public Property BooksCount As Integer
    Public Property StudentsCount As Integer
    Public Property ExpiredStudentsCount As Integer
    Public Property OverdueBooksCount As Integer
    Public Property BorrowedBooksCount As Integer
    Public Property OrdersCount As Integer
    Public Property TodayRentsCount As Integer
    Public Property TodayReturnsCount As Integer
End Class
