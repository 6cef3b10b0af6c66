' Writes the rows of a DataGridView to a CSV file the user picks in a save dialog. Export builds
' the whole text in memory: first a header line from each column's HeaderText, then one line per
' data row from each cell's FormattedValue, so the file matches what the grid displays.
' EscapeCsvValue quotes each field as needed. Write errors are caught and shown in a message box
' rather than thrown.
Imports System.IO
Imports System.Text

Public Class CsvExportService
    Public Sub Export(grid As DataGridView, suggestedFileName As String)
        ' A Nothing grid returns without any dialog or message.
        If grid Is Nothing Then
            Return
        End If

        Using dialog As New SaveFileDialog()
            dialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            dialog.DefaultExt = "csv"
            dialog.FileName = suggestedFileName

            ' Cancelling the dialog writes nothing and shows no message.
            If dialog.ShowDialog() <> DialogResult.OK Then Return

            Try
                Dim content As New StringBuilder()

                AppendHeaders(content, grid)
                AppendRows(content, grid)

                ' UTF8Encoding(True) writes a byte order mark before the text.
                File.WriteAllText(dialog.FileName, content.ToString(), New UTF8Encoding(True))
                UiHelpers.MSG("הקובץ נשמר בהצלחה!", MsgBoxStyle.Information)
            Catch ex As UnauthorizedAccessException
                UiHelpers.MSG("אין הרשאות כתיבה לנתיב שנבחר.", MsgBoxStyle.Critical)
            Catch ex As IOException
                UiHelpers.MSG("שגיאת קובץ: " & ex.Message, MsgBoxStyle.Critical)
            Catch ex As Exception
                UiHelpers.MSG("שגיאה בייצוא: " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Using
    End Sub

    Private Sub AppendHeaders(content As StringBuilder, grid As DataGridView)

        For columnIndex As Integer = 0 To grid.Columns.Count - 1
            content.Append(EscapeCsvValue(If(grid.Columns(columnIndex).HeaderText, String.Empty)))
            If columnIndex < grid.Columns.Count - 1 Then
                content.Append(","c)
            End If
        Next

        content.AppendLine()
    End Sub

    Private Sub AppendRows(content As StringBuilder, grid As DataGridView)

        For Each row As DataGridViewRow In grid.Rows
            ' The placeholder row a grid keeps for adding new entries is not exported.
            If row.IsNewRow Then Continue For

            For columnIndex As Integer = 0 To grid.Columns.Count - 1
                Dim cellValue As String = If(row.Cells(columnIndex).FormattedValue?.ToString(), String.Empty)
                content.Append(EscapeCsvValue(cellValue))
                If columnIndex < grid.Columns.Count - 1 Then
                    content.Append(","c)
                End If
            Next

            content.AppendLine()
        Next
    End Sub

    Private Function EscapeCsvValue(value As String) As String
        ' Embedded quotes are doubled first, then the field is wrapped in quotes if it holds a
        ' comma, a quote or a line feed: a,b becomes "a,b" and 5"x becomes "5""x", while plain
        ' text stays bare.
        Dim safeValue As String = If(value, String.Empty).Replace("""", """""")

        If Not (Not safeValue.Contains(",") AndAlso Not safeValue.Contains("""") AndAlso Not safeValue.Contains(vbCrLf)) OrElse
           safeValue.Contains(vbLf) Then
            Return """" & safeValue & """"
        Else
            Return safeValue
        End If
    End Function
End Class
