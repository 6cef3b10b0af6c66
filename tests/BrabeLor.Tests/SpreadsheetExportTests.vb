Imports System.IO
Imports ExcelDataReader

''' <summary>
''' The books list exported to .xlsx by SpreadsheetExportService (System.IO.Packaging from NuGet,
''' not Mono's WindowsBase) and read back with ExcelDataReader.
''' </summary>
Public Class SpreadsheetExportTests

    <Fact>
    Public Sub TheBooksListExportsToAnXlsxThatReadsBack()
        TestDatabase.Reset()
        AddBook("0042", "הנסיך הקטן", "אנטואן דה סנט-אכזופרי")
        AddBook("0107", "שלג" & ChrW(1) & " בחורף", "לאה גולדברג")
        Dim xlsx = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")

        Using form As New Form(), grid As New DataGridView()
            form.Controls.Add(grid)
            ' The books page shows the whole list: SearchBooks with no value.
            grid.DataSource = AppServices.BookData.SearchBooks("movie_id", "", "")
            form.Show()
            AppServices.SpreadsheetExporter.ExportToFile(xlsx, grid)
        End Using

        Dim rows As New List(Of Object())
        Using stream = File.OpenRead(xlsx), reader = ExcelReaderFactory.CreateReader(stream)
            Assert.Equal("רשימת כותרים", reader.Name)
            While reader.Read()
                rows.Add(Enumerable.Range(0, reader.FieldCount).Select(Function(index) reader.GetValue(index)).ToArray())
            End While
        End Using
        File.Delete(xlsx)

        Assert.Equal(3, rows.Count)
        Assert.Equal({"קוד_כותר", "כותר", "סופר"}, rows(0).Take(3).Cast(Of String)())
        ' Codes stay text with their leading zeros; the control character is dropped.
        Assert.Equal({"0042", "הנסיך הקטן", "אנטואן דה סנט-אכזופרי"}, rows(1).Take(3).Cast(Of String)())
        Assert.Equal({"0107", "שלג בחורף", "לאה גולדברג"}, rows(2).Take(3).Cast(Of String)())
    End Sub

    Private Sub AddBook(bookId As String, name As String, actor As String)
        AppServices.BookData.Add(New BookDetails With {
            .BookId = bookId, .Name = name, .Actor = actor, .Category = "ילדים", .BookType = "ספר",
            .Author = "עם עובד", .RentalDays = "14", .IsInStore = True, .Location = "מדף 1", .Isbn = "",
            .Summary = "", .Illustrator = "", .PublishYear = 2001, .RegisterDate = Date.Today})
    End Sub
End Class
