Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The print jobs as the forms run them: each loads its .rpt, hands it the rows of a fresh query
''' and the footer, and shows it in FrmPrint. Student 1 has a book 60 days out (late), student 2 one
''' lent today.
''' </summary>
Public Class ReportPrintJobTests
    Implements IDisposable

    ''' <summary>
    ''' Every test starts from a reset database with two students and two books, each student
    ''' holding one book, so the print jobs have rows to query.
    ''' </summary>
    Public Sub New()
        TestDatabase.Reset()
        AddStudent(1, "דנה", "כהן")
        AddStudent(2, "יוסי", "לוי")
        AppServices.BookData.Insert("101", "הנסיך הקטן", "", "", "", "", 14, 2000, "", "", Date.Today)
        AppServices.BookData.Insert("102", "חסמבה", "", "", "", "", 14, 2000, "", "", Date.Today)
        ' RentBooks takes the loan date as its last argument, so this loan is dated 60 days back
        ' without waiting; the loan to student 2 below is dated today.
        AppServices.RentData.RentBooks(1, {"101"}, "admin", Date.Today.AddDays(-60))
        AppServices.RentData.RentBooks(2, {"102"}, "admin", Date.Today)
    End Sub

    ''' <summary>
    ''' Adds a student through the program's repository with every text field filled in; unlike
    ''' PageTestBase's helper, it does not assert the result of Add.
    ''' </summary>
    Private Shared Sub AddStudent(id As Integer, firstName As String, lastName As String)
        AppServices.StudentData.Add(New StudentDetails With {
            .StudentId = id, .FirstName = firstName, .LastName = lastName, .IdentityNumber = "", .Street = "",
            .Town = "", .Email = "", .Phone = "", .Mobile = "", .DateIn = Date.Today, .EndDate = Date.Today.AddYears(1),
            .NumberOfMovies = "3", .Status = "", .Utilized = "0", .ClassName = "ה1", .Payment = "", .Memo = ""})
    End Sub

    ''' <summary>
    ''' Closes every open form, including the default FrmPrint the print jobs show. The list is
    ''' copied first because closing a form changes Application.OpenForms while it is being walked.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each openForm In Application.OpenForms.Cast(Of Form)().ToList()
            openForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Reads one named column of the viewer's grid in row order; Convert.ToString turns an empty
    ''' cell into "".
    ''' </summary>
    Private Shared Function Column(grid As DataGridView, name As String) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToList()
    End Function

    <Fact>
    Public Sub StudentsListPrint_ShowsEveryStudentAndTheFooter()
        Using boxes As New MessageBoxes()
            Using students As New FrmStudent1()
                students.Show()
                Application.DoEvents()
                ' The click runs the print job; DoEvents lets FrmPrint show and its viewer fill
                ' before it is read.
                students.BtnPrint.PerformClick()
                Application.DoEvents()

                Dim viewer = ReportView.PrintForm.CrystalReportViewer1
                Assert.True(ReportView.PrintForm.Visible)
                Assert.Contains("RptStudents", ReportView.Texts(viewer))
                Assert.Contains(ProductInformation.ReportFooter, ReportView.Texts(viewer))
                ' Rows are sorted before comparing because the query's order is not part of what
                ' is tested; both students must appear.
                Assert.Equal({"1", "2"}, Column(ReportView.Grid(viewer), "customer_id").OrderBy(Function(v) v))
            End Using
        End Using
    End Sub

    ''' <summary>The loan-history report reused, with its title (Section2, Text8) rewritten.</summary>
    <Fact>
    Public Sub BooksNotReturned_ShowsTheOpenLoansUnderTheirOwnTitle()
        Using boxes As New MessageBoxes()
            Using students As New FrmStudent1()
                students.Show()
                Application.DoEvents()
                ' The first row's student is not fixed, so the expected book follows from it:
                ' student 1 gives "101", student 2 gives "102".
                Dim studentId = Convert.ToString(students.DTGrid.Rows(0).Cells(0).Value)
                students.ToolStripBooksNotReturn.PerformClick()
                Application.DoEvents()

                Dim viewer = ReportView.PrintForm.CrystalReportViewer1
                Assert.Contains("RptStudentRents", ReportView.Texts(viewer))
                Assert.Contains("כותרים שלא הוחזרו.", ReportView.Texts(viewer))
                Assert.Contains(ProductInformation.ReportFooter, ReportView.Texts(viewer))
                Assert.Equal({If(studentId = "1", "101", "102")}, Column(ReportView.Grid(viewer), "movie_id"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ReportsLateBooksPrint_ShowsOnlyTheLateLoan()
        Using boxes As New MessageBoxes()
            Using reports As New FrmReports()
                reports.Show()
                Application.DoEvents()
                ' DoEvents lets the radio button's change handlers run before the print button
                ' reads the choice.
                reports.RbLateBooks.Checked = True
                Application.DoEvents()
                reports.BtnPrintReport.PerformClick()
                Application.DoEvents()

                Dim viewer = ReportView.PrintForm.CrystalReportViewer1
                ' No message box may appear, since the late-books query has one row to show.
                Assert.Empty(boxes.Texts)
                Assert.Contains("RptDiley", ReportView.Texts(viewer))
                Assert.Contains(ProductInformation.ReportFooter, ReportView.Texts(viewer))
                ' Only "101" appears: its loan is 60 days old, while "102" was lent today.
                Assert.Equal({"101"}, Column(ReportView.Grid(viewer), "movie_id"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The letter opens for the student with a late book, titled with the name; for the one
    ''' without, the message comes and the window closes.
    ''' </summary>
    <Fact>
    Public Sub Letter_OpensForALateStudent_AndSaysNothingToShowOtherwise()
        Using boxes As New MessageBoxes()
            ' The name is passed last name first, as FrmLetter's title is expected to show it.
            Dim shown = ShowLetter(1, "כהן דנה")
            Assert.Contains("כהן דנה", shown.Title)
            Assert.Equal({"101"}, shown.Movies)
            Assert.Contains(ProductInformation.ReportFooter, shown.Texts)
            Assert.Empty(boxes.Texts)

            ' Student 2 has no late book, so the returned values are not checked; only the message
            ' is.
            ShowLetter(2, "לוי יוסי")
            Assert.Equal({"אין נתונים להציג"}, boxes.Texts)
        End Using
    End Sub

    ''' <summary>Opens the letter as FrmReports does and closes it once it is shown.</summary>
    Private Shared Function ShowLetter(studentId As Integer, studentName As String) As (Title As String, Movies As List(Of String), Texts As String)
        ' The tuple keeps its default values unless the Shown handler below runs.
        Dim shown As (Title As String, Movies As List(Of String), Texts As String)
        Using letter As New FrmLetter With {.Cus_Id = studentId, .StuName = studentName}
            ' The viewer is read inside Shown, while the letter is up and before Using disposes
            ' it.
            AddHandler letter.Shown, Sub()
                                         shown = (letter.Text, Column(ReportView.Grid(letter.CrystalReportViewer1), "movie_id"), ReportView.Texts(letter.CrystalReportViewer1))
                                         ' Close is posted rather than called, so it runs from
                                         ' ShowDialog's own loop once this handler returns, and
                                         ' ShowDialog can then return.
                                         letter.BeginInvoke(New MethodInvoker(AddressOf letter.Close))
                                     End Sub
            letter.ShowDialog()
        End Using
        Return shown
    End Function
End Class
