Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' FrmDashboard filled from DashboardRepository, its two charts drawn by the stand-in in
''' stubs/DataVisualization.
''' </summary>
Public Class DashboardTests

    <Fact>
    Public Sub TheDashboardShowsTheCountsAndFillsBothChartsByYear()
        ' The database is reset first, so every count and bar checked below comes only from the
        ' rows this test adds.
        TestDatabase.Reset()
        Dim today = Date.Today
        For Each bookId In {"1", "2", "3", "4"}
            AppServices.BookData.Add(New BookDetails With {
                .BookId = bookId, .Name = "ספר " & bookId, .Actor = "", .Category = "", .BookType = "", .Author = "",
                .RentalDays = "14", .IsInStore = True, .Location = "", .Isbn = "", .Summary = "", .Illustrator = "",
                .RegisterDate = today})
        Next
        ' Student 1's subscription ends next year and student 2's ended last year, so only the end
        ' date tells the two apart.
        AddStudent(1, today.AddYears(1))
        AddStudent(2, today.AddYears(-1))
        ' The first of July always falls inside the previous calendar year, whatever today's date,
        ' so this rent lands only in that year's monthly chart.
        Dim lastYear = New Date(today.Year - 1, 7, 1)
        AppServices.RentData.RentBooks(1, {"1"}, "admin", today.AddDays(-30))
        AppServices.RentData.RentBooks(1, {"2"}, "admin", Date.Now)
        AppServices.RentData.RentBooks(2, {"3"}, "admin", today.AddDays(-20))
        ' Book 2 is rented and book 3 returned with Date.Now, which gives the "today" chart one
        ' rent and one return. Books 1, 2 and 4 stay out, so the borrowed label reads "3". Books 1
        ' and 4 are past their 14 rental days, so the overdue label reads "2".
        AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "3"}}, "admin", Date.Now)
        AppServices.RentData.RentBooks(2, {"4"}, "admin", lastYear)
        ' This single order is what makes the orders label read "1".
        AppServices.OrderData.Save(1, "4", today)

        ' Any message box the dashboard raised while loading would land in boxes.Texts, so the
        ' empty check means loading reported nothing.
        Using boxes As New MessageBoxes(), form As New FrmDashboard()
            form.Show()

            Assert.Empty(boxes.Texts)
            Assert.Equal({"4", "2", "1", "2", "3", "1"},
                         {form.LblBooksCount, form.LblStudentsCount, form.LblActiveRentsCount,
                          form.LblOverdueCount, form.LblBorrowedCount, form.LblOrdersCount}.Select(Function(label) label.Text))
            Assert.Equal({"הושאלו היום:1", "הוחזרו היום:1"}, Bars(form.ChartToday))

            ' Twelve months of the current year, each rent counted in the month it was made.
            Dim rentDates = {today.AddDays(-30), today, today.AddDays(-20), lastYear}
            ' The expected bars are built from the same rent dates, so the check still holds when
            ' today minus 30 or 20 days crosses into the previous year.
            Assert.Equal(MonthBars(today.Year, rentDates), Bars(form.ChartRents))

            ' Choosing another year redraws the monthly chart.
            form.CmbRentYear.SelectedItem = lastYear.Year
            ' The combo box holds its years as Integer values, so an Integer is assigned here. The
            ' chart must then show the previous year's months, with the July rent counted in "07".
            Assert.Equal(MonthBars(lastYear.Year, rentDates), Bars(form.ChartRents))
            form.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Builds twelve labels, "01" to "12", each followed by how many dates fall in that month of
    ''' the given year. For example, the July date from last year turns month 7 of that year into
    ''' "07:1".
    ''' </summary>
    Private Function MonthBars(year As Integer, rentDates As Date()) As String()
        Return Enumerable.Range(1, 12).Select(
            Function(month) month.ToString("00") & ":" & rentDates.Count(Function(day) day.Year = year AndAlso day.Month = month)).ToArray()
    End Function

    ''' <summary>
    ''' Only the first series is read. Each point's Double value is joined to its label as text, so
    ''' a value of 1 shows as "…:1".
    ''' </summary>
    Private Function Bars(chart As Chart) As String()
        Return chart.Series(0).Points.Select(Function(point) point.AxisLabel & ":" & point.YValues(0)).ToArray()
    End Function

    Private Sub AddStudent(studentId As Integer, endDate As Date)
        AppServices.StudentData.Add(New StudentDetails With {
            .StudentId = studentId, .FirstName = "תלמיד", .LastName = CStr(studentId), .IdentityNumber = "", .Street = "",
            .Town = "", .Email = "", .Phone = "", .Mobile = "", .DateIn = Date.Today, .NumberOfMovies = "0", .Status = "",
            .Utilized = "0", .ClassName = "ג1", .Memo = "", .Payment = "", .EndDate = endDate})
    End Sub
End Class
