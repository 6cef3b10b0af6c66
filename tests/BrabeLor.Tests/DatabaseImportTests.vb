Imports System.IO
Imports System.Text

''' <summary>
''' Import as FrmImportExcel does it: the file is read through AppServices.ImportFiles (an .xlsx
''' through the Jet Excel driver, a .csv through TextFieldParser) and its rows go to the
''' repositories' Import methods.
''' </summary>
Public Class DatabaseImportTests

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test starts from a reset database with
    ''' all migrations applied.
    ''' </summary>
    Public Sub New()
        TestDatabase.Reset()
        AppServices.DatabaseMigrations.ApplyPendingMigrations()
    End Sub

    <Fact>
    Public Sub StudentsImportFromAnXlsxSheetWithHeadersAndTextValues()
        Dim filePath As String = TestFolder.PathOf("students-import.xlsx")
        ' The grid only feeds the exporter. Its header texts become the column names read back
        ' from the sheet below.
        Using grid As New DataGridView()
            For Each header In {"קוד", "שם פרטי", "שם משפחה", "ת.ז", "כיתה", "טלפון"}
                grid.Columns.Add(header, header)
            Next
            ' The identity number keeps its leading zero, and the check on it after reading back
            ' expects the same string, not a number.
            grid.Rows.Add("21", "דנה", "כהן", "012345678", "ג1", "04-8123456")
            grid.Rows.Add("22", "יוסי", "לוי", "023456789", "ד2", "")
            AppServices.SpreadsheetExporter.ExportToFile(filePath, grid)
        End Using

        Dim sheets As List(Of String) = AppServices.ImportFiles.GetExcelSheetNames(filePath)
        Dim sheet As DataTable = AppServices.ImportFiles.LoadExcelSheet(filePath, sheets(0))

        ' The Jet Excel driver lists worksheets with a trailing "$", so the sheet name read back
        ' carries one.
        Assert.Equal({"רשימת כותרים$"}, sheets)
        Assert.Equal(2, sheet.Rows.Count)
        Assert.Equal("012345678", sheet.Rows(0)("ת.ז"))
        ' SourceRowNumber counts data rows from 1. Phone goes through Convert.ToString because the
        ' second row's phone cell is empty and may come back as DBNull; CStr would throw on that.
        Dim items = sheet.Rows.Cast(Of DataRow)().Select(Function(row, index) New StudentImportItem With {
            .SourceRowNumber = index + 1, .StudentId = CInt(row("קוד")), .FirstName = CStr(row("שם פרטי")),
            .LastName = CStr(row("שם משפחה")), .IdentityNumber = CStr(row("ת.ז")), .ClassName = CStr(row("כיתה")),
            .Phone = Convert.ToString(row("טלפון"))}).ToList()
        ' Both rows are expected to import. Student 22 is then read back with its identity number
        ' still as text.
        Assert.Equal(2, AppServices.StudentData.ImportStudents(items, False).ImportedCount)

        Dim student = AppServices.StudentData.GetById(22)
        Assert.Equal("לוי", student.LastName)
        Assert.Equal("023456789", student.IdentityNumber)
        Assert.Equal(1, AppServices.StudentData.SearchStudents("class", "ג1", "חיפוש שווה").Rows.Count)
    End Sub

    <Fact>
    Public Sub BooksImportFromACsvWithGeneratedCodes()
        Dim filePath As String = TestFolder.PathOf("books-import.csv")
        ' The file starts with a UTF-8 byte order mark. Its third row has a quoted name that
        ' contains a comma, and that name must stay one field so the year still lands in the "שנה"
        ' column.
        File.WriteAllText(filePath, "שם,סופר,שנה" & vbCrLf & "אליס בארץ הפלאות,לואיס קרול,1865" & vbCrLf & """ספר, עם פסיק"",מחבר,2001" & vbCrLf, New UTF8Encoding(True))

        Dim table As DataTable = AppServices.ImportFiles.LoadCsv(filePath)
        Dim items = table.Rows.Cast(Of DataRow)().Select(Function(row, index) New BookImportItem With {
            .SourceRowNumber = index + 1, .Name = CStr(row("שם")), .Actor = CStr(row("סופר")), .PublishYear = CInt(row("שנה"))}).ToList()
        ' No BookId is set on the items, so the codes come from the import itself. The 14 comes
        ' back as the book's rental time below.
        AppServices.BookData.ImportBooks(items, True, 14)

        ' Finding the name by "ספר, עם" shows the quoted comma survived parsing.
        Dim books As DataTable = AppServices.BookData.SearchBooks("movie_name", "ספר, עם", "חיפוש מורחב")
        Assert.Equal(1, books.Rows.Count)
        Assert.Equal(2001, books.Rows(0)("שנת_הוצאה"))
        Assert.Equal("14", books.Rows(0)("זמן השאלה"))
        ' An empty value and an empty mode on the code field return every book, two here.
        Assert.Equal(2, AppServices.BookData.SearchBooks("movie_id", "", "").Rows.Count)
    End Sub

End Class
