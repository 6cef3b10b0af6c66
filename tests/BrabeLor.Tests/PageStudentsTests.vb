Imports System.IO

''' <summary>
''' FrmStudent1 as MDI opens it ("תלמידים"): search with each type, delete, CSV export and the
''' administrator shortcuts.
''' </summary>
Public Class PageStudentsTests
    Inherits PageTestBase

    Private Function OpenStudents() As FrmStudent1
        Return OpenPage(Of FrmStudent1)(Sub(m) m.BtnStudents.PerformClick())
    End Function

    Private Shared Sub Press(page As FrmStudent1, keyData As Keys)
        ' The shortcuts live in the form's KeyDown handler, which is raised here directly.
        Raise(page, "FrmStudent1_KeyDown", New KeyEventArgs(keyData))
    End Sub

    Private Shared Function Names(page As FrmStudent1) As List(Of String)
        Return page.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("שם_משפחה").Value)).ToList()
    End Function

    <Fact>
    Public Sub SearchesByFieldWithEachSearchType()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddStudent(102, "דן", "לוינסון")
        AddStudent(103, "רון", "בן לוי")
        Dim page = OpenStudents()
        Assert.Equal(3, page.DTGrid.Rows.Count)

        page.Cbo.SelectedIndex = 1 ' שם משפחה
        page.TxtSearch.Text = "לוי"
        ' Type 0 matches "לוי" anywhere in the name, so all three students.
        page.CboSearchType.SelectedIndex = 0
        page.BtnSearch.PerformClick()
        Assert.Equal(3, page.DTGrid.Rows.Count)
        ' Type 1 matches only names that start with it.
        page.CboSearchType.SelectedIndex = 1
        page.BtnSearch.PerformClick()
        Assert.Equal({"לוי", "לוינסון"}, Names(page))
        ' Type 2 matches only the whole name.
        page.CboSearchType.SelectedIndex = 2
        page.BtnSearch.PerformClick()
        Assert.Equal({"לוי"}, Names(page))
        Assert.StartsWith("תלמידים: 1", page.LblCount.Text)

        ' A code field takes digits only.
        Using boxes As New MessageBoxes()
            page.Cbo.SelectedIndex = 0
            ' A letter in the code field is refused with a message.
            page.TxtSearch.Text = "12א"
            page.BtnSearch.PerformClick()
            Assert.Equal("השדה 'קוד תלמיד' דורש ערך מספרי חוקי.", boxes.Last)
        End Using
    End Sub

    <Fact>
    Public Sub DeletesTheChosenStudentAndFreesTheTitleLent()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddStudent(102, "דן", "כהן")
        AddBook("5001", "הנסיך הקטן")
        Lend(102, "5001")
        Dim page = OpenStudents()
        ' The row is picked by student code, so the test does not depend on the grid's order.
        Dim row = page.DTGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(0).Value) = 102)
        page.DTGrid.CurrentCell = row.Cells(0)

        Using boxes As New MessageBoxes(DialogResult.Yes)
            page.BtnDelete.PerformClick()
            ' Pumps messages for up to 5 s until both the question and the success message have
            ' been shown.
            Pump(5000, Function() boxes.Texts.Count >= 2)
            Assert.Equal("התלמיד נמחק בהצלחה.", boxes.Last)
        End Using
        Assert.Null(AppServices.StudentData.GetById(102))
        Assert.NotNull(AppServices.StudentData.GetById(101))
        ' Deleting the student also returned the title that student held.
        Assert.True(AppServices.BookData.GetById("5001").IsInStore)
        Assert.Equal({"לוי"}, Names(page))
    End Sub

    <Fact>
    Public Sub ExportsTheListToTheCsvFileChosen()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        Dim page = OpenStudents()
        Dim target = Path.Combine(Path.GetTempPath(), "students-" & Guid.NewGuid().ToString("N") & ".csv")

        Using boxes As New MessageBoxes(), answer As New FileDialogAnswer(target)
            page.ToolStripCSV.PerformClick()
            Assert.Equal("הקובץ נשמר בהצלחה!", boxes.Last)
        End Using
        Dim lines = File.ReadAllLines(target)
        File.Delete(target)
        Assert.StartsWith("קוד_תלמיד,שם_משפחה,שם_פרטי", lines(0))
        ' The data row follows the header's column order.
        Assert.StartsWith("101,לוי,נועה", lines(1))
    End Sub

    <Fact>
    Public Sub RenumbersAllStudentsAndTheirLoans()
        FreshStart()
        AddStudent(7, "נועה", "לוי")
        AddStudent(20, "דן", "כהן")
        AddBook("5001", "הנסיך הקטן")
        Lend(20, "5001")
        Dim page = OpenStudents()

        Using boxes As New MessageBoxes(DialogResult.Yes)
            ' Codes 7 and 20 become 1 and 2 in their order, and the loan moves with 20 to 2.
            Press(page, Keys.Control Or Keys.Shift Or Keys.F1)
            Assert.Equal("המספור הושלם בהצלחה!", boxes.Last)
        End Using
        Assert.Equal("לוי", AppServices.StudentData.GetById(1).LastName)
        Assert.Equal("כהן", AppServices.StudentData.GetById(2).LastName)
        Assert.Equal(1, AppServices.RentData.GetActiveRentals(2).Rows.Count)
        ' The grid is reloaded with the new codes.
        Assert.Equal(New Object() {1, 2}, page.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CObj(CInt(r.Cells(0).Value))).ToArray())
    End Sub

    <Fact>
    Public Sub MovesEveryClassUpAndDown()
        FreshStart()
        AddStudent(101, "נועה", "לוי", className:="ג2")
        AddStudent(102, "דן", "כהן", className:="ט'1")
        Dim page = OpenStudents()

        Using boxes As New MessageBoxes(DialogResult.Yes, DialogResult.No)
            ' Each class moves one letter up: ג2 becomes ד2 and ט'1 becomes י1.
            Press(page, Keys.Control Or Keys.Shift Or Keys.PageUp)
            Assert.Equal("ד2", AppServices.StudentData.GetById(101).ClassName)
            ' The apostrophe is removed before comparing, so the test holds whether or not the
            ' stored class keeps it.
            Assert.Equal("י1", AppServices.StudentData.GetById(102).ClassName.Replace("'", ""))
            ' No at the question changes nothing.
            Press(page, Keys.Control Or Keys.Shift Or Keys.PageDown)
            Assert.Equal("ד2", AppServices.StudentData.GetById(101).ClassName)
        End Using
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Press(page, Keys.Control Or Keys.Shift Or Keys.PageDown)
        End Using
        Assert.Equal("ג2", AppServices.StudentData.GetById(101).ClassName)
        Assert.Contains("ג2", page.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("כיתה").Value)))
    End Sub

    <Fact>
    Public Sub DeletesTheLoanHistoryOfTheChosenStudents()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן", rentDays:=5)
        AddBook("5002", "חיות בסוואנה")
        ' 5 days late on a 5-day title and charged at return, so there is a delay row to delete.
        Lend(101, "5001", 10)
        AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "5001", .ChargeLateDays = True}}, "מנהלת", Date.Today)
        Lend(101, "5002")
        Dim page = OpenStudents()
        ' The current row picks the student whose history is deleted.
        page.DTGrid.CurrentCell = page.DTGrid.Rows(0).Cells(0)

        Using boxes As New MessageBoxes(DialogResult.Yes)
            Press(page, Keys.Control Or Keys.Shift Or Keys.N)
            Assert.Equal("מחיקת ההשאלות בוצעה בהצלחה.", boxes.Last)
        End Using
        Assert.False(AppServices.RentData.HasRentalHistory(101, "5001"))
        Assert.Equal(0, AppServices.RentData.GetStudentDelays(101).Rows.Count)
        Assert.Equal(1, AppServices.RentData.GetActiveRentals(101).Rows.Count)
        ' Only the active loan of 5002 is left, and the count shows just that loan.
        Assert.Equal("1", AppServices.StudentData.GetById(101).Utilized)
    End Sub
End Class
