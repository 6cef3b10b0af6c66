''' <summary>
''' The repositories through AppServices, on a database the Jet stand-in creates from Alretix.sql.
''' </summary>
Public Class DatabaseRepositoryTests

    ''' <summary>
    ''' xUnit creates one instance per Fact, so each test gets a reset, fully migrated database.
    ''' </summary>
    Public Sub New()
        TestDatabase.Reset()
        AppServices.DatabaseMigrations.ApplyPendingMigrations()
    End Sub

    ''' <summary>
    ''' Shared so other test classes can add rows the same way. Every book is registered on 1 March
    ''' 2024 with publish year 1999, and the search checks in
    ''' BookSearchesMatchLikeJetWithoutRegardToCase rely on those values.
    ''' </summary>
    Friend Shared Sub AddBook(id As String, name As String, Optional rentDays As String = "14")
        Assert.True(AppServices.BookData.Add(New BookDetails With {
            .BookId = id, .Name = name, .Category = "ילדים", .BookType = "ספר", .Author = "כתר", .Actor = "לאה גולדברג",
            .RentalDays = rentDays, .IsInStore = True, .Isbn = "965", .Summary = "", .Location = "מדף 1",
            .Illustrator = "", .PublishYear = 1999, .RegisterDate = New Date(2024, 3, 1)}))
    End Sub

    ''' <summary>
    ''' The identity number is "0" followed by the id; for example, 12 gives "012", which the picker
    ''' search by identity finds. Every student ends on 30/06/2030.
    ''' </summary>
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
        ' Rented 10 days ago with 7 rental days, so the book is 10 − 7 = 3 days late today.
        Dim rentDate As Date = Date.Today.AddDays(-10)

        Assert.Equal(2, AppServices.RentData.RentBooks(1, {"1000", "1001"}, "מנהל", rentDate))

        Assert.False(AppServices.BookData.GetById("1000").IsInStore)
        ' Utilized rises by one for each book rented, from 0 to 2.
        Assert.Equal("2", AppServices.StudentData.GetById(1).Utilized)
        Assert.Equal(2, AppServices.RentData.GetActiveRentals(1).Rows.Count)
        Dim info = AppServices.RentData.GetReturnInfo("1000", Date.Today)
        Assert.Equal(3, info.LateDays)
        Assert.Equal("כהן דנה", info.StudentName)
        Assert.Equal(rentDate, info.RentDate)

        ' Late days are charged on this return. Utilized goes from 2 to 5, the earlier 2 plus the
        ' 3 late days, and one delay row of 3 days is recorded.
        Dim result = AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "1000", .ChargeLateDays = True}}, "מנהל", Date.Today)

        Assert.Equal(1, result.ReturnedCount)
        Assert.True(AppServices.BookData.GetById("1000").IsInStore)
        Assert.Equal("5", AppServices.StudentData.GetById(1).Utilized)
        Dim charges = AppServices.RentData.GetStudentDelays(1)
        Assert.Equal(1, charges.Rows.Count)
        Assert.Equal(3, Convert.ToInt32(charges.Rows(0)("חיוב_בימים")))
        Assert.Equal(1, AppServices.RentData.GetActiveRentals(1).Rows.Count)
        ' HasRentHistory takes the student id as a string.
        Assert.True(AppServices.StudentData.HasRentHistory("1"))
    End Sub

    <Fact>
    Public Sub BookSearchesMatchLikeJetWithoutRegardToCase()
        AddBook("AB1", "Alice", "7")
        AddBook("1000", "אליס בארץ הפלאות", "7")
        AddBook("1001", "הנסיך הקטן", "7")
        ' Renting 1001 makes it the only book out of the store, which the "instore" search for
        ' "מושאל" then finds.
        AppServices.RentData.RentBooks(1, {"1001"}, "מנהל", Date.Today)
        Dim codes = Function(table As DataTable) String.Join(",", table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))

        ' "ab1" finds "AB1", so code lookups ignore case, just as the name search for "ALICE"
        ' finds "Alice".
        Assert.True(AppServices.BookData.ExistsById("ab1"))
        Assert.Equal("AB1", codes(AppServices.BookData.SearchBooks("movie_name", "ALICE", "חיפוש שווה")))
        ' The word sits in the middle of the name, so "חיפוש מורחב" matches anywhere in the text.
        ' "התחלה" on the next line matches only the start: "10" finds 1000 and 1001 but not AB1.
        Assert.Equal("1000", codes(AppServices.BookData.SearchBooks("movie_name", "בארץ", "חיפוש מורחב")))
        Assert.Equal("1000,1001", codes(AppServices.BookData.SearchBooks("movie_id", "10", "התחלה")))
        Assert.Equal("1001", codes(AppServices.BookData.SearchBooks("instore", "מושאל", "")))
        ' The value is matched against part of the date written as dd/MM/yyyy. All three books
        ' from 01/03/2024 match "/03/2024", and none match "/04/2024".
        Assert.Equal(3, AppServices.BookData.SearchBooks("register_date", "/03/2024", "").Rows.Count)
        Assert.Empty(AppServices.BookData.SearchBooks("register_date", "/04/2024", "").Rows)
        Dim found = AppServices.BookData.SearchBooks("movie_id", "1000", "חיפוש שווה").Rows(0)
        Assert.Equal("בספרייה", found("מצב"))
        Assert.Equal(New Date(2024, 3, 1), found("ת_רישום"))
        Assert.Equal(1999, found("שנת_הוצאה"))
    End Sub

    <Fact>
    Public Sub StudentSearchesCoverNumbersDatesAndTheFullName()
        AddStudent(1, "כהן", "דנה")
        AddStudent(12, "לוי", "יוסי", "ד2")
        Dim codes = Function(table As DataTable) String.Join(",", table.Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(0))))

        ' Ids are matched as text for "התחלה", so "1" finds both 1 and 12, while "חיפוש שווה" with
        ' "12" finds only 12.
        Assert.Equal("1,12", codes(AppServices.StudentData.SearchStudents("customer_id", "1", "התחלה")))
        Assert.Equal("12", codes(AppServices.StudentData.SearchStudents("customer_id", "12", "חיפוש שווה")))
        Assert.Equal("1,12", codes(AppServices.StudentData.SearchStudents("end_date", "30/06/2030", "חיפוש שווה")))
        Assert.Equal("12", codes(AppServices.StudentData.SearchStudents("class", "ד", "התחלה")))
        ' Mode 0 matches the last name followed by the start of the first name. Mode 2 matches
        ' identity numbers: "012" is student 12's number, while student 1's is "01".
        Assert.Equal("12", codes(AppServices.StudentData.SearchStudentPicker(0, "לוי יו")))
        Assert.Equal("לוי יוסי", AppServices.StudentData.SearchStudentPicker(2, "012").Rows(0)("שם_התלמיד"))
    End Sub

    <Fact>
    Public Sub ReportsOverPiniqrQr1AndRentCountShowLoansLateBooksAndRanking()
        AddBook("1000", "אליס", "7")
        AddBook("1001", "הנסיך הקטן", "30")
        AddStudent(1, "כהן", "דנה")
        AddStudent(2, "לוי", "יוסי")
        AppServices.RentData.RentBooks(1, {"1000"}, "מנהל", Date.Today.AddDays(-10))
        AppServices.RentData.RentBooks(2, {"1001"}, "מנהל", Date.Today.AddDays(-5))
        Dim reports = AppServices.ReportData

        ' Days left are the rental days minus the days since the rent: 7 − 10 = −3 and 30 − 5 =
        ' 25. Only the first is late, by 3 days, and its due date is today − 10 + 7 = today − 3.
        Dim active = reports.LoadActiveRents("movie_id", "", "", "", Date.Today, Date.Today)
        Assert.Equal({-3, 25}, active.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ימים_נשארו"))))
        Dim late = reports.LoadLateBooks("", "", "", "", Date.Today, Date.Today)
        Assert.Equal(1, late.Rows.Count)
        Assert.Equal(3, CInt(late.Rows(0)("ימי_איחור")))
        Assert.Equal(Date.Today.AddDays(-3), late.Rows(0)("תאריך_משוער"))
        ' The field argument is an SQL expression, here last name then first name, and the value
        ' is matched against it.
        Assert.Equal("כהן דנה", reports.LoadLateBooksForPrint("Customers.sname & ' ' & Customers.fname", "כהן", "", "", Date.Today, Date.Today).Rows(0)("fullname"))
        ' Only the rent from 5 days ago falls between today − 7 and today; the one from 10 days
        ' ago does not.
        Assert.Equal("1001", reports.LoadAllRents("date_rent", "", "", "", Date.Today.AddDays(-7), Date.Today).Rows(0)("קוד_כותר"))
        ' When the field is a name, the Today-to-Today range does not filter, so the rent from 5
        ' days ago is still found.
        Assert.Equal("לוי יוסי", reports.LoadAllRents("sname & ' ' & fname", "לוי", "", "", Date.Today, Date.Today).Rows(0)("שם_התלמיד"))
        Assert.Equal(2, reports.LoadRentRanking("Total", "1", "", "").Rows.Count)
        Assert.Equal(1, AppServices.StudentData.GetRentHistoryForReport(1).Rows.Count)
        Assert.Equal(1, AppServices.StudentData.GetDelayedBooksForReport(1).Rows.Count)

        ' Returning the late book with charging on records its 3 late days in the delay history.
        AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "1000", .ChargeLateDays = True}}, "מנהל", Date.Today)
        Assert.Equal(3, CInt(reports.LoadDelayHistory("", "", "", "", Date.Today, Date.Today).Rows(0)("מספר_ימי_חיוב")))
    End Sub

    <Fact>
    Public Sub DashboardAndInfoCountTodayLateAndExpired()
        AddBook("1000", "אליס", "7")
        AddBook("1001", "הנסיך הקטן", "30")
        AddStudent(1, "כהן", "דנה")
        AddStudent(2, "לוי", "יוסי")
        ' Student 2's end date becomes yesterday, so ExpiredStudentsCount counts only that
        ' student.
        AppServices.StudentData.UpdateMany({2}, New StudentBulkUpdate With {.EndDate = Date.Today.AddDays(-1)})
        ' The date is always 4 January of the current year. Its year is therefore the only rent
        ' year, and its week is the one computed below.
        AppServices.RentData.RentBooks(1, {"1000"}, "מנהל", New Date(2026, 1, 4).AddYears(Date.Today.Year - 2026))
        AppServices.RentData.RentBooks(2, {"1001"}, "מנהל", Date.Today)
        ' Book 1001 is rented and returned today, giving one rent and one return today. Book 1000
        ' stays out and late, making the single borrowed and overdue book.
        AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "1001"}}, "מנהל", DateTime.Now)

        Dim summary = AppServices.DashboardData.GetSummary()
        Assert.Equal({2, 2, 1, 1, 1, 1, 1}, {summary.BooksCount, summary.StudentsCount, summary.ExpiredStudentsCount,
                                           summary.OverdueBooksCount, summary.BorrowedBooksCount, summary.TodayRentsCount, summary.TodayReturnsCount})
        Assert.Equal({Date.Today.Year}, AppServices.DashboardData.GetRentYears())
        Assert.Equal(2, AppServices.DashboardData.GetMonthlyRentTotals(Date.Today.Year).Values.Sum())
        Dim stats = AppServices.InfoData.GetGeneralStatistics(Date.Today).ToDictionary(Function(p) p.Label, Function(p) p.Value)
        Assert.Equal({1, 1, 1, 1}, {stats("פג תוקף המנוי"), stats("כותרים הוחזרו היום"), stats("כותרים הושאלו היום"), stats("כותרים באיחור")})
        Assert.Contains(AppServices.InfoData.GetTopStudents(), Function(p) p.Label = "כהן דנה" AndAlso p.Value = 1)
        Dim jan1 As New Date(Date.Today.Year, 1, 1)
        ' The 4 January rent lies 3 days after 1 January. With weeks starting on Sunday, it falls
        ' in week (3 + weekday of 1 January) \ 7 + 1. If 1 January is a Thursday, that is (3 + 4)
        ' \ 7 + 1 = 2; if it is a Monday, (3 + 1) \ 7 + 1 = 1.
        Dim expectedWeek As Integer = (3 + CInt(jan1.DayOfWeek)) \ 7 + 1
        Assert.Contains(AppServices.InfoData.GetWeeklyRentals(), Function(p) p.Label = expectedWeek.ToString())
        ' Weeks come in number order: week 12 or 13 after week 3 or 4.
        AddBook("1002", "חסמבה", "7")
        ' The March rent is added before the January one. Weeks must still come out sorted as
        ' numbers, where a text sort would put "12" before "3".
        AppServices.RentData.RentBooks(1, {"1001"}, "מנהל", New Date(Date.Today.Year, 3, 20))
        AppServices.RentData.RentBooks(1, {"1002"}, "מנהל", New Date(Date.Today.Year, 1, 20))
        Dim weeks = AppServices.InfoData.GetWeeklyRentals().Select(Function(p) CInt(p.Label)).ToList()
        Assert.Equal(weeks.OrderBy(Function(w) w), weeks)
        Assert.Contains(AppServices.InfoData.GetMonthlyRentals(), Function(p) p.Label = Date.Today.ToString("yyyy-MM"))
    End Sub

    <Fact>
    Public Sub RenumberingBooksThroughDaoAndStudentsMovesTheirLoans()
        ' Ids are renumbered from 1000 in the order 0042, 500, 500-01, and students 7 and 9 become
        ' 1 and 2. Both the loan and the order must follow their new ids.
        AddBook("0042", "אליס", "7")
        AddBook("500", "הנסיך הקטן", "7")
        AddBook("500-01", "הנסיך הקטן", "7")
        AddStudent(7, "כהן", "דנה")
        AddStudent(9, "לוי", "יוסי")
        AppServices.RentData.RentBooks(9, {"500-01"}, "מנהל", Date.Today)
        AppServices.OrderData.Save(7, "0042", Date.Today)

        Dim mappings = AppServices.BookData.RenumberBookIds()
        AppServices.StudentData.RenumberStudentIds()

        Assert.Equal({"0042>1000", "500>1001", "500-01>1002"}, mappings.Select(Function(m) m.OldId & ">" & m.NewId))
        Assert.Equal("1002", AppServices.RentData.GetActiveRentals(2).Rows(0)("קוד_כותר"))
        Assert.False(AppServices.BookData.GetById("1002").IsInStore)
        Dim order = AppServices.OrderData.GetAll().Rows(0)
        Assert.Equal({"1000", "1"}, {CStr(order("קוד_כותר")), CStr(order("קוד_תלמיד"))})
        Assert.Equal("לוי", AppServices.StudentData.GetById(2).LastName)
    End Sub

    <Fact>
    Public Sub ChangingABookCodeRenamesItsCopiesAndTheirLoans()
        AddBook("1000", "אליס", "7")
        ' Two copies are added as "1000-01" and "1000-02". Changing the code renames both copies
        ' and moves the loan on "1000-02" to "2000-02".
        AppServices.BookData.AddCopies("1000", 2)
        AddStudent(1, "כהן", "דנה")
        AppServices.RentData.RentBooks(1, {"1000-02"}, "מנהל", Date.Today)

        Assert.True(AppServices.BookData.ChangeId("1000", "2000"))

        Assert.Equal({"2000", "2000-01", "2000-02"}, AppServices.BookData.GetBookFamily("2000").Select(Function(b) b.BookId))
        Assert.False(AppServices.BookData.ExistsById("1000-01"))
        Assert.Equal("2000-02", AppServices.RentData.GetActiveRentals(1).Rows(0)("קוד_כותר"))
    End Sub

    <Fact>
    Public Sub UsersAndSettingsRoundTrip()
        Assert.False(AppServices.UserData.HasUsers())
        Assert.True(AppServices.UserData.AddUser(New UserDetails With {.UserName = "Admin", .Password = "Secret", .IsAdmin = True, .CanRentBooks = True}))
        AppServices.SettingsData.Save(New LibrarySettings With {.StoreName = "ספריית בית הספר", .DefaultRentDays = 14, .Payment = 2.5D, .StickerCopies = 3})

        ' The user name and password are given in a different case from the stored ones and still
        ' match. CanAddBooks was never set, so it reads False.
        Dim user = AppServices.UserData.Authenticate("admin", "SECRET")
        Assert.True(user.IsAdmin AndAlso user.CanRentBooks AndAlso Not user.CanAddBooks)
        Assert.Equal("מנהל מערכת", AppServices.UserData.GetAll().Rows(0)("מצב"))
        Dim settings = AppServices.SettingsData.Load()
        ' Payment is formatted with the invariant culture, so it reads "2.5" whatever the
        ' machine's decimal separator.
        Assert.Equal({"ספריית בית הספר", "14", "2.5", "3"}, {settings.StoreName, settings.DefaultRentDays.ToString(), settings.Payment.ToString(Globalization.CultureInfo.InvariantCulture), settings.StickerCopies.ToString()})
    End Sub

    <Fact>
    Public Sub TopFiveStudentsKeepsEveryStudentTiedWithTheFifth()
        For id As Integer = 1 To 6
            AddBook((1000 + id).ToString(), "ספר " & id.ToString(), "7")
            AddStudent(id, "משפחה" & id.ToString(), "תלמיד")
            AppServices.RentData.RentBooks(id, {(1000 + id).ToString()}, "מנהל", Date.Today)
        Next
        ' Student 1 returns book 1001 and rents it again, ending with 2 rents while the other five
        ' have 1 each. All five tied students are kept, so the list has 6 entries, led by student
        ' 1.
        AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "1001"}}, "מנהל", Date.Today)
        AppServices.RentData.RentBooks(1, {"1001"}, "מנהל", Date.Today)

        Dim top = AppServices.InfoData.GetTopStudents()

        Assert.Equal(6, top.Count)
        Assert.Equal("משפחה1 תלמיד", top(0).Label)
        Assert.Equal(2, top(0).Value)
    End Sub

End Class
