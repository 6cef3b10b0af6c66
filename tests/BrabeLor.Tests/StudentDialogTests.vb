Imports System.Reflection

''' <summary>
''' The student dialogs as the program opens them: the pages are opened from MDI by its own buttons
''' and their buttons open the dialogs; a timer on the test thread acts inside the modal dialog.
''' </summary>
Public Class StudentDialogTests
    Implements IDisposable

    ''' <summary>A new database, its options loaded as MDI_Load does, and a user who may do it all.</summary>
    Public Sub New()
        ' TestDatabase.Reset deletes the database file, and xUnit builds a new instance of this
        ' class for each test, so every test starts from a database made anew on its first
        ' connection.
        TestDatabase.Reset()
        AppServices.LibraryOptions.Load()
        ' Several tests assert on the text of a success box through MessageBoxes.Last, so this
        ' setting is written as "0" before each test.
        AppServices.SettingsIni.Write("Students", "SuppressSuccessMessages", "0")
        ' Every rights flag is set, so no test depends on which right a button or dialog checks.
        AppServices.CurrentUser.SetCurrentUser(New UserDetails With {
            .UserName = "tester", .IsAdmin = True, .CanAddStudents = True, .CanEditStudents = True, .CanRentBooks = True})
    End Sub

    ''' <summary>The program's main window, its default instance as the forms reach it.</summary>
    Private Shared ReadOnly Property Main As MDI
        Get
            ' This is the same default instance that the program's forms reach through My.Forms,
            ' so the buttons pressed on it act on the window those forms see.
            Return Global.BrabeLor.My.MyProject.Forms.MDI
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' CloseAllFrm runs after each test and closes the pages it opened, so the Single() lookup
        ' in Open never finds a page left over from an earlier test.
        Main.CloseAllFrm()
    End Sub

    ''' <summary>Opens a page from MDI (on screen) with its own button, and returns the page hosted.</summary>
    Private Shared Function Open(Of T As Form)(opener As Action(Of MDI)) As T
        ' Any box the page shows while it loads is answered, so Show and the opener's click cannot
        ' hang on it.
        Using New MessageBoxes()
            Main.Show()
            opener(Main)
            ' DoEvents lets the messages queued by showing and opening run before the hosted page
            ' is looked up.
            Application.DoEvents()
        End Using
        ' Single throws when Panel2 holds no page of type T, or more than one.
        Return Main.Panel2.Controls.OfType(Of T)().Single()
    End Function

    ''' <summary>
    ''' Runs action on the first visible dialog of type T once it is shown (inside the opener's
    ''' ShowDialog), then closes it if the action left it open, and says whether it had closed
    ''' itself. The action only acts and keeps what it sees: the asserts come after ShowDialog.
    ''' </summary>
    Private Shared Function WhenShown(Of T As Form)(action As Action(Of T)) As Func(Of Boolean)
        ' Both the Tick handler and the returned function capture this variable, so the caller
        ' reads what the tick found once ShowDialog has returned.
        Dim closedItself As Boolean
        ' A WinForms timer ticks on the test thread's message loop, and that includes the loop
        ' ShowDialog runs. It polls every 50 ms until a visible T exists.
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                If dialog Is Nothing Then Return
                ' The timer stops before the action runs. A box the action shows runs its own
                ' modal loop, and without this a tick there would run the action a second time.
                timer.Stop()
                Try
                    action(dialog)
                Finally
                    ' This is worked out in Finally, so it is set even when the action throws. A
                    ' dialog that is disposed or hidden, as after a save that closes it, counts as
                    ' having closed itself.
                    closedItself = dialog.IsDisposed OrElse Not dialog.Visible
                    ' Closing a dialog the action left open ends the opener's ShowDialog, so the
                    ' test goes on even after a failed action.
                    If Not closedItself Then dialog.Close()
                    timer.Dispose()
                End Try
            End Sub
        timer.Start()
        ' Until the tick has found the dialog, this returns False.
        Return Function() closedItself
    End Function

    ''' <summary>Calls a form's own (private) event handler, as the control would.</summary>
    Private Shared Sub Raise(target As Object, handlerName As String, e As EventArgs)
        ' The handler is looked up by name among non-public instance methods, and sender is passed
        ' as Nothing. When the name does not match, GetMethod returns Nothing and the Invoke call
        ' throws.
        target.GetType().GetMethod(handlerName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {Nothing, e})
    End Sub

    ''' <summary>
    ''' The identity number is "00000000" followed by the id. The later asserts check these values:
    ''' the class "ג" &amp; id, an end date 365 days ahead and the town "ירושלים".
    ''' </summary>
    Private Shared Function NewStudent(id As Integer, firstName As String, className As String) As StudentDetails
        Return New StudentDetails With {
            .StudentId = id, .FirstName = firstName, .LastName = "כהן", .IdentityNumber = "00000000" & id,
            .Street = "", .Town = "ירושלים", .Email = "", .Phone = "", .Mobile = "", .DateIn = Date.Today,
            .EndDate = Date.Today.AddDays(365), .NumberOfMovies = "3", .Status = "מנוי חדש", .Utilized = "0",
            .ClassName = className, .Payment = "0.00", .Memo = ""}
    End Function

    Private Shared Sub AddBook(id As String)
        AppServices.BookData.Add(New BookDetails With {.BookId = id, .Name = "ספר " & id, .Category = "", .BookType = "", .Author = "",
                                 .Actor = "", .RentalDays = "14", .IsInStore = True, .Isbn = "", .Summary = "", .Location = "",
                                 .Illustrator = "", .RegisterDate = Date.Today})
    End Sub

    ''' <summary>
    ''' Opened as the students page opens it ("הוספה"). The page itself is not hosted: under Mono
    ''' it does not come up yet (reported), so its grid is not checked here.
    ''' </summary>
    <Fact>
    Public Sub Add_SavesTheNewStudentUnderTheNextFreeCodeWithTheProgramsDefaults()
        ' Student 1 already holds code 1, so with the automatic number the next free code is 2,
        ' and the student is read back with GetById(2).
        AppServices.StudentData.Add(NewStudent(1, "דן", "ג1"))
        Dim dialog As New FrmAddEditStudents()
        dialog.Edit_Student = 0

        Using boxes As New MessageBoxes()
            ' Only the fields a person types are filled in. Movies, utilized, status, payment and
            ' the dates are left to the program, and the asserts below check the values it chose.
            Dim closed = WhenShown(Of FrmAddEditStudents)(
                Sub(f)
                    f.ChAutoNumber.Checked = True
                    f.TxtFirstName.Text = "נועה"
                    f.TxtLastName.Text = "לוי"
                    f.TxtIdentity.Text = "123456782"
                    f.TxtClass.Text = "ד2"
                    f.BtnSave.PerformClick()
                End Sub)
            dialog.ShowDialog()
            ' This is True only when saving closed the dialog itself, not when WhenShown's Finally
            ' had to close it.
            Assert.True(closed())
            Assert.Equal("רישום התלמיד בוצע בהצלחה", boxes.Last)
        End Using

        Dim saved = AppServices.StudentData.GetById(2)
        Assert.Equal("נועה", saved.FirstName)
        Assert.Equal("ד2", saved.ClassName)
        Assert.Equal("3", saved.NumberOfMovies)
        Assert.Equal("0", saved.Utilized)
        Assert.Equal("מנוי חדש", saved.Status)
        Assert.Equal("0.00", saved.Payment)
        Assert.Equal(Date.Today, saved.DateIn)
        Assert.Equal(Date.Today.AddDays(365), saved.EndDate)
    End Sub

    <Fact>
    Public Sub Add_RefusesAnEmptyRequiredFieldAndATakenCode()
        ' Code 5 is taken, so the second save must be refused.
        AppServices.StudentData.Add(NewStudent(5, "דן", "ג1"))
        ' The dialog is shown modeless here. The test drives it directly without WhenShown, and it
        ' stays open between the two saves.
        Using dialog As New FrmAddEditStudents With {.Edit_Student = 0}
            Using boxes As New MessageBoxes()
                dialog.Show()
                dialog.ChAutoNumber.Checked = False
                dialog.TxtStudentID.Text = "5"
                dialog.TxtFirstName.Text = "נועה"
                dialog.TxtLastName.Text = "לוי"
                ' The identity box is still empty, so this save is refused first.
                dialog.BtnSave.PerformClick()
                Assert.Equal("נא לרשום תעודת זהות.", boxes.Last)

                dialog.TxtIdentity.Text = "123456782"
                dialog.BtnSave.PerformClick()
                ' All required fields are now filled, so the only refusal left is the taken code
                ' 5.
                Assert.Equal("קוד תלמיד זה קיים במערכת.", boxes.Last)
            End Using
            ' This is checked before the Using disposes the dialog: after two refused saves it is
            ' still open.
            Assert.True(dialog.Visible)
        End Using
        ' Student 5 still has the first name "דן", so neither refused save wrote anything.
        Assert.Equal("דן", AppServices.StudentData.GetById(5).FirstName)
    End Sub

    <Fact>
    Public Sub EditOneFromRent_SavesUnderTheSameCodeAndRentShowsIt()
        AppServices.StudentData.Add(NewStudent(7, "דן", "ג1"))
        Dim page = Open(Of FrmRent)(Sub(m) m.btnRent.PerformClick())
        page.TxtStudent.Text = "7"
        ' The name is only kept inside the dialog and asserted after it closes, because the action
        ' must not assert.
        Dim loadedName As String = Nothing

        Using boxes As New MessageBoxes()
            WhenShown(Of FrmAddEditStudents)(
                Sub(f)
                    loadedName = f.TxtFirstName.Text
                    f.TxtClass.Text = "ה3"
                    f.BtnSave.PerformClick()
                End Sub)
            ' The button opens the edit dialog modally, so this call returns only after the save
            ' has closed it.
            page.BtnStudent.PerformClick()
            Assert.Equal("העדכון בוצע בהצלחה.", boxes.Last)
        End Using

        Assert.Equal("דן", loadedName)
        Assert.Equal("ה3", AppServices.StudentData.GetById(7).ClassName)
        ' TextBox5 on the rent page shows the new class, so the page reloaded student 7 after the
        ' dialog closed.
        Assert.Equal("ה3", page.TextBox5.Text)
    End Sub

    <Fact>
    Public Sub EditOneFromReports_TheReportRowShowsTheChange()
        AppServices.StudentData.Add(NewStudent(8, "דן", "ג1"))
        AddBook("100")
        ' Renting book 100 to student 8 gives the reports page a row for that student.
        AppServices.RentData.RentBooks(8, {"100"}, "tester", Date.Today)
        Dim page = Open(Of FrmReports)(Sub(m) m.btnSearch.PerformClick())
        ' The current cell on the first row sets which student the edit menu item opens.
        page.DgReports.CurrentCell = page.DgReports.Rows(0).Cells(0)

        Using boxes As New MessageBoxes()
            WhenShown(Of FrmAddEditStudents)(
                Sub(f)
                    f.TxtClass.Text = "ו1"
                    f.BtnSave.PerformClick()
                End Sub)
            page.ToolStripEditStudent.PerformClick()
            Assert.Equal("העדכון בוצע בהצלחה.", boxes.Last)
        End Using

        ' The class column of that row is read again after the dialog closed, so it shows the grid
        ' was refreshed.
        Assert.Equal("ו1", page.DgReports.Rows(0).Cells("כיתה").Value)
    End Sub

    <Fact>
    Public Sub EditOfAStudentNoLongerThere_SaysSoAndCloses()
        ' No student 99 exists. No WhenShown is set up, so ShowDialog returns only if the dialog
        ' closes itself after its box.
        Using dialog As New FrmAddEditStudents With {.StudentId = 99, .Edit_Student = 1}, boxes As New MessageBoxes()
            dialog.ShowDialog()
            Assert.Equal("תלמיד לא נמצא במערכת.", boxes.Last)
        End Using
    End Sub

    ''' <summary>Opened as the students page opens it with several rows selected ("עריכה").</summary>
    <Fact>
    Public Sub EditSeveral_ChangesOnlyTheFilledFieldsOfTheChosenStudents()
        AppServices.StudentData.Add(NewStudent(1, "דן", "ג1"))
        AppServices.StudentData.Add(NewStudent(2, "רון", "ג2"))
        ' Student 3 is not chosen, so it shows that students outside the selection are left
        ' untouched.
        AppServices.StudentData.Add(NewStudent(3, "גל", "ג3"))
        Dim dialog As New FrmAddEditStudents()
        dialog.SelectedStudentIds = New List(Of Integer) From {1, 2}
        dialog.Edit_Student = 2

        Using boxes As New MessageBoxes()
            Dim closed = WhenShown(Of FrmAddEditStudents)(
                Sub(f)
                    ' Only the town is filled in; the other fields stay empty.
                    f.TxtTown.Text = "חיפה"
                    f.BtnSave.PerformClick()
                End Sub)
            dialog.ShowDialog()
            Assert.True(closed())
            Assert.Equal("העדכון בוצע בהצלחה.", boxes.Last)
        End Using

        ' Students 1 and 2 get "חיפה" and student 3 keeps "ירושלים". All three keep the class "ג"
        ' & id and the end date from NewStudent, so the empty fields changed nothing.
        For Each id In {1, 2, 3}
            Dim student = AppServices.StudentData.GetById(id)
            Assert.Equal(If(id < 3, "חיפה", "ירושלים"), student.Town)
            Assert.Equal("ג" & id, student.ClassName)
            Assert.Equal(Date.Today.AddDays(365), student.EndDate)
        Next
    End Sub

    <Fact>
    Public Sub SearchStudentFromRent_PutsTheChosenCodeAndRentLoadsTheStudent()
        AppServices.StudentData.Add(NewStudent(4, "דן", "ג1"))
        ' Two students are added so the search has something to leave out.
        AppServices.StudentData.Add(NewStudent(12, "רון", "ג2"))
        Dim page = Open(Of FrmRent)(Sub(m) m.btnRent.PerformClick())
        Dim listed As Integer

        Dim closed = WhenShown(Of FrmSearchStudent)(
            Sub(f)
                f.CboSearch.SelectedIndex = 1 ' by student code
                f.TxtSearch.Text = "12"
                ' The count is taken before Enter. It is 1 only if typing "12" had already
                ' filtered the grid down to student 12.
                listed = f.DTGrid.Rows.Count
                ' Enter is raised through the form's private KeyDown handler. It picks the row and
                ' closes the dialog, which is why closed() is True.
                Raise(f, "TxtSearch_KeyDown", New KeyEventArgs(Keys.Enter))
            End Sub)
        page.BtnSearch.PerformClick()

        Assert.True(closed())
        Assert.Equal(1, listed)
        Assert.Equal("12", page.TxtStudent.Text)
        ' The rent page shows the last name, then the first name: "כהן" from NewStudent, then
        ' "רון".
        Assert.Equal("כהן רון", page.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub OrderWithStudentAndLentBookPickedInTheDialogs_IsSaved()
        AppServices.StudentData.Add(NewStudent(1, "דן", "ג1"))
        AppServices.StudentData.Add(NewStudent(2, "רון", "ג2"))
        AddBook("100")
        AddBook("101")
        ' Student 1 rents book 101, so 101 is lent and 100 is in store.
        AppServices.RentData.RentBooks(1, {"101"}, "tester", Date.Today)
        Dim page = Open(Of FrmOrders)(Sub(m) m.OrdersStripMenu.PerformClick())
        Dim offered As String() = Nothing

        WhenShown(Of FrmSearchStudent)(
            Sub(f)
                ' Searching for the name "רון" with Enter picks student 2, whose code lands in
                ' TxtStudent.
                f.TxtSearch.Text = "רון"
                Raise(f, "TxtSearch_KeyDown", New KeyEventArgs(Keys.Enter))
            End Sub)
        page.btnSearchStudent.PerformClick()
        Assert.Equal("2", page.TxtStudent.Text)

        WhenShown(Of FrmSearchBook)(
            Sub(f)
                ' The codes are kept from the "קוד_כותר" column before the pick, so the assert can
                ' show which titles were offered.
                offered = f.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("קוד_כותר").Value)).ToArray()
                ' A double-click on the first row picks its title, which is 101.
                Raise(f, "DTGrid_CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
            End Sub)
        page.btnSearchBook.PerformClick()
        ' Only the lent title is offered.
        Assert.Equal({"101"}, offered)
        Assert.Equal("101", page.TxtBook.Text)

        Using boxes As New MessageBoxes()
            page.btnSave.PerformClick()
            Assert.Equal("ההזמנה נשמרה בהצלחה", boxes.Last)
        End Using
        ' After the save, the orders grid holds exactly one row.
        Assert.Equal(1, page.DTGrid.Rows.Count)
    End Sub
End Class
