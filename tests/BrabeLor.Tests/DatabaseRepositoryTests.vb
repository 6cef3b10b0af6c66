''' <summary>
''' The repositories through AppServices, on a database the Jet stand-in creates from Alretix.sql.
''' </summary>
Public Class DatabaseRepositoryTests

    Public Sub New()
        TestDatabase.Reset()
        AppServices.DatabaseMigrations.ApplyPendingMigrations()
    End Sub

    Friend Shared Sub AddBook(id As String, name As String, Optional rentDays As String = "14")
        Assert.True(AppServices.BookData.Add(New BookDetails With {
            .BookId = id, .Name = name, .Category = "ילדים", .BookType = "ספר", .Author = "כתר", .Actor = "לאה גולדברג",
            .RentalDays = rentDays, .IsInStore = True, .Isbn = "965", .Summary = "", .Location = "מדף 1",
            .Illustrator = "", .PublishYear = 1999, .RegisterDate = New Date(2024, 3, 1)}))
    End Sub

    Friend Shared Sub AddStudent(id As Integer, lastName As String, firstName As String, Optional className As String = "ג1")
        Assert.True(AppServices.StudentData.Add(New StudentDetails With {
            .StudentId = id, .FirstName = firstName, .LastName = lastName, .IdentityNumber = "0" & id.ToString(),
            .Street = "הרצל 1", .Town = "חיפה", .Email = "", .Phone = "04-1234567", .Mobile = "", .DateIn = New Date(2024, 9, 1),
            .EndDate = New Date(2030, 6, 30), .NumberOfMovies = "3", .Status = "פעיל", .Utilized = "0", .ClassName = className,
            .Payment = "0", .Memo = ""}))
    End Sub

    <Fact>
    Public Sub RentThenReturnLateChargesTheStudentAndFreesTheBook()
        AddBook("1000", "אליס בארץ הפלאות", "7")
        AddBook("1001", "הנסיך הקטן", "7")
        AddStudent(1, "כהן", "דנה")
        Dim rentDate As Date = Date.Today.AddDays(-10)

        Assert.Equal(2, AppServices.RentData.RentBooks(1, {"1000", "1001"}, "מנהל", rentDate))

        Assert.False(AppServices.BookData.GetById("1000").IsInStore)
        Assert.Equal("2", AppServices.StudentData.GetById(1).Utilized)
        Assert.Equal(2, AppServices.RentData.GetActiveRentals(1).Rows.Count)
        Dim info = AppServices.RentData.GetReturnInfo("1000", Date.Today)
        Assert.Equal(3, info.LateDays)
        Assert.Equal("כהן דנה", info.StudentName)
        Assert.Equal(rentDate, info.RentDate)

        Dim result = AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "1000", .ChargeLateDays = True}}, "מנהל", Date.Today)

        Assert.Equal(1, result.ReturnedCount)
        Assert.True(AppServices.BookData.GetById("1000").IsInStore)
        Assert.Equal("5", AppServices.StudentData.GetById(1).Utilized)
        Dim charges = AppServices.RentData.GetStudentDelays(1)
        Assert.Equal(1, charges.Rows.Count)
        Assert.Equal(3, Convert.ToInt32(charges.Rows(0)("חיוב_בימים")))
        Assert.Equal(1, AppServices.RentData.GetActiveRentals(1).Rows.Count)
        Assert.True(AppServices.StudentData.HasRentHistory("1"))
    End Sub

End Class
