Imports System.IO
Imports System.Text

''' <summary>
''' FrmImportExcel as MDI opens it ("ייבוא רשימות אקסל"): a file is chosen, its columns are mapped
''' to fields, and titles or students are imported.
''' </summary>
Public Class PageImportTests
    Inherits PageTestBase

    ''' <summary>
    ''' The page is opened through ExcelMenu. The FileDialogAnswer scope covers only the choose-file
    ''' click, which loads the file into DTGrid.
    ''' </summary>
    Private Function OpenImportWith(file As String) As FrmImportExcel
        Dim page = OpenPage(Of FrmImportExcel)(Sub(m) m.ExcelMenu.PerformClick())
        Using answer As New FileDialogAnswer(file)
            page.btnChooseFile.PerformClick()
        End Using
        Return page
    End Function

    ''' <summary>
    ''' The "N" format gives 32 hex digits without hyphens, so parallel tests never share a file.
    ''' </summary>
    Private Shared Function TempFile(extension As String) As String
        Return Path.Combine(Path.GetTempPath(), "import-" & Guid.NewGuid().ToString("N") & extension)
    End Function

    <Fact>
    Public Sub ImportsTitlesFromCsvWithAutomaticCodes()
        FreshStart()
        ' DefaultRentDays 14 is why the imported title's RentalDays reads "14".
        AppServices.LibraryOptions.DefaultRentDays = 14
        Dim csv = TempFile(".csv")
        ' The CSV has a BOM, a quoted name and an empty year in the second row. Its header row
        ' supplies the column names picked in the combos.
        File.WriteAllText(csv, "שם,קטגוריה,סופר,שנה" & vbLf &
                               """הנסיך הקטן"",קלאסיקה,סנט-אכזופרי,1943" & vbLf &
                               "חיות בסוואנה,מדע,ד. כהן," & vbLf, New UTF8Encoding(True))
        Dim page = OpenImportWith(csv)
        ' The file is deleted straight after loading, so the import works from the grid rows
        ' alone.
        File.Delete(csv)
        Assert.Equal(2, page.DTGrid.Rows.Count)

        page.RB_Books.Checked = True
        ' With Ch1 checked, the titles get codes 1000 and 1001 in row order on an empty database.
        page.Ch1.Checked = True
        Using boxes As New MessageBoxes()
            ' Before the name column is mapped, the import is refused with a missing title name
            ' message and nothing is added.
            page.BtnImport.PerformClick()
            Assert.Equal("שם כותר חסר.", boxes.Last)
            page.Cmb2.SelectedItem = "שם"
            page.Cmb3.SelectedItem = "קטגוריה"
            page.Cmb5.SelectedItem = "סופר"
            page.Cmb9.SelectedItem = "שנה"
            page.BtnImport.PerformClick()
            Assert.Equal("ייבוא הקובץ בוצע בהצלחה." & vbCrLf & "יובאו 2 כותרים.", boxes.Last)
        End Using

        Dim first = AppServices.BookData.GetById("1000")
        Assert.Equal(("הנסיך הקטן", "קלאסיקה", "סנט-אכזופרי", 1943, "14", True),
                     (first.Name, first.Category, first.Actor, first.PublishYear, first.RentalDays, first.IsInStore))
        Assert.Equal("חיות בסוואנה", AppServices.BookData.GetById("1001").Name)
        ' After a successful import the file name label is cleared.
        Assert.Equal("", page.LblFileName.Text)
    End Sub

    <Fact>
    Public Sub ImportsStudentsFromAnXlsxSheet()
        FreshStart()
        Dim xlsx = TempFile(".xlsx")
        ' The xlsx is written by exporting a DataGridView, whose headers become the sheet's column
        ' names.
        Using grid As New DataGridView()
            For Each header In {"קוד", "פרטי", "משפחה", "תז", "כיתה", "נייד"}
                grid.Columns.Add(header, header)
            Next
            grid.Rows.Add("201", "נועה", "לוי", "123456782", "ג2", "0521234567")
            grid.Rows.Add("202", "יוסף", "בן דוד", "987654321", "ד'1", "")
            AppServices.SpreadsheetExporter.ExportToFile(xlsx, grid)
        End Using
        Dim page = OpenImportWith(xlsx)
        File.Delete(xlsx)
        Assert.Equal(2, page.DTGrid.Rows.Count)

        page.RB_Student.Checked = True
        ' Mapping the code to a name column makes row 1's code invalid. The error names row 1, and
        ' the second click with "קוד" then succeeds.
        page.Cmb1.SelectedItem = "פרטי"
        page.Cmb2.SelectedItem = "פרטי"
        page.Cmb3.SelectedItem = "משפחה"
        page.Cmb4.SelectedItem = "תז"
        page.Cmb5.SelectedItem = "כיתה"
        page.Cmb9.SelectedItem = "נייד"
        Using boxes As New MessageBoxes()
            ' A name is not a student code.
            page.BtnImport.PerformClick()
            Assert.Equal("שגיאה: קוד התלמיד אינו תקין בשורה 1.", boxes.Last)
            page.Cmb1.SelectedItem = "קוד"
            page.BtnImport.PerformClick()
            Assert.Equal("ייבוא הקובץ בוצע בהצלחה." & vbCrLf & "יובאו 2 תלמידים.", boxes.Last)
        End Using

        Dim noa = AppServices.StudentData.GetById(201)
        ' Fields left unmapped get defaults: NumberOfMovies "3" and an end date 365 days from
        ' today.
        Assert.Equal(("לוי", "נועה", "ג2", "0521234567", "3", Date.Today.AddDays(365)),
                     (noa.LastName, noa.FirstName, noa.ClassName, noa.Mobile, noa.NumberOfMovies, noa.EndDate.Date))
        Assert.Equal("בן דוד", AppServices.StudentData.GetById(202).LastName)
    End Sub

    <Fact>
    Public Sub StudentsWithAutomaticCodesAndADuplicateCodeRefused()
        FreshStart()
        AddStudent(1, "דן", "כהן")
        Dim csv = TempFile(".csv")
        ' Both rows carry code 7. Without Ch1 the import fails and no student 7 is saved. With Ch1
        ' the file's codes are ignored and the rows become 2 and 3, after the existing 1.
        File.WriteAllText(csv, "קוד,פרטי,משפחה,תז" & vbLf & "7,נועה,לוי,1" & vbLf & "7,רון,גל,2" & vbLf, Encoding.UTF8)
        Dim page = OpenImportWith(csv)
        File.Delete(csv)
        page.RB_Student.Checked = True
        page.Cmb1.SelectedItem = "קוד"
        page.Cmb2.SelectedItem = "פרטי"
        page.Cmb3.SelectedItem = "משפחה"
        page.Cmb4.SelectedItem = "תז"

        Using boxes As New MessageBoxes()
            page.BtnImport.PerformClick()
            Assert.StartsWith("שגיאה:", boxes.Last)
            Assert.Null(AppServices.StudentData.GetById(7))
            page.Ch1.Checked = True
            page.BtnImport.PerformClick()
            Assert.Equal("ייבוא הקובץ בוצע בהצלחה." & vbCrLf & "יובאו 2 תלמידים.", boxes.Last)
        End Using
        Assert.Equal("לוי", AppServices.StudentData.GetById(2).LastName)
        Assert.Equal("גל", AppServices.StudentData.GetById(3).LastName)
    End Sub
End Class
