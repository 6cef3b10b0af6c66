Imports System.Reflection

''' <summary>
''' FrmInternetLibrary against the servers stand-in's catalogue (rows of the test's own) and a new
''' library database: its buttons, and the grid's double-click handler as a user's double-click
''' runs it.
''' </summary>
Public Class InternetLibraryTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own form and
    ''' runs this constructor and Dispose once.
    ''' </summary>
    Private ReadOnly form As New FrmInternetLibrary()

    ''' <summary>
    ''' The server catalogue is seeded first and the local database is reset and migrated after it.
    ''' The form is shown and connected last, so the connect click loads exactly these three rows,
    ''' and the import list and label queue start empty.
    ''' </summary>
    Public Sub New()
        TestServers.Start()
        ' SetAside here is paired with PutBack on the same table in Dispose.
        TestServers.SetAside("library_books.books")
        ' The rows are chosen for the searches. Two share the actor and publisher, only one is a
        ' booklet type, the years are 1943/1960/1959, and two ISBNs share the prefix 97896507.
        TestServers.Sql("INSERT INTO library_books.books (book_name, actor, publisher, category, stype, date_published, isbn) VALUES " &
            "('הנסיך הקטן', 'אנטואן דה סנט אכזופרי', 'עם עובד', 'קלאסיקה', 'ספר', '1943', '9789651300001'), " &
            "('הקטן והגדול', 'לאה גולדברג', 'ספרית פועלים', 'ילדים', 'חוברת', '1960', '9789650700002'), " &
            "('דירה להשכיר', 'לאה גולדברג', 'ספרית פועלים', 'ילדים', 'ספר', '1959', '9789650700019')")
        TestDatabase.Reset()
        AppServices.DatabaseMigrations.ApplyPendingMigrations()
        ' Both lists are emptied so that the queue and the import count later reflect only what
        ' this test adds.
        AppServices.InternetLibraryImport.Items.Clear()
        AppServices.BarcodeQueue.Items.Clear()
        form.Show()
        ' Connecting fills DTGrid with the catalogue, which the first test checks before any
        ' search.
        form.btnConnect.PerformClick()
    End Sub

    ''' <summary>
    ''' The form is closed and disposed before the table is put back, so nothing on the form still
    ''' reads it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        form.Dispose()
        TestServers.PutBack("library_books.books")
    End Sub

    ''' <summary>The titles in the catalogue grid, in its order.</summary>
    Private Function Shown() As String()
        ' Titles come back in grid order. DoubleClickRow needs that order to get a row index,
        ' while Search sorts them.
        Return form.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CStr(row.Cells("book_name").Value)).ToArray()
    End Function

    ''' <summary>
    ''' The field is matched against each Cmb1 item's Value. SearchType index 1 is the from-start
    ''' search and 0 is the contains search. The titles come back sorted by name, so the asserts
    ''' don't depend on grid order.
    ''' </summary>
    Private Function Search(field As String, fromStart As Boolean, text As String) As String()
        ' First throws if no item has that Value, so a wrong field name fails the test at this
        ' line.
        form.Cmb1.SelectedItem = form.Cmb1.Items.Cast(Of Object)().First(Function(item) item.Value.ToString() = field)
        form.CmbSearchType.SelectedIndex = If(fromStart, 1, 0)
        Dim before = form.DTGrid.DataSource
        form.TxtSearch.Text = text
        form.BtnSearch.PerformClick()
        ' The smart search ends on the UI thread after a background task.
        Dim waited = 0
        ' Only "smart" is awaited. The loop pumps messages until DataSource is replaced, or gives
        ' up after 100 rounds of 50 ms (about 5 s) and returns whatever the grid shows.
        While field = "smart" AndAlso form.DTGrid.DataSource Is before AndAlso waited < 100
            Application.DoEvents()
            Threading.Thread.Sleep(50)
            waited += 1
        End While
        Return Shown().OrderBy(Function(name) name).ToArray()
    End Function

    ''' <summary>
    ''' The index comes from the unsorted grid order. The private handler is invoked by reflection
    ''' with column 0, that row, and a left-button mouse event with two clicks.
    ''' </summary>
    Private Sub DoubleClickRow(title As String)
        Dim index = Array.IndexOf(Shown(), title)
        GetType(FrmInternetLibrary).GetMethod("DTGrid_CellMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(form, {form.DTGrid, New DataGridViewCellMouseEventArgs(0, index, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))})
    End Sub

    <Fact>
    Public Sub PickedTitlesAreImportedWithTheirLocationQueuedForLabelsAndCountedOnTheServer()
        ' All three catalogue rows have an ISBN, so the count label reads 3.
        Assert.Equal({"הנסיך הקטן", "הקטן והגדול", "דירה להשכיר"}.OrderBy(Function(n) n), Shown().OrderBy(Function(n) n))
        Assert.Equal("3 כותרים במאגר כוללים ISBN / דאנאקוד", form.LblCountISBN.Text)

        ' The contains search on the actor leaves the two titles by the same actor. The
        ' double-clicks put them in the import list in this order.
        Search("actor", False, "גולדברג")
        DoubleClickRow("דירה להשכיר")
        DoubleClickRow("הקטן והגדול")
        form.DGImportList.Rows(0).Cells("mikom").Value = "מדף 3"
        Using boxes As New MessageBoxes()
            form.BtnImportAll.PerformClick()
            Assert.StartsWith("הייבוא הסתיים בהצלחה" & vbCrLf & "יובאו: 2 כותרים", boxes.Last)
        End Using

        ' The label queue keeps the import list's order, so labels(0) is "דירה להשכיר".
        Dim labels = AppServices.BarcodeQueue.Items
        Assert.Equal({"דירה להשכיר", "הקטן והגדול"}, labels.Select(Function(label) label.כותר))
        Dim imported = AppServices.BookData.GetById(labels(0).קוד_כותר)
        Assert.Equal("דירה להשכיר", imported.Name)
        Assert.Equal("לאה גולדברג", imported.Actor)
        ' The catalogue's publisher ends up in the book's Author property.
        Assert.Equal("ספרית פועלים", imported.Author)
        Assert.Equal("9789650700019", imported.Isbn)
        Assert.Equal(1959, imported.PublishYear)
        Assert.Equal("מדף 3", imported.Location)
        Assert.Equal("מדף 3", labels(0).מיקום)
        Assert.Equal("הקטן והגדול", AppServices.BookData.GetById(labels(1).קוד_כותר).Name)
        Assert.Equal(0, form.DGImportList.Rows.Count)
        ' The counters come back per row in id order, joined by vbLf. The unpicked first row stays
        ' 0 and each imported row becomes 1.
        Assert.Equal("0" & vbLf & "1" & vbLf & "1", TestServers.Sql("SELECT counter FROM library_books.books ORDER BY id"))
    End Sub

    <Fact>
    Public Sub EachSearchFieldAndTypeFindsItsRows()
        Dim prince = "הנסיך הקטן", small = "הקטן והגדול", flat = "דירה להשכיר"
        ' Contains finds "הקטן" inside two titles, but from-start matches only the title that
        ' begins with it.
        Assert.Equal({prince, small}.OrderBy(Function(n) n), Search("book_name", False, "הקטן"))
        Assert.Equal({small}, Search("book_name", True, "הקטן"))
        Assert.Equal({flat, small}.OrderBy(Function(n) n), Search("actor", True, "לאה"))
        ' The actor's surname is the second word, so a from-start search on it finds nothing.
        Assert.Empty(Search("actor", True, "גולדברג"))
        Assert.Equal({prince}, Search("publisher", False, "עובד"))
        Assert.Equal({flat, small}.OrderBy(Function(n) n), Search("category", False, "ילדים"))
        Assert.Equal({small}, Search("stype", False, "חוברת"))
        ' A contains search for "96" matches only 1960, while a from-start search for "1959"
        ' matches only that year.
        Assert.Equal({small}, Search("date_published", False, "96"))
        Assert.Equal({flat}, Search("date_published", True, "1959"))
        Assert.Equal({flat, small}.OrderBy(Function(n) n), Search("isbn", True, "97896507"))
        ' "all" searches across fields, so "0019" is found only in the tail of one ISBN.
        Assert.Equal({flat}, Search("all", False, "0019"))
        Assert.Equal({flat}, Search("all", False, "דירה"))
        Assert.Equal({flat}, Search("smart", False, "להשכיר"))
        ' The results are sorted by name. A first element of "הנסיך הקטן" therefore means the
        ' misspelled query found the prince title and not "דירה להשכיר".
        Assert.Equal(prince, Search("smart", False, "הנסיך הקתן").FirstOrDefault())
        ' Wildcard and bracket characters in the text are matched as text.
        Using boxes As New MessageBoxes()
            ' Taken as a pattern, this text would match "הנסיך הקטן". It gives an empty result and
            ' no error box.
            Assert.Empty(Search("book_name", False, "ה*ק[ט]"))
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ATitleTheLibraryHasIsAddedOnlyWhenConfirmedAndNeverTwice()
        ' The prince title is put in the local library first, so each double-click finds it
        ' already there and asks before adding.
        AppServices.BookData.Insert("1000", "הנסיך הקטן", "קלאסיקה", "ספר", "עם עובד", "אנטואן דה סנט אכזופרי", 14, 1943, "", "", Date.Today)

        ' The answers are used in order. No leaves the import list empty, and Yes adds the title.
        ' The third Yes is still followed by a refusal because the title is already in the
        ' temporary table, which gives four messages in all.
        Using boxes As New MessageBoxes(DialogResult.No, DialogResult.Yes, DialogResult.Yes)
            DoubleClickRow("הנסיך הקטן")
            Assert.Equal(0, form.DGImportList.Rows.Count)
            DoubleClickRow("הנסיך הקטן")
            Assert.Equal(1, form.DGImportList.Rows.Count)
            DoubleClickRow("הנסיך הקטן")
            Assert.Equal(1, form.DGImportList.Rows.Count)
            Assert.Equal({"כותר זה קיים במערכת. האם להוסיף אותו שוב לטבלה הזמנית?",
                          "כותר זה קיים במערכת. האם להוסיף אותו שוב לטבלה הזמנית?",
                          "כותר זה קיים במערכת. האם להוסיף אותו שוב לטבלה הזמנית?",
                          "הכותר כבר נמצא בטבלה הזמנית."}, boxes.Texts)
        End Using
    End Sub
End Class
