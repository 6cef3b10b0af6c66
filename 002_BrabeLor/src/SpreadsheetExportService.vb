' Saves a DataGridView as an .xlsx workbook built directly with System.IO.Packaging and XmlWriter.
' ExportToFile creates three parts (workbook, one worksheet and styles), links them with
' relationships, then fills each part with hand-written SpreadsheetML. Every cell is an inline
' string, so numbers and dates are stored as the text the grid shows. The one column found by
' FindBookIdColumnIndex gets cell style 1, a text number format, and a fixed width. Export adds
' the save dialog and turns exceptions into message boxes, whereas ExportToFile throws and needs
' no UI.
Imports System.IO
Imports System.IO.Packaging
Imports System.Text
Imports System.Xml

Public Class SpreadsheetExportService
    ''' <summary>
    ''' Every element goes into the SpreadsheetML main namespace; the relationship types tell
    ''' readers which part is the workbook, its worksheet and its styles.
    ''' </summary>
    Private Const SpreadsheetNamespace As String = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
    Private Const RelationshipNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
    Private Const OfficeDocumentRelationshipType As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"
    Private Const WorksheetRelationshipType As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"
    Private Const StylesRelationshipType As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/styles"

    ''' <summary>
    ''' A Nothing grid or a cancelled dialog ends silently; all write errors are shown rather than
    ''' thrown.
    ''' </summary>
    Public Sub Export(grid As DataGridView, suggestedFileName As String)
        If grid Is Nothing Then
            Return
        End If

        Using dialog As New SaveFileDialog()
            dialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx|All Files (*.*)|*.*"
            dialog.DefaultExt = "xlsx"
            dialog.FileName = suggestedFileName

            If dialog.ShowDialog() <> DialogResult.OK Then Return

            Try
                ExportToFile(dialog.FileName, grid)
                UiHelpers.MSG("הקובץ נשמר בהצלחה!", MsgBoxStyle.Information)
            Catch ex As UnauthorizedAccessException
                UiHelpers.MSG("אין הרשאות כתיבה לנתיב שנבחר.", MsgBoxStyle.Critical)
            Catch e As IOException
                UiHelpers.MSG("שגיאת קובץ: " & e.Message, MsgBoxStyle.Critical)
            Catch ex As Exception
                UiHelpers.MSG("שגיאה בייצוא: " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' FileMode.Create overwrites any existing file at filePath, and the package contents are
    ''' written out when the Using block closes it.
    ''' </summary>
    Public Sub ExportToFile(filePath As String, grid As DataGridView)
        If String.IsNullOrWhiteSpace(filePath) Then
            Throw New ArgumentException("לא הוגדר נתיב לקובץ.", NameOf(filePath))
        End If

        If grid Is Nothing Then
            Throw New ArgumentNullException(NameOf(grid))
        End If

        ' Part URIs must be relative; CreatePartUri turns them into absolute part names such as
        ' /xl/workbook.xml.
        Dim workbookPartUri As Uri = PackUriHelper.CreatePartUri(New Uri("xl/workbook.xml", UriKind.Relative))
        Dim worksheetPartUri As Uri = PackUriHelper.CreatePartUri(New Uri("xl/worksheets/sheet1.xml", UriKind.Relative))
        Dim stylesPartUri As Uri = PackUriHelper.CreatePartUri(New Uri("xl/styles.xml", UriKind.Relative))

        Using excelPackage As Package = Package.Open(filePath, FileMode.Create, FileAccess.ReadWrite)
            Dim workbookPart As PackagePart = excelPackage.CreatePart(
                workbookPartUri,
                "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml",
                CompressionOption.Maximum)
            Dim worksheetPart As PackagePart = excelPackage.CreatePart(
                worksheetPartUri,
                "application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml",
                CompressionOption.Maximum)
            Dim stylesPart As PackagePart = excelPackage.CreatePart(
                stylesPartUri,
                "application/vnd.openxmlformats-officedocument.spreadsheetml.styles+xml",
                CompressionOption.Maximum)

            ' The package-level officeDocument relationship is how a reader finds the workbook.
            ' The worksheet relationship's id rId1 must match the r:id written on the sheet
            ' element in WriteWorkbook. Its target is relative to the xl folder that holds
            ' workbook.xml.
            excelPackage.CreateRelationship(workbookPartUri, TargetMode.Internal, OfficeDocumentRelationshipType, "rId1")
            workbookPart.CreateRelationship(
                New Uri("worksheets/sheet1.xml", UriKind.Relative),
                TargetMode.Internal,
                WorksheetRelationshipType,
                "rId1")
            workbookPart.CreateRelationship(
                New Uri("styles.xml", UriKind.Relative),
                TargetMode.Internal,
                StylesRelationshipType,
                "rId2")

            ' All parts and relationships exist by now, so the order of these three writes does
            ' not matter.
            WriteWorkbook(workbookPart)
            WriteStyles(stylesPart)
            WriteWorksheet(worksheetPart, grid)
        End Using
    End Sub

    Private Sub WriteWorkbook(workbookPart As PackagePart)
        Using writer As XmlWriter = CreateXmlWriter(workbookPart)
            writer.WriteStartDocument(True)
            writer.WriteStartElement("workbook", SpreadsheetNamespace)
            ' Declaring the r prefix on the root lets the sheet's r:id attribute below reuse it.
            writer.WriteAttributeString("xmlns", "r", Nothing, RelationshipNamespace)

            writer.WriteStartElement("sheets", SpreadsheetNamespace)
            writer.WriteStartElement("sheet", SpreadsheetNamespace)
            writer.WriteAttributeString("name", "רשימת כותרים")
            writer.WriteAttributeString("sheetId", "1")
            ' This id ties the sheet to the worksheet relationship created in ExportToFile.
            writer.WriteAttributeString("r", "id", RelationshipNamespace, "rId1")
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteEndElement()
            writer.WriteEndDocument()
        End Using
    End Sub

    Private Sub WriteStyles(stylesPart As PackagePart)
        Using writer As XmlWriter = CreateXmlWriter(stylesPart)
            writer.WriteStartDocument(True)
            ' A minimal stylesheet: one default font, one border, and the two fills none and
            ' gray125 that readers expect as the first two entries.
            writer.WriteStartElement("styleSheet", SpreadsheetNamespace)

            writer.WriteStartElement("fonts", SpreadsheetNamespace)
            writer.WriteAttributeString("count", "1")
            writer.WriteStartElement("font", SpreadsheetNamespace)
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("fills", SpreadsheetNamespace)
            writer.WriteAttributeString("count", "2")
            WritePatternFill(writer, "none")
            WritePatternFill(writer, "gray125")
            writer.WriteEndElement()

            writer.WriteStartElement("borders", SpreadsheetNamespace)
            writer.WriteAttributeString("count", "1")
            writer.WriteStartElement("border", SpreadsheetNamespace)
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("cellStyleXfs", SpreadsheetNamespace)
            writer.WriteAttributeString("count", "1")
            WriteStyle(writer, "0", False)
            writer.WriteEndElement()

            ' Index 0 is the default cell format. Index 1 uses built-in number format 49, the text
            ' format "@", and is what style="1" and s="1" refer to in the worksheet.
            writer.WriteStartElement("cellXfs", SpreadsheetNamespace)
            writer.WriteAttributeString("count", "2")
            WriteStyle(writer, "0", False)
            WriteStyle(writer, "49", True)
            writer.WriteEndElement()

            writer.WriteStartElement("cellStyles", SpreadsheetNamespace)
            writer.WriteAttributeString("count", "1")
            writer.WriteStartElement("cellStyle", SpreadsheetNamespace)
            writer.WriteAttributeString("name", "Normal")
            writer.WriteAttributeString("xfId", "0")
            writer.WriteAttributeString("builtinId", "0")
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteEndElement()
            writer.WriteEndDocument()
        End Using
    End Sub

    Private Sub WritePatternFill(writer As XmlWriter, patternType As String)
        writer.WriteStartElement("fill", SpreadsheetNamespace)
        writer.WriteStartElement("patternFill", SpreadsheetNamespace)
        writer.WriteAttributeString("patternType", patternType)
        writer.WriteEndElement()
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Every format points at font, fill, border and master format 0; only the number format
    ''' varies, and applyNumberFormat is written only when that format should take effect.
    ''' </summary>
    Private Sub WriteStyle(writer As XmlWriter, numberFormatId As String, applyNumberFormat As Boolean)
        writer.WriteStartElement("xf", SpreadsheetNamespace)
        writer.WriteAttributeString("numFmtId", numberFormatId)
        writer.WriteAttributeString("fontId", "0")
        writer.WriteAttributeString("fillId", "0")
        writer.WriteAttributeString("borderId", "0")
        writer.WriteAttributeString("xfId", "0")
        If applyNumberFormat Then
            writer.WriteAttributeString("applyNumberFormat", "1")
        End If
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' The worksheet schema fixes the child order as sheetViews, cols, sheetData, so the cols block
    ''' must stay between the other two.
    ''' </summary>
    Private Sub WriteWorksheet(worksheetPart As PackagePart, grid As DataGridView)
        Dim bookIdColumnIndex As Integer = FindBookIdColumnIndex(grid)

        Using writer As XmlWriter = CreateXmlWriter(worksheetPart)
            writer.WriteStartDocument(True)
            writer.WriteStartElement("worksheet", SpreadsheetNamespace)

            writer.WriteStartElement("sheetViews", SpreadsheetNamespace)
            writer.WriteStartElement("sheetView", SpreadsheetNamespace)
            writer.WriteAttributeString("workbookViewId", "0")
            ' Shows the sheet right to left.
            writer.WriteAttributeString("rightToLeft", "1")
            writer.WriteEndElement()
            writer.WriteEndElement()

            ' The cols element is written only when a matching column exists, since the schema
            ' does not allow an empty cols element.
            If bookIdColumnIndex >= 0 Then
                writer.WriteStartElement("cols", SpreadsheetNamespace)
                writer.WriteStartElement("col", SpreadsheetNamespace)

                ' Column numbers in col are one-based: grid index 2 gives min and max 3, which
                ' covers column C only.
                Dim columnNumber As String =
                    (bookIdColumnIndex + 1).ToString(System.Globalization.CultureInfo.InvariantCulture)
                writer.WriteAttributeString("min", columnNumber)
                writer.WriteAttributeString("max", columnNumber)
                writer.WriteAttributeString("style", "1")
                writer.WriteAttributeString("width", "20")
                writer.WriteAttributeString("customWidth", "1")
                writer.WriteEndElement()
                writer.WriteEndElement()
            End If

            writer.WriteStartElement("sheetData", SpreadsheetNamespace)

            WriteHeaderRow(writer, grid)

            ' Row 1 holds the headers. The counter grows only for written rows, so the skipped
            ' new-entry row leaves no gap.
            Dim currentRowNumber As Integer = 2

            For Each row As DataGridViewRow In grid.Rows
                If row.IsNewRow Then Continue For

                writer.WriteStartElement("row", SpreadsheetNamespace)
                writer.WriteAttributeString(
                    "r",
                    currentRowNumber.ToString(System.Globalization.CultureInfo.InvariantCulture))

                For columnIndex As Integer = 0 To grid.Columns.Count - 1
                    ' Convert.ToString turns a Nothing FormattedValue into an empty string.
                    Dim cellValue As String =
                        Convert.ToString(row.Cells(columnIndex).FormattedValue)

                    ' Only cells of the matched column carry the text style.
                    WriteTextCell(writer, columnIndex, currentRowNumber, cellValue, columnIndex = bookIdColumnIndex)
                Next

                writer.WriteEndElement()
                currentRowNumber += 1
            Next

            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndDocument()
        End Using
    End Sub

    Private Sub WriteHeaderRow(writer As XmlWriter, grid As DataGridView)
        writer.WriteStartElement("row", SpreadsheetNamespace)
        writer.WriteAttributeString("r", "1")

        For columnIndex As Integer = 0 To grid.Columns.Count - 1
            ' Header cells never take the text style, even in the matched column.
            WriteTextCell(writer, columnIndex, 1, If(grid.Columns(columnIndex).HeaderText, String.Empty), False)
        Next

        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes one cell as an inline string, so no shared-strings part is needed; for column index 0
    ''' and row 2 the reference is A2.
    ''' </summary>
    Private Sub WriteTextCell(writer As XmlWriter,
                              columnIndex As Integer,
                              rowNumber As Integer,
                              value As String,
                              useTextStyle As Boolean)
        writer.WriteStartElement("c", SpreadsheetNamespace)
        writer.WriteAttributeString(
            "r",
            GetColumnName(columnIndex) & rowNumber.ToString(System.Globalization.CultureInfo.InvariantCulture))
        writer.WriteAttributeString("t", "inlineStr")

        If useTextStyle Then
            writer.WriteAttributeString("s", "1")
        End If

        writer.WriteStartElement("is", SpreadsheetNamespace)
        writer.WriteStartElement("t", SpreadsheetNamespace)
        ' xml:space="preserve" keeps leading and trailing spaces in the value.
        writer.WriteAttributeString("xml", "space", Nothing, "preserve")
        ' XmlWriter rejects characters that XML does not allow, so they are stripped before
        ' writing.
        writer.WriteString(RemoveInvalidXmlCharacters(If(value, String.Empty)))
        writer.WriteEndElement()
        writer.WriteEndElement()

        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Returns the index of the first column whose Name, HeaderText or DataPropertyName matches, or
    ''' -1 when none does.
    ''' </summary>
    Private Function FindBookIdColumnIndex(grid As DataGridView) As Integer

        For columnIndex As Integer = 0 To grid.Columns.Count - 1
            Dim column As DataGridViewColumn = grid.Columns(columnIndex)
            If IsBookIdColumnName(column.Name) OrElse
               IsBookIdColumnName(column.HeaderText) OrElse
               IsBookIdColumnName(column.DataPropertyName) Then
                Return columnIndex
            End If
        Next

        Return -1
    End Function

    Private Function IsBookIdColumnName(value As String) As Boolean
        If String.IsNullOrWhiteSpace(value) Then Return False

        ' Trimming and turning spaces into underscores lets a header written with a space still
        ' match the underscored name; the comparison is ordinal and ignores case.
        Dim normalized As String = value.Trim().Replace(" ", "_")

        Return String.Equals(normalized, "קוד_כותר", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Converts a zero-based index to a spreadsheet column name in bijective base 26. Index 0 gives
    ''' A and 25 gives Z. Index 27 gives dividend 28 and remainder 1 for B, then dividend 1 for A,
    ''' so AB.
    ''' </summary>
    Private Function GetColumnName(columnIndex As Integer) As String

        Dim dividend As Integer = columnIndex + 1
        Dim columnName As String = String.Empty

        While dividend > 0
            Dim modulo As Integer = (dividend - 1) Mod 26
            columnName = ChrW(AscW("A"c) + modulo) & columnName
            dividend = (dividend - 1) \ 26
        End While

        Return columnName
    End Function

    ''' <summary>
    ''' Keeps each character that IsXmlChar accepts. Surrogate halves are rejected one by one, so
    ''' characters outside the Basic Multilingual Plane are dropped as well.
    ''' </summary>
    Private Function RemoveInvalidXmlCharacters(value As String) As String
        Dim builder As New StringBuilder(value.Length)

        For Each character As Char In value
            If XmlConvert.IsXmlChar(character) Then
                builder.Append(character)
            End If
        Next

        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Writes UTF-8 without a byte order mark and with no indentation. CloseOutput makes disposing
    ''' the writer close the part stream, and FileMode.Create starts the part empty.
    ''' </summary>
    Private Function CreateXmlWriter(part As PackagePart) As XmlWriter
        Dim settings As New XmlWriterSettings() With {
            .Encoding = New UTF8Encoding(False),
            .Indent = False,
            .CloseOutput = True
        }

        Return XmlWriter.Create(part.GetStream(FileMode.Create, FileAccess.Write), settings)
    End Function
End Class
