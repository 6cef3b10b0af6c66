''' <summary>
''' FrmRent as MDI opens it ("השאלה"): load a student, fill the basket with its checks, lend, and
''' return one or all titles from the loans grid.
''' </summary>
Public Class PageRentTests
    Inherits PageTestBase

    Private Function OpenRent() As FrmRent
        Return OpenPage(Of FrmRent)(Sub(m) m.btnRent.PerformClick())
    End Function

    <Fact>
    Public Sub LendsTheBasketToTheStudentTyped()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן")
        AddBook("5002", "חיות בסוואנה")
        Dim page = OpenRent()

        Using boxes As New MessageBoxes()
            ' Typing the code alone fills the name box, last name first, without any button press.
            page.TxtStudent.Text = "101"
            Assert.Equal("לוי נועה", page.TextBox1.Text)
            page.TxtBook.Text = "5001"
            page.BtnAdd.PerformClick()
            page.TxtBook.Text = "5002"
            page.BtnAdd.PerformClick()
            ' Both titles are in the basket grid before anything is saved.
            Assert.Equal(2, page.DTGrid1.Rows.Count)
            page.BtnSave.PerformClick()
            Assert.Equal("ההשאלה בוצעה בהצלחה.", boxes.Last)
        End Using

        ' Saving lends every basket title: two active loans, the book out of store, the student's
        ' count at 2, and the student box cleared for the next student.
        Assert.Equal(2, AppServices.RentData.GetActiveRentals(101).Rows.Count)
        Assert.False(AppServices.BookData.GetById("5001").IsInStore)
        Assert.Equal("2", AppServices.StudentData.GetById(101).Utilized)
        Assert.Equal("", page.TxtStudent.Text)
    End Sub

    <Fact>
    Public Sub BasketRefusesUnknownDuplicateAndOverLimitTitles()
        FreshStart()
        ' With a limit of 2, the third title is refused once 5001 and 5002 are in the basket.
        AddStudent(101, "נועה", "לוי", limit:=2)
        AddBook("5001", "הנסיך הקטן")
        AddBook("5002", "חיות בסוואנה")
        AddBook("5003", "מעשה בחמישה בלונים")
        Dim page = OpenRent()
        page.TxtStudent.Text = "101"

        Using boxes As New MessageBoxes()
            ' 9999 was never added, so the unknown-title message comes first; adding 5001 twice
            ' then gives the duplicate message.
            page.TxtBook.Text = "9999"
            page.BtnAdd.PerformClick()
            Assert.Equal("כותר זה אינו קיים במערכת", boxes.Last)
            page.TxtBook.Text = "5001"
            page.BtnAdd.PerformClick()
            page.TxtBook.Text = "5001"
            page.BtnAdd.PerformClick()
            Assert.Equal("הכותר קיים ברשימה", boxes.Last)
            page.TxtBook.Text = "5002"
            page.BtnAdd.PerformClick()
            page.TxtBook.Text = "5003"
            page.BtnAdd.PerformClick()
            Assert.Equal("התלמיד הגיע להגבלת הכותרים המירבית.", boxes.Last)
        End Using
        ' The refused titles left only 5001 and 5002 in the basket.
        Assert.Equal(2, page.DTGrid1.Rows.Count)

        ' The Delete-key menu item takes the current basket row out.
        page.DTGrid1.CurrentCell = page.DTGrid1.Rows(1).Cells(0)
        page.ToolStripMenuItem2.PerformClick()
        Assert.Equal(1, page.DTGrid1.Rows.Count)
        ' Delete typed in the title code box (a WM_KEYDOWN, as the message loop offers it) is left
        ' to the box.
        page.TxtBook.Focus()
        Dim deleteKey = Message.Create(page.TxtBook.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero)
        ' PreProcessMessage returning False means the form did not take Delete as its shortcut, so
        ' the key goes to the box and the basket keeps its row.
        Assert.False(page.TxtBook.PreProcessMessage(deleteKey))
        Assert.Equal(1, page.DTGrid1.Rows.Count)
    End Sub

    ''' <summary>
    ''' A title the student has out is returned with "yes" and leaves the loans grid, so it no
    ''' longer counts towards the limit.
    ''' </summary>
    <Fact>
    Public Sub ATitleOutOnLoanIsReturnedBeforeItGoesInTheBasket()
        FreshStart()
        AddStudent(101, "נועה", "לוי", limit:=2)
        AddBook("5001", "הנסיך הקטן")
        AddBook("5002", "חיות בסוואנה")
        Lend(101, "5001")
        Dim page = OpenRent()
        page.TxtStudent.Text = "101"

        ' Yes answers the question about returning 5001; after that return the title leaves the
        ' loans grid, so adding 5002 does not reach the limit of 2.
        Using boxes As New MessageBoxes(DialogResult.Yes, DialogResult.Yes)
            page.TxtBook.Text = "5001"
            page.BtnAdd.PerformClick()
            Assert.Equal("כותר זה מושאל, האם ברצונך לבצע החזרה של כותר זה?", boxes.Last)
            ' The loans grid is already empty right after the return, before 5002 is added.
            Assert.Equal(0, page.DTGrid2.Rows.Count)
            page.TxtBook.Text = "5002"
            page.BtnAdd.PerformClick()
        End Using
        Assert.Equal(2, page.DTGrid1.Rows.Count)
        Assert.True(AppServices.BookData.GetById("5001").IsInStore)
    End Sub

    <Fact>
    Public Sub EmptyBasketAndExpiredSubscriptionLendNothing()
        FreshStart()
        ' An end date of yesterday means the subscription is over; an empty basket is checked
        ' before that.
        AddStudent(102, "יוסף", "בן דוד", endDate:=Date.Today.AddDays(-1))
        AddBook("5001", "הנסיך הקטן")
        Dim page = OpenRent()

        Using boxes As New MessageBoxes()
            page.TxtStudent.Text = "102"
            page.BtnSave.PerformClick()
            Assert.Equal("הרשימה בסל ריקה.", boxes.Last)
            page.TxtBook.Text = "5001"
            page.BtnAdd.PerformClick()
            ' The subscription is checked only at save, so the title still goes into the basket
            ' first.
            page.BtnSave.PerformClick()
            Assert.Equal("התלמיד סיים את תקופת המנוי.", boxes.Last)
        End Using
        Assert.Equal(0, AppServices.RentData.GetActiveRentals(102).Rows.Count)
    End Sub

    <Fact>
    Public Sub RepeatLoanIsAskedUnlessTheSwitchIsOn()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן")
        ' Lent 20 days ago and returned today, so 101 has a history for 5001 but no active loan.
        Lend(101, "5001", 20)
        AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "5001"}}, "מנהלת", Date.Today)
        Dim page = OpenRent()
        page.TxtStudent.Text = "101"

        ' No at the repeat-loan question keeps the title out of the basket.
        Using boxes As New MessageBoxes(DialogResult.No)
            page.TxtBook.Text = "5001"
            page.BtnAdd.PerformClick()
            Assert.Equal("התלמיד השאיל את הכותר הזה בעבר, האם להשאיל שוב?", boxes.Last)
            Assert.Equal(0, page.DTGrid1.Rows.Count)

            page.ChRepeatRent.Checked = True
            ' Checking the box writes the switch to the settings file at once.
            Assert.Equal("True", AppServices.SettingsIni.Read("Settings", "RepeatRent", ""))
            page.BtnAdd.PerformClick()
            ' Only the earlier question was shown; with the switch on, the second add asks
            ' nothing.
            Assert.Single(boxes.Texts)
        End Using
        Assert.Equal(1, page.DTGrid1.Rows.Count)
    End Sub

    <Fact>
    Public Sub ReturnsOneLateTitleWithAChargeFromTheLoansGrid()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן", rentDays:=14)
        AddBook("5002", "חיות בסוואנה")
        Lend(101, "5001", 20)
        Lend(101, "5002")
        ' RentMessage 0 lets the late question appear; on the return page, setting the switch to 1
        ' skips it.
        AppServices.LibraryOptions.RentMessage = 0
        Dim page = OpenRent()
        page.TxtStudent.Text = "101"
        Dim row = page.DTGrid2.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "5001")
        ' Only the 5001 row is selected, so only that title is returned.
        page.DTGrid2.ClearSelection()
        row.Selected = True

        Using boxes As New MessageBoxes(DialogResult.Yes, DialogResult.Yes)
            page.ToolStripReturnBook.PerformClick()
            Assert.Equal("האם לבצע החזרה של 5001", boxes.Texts(0))
            ' A 14-day title lent 20 days ago is 20 − 14 = 6 days late; the second Yes charges
            ' those days, which gives the one delay row checked below.
            Assert.Contains("ב־6 ימים", boxes.Texts(1))
            Assert.Equal("הכותר הוחזר בהצלחה", boxes.Last)
        End Using

        Assert.Equal(1, page.DTGrid2.Rows.Count)
        Assert.True(AppServices.BookData.GetById("5001").IsInStore)
        Assert.Equal(1, AppServices.RentData.GetStudentDelays(101).Rows.Count)
    End Sub

    <Fact>
    Public Sub ReturnsAllLentTitlesAndCancelReturnsNone()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן")
        AddBook("5002", "חיות בסוואנה")
        Lend(101, "5001", 30)
        Lend(101, "5002")
        AppServices.LibraryOptions.RentMessage = 0
        Dim page = OpenRent()
        page.TxtStudent.Text = "101"

        ' Cancel at the late prompt stops the whole batch.
        Using boxes As New MessageBoxes(DialogResult.Yes, DialogResult.Cancel)
            page.ToolStripReturnAllBooks.PerformClick()
        End Using
        Assert.Equal(2, AppServices.RentData.GetActiveRentals(101).Rows.Count)

        ' No at the late question returns the title without a charge, so no delay row is written.
        Using boxes As New MessageBoxes(DialogResult.Yes, DialogResult.No)
            page.ToolStripReturnAllBooks.PerformClick()
            Assert.Equal("כל הכותרים הוחזרו בהצלחה", boxes.Last)
        End Using
        Assert.Equal(0, AppServices.RentData.GetActiveRentals(101).Rows.Count)
        Assert.Equal(0, page.DTGrid2.Rows.Count)
        Assert.Equal(0, AppServices.RentData.GetStudentDelays(101).Rows.Count)
    End Sub
End Class
