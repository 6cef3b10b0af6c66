''' <summary>
''' Fills a dashboard form with counts and two charts taken from AppServices.DashboardData. On load
''' it sets _isLoadingDashboard and fills the year combo, which fires SelectedIndexChanged. The
''' handler ignores that event, and the load path then draws the monthly chart once itself. Later
''' year changes redraw only the monthly chart. Failures are shown through MSG instead of being
''' thrown.
''' </summary>
Public Class FrmDashboard
    Private _isLoadingDashboard As Boolean
    Private Sub FrmDashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor = Cursors.WaitCursor
            ' Must be set before LoadDashboardData, because filling and selecting the year combo
            ' raises SelectedIndexChanged.
            _isLoadingDashboard = True

            EnableDoubleBuffering(Me)
            EnableDoubleBuffering(PanelContent)
            EnableDoubleBuffering(PanelHeader)

            LblTitle.Text = "דאשבורד: " & AppServices.LibraryOptions.StoreName
            LblUpdatedAt.Text = "נכון ל: " & Date.Now.ToString("dd/MM/yyyy HH:mm")

            LoadDashboardData()
        Catch ex As Exception
            MSG("שגיאה בטעינת הדאשבורד:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Reset in Finally so the user's later year selections redraw the chart even if
            ' loading failed.
            _isLoadingDashboard = False
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub LoadDashboardData()
        Dim summary As DashboardSummary = AppServices.DashboardData.GetSummary()

        LblBooksCount.Text = FormatNumberValue(summary.BooksCount)
        LblStudentsCount.Text = FormatNumberValue(summary.StudentsCount)
        LblActiveRentsCount.Text = FormatNumberValue(summary.ExpiredStudentsCount)
        LblOverdueCount.Text = FormatNumberValue(summary.OverdueBooksCount)
        LblBorrowedCount.Text = FormatNumberValue(summary.BorrowedBooksCount)
        LblOrdersCount.Text = FormatNumberValue(summary.OrdersCount)

        LoadRentYears()
        ' Runs after LoadRentYears so that the current year is already selected and
        ' GetSelectedRentYear returns it.
        LoadMonthlyRentsChart(GetSelectedRentYear())
        LoadTodayActivityChart(summary.TodayRentsCount, summary.TodayReturnsCount)
    End Sub

    Private Function FormatNumberValue(value As Integer) As String
        ' "N0" drops decimals and adds the current culture's group separators, e.g. 12345 becomes
        ' "12,345" under en-US.
        Return value.ToString("N0")
    End Function

    Private Sub LoadRentYears()
        CmbRentYear.Items.Clear()

        For Each rentYear As Integer In AppServices.DashboardData.GetRentYears()
            CmbRentYear.Items.Add(rentYear)
        Next

        Dim currentYear As Integer = Date.Today.Year
        ' Boxed Integers compare by value, so Contains finds an existing year. Adding the current
        ' year when it is absent makes the selection below always succeed.
        If Not CmbRentYear.Items.Contains(currentYear) Then
            CmbRentYear.Items.Insert(0, currentYear)
        End If

        CmbRentYear.SelectedItem = currentYear
    End Sub

    Private Function GetSelectedRentYear() As Integer
        Dim selectedYear As Integer

        If CmbRentYear.SelectedItem IsNot Nothing AndAlso
           Integer.TryParse(CmbRentYear.SelectedItem.ToString(), selectedYear) Then
            Return selectedYear
        End If

        ' Fallback when nothing is selected or the item's text is not an integer.
        Return Date.Today.Year
    End Function

    Private Sub LoadMonthlyRentsChart(rentYear As Integer)
        ChartRents.Series(0).Points.Clear()

        Dim monthlyTotals As Dictionary(Of Integer, Integer) =
            AppServices.DashboardData.GetMonthlyRentTotals(rentYear)

        ' Months absent from the dictionary plot as zero, so there are always twelve points. For
        ' example, {3: 5} gives labels "01" to "12" with 5 at "03".
        For monthNumber As Integer = 1 To 12
            Dim rentsCount As Integer = 0

            If monthlyTotals.ContainsKey(monthNumber) Then
                rentsCount = monthlyTotals(monthNumber)
            End If

            ChartRents.Series(0).Points.AddXY(monthNumber.ToString("00"), rentsCount)
        Next

        ' Interval 1 makes every month label show rather than letting the chart skip some.
        ChartRents.ChartAreas(0).AxisX.Interval = 1
        ChartRents.ChartAreas(0).AxisX.LabelStyle.Interval = 1
        ChartRents.ChartAreas(0).AxisX.MajorTickMark.Interval = 1
    End Sub

    Private Sub LoadTodayActivityChart(todayRents As Integer, todayReturns As Integer)
        ChartToday.Series(0).Points.Clear()
        ChartToday.Series(0).Points.AddXY("הושאלו היום", todayRents)
        ChartToday.Series(0).Points.AddXY("הוחזרו היום", todayReturns)
    End Sub

    Private Sub CmbRentYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbRentYear.SelectedIndexChanged
        If _isLoadingDashboard Then Return

        Try
            Cursor = Cursors.WaitCursor
            LoadMonthlyRentsChart(GetSelectedRentYear())
        Catch ex As Exception
            MSG("שגיאה בטעינת גרף ההשאלות:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
