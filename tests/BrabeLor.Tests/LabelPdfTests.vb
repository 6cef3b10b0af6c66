Imports System.IO
Imports UglyToad.PdfPig

''' <summary>
''' The label PDFs as the books page (FrmBarcodeToPDF) and the students page (FrmStudentToPdf)
''' make them: the forms' own buttons, the services behind them, iTextSharp.LGPLv2.Core and the
''' font files C:\Windows\Fonts\arial*.ttf linked in the program folder. The PDFs are read back
''' with PdfPig.
''' </summary>
Public Class LabelPdfTests
    Implements IDisposable

    Private Const LabelWidth As Double = 198.4252
    Private Const LabelHeight As Double = 102.04725
    Private ReadOnly _savedCopies As Integer = AppServices.LibraryOptions.StickerCopies
    Private ReadOnly _savedStoreName As String = AppServices.LibraryOptions.StoreName

    Public Sub New()
        ' As LibraryOptions.Load sets them from the SysOpt row at sign-in.
        AppServices.LibraryOptions.StickerCopies = 2
        AppServices.LibraryOptions.StoreName = "ספריית הגפן"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppServices.LibraryOptions.StickerCopies = _savedCopies
        AppServices.LibraryOptions.StoreName = _savedStoreName
        If File.Exists(AppConfiguration.PdfSettingsFilePath) Then File.Delete(AppConfiguration.PdfSettingsFilePath)
    End Sub

    <Fact>
    Public Sub BookLabelsComeOutWithTitlesBarcodesCopiesSkippedSlotsAndBorder()
        Dim pdf = Path.GetFullPath("מדבקות_כותרים.pdf")
        If File.Exists(pdf) Then File.Delete(pdf)

        Dim offset As Double
        Using boxes As New MessageBoxes(), form As New FrmBarcodeToPDF()
            form.SelectedItems = New List(Of LabelItem) From {
                New LabelItem With {.קוד_כותר = "2047", .כותר = "הארי פוטר", .סופר = "רולינג", .מיקום = "מדף 12"},
                New LabelItem With {.קוד_כותר = "3310", .כותר = "חסמב""ה", .סופר = "יגאל מוסינזון", .מיקום = "ארון ב"}}
            form.Show()
            form.nudSkip.Value = 4
            form.CheckBox1.Checked = True
            form.BtnCreatPdf.PerformClick()
            offset = form.NumericUpDown1.Value
            form.Close()
        End Using

        Dim pages = ReadLabels(pdf, offset)
        Assert.Single(pages)
        ' Two copies each (StickerCopies), after four skipped slots.
        Assert.Equal({4, 5, 6, 7}, pages(0).Keys.OrderBy(Function(slot) slot).ToArray())
        For Each slot In {4, 5}
            Assert.Equal({"2047", "הארי פוטר", "רולינג", "מדף 12", "ספריית הגפן"}, pages(0)(slot))
        Next
        Assert.Equal({"3310", "חסמב""ה", "יגאל מוסינזון", "ארון ב", "ספריית הגפן"}, pages(0)(6))
        Assert.All(StrokeColors(pdf), Sub(color) Assert.Equal("0 0 0 RG", color))
    End Sub

    <Fact>
    Public Sub StudentLabelsComeOutWithNamesClassAndExpiryAndGoOnToANewPage()
        Dim pdf = Path.GetFullPath("מדבקות_תלמידים.pdf")
        If File.Exists(pdf) Then File.Delete(pdf)

        Dim offset As Double
        Using boxes As New MessageBoxes(), form As New FrmStudentToPdf()
            form.StudentItems = New List(Of StudentLabelItem) From {
                New StudentLabelItem With {.קוד_תלמיד = "501", .שם_תלמיד = "נועה כהן", .כיתה = "ד2", .תעודת_זהות = "123456782", .תאריך_סיום = "31/08/2027"},
                New StudentLabelItem With {.קוד_תלמיד = "502", .שם_תלמיד = "איתי לוי", .כיתה = "ה1", .תעודת_זהות = "987654321", .תאריך_סיום = "30/06/2027"}}
            form.Show()
            form.nudSkip.Value = 23
            form.NumericUpDown1.Value = 4.5D
            form.CheckBox1.Checked = False
            form.CheckBox2.Checked = True
            form.CheckBox3.Checked = False
            form.BtnCreatPdf.PerformClick()
            offset = form.NumericUpDown1.Value
            form.Close()
        End Using

        Dim pages = ReadLabels(pdf, offset)
        ' The last slot of the first page, then the first of a new one; one copy each.
        Assert.Equal(2, pages.Count)
        Assert.Equal({"ד2", "501", "נועה כהן", "תוקף: 31/08/2027", "ספריית הגפן"}, pages(0)(23))
        Assert.Equal({"ה1", "502", "איתי לוי", "תוקף: 30/06/2027", "ספריית הגפן"}, pages(1)(0))
        Assert.Single(pages(0))
        ' Without a border the rectangle is still stroked, in white.
        Assert.All(StrokeColors(pdf), Sub(color) Assert.Equal("1 1 1 RG", color))
    End Sub

    ''' <summary>
    ''' The lines of text of each label slot (3 columns, 8 rows, numbered row by row from the top
    ''' left), top to bottom, per page. The right-to-left runs are written in visual order, so each
    ''' line is put back in reading order: the words from right to left, Hebrew words reversed.
    ''' </summary>
    Private Function ReadLabels(pdfPath As String, verticalOffsetMm As Double) As List(Of Dictionary(Of Integer, String()))
        Dim pages As New List(Of Dictionary(Of Integer, String()))
        Using document = PdfDocument.Open(pdfPath)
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

    Private Function StrokeColors(pdfPath As String) As List(Of String)
        Using document = PdfDocument.Open(pdfPath)
            Return document.GetPages().SelectMany(Function(page) page.Operations).
                Where(Function(operation) operation.Operator = "RG").Select(Function(operation) operation.ToString()).ToList()
        End Using
    End Function
End Class
