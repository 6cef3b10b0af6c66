Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Public Class ImportFileService

    ''' <summary>
    ''' Reads a comma-separated file into a DataTable of strings, using the first record as column
    ''' names and dropping trailing blank headers. An empty file, or one whose headers are all
    ''' blank, yields a table with no columns.
    ''' </summary>
    Public Function LoadCsv(filePath As String) As DataTable

        ValidateFile(filePath)

        Dim dataTable As New DataTable()
        ' Encoding detection reads the whole file into memory before the parser opens it again.
        Dim fileEncoding As Encoding = DetectCsvEncoding(filePath)

        Using parser As New TextFieldParser(
            filePath,
            fileEncoding
        )
            parser.TextFieldType = FieldType.Delimited
            parser.SetDelimiters(",")
            ' Quoted fields may contain commas.
            parser.HasFieldsEnclosedInQuotes = True

            If parser.EndOfData Then Return dataTable

            Dim headers As String() = parser.ReadFields()
            If headers Is Nothing OrElse headers.Length = 0 Then Return dataTable

            Dim lastHeaderIndex As Integer =
                GetLastHeaderIndex(headers)

            If lastHeaderIndex < 0 Then Return dataTable

            ' Columns are created only up to lastHeaderIndex, and AddCsvRows discards any data
            ' fields beyond them.
            AddColumns(
                dataTable,
                headers,
                lastHeaderIndex
            )

            AddCsvRows(
                dataTable,
                parser
            )

        End Using

        Return dataTable

    End Function

    ''' <summary>
    ''' Lists the table names reported by the Excel provider, trimmed and with blanks and repeats
    ''' removed, in schema order.
    ''' </summary>
    Public Function GetExcelSheetNames(filePath As String) As List(Of String)

        ValidateFile(filePath)

        Dim sheetNames As New List(Of String)()

        Using connection As New OleDbConnection(GetExcelConnectionString(filePath))

            connection.Open()

            Dim schema As DataTable =
                connection.GetOleDbSchemaTable(
                    OleDbSchemaGuid.Tables,
                    Nothing
                )

            If schema Is Nothing Then Return sheetNames

            For Each row As DataRow In schema.Rows

                Dim name As String =
                    Convert.ToString(row("TABLE_NAME")).Trim()

                If name <> "" AndAlso Not sheetNames.Contains(name) Then
                    sheetNames.Add(name)
                End If

            Next

        End Using

        Return sheetNames

    End Function

    Public Function LoadExcelSheet(filePath As String, sheetName As String) As DataTable

        ValidateFile(filePath)

        If String.IsNullOrWhiteSpace(sheetName) Then _
            Throw New InvalidOperationException("לא נבחר גיליון לייבוא.")

        Using connection As New OleDbConnection(GetExcelConnectionString(filePath))

            connection.Open()

            ' Doubling "]" keeps a closing bracket in the sheet name inside the bracketed
            ' identifier.
            Dim safeSheetName As String =
                sheetName.Replace("]", "]]")

            Dim query As String =
                "SELECT * FROM [" & safeSheetName & "]"

            Using adapter As New OleDbDataAdapter(query, connection)

                Dim dataTable As New DataTable()
                ' HDR=YES in the connection string turns the first sheet row into column names.
                adapter.Fill(dataTable)
                Return dataTable

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Throws FileNotFoundException for a blank path or a missing file; every public method calls
    ''' this first.
    ''' </summary>
    Private Sub ValidateFile(filePath As String)

        If String.IsNullOrWhiteSpace(filePath) OrElse Not File.Exists(filePath) Then _
            Throw New FileNotFoundException("הקובץ לא נמצא.", filePath)

    End Sub

    ''' <summary>
    ''' Picks the OLE DB provider by extension, ignoring case: Jet for .xls and ACE for .xlsx, with
    ''' NotSupportedException for anything else. IMEX=1 makes the provider read mixed-type columns
    ''' as text.
    ''' </summary>
    Private Function GetExcelConnectionString(filePath As String) As String

        Select Case Path.GetExtension(filePath).ToLowerInvariant()

            Case ".xls"
                Return ("Provider=Microsoft.Jet.OLEDB.4.0;" &
                        "Data Source=" & filePath & ";" &
                        "Extended Properties='Excel 8.0;HDR=YES;IMEX=1'")

            Case ".xlsx"
                Return ("Provider=Microsoft.ACE.OLEDB.12.0;" &
                        "Data Source=" & filePath & ";" &
                        "Extended Properties='Excel 12.0 Xml;HDR=YES;IMEX=1'")

            Case Else
                Throw New NotSupportedException("סוג קובץ Excel אינו נתמך.")

        End Select

    End Function

    Private Function DetectCsvEncoding(filePath As String) As Encoding

        Dim bytes As Byte() =
            File.ReadAllBytes(filePath)

        ' A UTF-8 byte-order mark settles the encoding at once.
        If bytes.Length >= 3 AndAlso
       bytes(0) = &HEF AndAlso
       bytes(1) = &HBB AndAlso
       bytes(2) = &HBF Then
            Return New UTF8Encoding(True)
        End If

        Try

            ' With throwOnInvalidBytes set, any invalid UTF-8 sequence throws. A file that decodes
            ' cleanly is therefore read as UTF-8 without a BOM, and any failure falls back to
            ' Windows code page 1255.
            Dim strictUtf8 As New UTF8Encoding(False, True)
            strictUtf8.GetString(bytes)

            Return New UTF8Encoding(False)

        Catch ex As DecoderFallbackException

            Return Encoding.GetEncoding(1255)

        End Try

    End Function

    ''' <summary>
    ''' Returns the index of the last non-blank header, or −1 when all headers are blank;
    ''' {"A","B","",""} gives 1.
    ''' </summary>
    Private Function GetLastHeaderIndex(headers As String()) As Integer

        Dim lastIndex As Integer = headers.Length - 1

        Do While lastIndex >= 0 AndAlso
              String.IsNullOrWhiteSpace(headers(lastIndex))

            lastIndex -= 1

        Loop

        Return lastIndex

    End Function

    Private Sub AddColumns(
        table As DataTable,
        headers As String(),
        lastHeaderIndex As Integer
    )

        For index As Integer = 0 To lastHeaderIndex

            Dim columnName As String =
                headers(index).Trim()

            ' A blank header before the last named one is named from its 1-based position, so the
            ' third column becomes "Column3".
            If columnName = "" Then
                columnName = "Column" & (index + 1).ToString()
            End If

            Dim baseName As String =
                columnName

            Dim duplicateNumber As Integer = 1

            ' Repeated names get a numbered suffix, so three "Name" headers become Name, Name_1
            ' and Name_2.
            Do While table.Columns.Contains(columnName)

                columnName =
                    baseName &
                    "_" &
                    duplicateNumber.ToString()

                duplicateNumber += 1

            Loop

            table.Columns.Add(columnName)

        Next

    End Sub

    Private Sub AddCsvRows(table As DataTable, parser As TextFieldParser)

        Do While Not parser.EndOfData

            Dim fields As String() =
                parser.ReadFields()

            ' Records whose fields are all blank are skipped.
            If fields Is Nothing OrElse
           IsEmptyRow(fields) Then
                Continue Do
            End If

            Dim row As DataRow =
                table.NewRow()

            ' Values are trimmed, and a record shorter than the header gets DBNull in the
            ' remaining columns.
            For columnIndex As Integer = 0 To table.Columns.Count - 1

                If columnIndex < fields.Length Then
                    row(columnIndex) = fields(columnIndex).Trim()
                Else
                    row(columnIndex) = DBNull.Value
                End If

            Next

            table.Rows.Add(row)

        Loop

    End Sub

    Private Function IsEmptyRow(fields As String()) As Boolean

        For Each field In fields

            If Not String.IsNullOrWhiteSpace(field) Then Return False

        Next

        Return True

    End Function

End Class
