' Stands in for Jet's Excel driver (Extended Properties 'Excel 8.0' / 'Excel 12.0 Xml'): the .xls
' or .xlsx file is read through ExcelDataReader.
Imports System.Globalization
Imports System.IO
Imports ExcelDataReader

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' A workbook read whole on open. As with HDR=YES;IMEX=1, a sheet's first row names its columns
    ''' and every value comes back as text; an empty cell is NULL.
    ''' </summary>
    Friend Class JetWorkbook

        Public ReadOnly Sheets As New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)

        Public Shared Function Load(filePath As String) As JetWorkbook
            Dim workbook As New JetWorkbook()
            Using stream As FileStream = File.Open(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                    Do
                        workbook.Sheets(reader.Name) = ReadSheet(reader)
                    Loop While reader.NextResult()
                End Using
            End Using
            Return workbook
        End Function

        Private Shared Function ReadSheet(reader As IExcelDataReader) As DataTable
            Dim table As New DataTable(reader.Name)
            If Not reader.Read() Then Return table
            For index As Integer = 0 To reader.FieldCount - 1
                Dim header As String = CellText(reader.GetValue(index))
                ' A blank header is named F1, F2… by its position, a repeated one gets its position added.
                If String.IsNullOrWhiteSpace(header) Then header = "F" & (index + 1).ToString()
                If table.Columns.Contains(header) Then header &= (index + 1).ToString()
                table.Columns.Add(header, GetType(String))
            Next
            While reader.Read()
                Dim values(table.Columns.Count - 1) As Object
                Dim empty As Boolean = True
                For index As Integer = 0 To Math.Min(reader.FieldCount, table.Columns.Count) - 1
                    Dim text As String = CellText(reader.GetValue(index))
                    values(index) = If(text Is Nothing, CObj(DBNull.Value), text)
                    If text IsNot Nothing Then empty = False
                Next
                If Not empty Then table.Rows.Add(values)
            End While
            Return table
        End Function

        ''' <summary>A date without a time reads as the short date of the current culture.</summary>
        Private Shared Function CellText(value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value Then Return Nothing
            If TypeOf value Is DateTime Then
                Dim day As DateTime = CDate(value)
                Return If(day.TimeOfDay = TimeSpan.Zero, day.ToString("d", CultureInfo.CurrentCulture), day.ToString(CultureInfo.CurrentCulture))
            End If
            Dim text As String = Convert.ToString(value, CultureInfo.CurrentCulture)
            Return If(text = String.Empty, Nothing, text)
        End Function

        ''' <summary>Runs SELECT * FROM [Name$] against the workbook.</summary>
        Public Function Fill(commandText As String, dataTable As DataTable) As Integer
            Dim tokens As List(Of JetSql.Token) = JetSql.Tokenize(commandText)
            Dim fromIndex As Integer = tokens.FindIndex(Function(t) t.IsWord("FROM"))
            If fromIndex < 0 OrElse fromIndex + 1 >= tokens.Count Then Throw New InvalidOperationException("Syntax error in FROM clause.")
            Dim sheetName As String = tokens(fromIndex + 1).Text.TrimEnd("$"c)
            Dim sheet As DataTable = Nothing
            If Not Sheets.TryGetValue(sheetName, sheet) Then
                Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & tokens(fromIndex + 1).Text & "'.")
            End If
            For Each column As DataColumn In sheet.Columns
                If Not dataTable.Columns.Contains(column.ColumnName) Then dataTable.Columns.Add(column.ColumnName, GetType(String))
            Next
            For Each row As DataRow In sheet.Rows
                Dim copy As DataRow = dataTable.NewRow()
                For Each column As DataColumn In sheet.Columns
                    copy(column.ColumnName) = row(column)
                Next
                dataTable.Rows.Add(copy)
            Next
            Return sheet.Rows.Count
        End Function

    End Class

End Namespace
