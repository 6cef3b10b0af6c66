Imports System.IO

''' <summary>
''' FrmReports as MDI opens it ("דוחות"): the five lists with both search boxes and the dates, CSV,
''' copying a name, the WhatsApp address and editing a title (FrmAddEditBooks).
''' </summary>
Public Class PageReportsTests
    Inherits PageTestBase

    ''' <summary>
    ''' Noa (101) had 5001 for 20 days and returned it late with a charge, and has 5002 now; Dan
    ''' (102) has had 5003 (14 days) for 20 days.
    ''' </summary>
    Private Function OpenReportsWithLoans() As FrmReports
        ' Lend's last number is how many days ago the loan began, so 5001 (14 days) comes back 6
        ' days late and is charged, and 5003 stays out past its period.
        FreshStart()
        AddStudent(101, "נועה", "לוי", mobile:="052-1234567")
        AddStudent(102, "דן", "כהן", mobile:="054-7654321")
        AddBook("5001", "הנסיך הקטן", rentDays:=14)
        AddBook("5002", "חיות בסוואנה")
        AddBook("5003", "מעשה בחמישה בלונים", rentDays:=14)
        Lend(101, "5001", 20)
        AppServices.RentData.ReturnBooks({New BookReturnRequest With {.BookId = "5001", .ChargeLateDays = True}}, "מנהלת", Date.Today)
        Lend(101, "5002", 1)
        Lend(102, "5003", 20)
        ' The page opens on active loans, which the other tests rely on as their starting list.
        Return OpenPage(Of FrmReports)(Sub(m) m.btnSearch.PerformClick())
    End Function

    Private Shared Sub Search(page As FrmReports, field1 As String, value1 As String, field2 As String, value2 As String,
                              Optional daysFrom As Integer = 0, Optional daysTo As Integer = 0)
        page.CboSearchField1.Text = field1
        page.CboSearchField2.Text = field2
        page.TxtSearchValue1.Text = value1
        page.TxtSearchValue2.Text = value2
        ' Dates count back from today: daysFrom 25 and daysTo 15 give a window from 25 days ago to
        ' 15 days ago.
        page.DtFrom.Value = Date.Today.AddDays(-daysFrom)
        page.DtTo.Value = Date.Today.AddDays(-daysTo)
        page.BtnSearchReports.PerformClick()
    End Sub

    Private Shared Function Column(page As FrmReports, name As String) As List(Of String)
        ' Convert.ToString turns numbers and empty cells into text, so a column compares as
        ' strings.
        Return page.DgReports.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToList()
    End Function

    <Fact>
    Public Sub AllLoansBySearchTextAndLoanDates()
        Dim page = OpenReportsWithLoans()
        page.RbAllRents.Checked = True
        Assert.Equal(3, page.DgReports.Rows.Count)

        ' Both of Noa's loans match her last name, but only 5001, lent 20 days ago, falls in the
        ' window from 25 to 15 days ago.
        Search(page, "שם_התלמיד", "לוי", "תאריך_השאלה", "", daysFrom:=25, daysTo:=15)
        Assert.Equal({"5001"}, Column(page, "קוד_כותר"))
        Assert.Equal("1 רשומות.", page.LblReportCount.Text)
        ' The second field narrows the list to the one loan of 5003, Dan's.
        Search(page, "כיתה", "ג2", "קוד_כותר", "5003")
        Assert.Equal({"כהן דן"}, Column(page, "שם_התלמיד"))
    End Sub

    <Fact>
    Public Sub ActiveLoansShowTheDaysLeft()
        Dim page = OpenReportsWithLoans()
        Assert.True(page.RbActiveRents.Checked)
        ' Only 5002 and 5003 are still out; 5001 was returned.
        Assert.Equal(2, page.DgReports.Rows.Count)

        Search(page, "קוד_תלמיד", "101", "תאריך_השאלה", "", daysFrom:=3, daysTo:=0)
        Assert.Equal({"5002"}, Column(page, "קוד_כותר"))
        ' 5002 was lent one day ago, so its period less that one day is left.
        Assert.Equal({"13"}, Column(page, "ימים_נשארו"))
        Search(page, "כותר", "בלונים", "ת_ז", "")
        ' 5003 is a 14-day title lent 20 days ago, so 14 − 20 = −6 days are left.
        Assert.Equal({"-6"}, Column(page, "ימים_נשארו"))
    End Sub

    <Fact>
    Public Sub DelayHistoryByChargeDate()
        Dim page = OpenReportsWithLoans()
        page.RbDelayHistory.Checked = True
        ' The one charge is the 6 late days of 5001.
        Assert.Equal({"6"}, Column(page, "מספר_ימי_חיוב"))

        ' The charge was made today, so a window ending a day ago finds nothing, while a window of
        ' today alone finds it.
        Search(page, "תאריך_חיוב", "", "שם_התלמיד", "", daysFrom:=10, daysTo:=1)
        Assert.Equal(0, page.DgReports.Rows.Count)
        Search(page, "תאריך_חיוב", "", "שם_התלמיד", "", daysFrom:=0, daysTo:=0)
        Assert.Equal({"5001"}, Column(page, "קוד_כותר"))
    End Sub

    <Fact>
    Public Sub LateTitlesGiveTheStudentsWhatsAppAddress()
        Dim page = OpenReportsWithLoans()
        page.RbLateBooks.Checked = True
        Search(page, "שם_התלמיד", "כהן", "תאריך_השאלה", "", daysFrom:=30, daysTo:=10)
        Assert.Equal({"5003"}, Column(page, "קוד_כותר"))
        ' The same 6 days: 20 days out on a 14-day title.
        Assert.Equal({"6"}, Column(page, "ימי_איחור"))

        page.DgReports.CurrentCell = page.DgReports.Rows(0).Cells(0)
        ' A left click on the first cell shows the WhatsApp address of that row's student.
        Raise(page, "DgReports_CellMouseUp", New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        ' 054-7654321 loses its leading zero and its dash and gets +972 in front.
        Assert.Equal("+972547654321", page.LblTo.Text)
        Assert.NotNull(page.PicWhatsup.Image)

        ' A mobile stored with the country code keeps one prefix.
        AddStudent(103, "רון", "כהן", mobile:="+972501112222")
        AddBook("5004", "הארנב", rentDays:=14)
        Lend(103, "5004", 20)
        Search(page, "שם_התלמיד", "רון", "תאריך_השאלה", "", daysFrom:=30, daysTo:=10)
        Raise(page, "DgReports_CellMouseUp", New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        ' A number that already starts with +972 is shown as stored, without a second prefix.
        Assert.Equal("+972501112222", page.LblTo.Text)
    End Sub

    <Fact>
    Public Sub RankingCountsLoansPerTitle()
        Dim page = OpenReportsWithLoans()
        Lend(102, "5001")
        page.RbRentRanking.Checked = True
        ' Lending 5001 again gives it two loans, which puts it first in the ranking.
        Assert.Equal("5001", Column(page, "קוד_כותר").First())
        Assert.Equal("2", Column(page, "מס_השאלות").First())

        ' The code "50" matches every title; the title word narrows the list to 5002.
        Search(page, "כותר", "סוואנה", "קוד_כותר", "50")
        Assert.Equal({"5002"}, Column(page, "קוד_כותר"))
    End Sub

    <Fact>
    Public Sub ExportsTheReportShownToCsvAndCopiesAName()
        Dim page = OpenReportsWithLoans()
        Dim target = Path.Combine(Path.GetTempPath(), "report-" & Guid.NewGuid().ToString("N") & ".csv")

        Using boxes As New MessageBoxes(), answer As New FileDialogAnswer(target)
            page.ToolStripCSV.PerformClick()
            Assert.Equal("הקובץ נשמר בהצלחה!", boxes.Last)
        End Using
        Dim lines = File.ReadAllLines(target)
        File.Delete(target)
        ' The header plus the two active loans.
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("קוד_תלמיד,שם_התלמיד", lines(0))

        Dim rowOfDan = Column(page, "שם_התלמיד").IndexOf("כהן דן")
        Raise(page, "DgReports_CellMouseUp", RightClick(rowOfDan))
        ' The right click opens the row menu; it is closed before its item is clicked directly,
        ' and the item still acts on Dan's row.
        page.MenuReports.Close()
        page.ToolStripStuddentName.PerformClick()
        Assert.Equal("כהן דן", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub EditsATitleFromItsRowAndTheReportShowsTheNewName()
        Dim page = OpenReportsWithLoans()
        Dim row = Column(page, "קוד_כותר").IndexOf("5002")
        Dim titleColumn = page.DgReports.Columns("כותר").Index

        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmAddEditBooks)(
                  Sub(f)
                      ' A title with no name is refused, then saved.
                      f.TxtMovieName.Text = ""
                      f.BtnSave.PerformClick()
                      f.TxtMovieName.Text = "חיות בסוואנה - מהדורה חדשה"
                      f.TxtRentTime.Text = "21"
                      f.BtnSave.PerformClick()
                  End Sub)
            ' A double click on the title cell opens the edit dialog, which the handler above
            ' fills in and saves.
            Raise(page, "DgReports_CellDoubleClick", New DataGridViewCellEventArgs(titleColumn, row))
            Assert.True(dialog.Ran)
            ' The empty name is refused first; the second save succeeds.
            Assert.Equal({"נא לרשום את שם הכותר.", "העדכון בוצע בהצלחה."}, boxes.Texts)
        End Using

        Dim book = AppServices.BookData.GetById("5002")
        Assert.Equal("חיות בסוואנה - מהדורה חדשה", book.Name)
        Assert.Equal("21", book.RentalDays)
        ' The report is reloaded after the edit, so it already shows the new name.
        Assert.Contains("חיות בסוואנה - מהדורה חדשה", Column(page, "כותר"))
    End Sub
End Class
