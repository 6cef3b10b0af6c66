''' <summary>
''' A form that replaces a book's ID with a new numeric one, either typed in or generated by the
''' book data service. On save it checks on a background task that the new ID is free, then calls
''' ChangeId and reloads the renamed record. Back on the UI thread it pushes the reloaded book into
''' the first open FrmBooks1 grid and the barcode queue, appends a log line, refreshes open forms
''' and closes. OldbookID must be set before the form loads, because Load displays it and every save
''' step keys off it.
''' </summary>
Public Class FrmChangeBookID
    Public Property OldbookID As String

    Private Sub FrmChangeBookID_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = "שינוי קוד כותר  "
        LblSelectedId.Text = OldbookID

        TxtId.Select()
    End Sub

    Private Sub ChAutoNumber_CheckedChanged(sender As Object, e As EventArgs) Handles ChAutoNumber.CheckedChanged
        Try
            If ChAutoNumber.Checked Then
                TxtId.ReadOnly = True
                ' Auto mode locks the box and fills it from the data service, passing 1000. If
                ' that call throws, the catch unticks the box, which reenters this handler through
                ' the Else branch to unlock and clear it.
                TxtId.Text = AppServices.BookData.GetNextAvailableId(1000).ToString
            Else
                TxtId.ReadOnly = False
                TxtId.Clear

                TxtId.Select()
            End If
        Catch ex As Exception
            MessageBox.Show("שגיאה ביצירת קוד כותר אוטומטי:" & vbNewLine &
                       ex.Message, "שגיאה",
                       MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1,
                       MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            ChAutoNumber.Checked = False
        End Try
    End Sub

    Private Sub ApplyChangedBookToOpenGrid(oldBookId As String, book As BookDetails)
        ' Only the first FrmBooks1 hosted directly in MDI.Panel2 is updated. If none is open,
        ' nothing happens.
        For Each ctrl As Control In MDI.Panel2.Controls
            Dim frm As FrmBooks1 = TryCast(ctrl, FrmBooks1)
            If frm IsNot Nothing Then
                frm.ApplyBookToGrid(book, True, oldBookId, True)
                Return
            End If
        Next
    End Sub

    Private Sub UpdateChangedBookInBarcodeQueue(oldBookId As String, book As BookDetails)
        ' Remove then Add swaps the queued label keyed by the old ID for one built from the
        ' reloaded record. The Add runs whether or not the old ID was queued.
        AppServices.BarcodeQueue.Remove(oldBookId)
        AppServices.BarcodeQueue.Add(New LabelItem With {.קוד_כותר = book.BookId, .כותר = book.Name, .סופר = book.Actor, .מיקום = book.Location})
    End Sub

    Private Sub WriteChangeLog(oldBookId As String, newBookId As String)
        Try
            Dim filePath As String = IO.Path.Combine(AppConfiguration.ApplicationDirectory, "שינוי_קוד_כותר.txt")
            ' The True argument opens the file for appending, so each change adds one timestamped
            ' line. A write failure only warns, because the ID change is already saved.
            Using sw As New IO.StreamWriter(filePath, True)
                sw.WriteLine($"{Date.Now}: {oldBookId} השתנה ל- {newBookId}")
            End Using
        Catch ex As Exception
            MessageBox.Show("קוד הכותר שונה, אך לא ניתן היה לכתוב לקובץ היומן:" & vbNewLine &
                       ex.Message, "אזהרה",
                       MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1,
                       MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    Private Async Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim bookIdExists As Boolean
            Dim newBookId As String
            Dim isChangedIdSuccess As Boolean
            Dim changedBook As BookDetails

            If TxtId.Text.Trim = "" Then
                UiHelpers.MSG("נא לרשום קוד כותר.", MsgBoxStyle.Exclamation)
                TxtId.Select()
                Return
            End If

            newBookId = TxtId.Text.Trim
            changedBook = Nothing

            btnSave.Enabled = False
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            Try
                ' The lambda writes its results into the captured locals. They are read only after
                ' the Await completes.
                Await Task.Run(Sub()
                                   bookIdExists = AppServices.BookData.ExistsById(newBookId)
                                   ' When the target ID already exists, ChangeId is never called
                                   ' and isChangedIdSuccess stays False.
                                   If bookIdExists Then Exit Sub

                                   isChangedIdSuccess = AppServices.BookData.ChangeId(Me.OldbookID, newBookId)
                                   If isChangedIdSuccess Then changedBook = AppServices.BookData.GetById(newBookId)
                               End Sub)
            Finally
                btnSave.Enabled = True
                UseWaitCursor = False
                Cursor = Cursors.Default
            End Try

            If bookIdExists Then
                MessageBox.Show("קוד כותר זה קיים במערכת, נא לבחור קוד אחר בבקשה.", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                TxtId.Select()
                Return
            End If

            ' If ChangeId returned False, no message is shown and the form stays open.
            If isChangedIdSuccess Then
                ' If the reload returns Nothing, the grid and the queue are left as they are, but
                ' the log line is still written.
                If changedBook IsNot Nothing Then
                    ApplyChangedBookToOpenGrid(Me.OldbookID, changedBook)
                    UpdateChangedBookInBarcodeQueue(Me.OldbookID, changedBook)
                End If
                WriteChangeLog(Me.OldbookID, newBookId)

                MessageBox.Show("שינוי קוד הכותר בוצע בהצלחה", "",
                       MessageBoxButtons.OK,
                       MessageBoxIcon.Information,
                       MessageBoxDefaultButton.Button1,
                       MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)


                AppServices.FormRefresh.RefreshOpenForms(True, False, True, True)

                Close()
            End If
        Catch ex As Exception
            MessageBox.Show("שגיאה בשינוי קוד כותר:" & vbNewLine &
                       ex.Message, "שגיאה",
                       MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1,
                       MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    Private Sub TxtId_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtId.KeyPress
        ' Allow only digits and control characters
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtId_TextChanged(sender As Object, e As EventArgs) Handles TxtId.TextChanged
        ' Pasted text can bypass KeyPress, so this strips every non-digit. Setting Text refires
        ' this handler, which then has nothing to remove. For example, "12a3" with the caret at 4
        ' becomes "123", with the caret at Min(4, 3) = 3.
        Dim cursorPosition As Integer = TxtId.SelectionStart
        TxtId.Text = New String(TxtId.Text.Where(Function(c) Char.IsDigit(c)).ToArray())
        TxtId.SelectionStart = Math.Min(cursorPosition, TxtId.Text.Length)
    End Sub
End Class
