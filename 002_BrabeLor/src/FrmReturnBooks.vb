''' <summary>
''' A check-in screen for returned books: the user types or scans a book id, and Enter or the save
''' button runs SaveBook. SaveBook looks up the book and its loan, and CreateReturnRequest may ask
''' whether to charge for late days. The return is then recorded, the main window's notification is
''' refreshed, and a row is added to a grid that lists this session's returns. The grid is bound
''' once to an in-memory table that starts empty each time the form loads. The late-message checkbox
''' both reads and writes the stored RentMessage option, and _isLoadingOptions keeps the load step
''' from writing the option back.
''' </summary>
Public Class FrmReturnBooks
    ''' <summary>
    ''' True only while Load sets the checkbox from the stored option, so that
    ''' ChRentMsg_CheckedChanged does not save the value it was just given.
    ''' </summary>
    Private _isLoadingOptions As Boolean
    ''' <summary>
    ''' Holds only the returns made since this form opened, newest first; it is never loaded from
    ''' storage.
    ''' </summary>
    Private ReadOnly _returnedBooksTable As New DataTable

    Private Sub FrmReturnBooks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'מרכוז המסך
            Me.Left = Left + (MDI.Width - Me.Width) / 2
            Lbl.Visible = False
            TxtBookId.Select()
            Timer1.Enabled = False
            InitializeReturnedBooksTable()
            _isLoadingOptions = True
            ' A RentMessage of 0 gives Unchecked and 1 gives Checked; the assignment raises
            ' CheckedChanged, which the flag silences until Finally clears it, even after an
            ' error.
            ChRentMsg.CheckState = AppServices.LibraryOptions.RentMessage

        Catch ex As Exception
            MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            _isLoadingOptions = False
        End Try

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveBook()
    End Sub

    ''' <summary>
    ''' Each early exit keeps or resets the input differently: an empty id just refocuses, an
    ''' unknown id leaves the text selected for correction, and a book not on loan or a cancelled
    ''' prompt clears the box.
    ''' </summary>
    Private Sub SaveBook()
        Try
            Dim bookId As String = TxtBookId.Text.Trim()

            If String.IsNullOrWhiteSpace(bookId) Then
                TxtBookId.Focus()
                TxtBookId.SelectAll()
                Exit Sub
            End If

            Dim bookDetails = AppServices.BookData.GetById(bookId)
            If bookDetails Is Nothing Then
                MessageBox.Show("כותר זה לא קיים במערכת.", "שים לב",
                            MessageBoxButtons.OK, MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                TxtBookId.Focus()
                TxtBookId.SelectAll()
                Exit Sub
            End If

            ' Nothing here means the book has no open loan to close.
            Dim returnInfo = AppServices.RentData.GetReturnInfo(bookId, DateTime.Today)
            If returnInfo Is Nothing Then
                MSG("כותר זה אינו מושאל.", MsgBoxStyle.Critical)
                ClearBookInput()
                Exit Sub
            End If

            ' Nothing comes back only when the user pressed Cancel on the late-charge prompt.
            Dim returnRequest = CreateReturnRequest(returnInfo)
            If returnRequest Is Nothing Then
                ClearBookInput()
                Exit Sub
            End If

            ' The grid row is added only after this call succeeds, because an exception jumps to
            ' Catch and skips AddReturnedBook.
            AppServices.RentData.ReturnBooks(
            New BookReturnRequest() {returnRequest},
            AppServices.CurrentUser.UserName,
            DateTime.Today)

            MDI.RefreshOrderNotification()

            AddReturnedBook(bookId, bookDetails.Name, returnInfo.StudentName)
            ClearBookInput()
        Catch ex As Exception
            MSG(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub InitializeReturnedBooksTable()
        If _returnedBooksTable.Columns.Count = 0 Then
            _returnedBooksTable.Columns.Add("קוד כותר")
            _returnedBooksTable.Columns.Add("שם כותר")
            _returnedBooksTable.Columns.Add("תלמיד")
            _returnedBooksTable.Columns.Add("סטאטוס")

            DGReturnedBooks.DataSource = _returnedBooksTable

            FormatReturnedBooksColumns()
        End If

        LblReturnedCount.Text = "הוחזרו: " & _returnedBooksTable.Rows.Count

    End Sub

    ''' <summary>
    ''' When the book is not late, both flags stay False. When it is late and RentMessage is 0, the
    ''' user is asked: Yes charges, No does not, and Cancel returns Nothing. When it is late and any
    ''' other value is set, no prompt appears, nothing is charged and UpdateBookName is True.
    ''' </summary>
    Private Function CreateReturnRequest(returnInfo As BookReturnInfo) As BookReturnRequest
        Dim chargeLateDays As Boolean
        Dim updateBookName As Boolean

        If returnInfo.IsLate Then
            If AppServices.LibraryOptions.RentMessage = 0 Then
                Dim result = MessageBox.Show(
                    "התלמיד חרג מזמן ההשאלה ב־" & returnInfo.LateDays.ToString() & " ימים." & vbCrLf &
                    "האם לחייב את התלמיד?",
                    "חריגה",
                    MessageBoxButtons.YesNoCancel,
                    MessageBoxIcon.Question,
                    MessageBoxDefaultButton.Button2,
                    MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                If result = DialogResult.Cancel Then
                    Return Nothing
                End If

                chargeLateDays = result = DialogResult.Yes

            Else
                updateBookName = True
            End If
        End If

        Return New BookReturnRequest With {
        .BookId = returnInfo.BookId,
        .ChargeLateDays = chargeLateDays,
        .UpdateBookName = updateBookName
    }
    End Function

    Private Sub ClearBookInput()
        TxtBookId.Clear()
        TxtBookId.Select()

    End Sub

    Private Sub AddReturnedBook(bookId As String, bookName As String, studentName As String)
        ' A blank row is inserted at index 0 so the newest return shows at the top, and Rows(0) is
        ' then filled.
        _returnedBooksTable.Rows.InsertAt(_returnedBooksTable.NewRow(), 0)

        _returnedBooksTable.Rows(0)("קוד כותר") = bookId
        _returnedBooksTable.Rows(0)("שם כותר") = bookName
        _returnedBooksTable.Rows(0)("תלמיד") = studentName
        _returnedBooksTable.Rows(0)("סטאטוס") = "הוחזר בהצלחה"

        LblReturnedCount.Text = "הוחזרו: " & _returnedBooksTable.Rows.Count

        FormatReturnedBooksColumns()

    End Sub

    ''' <summary>
    ''' Widths are set by column position, so they rely on the grid's columns matching the table's
    ''' column order. The guard skips the step until the grid has generated all four columns.
    ''' </summary>
    Private Sub FormatReturnedBooksColumns()
        If DGReturnedBooks.Columns.Count < 4 Then
            Exit Sub
        End If

        DGReturnedBooks.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGReturnedBooks.Columns(0).Width = 120

        DGReturnedBooks.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DGReturnedBooks.Columns(1).MinimumWidth = 300

        DGReturnedBooks.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGReturnedBooks.Columns(2).Width = 150

        DGReturnedBooks.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGReturnedBooks.Columns(3).Width = 120
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' SuppressKeyPress stops Enter from reaching the text box, so each press saves exactly once.
    ''' </summary>
    Private Sub TxtBookId_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBookId.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            e.Handled = True
            SaveBook()
        End If

    End Sub

    Private Sub TxtBookId_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBookId.KeyPress
        ' Also swallows the carriage-return character, in case it reaches KeyPress.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Stops after its first tick, so each start of Timer1 shows Lbl for one interval only.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Lbl.Visible = False
        'עצירה או נסיון לעצירה של הטיימר אם הוא כבר עצר
        Timer1.Stop()

    End Sub

    Private Sub ChRentMsg_CheckedChanged(sender As Object, e As EventArgs) Handles ChRentMsg.CheckedChanged
        If _isLoadingOptions Then Exit Sub

        Try

            ' The setting is saved first and the in-memory option is set afterwards, so a failed
            ' save leaves LibraryOptions.RentMessage unchanged.
            Dim newValue As Integer = If(ChRentMsg.Checked, 1, 0)
            AppServices.SettingsData.UpdateRentMessage(newValue)
            AppServices.LibraryOptions.RentMessage = newValue

            TxtBookId.Select()

        Catch ex As Exception
            MessageBox.Show("שגיאה בעדכון הגדרת הודעה על איחור החזרת כותר :" & Environment.NewLine & ex.Message,
                              "שגיאה",
                              MessageBoxButtons.OK,
                              MessageBoxIcon.Error,
                              MessageBoxDefaultButton.Button1,
                              MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

End Class
