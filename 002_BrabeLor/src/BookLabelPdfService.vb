Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
''' <summary>
''' Lays out labels on A4 pages, three across and eight down, drawing one label for each copy of
''' each item.
''' </summary>
Public Class BookLabelPdfService

    Public Sub Generate(
        items As List(Of LabelItem),
        options As BookLabelPdfOptions
        )

        Dim storeName As String =
            If(options.StoreName, String.Empty)

        ' iTextSharp needs its own colour type, so the channels of the options colour are copied
        ' over.
        Dim highlightColor As New BaseColor(
            CInt(options.HighlightColor.R),
            CInt(options.HighlightColor.G),
            CInt(options.HighlightColor.B)
        )

        Dim document As New Document(
            PageSize.A4,
            20,
            20,
            20,
            20
        )

        ' FileMode.Create replaces any existing file at OutputFilePath.
        Using stream As New FileStream(options.OutputFilePath, FileMode.Create)
        Dim writer As PdfWriter = PdfWriter.GetInstance(
            document,
            stream
        )

        document.Open()

        ' The open action shows page 1 from its top edge at 1.25 zoom.
        Dim destination As New PdfDestination(0, 0, document.PageSize.Height, 1.25F)
        Dim action As PdfAction = PdfAction.GotoLocalPage(1, destination, writer)
        writer.SetOpenAction(action)

        ' Label size is given in points, at 72 per inch: 198.4252 is 70 mm and 102.04725 is 36 mm.
        ' Three columns therefore span about 595 points, the width of iTextSharp's A4 page.
        Const labelWidth As Single = 198.4252F
        Const labelHeight As Single = 102.04725F

        Dim content As PdfContentByte = writer.DirectContent
        ' Starting the counter at SkipLabelsFirstPage leaves that many slots empty on the first
        ' page. With 5, the first label lands at column 2, row 1, counting from 0.
        Dim labelIndex As Integer = options.SkipLabelsFirstPage

        For Each item In items

            ' A CopiesPerLabel of 0 or less prints nothing for the item.
            For copy As Integer = 1 To options.CopiesPerLabel

                ' Each page holds 24 slots (3 × 8). Resetting the counter to 0 makes column and
                ' row start again at the top left of the new page.
                If labelIndex > 0 AndAlso labelIndex Mod 24 = 0 Then
                    document.NewPage()
                    labelIndex = 0
                End If

                Dim column As Integer = labelIndex Mod 3
                Dim row As Integer = (labelIndex \ 3) Mod 8

                Dim x As Single = column * labelWidth

                ' y is the label's bottom edge, measured up from the page bottom. VerticalOffset
                ' is in millimetres (2.8346457 points each) and moves every label down. For row 0
                ' with offset 0, y is 842 − 102.05 ≈ 739.95.
                Dim y As Single =
                    document.PageSize.Height -
                    ((row + 1) * labelHeight) -
                    (2.8346457F * CSng(options.VerticalOffset))

                ' With borders off, the rectangle is still stroked, but in white.
                If options.DrawBorder Then
                    content.SetColorStroke(BaseColor.BLACK)
                    content.SetLineWidth(0.5F)
                Else
                    content.SetColorStroke(BaseColor.WHITE)
                End If

                content.Rectangle(x, y, labelWidth, labelHeight)
                content.Stroke()

                Dim barcode As New Barcode128 With {
                    .CodeType = Barcode.CODE128,
                    .Code = item.קוד_כותר,
                    .X = 1.0F,
                    .BarHeight = 20.0F,
                    .N = 3.0F,
                    .Size = 10.0F,
                    .Baseline = 10.0F
                }

                ' CreateImageWithBarcode renders the bars with the code text beneath them as a
                ' single image.
                Dim barcodeImage As iTextSharp.text.Image =
                    barcode.CreateImageWithBarcode(content, Nothing, Nothing)

                Dim barcodeX As Single =
                    x + ((labelWidth - barcodeImage.Width) / 2)

                Dim barcodeY As Single =
                    y + ((labelHeight - barcodeImage.Height) / 2)

                ' The barcode is centred in the label and then raised 30 points, which leaves the
                ' lower part of the label for the text bands.
                barcodeImage.SetAbsolutePosition(barcodeX, barcodeY + 30)
                document.Add(barcodeImage)

                Dim fontPath As String = "C:\Windows\Fonts\arialbd.ttf"
                Dim normalFontPath As String = "C:\Windows\Fonts\arial.ttf"

                ' IDENTITY_H with an embedded TrueType font lets Unicode text, including Hebrew,
                ' be drawn. Both font files are read from the Windows font folder.
                Dim boldBaseFont As BaseFont =
                    BaseFont.CreateFont(
                        fontPath,
                        BaseFont.IDENTITY_H,
                        BaseFont.EMBEDDED
                    )

                Dim normalBaseFont As BaseFont =
                    BaseFont.CreateFont(
                        normalFontPath,
                        BaseFont.IDENTITY_H,
                        BaseFont.EMBEDDED
                    )

                content.SetFontAndSize(boldBaseFont, 12)

                ' The title is cut to 29 characters; the author, location and store lines are cut
                ' to 30.
                Dim titleText As String =
                    If(item.כותר.Length > 29,
                       item.כותר.Substring(0, 29),
                       item.כותר)

                Dim titlePhrase As New Phrase(
                    titleText,
                    New iTextSharp.text.Font(boldBaseFont, 12)
                )

                ' The right-to-left run direction lays out the text. Each ColumnText writes one
                ' phrase into a horizontal band of the label; the title band runs from 50 to 68
                ' points above the label's bottom edge.
                Dim titleColumn As New ColumnText(content) With {
                    .RunDirection = PdfWriter.RUN_DIRECTION_RTL
                }

                titleColumn.SetSimpleColumn(
                    titlePhrase,
                    x,
                    y + 50,
                    x + labelWidth,
                    y + 68,
                    14,
                    Element.ALIGN_CENTER
                )

                titleColumn.Go()

                ' A bar 8 points high, in the highlight colour and inset 4 points from the edges,
                ' is filled along the bottom of the label. The fill colour is then reset to black
                ' for the text that follows.
                content.SetColorFill(highlightColor)
                content.Rectangle(x + 4, y + 4, labelWidth - 8, 8)
                content.Fill()
                content.SetColorFill(BaseColor.BLACK)

                Dim authorText As String =
                    If(item.סופר.Length > 30,
                       item.סופר.Substring(0, 30),
                       item.סופר)

                Dim authorPhrase As New Phrase(
                    authorText,
                    New iTextSharp.text.Font(normalBaseFont, 11)
                )

                Dim authorColumn As New ColumnText(content) With {
                    .RunDirection = PdfWriter.RUN_DIRECTION_RTL
                }

                authorColumn.SetSimpleColumn(
                    authorPhrase,
                    x,
                    y + 32,
                    x + labelWidth,
                    y + 52,
                    12,
                    Element.ALIGN_CENTER
                )

                authorColumn.Go()

                Dim locationText As String =
                    If(item.מיקום.Length > 30,
                       item.מיקום.Substring(0, 30),
                       item.מיקום)

                Dim locationPhrase As New Phrase(
                    locationText,
                    New iTextSharp.text.Font(normalBaseFont, 11)
                )

                Dim locationColumn As New ColumnText(content) With {
                    .RunDirection = PdfWriter.RUN_DIRECTION_RTL
                }

                locationColumn.SetSimpleColumn(
                    locationPhrase,
                    x,
                    y + 18,
                    x + labelWidth,
                    y + 40,
                    12,
                    Element.ALIGN_CENTER
                )

                locationColumn.Go()

                ' storeName is empty when the option is Nothing, so this band then draws nothing.
                Dim storeText As String =
                    If(storeName.Length > 30,
                       storeName.Substring(0, 30),
                       storeName)

                Dim storePhrase As New Phrase(
                    storeText,
                    New iTextSharp.text.Font(normalBaseFont, 10)
                )

                Dim storeColumn As New ColumnText(content) With {
                    .RunDirection = PdfWriter.RUN_DIRECTION_RTL
                }

                storeColumn.SetSimpleColumn(
                    storePhrase,
                    x,
                    y + 16,
                    x + labelWidth,
                    y + 28,
                    12,
                    Element.ALIGN_CENTER
                )

                storeColumn.Go()

                labelIndex += 1

            Next

        Next

        ' Close completes the PDF structure while the stream is still open.
        document.Close()
        End Using

    End Sub

End Class
