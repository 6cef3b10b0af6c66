' Writes student barcode labels as a PDF to a file, laid out on an A4 grid of 3 columns by 8 rows.
' Each label holds a Code128 barcode of the student code, the name, an optional class, an optional
' ID number, a validity date and the store name. Generate loops over every item and every copy,
' using one running counter that starts at SkipLabelsFirstPage, so already-used positions on the
' first sheet are left empty. When the counter reaches a multiple of 24, a new page starts. Hebrew
' text is set right-to-left using Arial files from the Windows font folder.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Public Class StudentLabelPdfService
    Public Sub Generate(barcodes As List(Of StudentLabelItem), options As StudentLabelPdfOptions)
        ' A null StoreName becomes empty so that the Length check near the end cannot fail.
        Dim storeName As String = If(options.StoreName, String.Empty)
        Dim doc As New Document(PageSize.A4, 20, 20, 20, 20)
        Using stream As New FileStream(options.OutputFilePath, FileMode.Create)
        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, stream)
        doc.Open()
        ' When the PDF opens, the viewer jumps to the top of page 1 at 125% zoom.
        Dim destination As PdfDestination = New PdfDestination(PdfDestination.XYZ, 0, (doc.PageSize.Height), 1.25F)
        Dim action As PdfAction = PdfAction.GotoLocalPage(1, destination, writer)
        writer.SetOpenAction(action)
        ' Each label is 70 mm by 36 mm in points (1 mm = 2.8346457 pt). Three columns fill the 210
        ' mm width, and eight rows use 288 mm of the 297 mm height.
        Dim labelWidth As Single = 198.4252F
        Dim labelHeight As Single = 102.04725F

        Dim canvas As PdfContentByte = writer.DirectContent

        ' Starting the counter at the skip count leaves those grid cells blank. For example, a
        ' skip of 5 puts the first label at column 2, row 1. A skip of exactly 24 produces a blank
        ' first page.
        Dim labelCount As Integer = options.SkipLabelsFirstPage

        For i As Integer = 0 To barcodes.Count - 1
            For j As Integer = 1 To options.CopiesPerLabel
                ' The labelCount > 0 guard stops a new page being added before the very first
                ' label when no labels are skipped.
                If labelCount > 0 AndAlso labelCount Mod 24 = 0 Then
                    doc.NewPage()
                    labelCount = 0
                End If
                Dim column As Integer = labelCount Mod 3
                ' Labels fill row by row from the top. For example, labelCount 7 gives column 1
                ' and row 2, so x = 198.4 and y = 842 - 3 × 102.05 ≈ 535.9, which is the label's
                ' bottom edge.
                Dim row As Integer = (labelCount \ 3) Mod 8
                Dim x As Single = column * labelWidth
                ' VerticalOffset is in millimetres and is converted to points; a positive value
                ' moves every label down.
                Dim y As Single = doc.PageSize.Height - ((row + 1) * labelHeight) - ((CSng(options.VerticalOffset)) * (2.8346457F))

                ' With the border turned off, the rectangle is still stroked, but in white.
                If options.DrawBorder = True Then
                    canvas.SetColorStroke(BaseColor.BLACK)
                    canvas.SetLineWidth(0.5F)
                Else
                    canvas.SetColorStroke(BaseColor.WHITE)
                End If

                canvas.Rectangle(x, y, labelWidth, labelHeight)
                canvas.Stroke()

                Dim label As StudentLabelItem = barcodes(i)
                Dim myfont As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.EMBEDDED)
                Dim code = New Barcode128() With {
                    .Code = label.קוד_תלמיד,
                    .CodeType = Barcode.CODE128,
                    .X = 1.2F,
                    .N = 3,
                    .Size = 9,
                    .Baseline = 10.0F,
                    .Font = myfont,
                    .TextAlignment = Element.ALIGN_CENTER
                }

                Dim barcodeImage As iTextSharp.text.Image = code.CreateImageWithBarcode(canvas, Nothing, Nothing)
                Dim barcodeX As Single = (x + 20)
                ' The barcode is centred vertically in the label and then raised 27 pt, which
                ' leaves room for the text lines below it.
                Dim barcodeY As Single = (y + (labelHeight - barcodeImage.ScaledHeight) / 2)
                barcodeImage.SetAbsolutePosition(barcodeX, barcodeY + 27)
                doc.Add(barcodeImage)

                Dim arialbd As String = "C:\Windows\Fonts\arialbd.ttf"
                Dim hebboldfont As BaseFont = BaseFont.CreateFont(arialbd, BaseFont.IDENTITY_H, BaseFont.EMBEDDED)
                Dim maxCharactersName As Integer = 23
                ' Each text field is cut to a fixed length so it fits its band: name 23, class 6,
                ' ID 16, store 29.
                Dim displayNameText As String = If(label.שם_תלמיד.Length > maxCharactersName, label.שם_תלמיד.Substring(0, maxCharactersName), label.שם_תלמיד)
                Dim firstNamePhrase As New Phrase(displayNameText, New Font(hebboldfont, 12))

                Dim nameColumnText As New ColumnText(canvas)
                nameColumnText.RunDirection = PdfWriter.RUN_DIRECTION_RTL
                nameColumnText.SetSimpleColumn(firstNamePhrase, x + 20, y + 46, x + labelWidth - 20, y + 64, 14, Element.ALIGN_LEFT)
                nameColumnText.Go()

                If options.ShowClass = True Then
                    maxCharactersName = 6
                    displayNameText = If(label.כיתה.Length > maxCharactersName, label.כיתה.Substring(0, maxCharactersName), label.כיתה)
                    Dim classPhrase As New Phrase(displayNameText, New Font(hebboldfont, 16))
                    Dim classColumnText As New ColumnText(canvas)
                    classColumnText.RunDirection = PdfWriter.RUN_DIRECTION_RTL
                    ' This band is measured from barcodeY rather than y, so it moves when the
                    ' barcode height changes.
                    classColumnText.SetSimpleColumn(classPhrase, x + 20, barcodeY + 42, x + labelWidth - 20, barcodeY + 60, 14, Element.ALIGN_LEFT)
                    classColumnText.Go()
                End If

                Dim regularFont As BaseFont = BaseFont.CreateFont("C:\Windows\Fonts\arial.ttf", BaseFont.IDENTITY_H, BaseFont.EMBEDDED)

                If options.ShowIdentityNumber Then
                    maxCharactersName = 16
                    displayNameText = If(label.תעודת_זהות.Length > maxCharactersName, label.תעודת_זהות.Substring(0, maxCharactersName), label.תעודת_זהות)
                    Dim idPhrase As New Phrase(displayNameText, New Font(regularFont, 8))
                    Dim idColumnText As New ColumnText(canvas)
                    idColumnText.RunDirection = PdfWriter.RUN_DIRECTION_RTL
                    idColumnText.SetSimpleColumn(idPhrase, x + 20, y + 20, x + labelWidth - 20, y + 42, 12, Element.ALIGN_LEFT)
                    idColumnText.Go()
                End If

                ' Convert.ToDateTime throws if the end date cannot be parsed, and that aborts the
                ' whole file.
                Dim certificateText As String = "תוקף: " & Convert.ToDateTime(label.תאריך_סיום).ToString("dd/MM/yyyy")
                Dim certificatePhrase As New Phrase(certificateText, New Font(regularFont, 8))
                Dim certificateColumnText As New ColumnText(canvas)
                certificateColumnText.RunDirection = PdfWriter.RUN_DIRECTION_RTL
                ' The date shares the band used by the ID line. It is centred when it appears
                ' alone and right-aligned when the ID is also shown.
                If options.ShowIdentityNumber = False Then
                    certificateColumnText.SetSimpleColumn(certificatePhrase, x + 20, y + 20, x + labelWidth - 20, y + 42, 12, Element.ALIGN_CENTER)
                Else
                    certificateColumnText.SetSimpleColumn(certificatePhrase, x + 20, y + 20, x + labelWidth - 20, y + 42, 12, Element.ALIGN_RIGHT)
                End If

                certificateColumnText.Go()
                maxCharactersName = 29
                displayNameText = If(storeName.Length > maxCharactersName, storeName.Substring(0, maxCharactersName), storeName)
                Dim schoolPhrase As New Phrase(displayNameText, New Font(regularFont, 8))
                Dim schoolColumnText As New ColumnText(canvas)
                schoolColumnText.RunDirection = PdfWriter.RUN_DIRECTION_RTL
                schoolColumnText.SetSimpleColumn(schoolPhrase, x, y + 12, x + labelWidth, y + 24, 12, Element.ALIGN_CENTER)
                schoolColumnText.Go()

                labelCount += 1
            Next
        Next
        ' The document is closed inside the Using block so the PDF is completely written before
        ' the stream is disposed.
        doc.Close()
        End Using
    End Sub
End Class
