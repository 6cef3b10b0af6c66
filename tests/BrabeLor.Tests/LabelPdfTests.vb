Imports System.IO
Imports UglyToad.PdfPig

''' <summary>
''' The label PDFs as the books page (FrmBarcodeToPDF) and the students page (FrmStudentToPdf)
''' make them: the forms' own buttons, the services behind them, iTextSharp.LGPLv2.Core and the
''' font files C:\Windows\Fonts\arial*.ttf linked in the program folder. The PDFs are read back
''' with PdfPig. Each job makes a second PDF of the same name in the same run, over the first.
''' </summary>
Public Class LabelPdfTests
    Inherits PageTestBase
    Implements IDisposable

    Private Const LabelWidth As Double = 198.4252
    Private Const LabelHeight As Double = 102.04725
    Private ReadOnly _savedCopies As Integer = AppServices.LibraryOptions.StickerCopies
    Private ReadOnly _savedStoreName As String = AppServices.LibraryOptions.StoreName

    Public Sub New()
        ' As LibraryOptions.Load sets them from the SysOpt row at sign-in.
        AppServices.LibraryOptions.StickerCopies = 2
        AppServices.LibraryOptions.StoreName = "ספריית הגפן"
        AppServices.BarcodeQueue.Clear()
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        MyBase.Dispose()
        AppServices.BarcodeQueue.Clear()
        AppServices.LibraryOptions.StickerCopies = _savedCopies
        AppServices.LibraryOptions.StoreName = _savedStoreName
        If File.Exists(AppConfiguration.PdfSettingsFilePath) Then File.Delete(AppConfiguration.PdfSettingsFilePath)
    End Sub

    ''' <summary>
    ''' Titles already in the queue ("הוספה לתור המדבקות") are listed when the dialog opens. "הצג"
    ''' writes the selection; "מחק שורה" takes the chosen title out of the queue, and the queue's
    ''' "הצג" then writes the rest over the first PDF.
    ''' </summary>
    <Fact>
    Public Sub BookLabelsComeOutWithTitlesBarcodesCopiesSkippedSlotsAndBorder()
        Dim pdf = Path.GetFullPath("מדבקות_כותרים.pdf")
        If File.Exists(pdf) Then File.Delete(pdf)
        AppServices.BarcodeQueue.Add(New LabelItem With {.קוד_כותר = "2047", .כותר = "הארי פוטר", .סופר = "רולינג", .מיקום = "מדף 12"})
        AppServices.BarcodeQueue.Add(New LabelItem With {.קוד_כותר = "5120", .כותר = "מלחמת העולמות", .סופר = "וולס", .מיקום = "מדף 4"})

        Dim offset As Double
        Dim first, second As Byte()
        Using boxes As New MessageBoxes(), form As New FrmBarcodeToPDF()
            form.SelectedItems = New List(Of LabelItem) From {
                New LabelItem With {.קוד_כותר = "2047", .כותר = "הארי פוטר", .סופר = "רולינג", .מיקום = "מדף 12"},
                New LabelItem With {.קוד_כותר = "3310", .כותר = "חסמב""ה", .סופר = "יגאל מוסינזון", .מיקום = "ארון ב"}}
            form.Show()
            Assert.Equal({"2047", "5120"}, QueueShown(form))
            form.nudSkip.Value = 4
            form.CheckBox1.Checked = True
            form.BtnCreatPdf.PerformClick()
            first = File.ReadAllBytes(pdf)

            form.DataGridView1.Rows(0).Selected = True
            form.BtnRemoveSelected.PerformClick()
            Assert.Equal({"5120"}, QueueShown(form))
            form.nudSkip.Value = 0
            form.BtnCreatPdfFromList.PerformClick()
            second = File.ReadAllBytes(pdf)
            offset = form.NumericUpDown1.Value
            form.Close()
        End Using

        Dim pages = ReadLabels(first, offset)
        Assert.Single(pages)
        ' Two copies each (StickerCopies), after four skipped slots.
        Assert.Equal({4, 5, 6, 7}, pages(0).Keys.OrderBy(Function(slot) slot).ToArray())
        For Each slot In {4, 5}
            Assert.Equal({"2047", "הארי פוטר", "רולינג", "מדף 12", "ספריית הגפן"}, pages(0)(slot))
        Next
        Assert.Equal({"3310", "חסמב""ה", "יגאל מוסינזון", "ארון ב", "ספריית הגפן"}, pages(0)(6))
        Assert.All(StrokeColors(first), Sub(color) Assert.Equal("0 0 0 RG", color))

        Dim queued = ReadLabels(second, offset).Single()
        Assert.Equal({0, 1}, queued.Keys.OrderBy(Function(slot) slot).ToArray())
        Assert.Equal({"5120", "מלחמת העולמות", "וולס", "מדף 4", "ספריית הגפן"}, queued(1))
    End Sub

    ''' <summary>A copy count stored above the dialog's range still lists the queue, at the most copies.</summary>
    <Fact>
    Public Sub ACopyCountBeyondTheRangeStillListsTheQueue()
        AppServices.LibraryOptions.StickerCopies = 9
        AppServices.BarcodeQueue.Add(New LabelItem With {.קוד_כותר = "2047", .כותר = "הארי פוטר", .סופר = "רולינג", .מיקום = "מדף 12"})
        Using boxes As New MessageBoxes(), form As New FrmBarcodeToPDF()
            form.Show()
            Assert.Empty(boxes.Texts)
            Assert.Equal({"2047"}, QueueShown(form))
            Assert.Equal(form.NumericUpDownCopies.Maximum, form.NumericUpDownCopies.Value)
            form.Close()
        End Using
    End Sub

    Private Shared Function QueueShown(form As FrmBarcodeToPDF) As String()
        Return form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CStr(row.Cells("קוד_כותר").Value)).ToArray()
    End Function

    ''' <summary>
    ''' The students page's "מדבקה" for the selected rows, and "הצג" twice in the dialog; then a page
    ''' change with Mono's finalizers run: the page disposes the dialog it showed.
    ''' </summary>
    <Fact>
    Public Sub StudentLabelsComeOutWithNamesClassAndExpiryAndGoOnToANewPage()
        FreshStart()
        AppServices.LibraryOptions.StoreName = "ספריית הגפן"
        AddStudent(501, "נועה", "כהן", className:="ד2", endDate:=New Date(2027, 8, 31))
        AddStudent(502, "איתי", "לוי", className:="ה1", endDate:=New Date(2027, 6, 30))
        Dim pdf = Path.GetFullPath("מדבקות_תלמידים.pdf")
        If File.Exists(pdf) Then File.Delete(pdf)
        Dim page = OpenPage(Of FrmStudent1)(Sub(m) m.BtnStudents.PerformClick())
        page.DTGrid.SelectAll()

        Dim offset As Double
        Dim first As Byte() = Nothing, second As Byte() = Nothing
        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmStudentToPdf)(
                  Sub(form)
                      form.nudSkip.Value = 23
                      form.NumericUpDown1.Value = 4.5D
                      form.CheckBox1.Checked = False
                      form.CheckBox2.Checked = True
                      form.CheckBox3.Checked = False
                      form.BtnCreatPdf.PerformClick()
                      first = File.ReadAllBytes(pdf)
                      form.nudSkip.Value = 0
                      form.BtnCreatPdf.PerformClick()
                      second = File.ReadAllBytes(pdf)
                      offset = form.NumericUpDown1.Value
                      form.Close()
                  End Sub)
            page.ToolStripPrintCard.PerformClick()
            Assert.True(dialog.Shown.IsDisposed)
        End Using
        OpenPage(Of FrmBooks1)(Sub(m) m.btnBooks.PerformClick())
        CollectClosedDialogs()

        Dim noa = {"ד2", "501", "כהן נועה", "תוקף: 31/08/2027", "ספריית הגפן"}
        Dim itai = {"ה1", "502", "לוי איתי", "תוקף: 30/06/2027", "ספריית הגפן"}
        ' The last slot of the first page, then the first of a new one; one copy each.
        Dim pages = ReadLabels(first, offset)
        Assert.Equal(2, pages.Count)
        Assert.Equal({23}, pages(0).Keys)
        Assert.Equal({0}, pages(1).Keys)
        Assert.Equal({noa, itai}, {pages(0)(23), pages(1)(0)}.OrderBy(Function(lines) lines(1)))
        ' Without a border the rectangle is still stroked, in white.
        Assert.All(StrokeColors(first), Sub(color) Assert.Equal("1 1 1 RG", color))

        Dim again = ReadLabels(second, offset).Single()
        Assert.Equal({noa, itai}, {again(0), again(1)}.OrderBy(Function(lines) lines(1)))
    End Sub

    ''' <summary>
    ''' The lines of text of each label slot (3 columns, 8 rows, numbered row by row from the top
    ''' left), top to bottom, per page. The right-to-left runs are written in visual order, so each
    ''' line is put back in reading order: the words from right to left, Hebrew words reversed.
    ''' </summary>
    Private Function ReadLabels(pdf As Byte(), verticalOffsetMm As Double) As List(Of Dictionary(Of Integer, String()))
        Dim pages As New List(Of Dictionary(Of Integer, String()))
        Using document = PdfDocument.Open(pdf)
            For Each page In document.GetPages()
                Dim top = page.Height - verticalOffsetMm * 2.8346457
                Dim slots = page.GetWords().GroupBy(
                    Function(word) CInt(Math.Floor((top - word.BoundingBox.Bottom) / LabelHeight)) * 3 +
                                   CInt(Math.Floor(word.BoundingBox.Left / LabelWidth)))
                pages.Add(slots.ToDictionary(
                    Function(slot) slot.Key,
                    Function(slot) slot.GroupBy(Function(word) Math.Round(word.BoundingBox.Bottom)).
                                        OrderByDescending(Function(line) line.Key).
                                        Select(Function(line) String.Join(" ", line.OrderByDescending(Function(word) word.BoundingBox.Left).
                                                                                    Select(Function(word) ReadingOrder(word.Text)))).ToArray()))
            Next
        End Using
        Return pages
    End Function

    Private Function ReadingOrder(word As String) As String
        If Not word.Any(Function(character) character >= "א"c AndAlso character <= "ת"c) Then Return word
        Dim characters = word.ToCharArray()
        Array.Reverse(characters)
        Return New String(characters)
    End Function

    Private Function StrokeColors(pdf As Byte()) As List(Of String)
        Using document = PdfDocument.Open(pdf)
            Return document.GetPages().SelectMany(Function(page) page.Operations).
                Where(Function(operation) operation.Operator = "RG").Select(Function(operation) operation.ToString()).ToList()
        End Using
    End Function
End Class
