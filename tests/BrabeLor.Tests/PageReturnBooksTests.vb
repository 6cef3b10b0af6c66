''' <summary>
''' FrmReturnBooks as MDI opens it ("החזרה"): return by code, a late return charged or not, and
''' the late-message switch.
''' </summary>
Public Class PageReturnBooksTests
    Inherits PageTestBase

    Private Function OpenReturn() As FrmReturnBooks
        Return OpenPage(Of FrmReturnBooks)(Sub(m) m.btnReturn.PerformClick())
    End Function

    <Fact>
    Public Sub ReturnsATitleByItsCode()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן")
        Lend(101, "5001")
        Dim page = OpenReturn()

        Using boxes As New MessageBoxes()
            page.TxtBookId.Text = "5001"
            page.btnSave.PerformClick()
            ' A title returned on time shows no box at all.
            Assert.Empty(boxes.Texts)

            ' A code that is not in the library, then one that is not lent.
            page.TxtBookId.Text = "9999"
            page.btnSave.PerformClick()
            Assert.Equal("כותר זה לא קיים במערכת.", boxes.Last)
            page.TxtBookId.Text = "5001"
            page.btnSave.PerformClick()
            ' After the first return 5001 is in store again, so a second return of it is refused.
            Assert.Equal("כותר זה אינו מושאל.", boxes.Last)
        End Using

        Assert.True(AppServices.BookData.GetById("5001").IsInStore)
        Assert.Equal(1, page.DGReturnedBooks.Rows.Count)
        ' The returned-titles grid shows the student's name, last name first.
        Assert.Equal("לוי נועה", page.DGReturnedBooks.Rows(0).Cells(2).Value)
        Assert.Equal("הוחזרו: 1", page.LblReturnedCount.Text)
    End Sub

    <Fact>
    Public Sub LateReturnIsChargedWhenStaffSayYes()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן", rentDays:=10)
        ' Lent 13 days ago on a 10-day title, so it is 3 days late, and Yes charges those 3 days.
        Lend(101, "5001", 13)
        Dim page = OpenReturn()
        ' The late-message switch is off at first, so the question is asked.
        Assert.False(page.ChRentMsg.Checked)

        Using boxes As New MessageBoxes(DialogResult.Yes)
            page.TxtBookId.Text = "5001"
            page.btnSave.PerformClick()
            Assert.Contains("ב־3 ימים", boxes.Last)
        End Using

        Dim delays = AppServices.RentData.GetStudentDelays(101)
        Assert.Equal(1, delays.Rows.Count)
        Assert.Equal(3, CInt(delays.Rows(0)("חיוב_בימים")))
        Assert.Equal("4", AppServices.StudentData.GetById(101).Utilized.Trim())
    End Sub

    <Fact>
    Public Sub WithTheSwitchOnALateReturnIsNeitherAskedNorCharged()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן", rentDays:=10)
        Lend(101, "5001", 13)
        Dim page = OpenReturn()

        ' Checking the box saves RentMessage as 1 at once.
        page.ChRentMsg.Checked = True
        Assert.Equal(1, AppServices.SettingsData.Load().RentMessage)

        Using boxes As New MessageBoxes()
            page.TxtBookId.Text = "5001"
            page.btnSave.PerformClick()
            ' With the switch on, the late return is neither asked about nor charged.
            Assert.Empty(boxes.Texts)
        End Using
        Assert.True(AppServices.BookData.GetById("5001").IsInStore)
        Assert.Equal(0, AppServices.RentData.GetStudentDelays(101).Rows.Count)
    End Sub
End Class
