Imports System.Reflection
Imports System.Threading

''' <summary>
''' The books page as MDI opens it: each test starts from a new database and the page's own
''' buttons, menus and dialogs. After every change the grid must show what a new search of the
''' same field would show, which is how the user sees that the grid and the database agree.
''' </summary>
Public Class BooksPageTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so before every test the database is reset, the
    ''' label queue is emptied and the shared current user is given admin, add and edit rights; no
    ''' test's data or rights carry into the next.
    ''' </summary>
    Public Sub New()
        TestDatabase.Reset()
        AppServices.BarcodeQueue.Clear()
        With AppServices.CurrentUser
            .IsAdmin = True
            .CanAddBooks = True
            .CanEditBooks = True
        End With
    End Sub

    ''' <summary>The page is closed as MDI closes it, so no page is left to the finalizers.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' CloseAllFrm runs on the shared MDI form after each test, so that the next OpenBooksPage
        ' finds exactly one books page in Panel2; with a leftover page its Single would fail.
        BrabeLor.My.MyProject.Forms.MDI.CloseAllFrm()
    End Sub

    ''' <summary>
    ''' This fills every BookDetails field so Add gets complete values. Only the code, name, actor
    ''' and category differ between tests, and the default category is the text that the category
    ''' search in the bulk-change test looks for.
    ''' </summary>
    Private Shared Function NewBook(id As String, name As String, actor As String, Optional category As String = "ילדים") As BookDetails
        Return New BookDetails With {
            .BookId = id, .Name = name, .Actor = actor, .Author = "כתר", .Category = category, .BookType = "ספר",
            .Illustrator = "", .RentalDays = "14", .IsInStore = True, .Isbn = "", .Summary = "",
            .Location = "מדף 1", .PublishYear = 2001, .RegisterDate = Date.Today}
    End Function

    ''' <summary>
    ''' Books go in through BookData.Add, which trims names (see the comment in the last test), so
    ''' they are stored as the app itself would store them.
    ''' </summary>
    Private Shared Sub AddBooks(ParamArray books As BookDetails())
        For Each book In books
            AppServices.BookData.Add(book)
        Next
    End Sub

    ''' <summary>Clicks MDI's books button and runs a search on the page it opened.</summary>
    Private Shared Function OpenBooksPage(Optional field As String = "movie_id", Optional text As String = "", Optional searchType As String = "חיפוש מורחב") As FrmBooks1
        ' MessageBoxes collects the text of each box shown inside this block. The Assert.Empty at
        ' the end proves that opening the page and running the search raised no message.
        Using boxes As New MessageBoxes()
            Dim mdi = BrabeLor.My.MyProject.Forms.MDI
            ' The MDI form is shared by all tests, so it is shown only when it is not yet visible;
            ' later tests reuse it after Dispose has closed its pages.
            If Not mdi.Visible Then mdi.Show()
            mdi.btnBooks.PerformClick()
            ' DoEvents processes pending window messages so the page opened by the click has
            ' loaded before it is looked up in Panel2.
            Application.DoEvents()
            Dim page = mdi.Panel2.Controls.OfType(Of FrmBooks1)().Single()
            ' The field is chosen by SelectedValue, a column name such as movie_id or actor, and
            ' not by the text the combo displays.
            page.Cbo.ComboBox.SelectedValue = field
            page.TxtSearch.Text = text
            page.CboSearchType.SelectedItem = searchType
            page.BtnSearch.PerformClick()
            Assert.Empty(boxes.Texts)
            Return page
        End Using
    End Function

    ''' <summary>
    ''' Cell 0 holds the book code. Convert.ToString turns Nothing or DBNull into an empty string,
    ''' so the list never holds Nothing.
    ''' </summary>
    Private Shared Function GridIds(page As FrmBooks1) As List(Of String)
        Return page.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Convert.ToString(r.Cells(0).Value)).ToList()
    End Function

    ''' <summary>
    ''' Single requires exactly one row with this code. The column is found by the grid column's
    ''' name, which is the Hebrew name the asserts pass.
    ''' </summary>
    Private Shared Function Cell(page As FrmBooks1, bookId As String, column As String) As String
        Dim row = page.DTGrid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) Convert.ToString(r.Cells(0).Value) = bookId)
        Return Convert.ToString(row.Cells(column).Value)
    End Function

    ''' <summary>
    ''' The codes are sorted so the asserts do not depend on the order in which SelectedRows lists
    ''' the rows.
    ''' </summary>
    Private Shared Function SelectedIds(page As FrmBooks1) As List(Of String)
        Return page.DTGrid.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) Convert.ToString(r.Cells(0).Value)).OrderBy(Function(id) id).ToList()
    End Function

    ''' <summary>
    ''' CurrentCell is set before the rows are marked because moving the current cell can change the
    ''' selection; setting it last could undo marks made here. At least one id must be shown in the
    ''' grid, or rows(0) throws.
    ''' </summary>
    Private Shared Sub SelectRows(page As FrmBooks1, ParamArray ids As String())
        page.DTGrid.ClearSelection()
        Dim rows = page.DTGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) ids.Contains(Convert.ToString(r.Cells(0).Value))).ToList()
        page.DTGrid.CurrentCell = rows(0).Cells(0)
        For Each row In rows
            row.Selected = True
        Next
    End Sub

    ''' <summary>The grid's rows, in any order, equal a new SearchBooks with the page's search.</summary>
    Private Shared Sub AssertGridAgreesWithDatabase(page As FrmBooks1)
        ' The search is repeated from the page's own controls, with the text trimmed. A grid
        ' patched in place after an edit must therefore hold exactly the rows that a fresh search
        ' returns.
        Dim fresh = AppServices.BookData.SearchBooks(page.Cbo.ComboBox.SelectedValue.ToString(), page.TxtSearch.Text.Trim(), page.CboSearchType.Text)
        Dim shown = DirectCast(page.DTGrid.DataSource, DataTable)
        ' Each row becomes its values joined by a bar, and the list is sorted, so only the text of
        ' each value counts. Row order does not, and neither does type: an Integer 14 and a String
        ' "14" both give "14".
        Dim asText = Function(table As DataTable) table.Rows.Cast(Of DataRow)().
            Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).OrderBy(Function(s) s).ToList()
        Assert.Equal(asText(fresh), asText(shown))
        ' The label must show the fresh search's row count and the grid's selected-row count in
        ' this format. A stale count after an edit therefore fails here even when the rows agree.
        Assert.Equal("כותרים: " & fresh.Rows.Count & " | נבחרו: " & page.DTGrid.SelectedRows.Count, page.LblCount.Text)
    End Sub

    ''' <summary>Acts on the first shown form of type T once the modal loop runs.</summary>
    Private Shared Sub WhenShown(Of T As Form)(act As Action(Of T), Optional title As String = Nothing)
        ' The dialogs open modally from a click, so PerformClick does not return until they close.
        ' A WinForms timer ticks every 100 ms on the UI thread inside the modal loop and acts on
        ' the dialog once it is visible, so WhenShown must be called before the click that opens
        ' it. The timer is stopped and disposed before act runs, so it acts only once even if act
        ' starts another modal loop.
        Dim timer As New System.Windows.Forms.Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (title Is Nothing OrElse f.Text = title))
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   timer.Dispose()
                                   act(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' An input box is a plain Form, so it is found by its title alone. It must hold exactly one
    ''' TextBox and have an AcceptButton, and clicking that button hands the answer back to the code
    ''' that asked.
    ''' </summary>
    Private Shared Sub AnswerInputBox(title As String, answer As String)
        WhenShown(Of Form)(Sub(box)
                               box.Controls.OfType(Of TextBox)().Single().Text = answer
                               box.AcceptButton.PerformClick()
                           End Sub, title)
    End Sub

    ''' <summary>
    ''' This is for actions whose results or boxes arrive after PerformClick returns. It pumps
    ''' messages every 20 ms for up to 20 seconds, then checks the condition once more, so a success
    ''' on the last pass still counts.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline = Date.Now.AddSeconds(20)
        While Not condition() AndAlso Date.Now < deadline
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Assert.True(condition(), "timed out")
    End Sub

    <Fact>
    Public Sub SearchListsTheMatchingBooksAndCountsThem()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1001", "החתול", "ביאליק"), NewBook("1002", "הסוס", "עגנון"))

        ' This is an equal search on actor: 1000 and 1002 have exactly this actor, and 1001 does
        ' not.
        Dim page = OpenBooksPage("actor", "עגנון", "חיפוש שווה")

        Assert.Equal({"1000", "1002"}, GridIds(page).OrderBy(Function(id) id))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub SavingANewBookAddsItToTheGridOnlyWhenItMatchesTheSearch()
        AddBooks(NewBook("1000", "הכלב", "עגנון"))
        ' The default extended search is used. The new 1001, whose actor only contains the
        ' searched text, must join the grid, while 1002 must not.
        Dim page = OpenBooksPage("actor", "עגנון")

        Using boxes As New MessageBoxes()
            For Each added In {NewBook("1001", "הסוס", "ש""י עגנון"), NewBook("1002", "החתול", "ביאליק")}
                ' The timer acts while the same iteration's BtnAdd click is still running, so the
                ' lambda fills in the book of the current iteration.
                WhenShown(Of FrmAddEditBooks)(Sub(dialog)
                                                  ' Auto numbering is turned off so the book keeps the
                                                  ' code typed here, which is the code the asserts
                                                  ' name.
                                                  dialog.ChAutoNumber.Checked = False
                                                  dialog.TxtMovieID.Text = added.BookId
                                                  dialog.TxtMovieName.Text = added.Name
                                                  dialog.TxtActor.Text = added.Actor
                                                  dialog.TxtRentTime.Text = "14"
                                                  dialog.ChClose.Checked = True
                                                  dialog.BtnSave.PerformClick()
                                              End Sub)
                page.BtnAdd.PerformClick()
            Next
        End Using

        ' 1002 is saved although the search hides it. The grid takes only 1001, and the selection
        ' lands on 1001, the one new book the grid shows.
        Assert.True(AppServices.BookData.ExistsById("1002"))
        Assert.Equal({"1000", "1001"}, GridIds(page).OrderBy(Function(id) id))
        Assert.Equal({"1001"}, SelectedIds(page))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub EditingOneBookUpdatesItsRowAndItsCopiesRows()
        ' 1000-01 is a copy of 1000. The edit must pass the new name to the copy's row while the
        ' copy keeps its own rent time of 14, so only some fields reach copies.
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1000-01", "הכלב", "עגנון"), NewBook("1001", "החתול", "ביאליק"))
        Dim page = OpenBooksPage()
        SelectRows(page, "1000")

        Using boxes As New MessageBoxes()
            WhenShown(Of FrmAddEditBooks)(Sub(dialog)
                                              dialog.TxtMovieName.Text = "הכלב הגדול"
                                              dialog.TxtRentTime.Text = "30"
                                              dialog.BtnSave.PerformClick()
                                          End Sub)
            page.BtnEdit.PerformClick()
        End Using

        Assert.Equal("הכלב הגדול", Cell(page, "1000-01", "כותר"))
        Assert.Equal("30", Cell(page, "1000", "זמן השאלה"))
        Assert.Equal("14", Cell(page, "1000-01", "זמן השאלה"))
        Assert.Equal({"1000"}, SelectedIds(page))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub EditingSeveralBooksChangesTheirRowsAndTheirCopiesAsUpdateManyDoes()
        ' 1000 and 1001 are edited together. The location changes only on the selected rows, so
        ' the copy 1000-01 keeps its own, while the summary also reaches the copy. 1002 is not
        ' selected and keeps its empty summary.
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1000-01", "הכלב", "עגנון"), NewBook("1001", "החתול", "עגנון"), NewBook("1002", "הסוס", "עגנון"))
        Dim page = OpenBooksPage("actor", "עגנון")
        SelectRows(page, "1000", "1001")

        Using boxes As New MessageBoxes()
            WhenShown(Of FrmAddEditBooks)(Sub(dialog)
                                              dialog.TxtMikom.Text = "מדף 9"
                                              dialog.TxtRentTime.Text = "30"
                                              dialog.TxtTakzir.Text = "תקציר חדש"
                                              dialog.BtnSave.PerformClick()
                                          End Sub)
            page.BtnEdit.PerformClick()
        End Using

        Assert.Equal("מדף 9", Cell(page, "1001", "מיקום"))
        Assert.Equal("מדף 1", Cell(page, "1000-01", "מיקום"))
        Assert.Equal("תקציר חדש", Cell(page, "1000-01", "תקציר"))
        Assert.Equal("", Cell(page, "1002", "תקציר"))
        Assert.Equal({"1000", "1001"}, SelectedIds(page))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub BulkChangesDropTheRowsThatNoLongerMatchTheSearch()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1000-01", "הכלב", "עגנון"), NewBook("1001", "החתול", "עגנון"))
        Dim page = OpenBooksPage("category", "ילדים")
        Dim changes As New BookBulkUpdate With {.Category = ""}
        ' UpdateMany changes the database first, as a bulk edit does. ApplyBulkBookChangesToGrid,
        ' called directly, must then drop 1000 and its copy, since with an empty category both no
        ' longer match the category search.
        AppServices.BookData.UpdateMany({"1000"}, changes)

        page.ApplyBulkBookChangesToGrid({"1000"}, changes)

        Assert.Equal({"1001"}, GridIds(page))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub ChangingABookCodeRenamesItsRowAndItsCopiesRows()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1000-01", "הכלב", "עגנון"), NewBook("1000-02", "הכלב", "עגנון"), NewBook("1001", "החתול", "ביאליק"))
        ' A name search shows 1000 and its two copies, and renaming 1000 to 2000 must rename both
        ' copies' codes, keeping their suffixes.
        Dim page = OpenBooksPage("movie_name", "הכלב")
        SelectRows(page, "1000")

        Using boxes As New MessageBoxes()
            WhenShown(Of FrmChangeBookID)(Sub(dialog)
                                              dialog.TxtId.Text = "2000"
                                              dialog.btnSave.PerformClick()
                                          End Sub)
            page.ToolStripChangeID.PerformClick()
            ' The grid is checked only once no FrmChangeBookID is open, since the click can return
            ' before the dialog has finished and closed.
            WaitFor(Function() Not Application.OpenForms.OfType(Of FrmChangeBookID)().Any())
        End Using

        Assert.Equal({"2000", "2000-01", "2000-02"}, GridIds(page).OrderBy(Function(id) id))
        Assert.Equal({"2000"}, SelectedIds(page))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub DeletingRemovesTheBooksFromGridDatabaseAndLabelQueueAndWarnsOfCopies()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1000-01", "הכלב", "עגנון"), NewBook("1001", "החתול", "ביאליק"), NewBook("1002", "הסוס", "ביאליק"))
        AppServices.BarcodeQueue.Add(New LabelItem With {.קוד_כותר = "1001"})
        Dim page = OpenBooksPage()
        SelectRows(page, "1000", "1001")

        ' MessageBoxes answers Yes to the confirmation. Two boxes are then expected: the first
        ' warns about copies and the last reports success.
        Using boxes As New MessageBoxes(DialogResult.Yes)
            page.BtnDelete.PerformClick()
            WaitFor(Function() boxes.Texts.Count = 2)
            ' Only the text from the copies word onward is searched, so the 1000 found must be the
            ' one named in the copies warning and not one earlier in the same box.
            Assert.Contains("1000", boxes.Texts(0).Substring(boxes.Texts(0).IndexOf("עותקים")))
            Assert.Equal("הכותרים נמחקו בהצלחה.", boxes.Last)
        End Using

        ' Deleting 1000 leaves its copy 1000-01 in place, and the deleted 1001 also leaves the
        ' label queue.
        Assert.Equal({"1000-01", "1002"}, GridIds(page).OrderBy(Function(id) id))
        Assert.False(AppServices.BookData.ExistsById("1001"))
        Assert.Empty(AppServices.BarcodeQueue.Items)
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub PrintingTheListShowsTheSearchedBooksInTheReportWindow()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1001", "החתול", "ביאליק"))
        Dim page = OpenBooksPage("actor", "ביאליק")

        page.BtnPrint.PerformClick()

        ' The viewer holds a DataGridView bound to the report's rows and a Label naming the
        ' report, and the asserts read both. FrmPrint is closed afterwards so the next test does
        ' not find it open.
        Dim report = BrabeLor.My.MyProject.Forms.FrmPrint.CrystalReportViewer1
        Dim rows = DirectCast(report.Controls.OfType(Of DataGridView)().Single().DataSource, DataTable)
        Assert.Equal({"1001"}, rows.Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r("movie_id"))))
        Assert.Contains(report.Controls.OfType(Of Label)(), Function(l) l.Text.Contains("RptBooks"))
        BrabeLor.My.MyProject.Forms.FrmPrint.Close()
    End Sub

    <Fact>
    Public Sub PrintingLoanHistoryShowsTheBooksLoansOrSaysThereAreNone()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1001", "החתול", "ביאליק"))
        ' A student with id 1 must exist so that RentBooks can lend 1000. 1001 is never lent.
        AppServices.StudentData.Add(New StudentDetails With {
            .StudentId = 1, .FirstName = "דנה", .LastName = "כהן", .IdentityNumber = "", .Street = "", .Town = "", .Email = "",
            .Phone = "", .Mobile = "", .DateIn = Date.Today, .EndDate = Date.Today.AddYears(1), .NumberOfMovies = "3",
            .Status = "", .Utilized = "0", .ClassName = "ג", .Payment = "0.00", .Memo = ""})
        AppServices.RentData.RentBooks(1, {"1000"}, "admin", Date.Today)
        Dim page = OpenBooksPage()

        Using boxes As New MessageBoxes()
            SelectRows(page, "1001")
            page.BtnPrintRent.PerformClick()
            ' A book with no loans shows only this message. For the lent book no new box appears,
            ' so the count stays at one and the report opens instead.
            Assert.Equal("אין נתונים להציג", boxes.Last)

            SelectRows(page, "1000")
            page.BtnPrintRent.PerformClick()
            Assert.Equal(1, boxes.Texts.Count)
        End Using

        Dim rows = DirectCast(BrabeLor.My.MyProject.Forms.FrmPrint.CrystalReportViewer1.Controls.OfType(Of DataGridView)().Single().DataSource, DataTable)
        Assert.Equal(1, rows.Rows.Count)
        Assert.Contains(BrabeLor.My.MyProject.Forms.FrmPrint.CrystalReportViewer1.Controls.OfType(Of Label)(), Function(l) l.Text.Contains("RptBookRents"))
        BrabeLor.My.MyProject.Forms.FrmPrint.Close()
    End Sub

    <Fact>
    Public Sub LabelsOpenThePdfFormWithTheSelectedBooksAndJoinTheQueue()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1001", "החתול", "ביאליק"), NewBook("1002", "הסוס", "ביאליק"))
        Dim page = OpenBooksPage()
        SelectRows(page, "1000", "1002")

        Dim labelIds As List(Of String) = Nothing
        Using boxes As New MessageBoxes()
            WhenShown(Of FrmBarcodeToPDF)(Sub(dialog)
                                              ' The codes are captured inside the callback because
                                              ' the form is closed right after, which lets
                                              ' BtnPrintCard's click return. ToolStripAddToQueue
                                              ' then puts the same selection in the shared queue,
                                              ' names included, as the last assert checks for
                                              ' 1002.
                                              labelIds = dialog.SelectedItems.Select(Function(i) i.קוד_כותר).OrderBy(Function(id) id).ToList()
                                              dialog.Close()
                                          End Sub)
            page.BtnPrintCard.PerformClick()
            page.ToolStripAddToQueue.PerformClick()
        End Using

        Assert.Equal({"1000", "1002"}, labelIds)
        Assert.Equal({"1000", "1002"}, AppServices.BarcodeQueue.Items.Select(Function(i) i.קוד_כותר).OrderBy(Function(id) id))
        Assert.Equal("הסוס", AppServices.BarcodeQueue.Items.Single(Function(i) i.קוד_כותר = "1002").כותר)
    End Sub

    <Fact>
    Public Sub AddingCopiesPutsTheNewCopiesInTheGridAndTheLabelQueue()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1000-01", "הכלב", "עגנון"))
        Dim page = OpenBooksPage()
        SelectRows(page, "1000")

        Using boxes As New MessageBoxes()
            ' The answer is 2. Since copy 01 already exists, the new copies take the next
            ' suffixes, 1000-02 and 1000-03, and both are selected and queued for labels.
            AnswerInputBox("הוספת עותקים", "2")
            page.ToolStripAddCopies.PerformClick()
            WaitFor(Function() boxes.Texts.Count = 1)
        End Using

        Assert.Equal({"1000-02", "1000-03"}, SelectedIds(page))
        Assert.Equal({"1000-02", "1000-03"}, AppServices.BarcodeQueue.Items.Select(Function(i) i.קוד_כותר).OrderBy(Function(id) id))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub MakingABookACopyRenamesItsRowButABookWithCopiesIsRefused()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1001", "כלב", "עגנון"), NewBook("1002", "החתול", "ביאליק"), NewBook("1002-01", "החתול", "ביאליק"))
        AppServices.BarcodeQueue.Add(New LabelItem With {.קוד_כותר = "1001"})
        Dim page = OpenBooksPage()

        Using boxes As New MessageBoxes()
            SelectRows(page, "1002")
            ' 1002 has the copy 1002-01, so converting it is refused with a message and nothing
            ' changes.
            page.ToolStripConvertToCopy.PerformClick()
            Assert.Contains("יש עותקים", boxes.Last)

            SelectRows(page, "1001")
            ' 1001 becomes a copy of 1000. It takes the first free suffix, 01, and the name of
            ' 1000 in place of its own, and its queued label follows it to 1000-01.
            AnswerInputBox("הפיכה לעותק", "1000")
            page.ToolStripConvertToCopy.PerformClick()
            WaitFor(Function() boxes.Texts.Count = 2)
        End Using

        Assert.Equal({"1000", "1000-01", "1002", "1002-01"}, GridIds(page).OrderBy(Function(id) id))
        Assert.Equal("הכלב", Cell(page, "1000-01", "כותר"))
        Assert.Equal({"1000-01"}, AppServices.BarcodeQueue.Items.Select(Function(i) i.קוד_כותר))
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub DuplicatingABookAddsTheCopyUnderTheFirstFreeCode()
        AddBooks(NewBook("1000", "הכלב", "עגנון"), NewBook("1002", "החתול", "ביאליק"))
        Dim page = OpenBooksPage()
        SelectRows(page, "1002")

        Using boxes As New MessageBoxes()
            ' Codes 1000 and 1002 are taken, so the duplicate of 1002 gets 1001, the first free
            ' code, and is selected and queued.
            page.ToolStripDuplicate.PerformClick()
            WaitFor(Function() boxes.Texts.Count = 1)
        End Using

        Assert.Equal("החתול", Cell(page, "1001", "כותר"))
        Assert.Equal({"1001"}, SelectedIds(page))
        Assert.Equal({"1001"}, AppServices.BarcodeQueue.Items.Select(Function(i) i.קוד_כותר))
        AssertGridAgreesWithDatabase(page)
    End Sub

    Private Shared Sub PressAdminKey(page As FrmBooks1, key As Keys)
        ' The page's private KeyDown handler is invoked by reflection with Control, Shift and the
        ' given key, skipping keyboard routing. If the handler is renamed, GetMethod gives Nothing
        ' and the call throws.
        GetType(FrmBooks1).GetMethod("FrmBooks1_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(page, {page, New KeyEventArgs(Keys.Control Or Keys.Shift Or key)})
    End Sub

    <Fact>
    Public Sub RenumberingGivesCodesFrom1000AndRenamesQueuedLabels()
        AddBooks(NewBook("1005", "הכלב", "עגנון"), NewBook("1007", "החתול", "ביאליק"))
        AppServices.BarcodeQueue.Add(New LabelItem With {.קוד_כותר = "1007"})
        Dim page = OpenBooksPage()

        Using boxes As New MessageBoxes(DialogResult.Yes)
            ' Ctrl+Shift+F1 is answered Yes. Codes are renumbered from 1000 in code order, so 1005
            ' becomes 1000 and 1007 becomes 1001, and the queued label for 1007 follows to 1001.
            PressAdminKey(page, Keys.F1)
        End Using

        Assert.Equal({"1000", "1001"}, GridIds(page).OrderBy(Function(id) id))
        Assert.Equal("1001", AppServices.BarcodeQueue.Items.Single().קוד_כותר)
        AssertGridAgreesWithDatabase(page)
    End Sub

    <Fact>
    Public Sub CleaningNamesTrimsThemAndReloadsTheList()
        AddBooks(NewBook("1000", "הכלב", "עגנון"))
        ' Add trims the name; Insert (the catalogue import's) keeps it as given.
        AppServices.BookData.Insert("1001", "  החתול ", "", "", "", "", 14, 0, "", "", Date.Today)
        Dim page = OpenBooksPage()

        Using boxes As New MessageBoxes(DialogResult.Yes)
            ' Only 1001 was stored with spaces, so Ctrl+Shift+N fixes one name and reports a count
            ' of 1.
            PressAdminKey(page, Keys.N)
            Assert.Equal("תוקנו שמות של 1 כותרים.", boxes.Last)
        End Using

        Assert.Equal("החתול", Cell(page, "1001", "כותר"))
        AssertGridAgreesWithDatabase(page)
    End Sub
End Class
