''' <summary>
''' Runs the rental desk for one student at a time. Typing a student id loads that student's
''' details, current rentals and delays. Entered titles collect in a basket grid, and saving rents
''' the whole basket in one call. The loaded student is kept in _currentStudent; the add, save and
''' edit actions check it first, and ClearStudentDetails sets it back to Nothing. DTGrid1 holds the
''' unsaved basket, DTGrid2 the active rentals and DTGrid3 the delays, and LoadStudentRentData
''' refills the last two after any return. Single returns, return-all and return-before-rent all
''' build their requests through CreateReturnRequest, so the late-charge question is asked in one
''' place.
''' </summary>
Public Class FrmRent
    ''' <summary>
    ''' Row index in DTGrid2 last picked by a right click or by the context-menu hit test.
    ''' </summary>
    Dim RowIndex2 As Integer = 0
    ''' <summary>
    ''' Normal back colour of TextBox6, restored whenever the subscription end date is not in the
    ''' past.
    ''' </summary>
    Private ReadOnly DefaultTextboxColor As Color = Color.FromArgb(80, 94, 129)
    ''' <summary>
    ''' Student whose details are on screen, or Nothing when the id box holds no number or no known
    ''' student.
    ''' </summary>
    Private _currentStudent As StudentDetails

    Private Sub FrmRent_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call UiHelpers.EnableDoubleBuffering(Me)
            Call UiHelpers.EnableDoubleBuffering(Me.DTGrid2)
            Call UiHelpers.EnableDoubleBuffering(Me.DTGrid3)
            Me.TxtStudent.Select()
            ' A stored value that Boolean.Parse cannot read throws here, and the empty Catch then
            ' skips the write-back on the next line.
            Me.ChRepeatRent.Checked = Boolean.Parse(AppServices.SettingsIni.Read("Settings", "RepeatRent", "False"))
            ' Called directly because setting Checked raises CheckedChanged only when the value
            ' changes, so this writes the setting back either way.
            Call ChRepeatRent_CheckedChanged(Nothing, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtStudent_TextChanged(sender As Object, e As EventArgs) Handles TxtStudent.TextChanged
        Try
            ' A different student id makes the unsaved basket meaningless, so it is emptied before
            ' the new student is looked up.
            Me.DTGrid1.Rows.Clear()
            BaundStudentDetails()
        Catch ex As Exception
        End Try
    End Sub

    Sub BaundStudentDetails()
        Try
            Dim studentId As Integer

            ' Non-numeric or empty text, including the clear done after a save, resets every
            ' student field and both rental grids.
            If Not Integer.TryParse(Me.TxtStudent.Text, studentId) Then
                ClearStudentDetails()
                Return
            End If

            _currentStudent = AppServices.StudentData.GetById(studentId)

            If _currentStudent Is Nothing Then
                ClearStudentDetails()
                Return
            End If

            Me.TextBox1.Text = _currentStudent.LastName & " " & _currentStudent.FirstName
            Me.TextBox2.Text = _currentStudent.IdentityNumber
            ' NumberOfMovies is the rental limit that BtnAdd_Click later compares, through CInt,
            ' against basket plus active rentals.
            Me.TextBox3.Text = _currentStudent.NumberOfMovies
            Me.TextBox4.Text = _currentStudent.Utilized
            Me.TextBox5.Text = _currentStudent.ClassName
            Me.TextBox6.Text = _currentStudent.EndDate.ToString("dd/MM/yyyy")
            Me.BtnStudent.Visible = True

            LoadStudentRentData()

        Catch ex As Exception
            Call UiHelpers.MSG(ex.Message & ControlChars.NewLine & "StackTrace:" & ControlChars.NewLine & ex.StackTrace, MsgBoxStyle.Critical)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the shown fields from an updated record, but only when it belongs to the student
    ''' already loaded. A record for any other id is ignored. The rental grids are not reloaded
    ''' here.
    ''' </summary>
    Public Sub ApplyStudentDetails(student As StudentDetails)
        If student Is Nothing OrElse _currentStudent Is Nothing Then
            Return
        End If

        If student.StudentId <> _currentStudent.StudentId Then
            Return
        End If

        _currentStudent = student
        Me.TextBox1.Text = student.LastName & " " & student.FirstName
        Me.TextBox2.Text = student.IdentityNumber
        Me.TextBox3.Text = student.NumberOfMovies
        Me.TextBox4.Text = student.Utilized
        Me.TextBox5.Text = student.ClassName
        Me.TextBox6.Text = student.EndDate.ToString("dd/MM/yyyy")
        Me.BtnStudent.Visible = True
    End Sub

    Private Sub ClearStudentDetails()
        _currentStudent = Nothing
        Me.TextBox1.Clear()
        Me.TextBox2.Clear()
        Me.TextBox3.Clear()
        Me.TextBox4.Clear()
        Me.TextBox5.Clear()
        Me.TextBox6.Clear()
        Me.BtnStudent.Visible = False
        Me.DTGrid2.DataSource = Nothing
        Me.DTGrid3.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Rebinds the active-rental and delay grids from RentData for the current student. Column
    ''' widths are reapplied after each bind, since setting DataSource rebuilds the columns.
    ''' </summary>
    Private Sub LoadStudentRentData()
        If _currentStudent Is Nothing Then
            Return
        End If

        Me.DTGrid2.DataSource = AppServices.RentData.GetActiveRentals(_currentStudent.StudentId)
        Me.DTGrid3.DataSource = AppServices.RentData.GetStudentDelays(_currentStudent.StudentId)

        Me.DTGrid2.Columns(0).Width = 150
        Me.DTGrid2.Columns(1).Width = 450
        Me.DTGrid3.Columns(0).Width = 150
        Me.DTGrid3.Columns(1).Width = 450
    End Sub
    ''' <summary>
    ''' Moves focus to the add button when the typed book id exists; otherwise it selects the text
    ''' in the book box for retyping.
    ''' </summary>
    Sub BaundBookDetails()
        Try
            Dim book = AppServices.BookData.GetById(Me.TxtBook.Text)

            If book IsNot Nothing Then
                Me.BtnAdd.Select()
            Else
                Me.TxtBook.Select()
                Me.TxtBook.SelectAll()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds one title to the basket after several checks in order: a book id is present, a student
    ''' is loaded, the book exists, the repeat-rent question, the rental limit, the book being on
    ''' the shelf, and no duplicate in the basket. Any failed check returns focus to the book box
    ''' and adds nothing.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        Try
            If Me.TxtBook.Text = "" Then
                TxtBook.Select()
                Exit Sub
            End If
            ' An empty TextBox3 means no limit is known, and CInt below would fail on it.
            If _currentStudent Is Nothing OrElse Me.TextBox3.Text = "" Then
                Exit Sub
            End If

            Dim book = AppServices.BookData.GetById(Me.TxtBook.Text)

            If book Is Nothing Then
                MessageBox.Show("כותר זה אינו קיים במערכת", "שים לב!", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Me.TxtBook.Select()
                Me.TxtBook.SelectAll()
                Exit Sub
            End If

            ' The earlier-rental question is asked only while the repeat-rent box is unchecked.
            ' Checking it allows repeats silently.
            If Me.ChRepeatRent.CheckState = CheckState.Unchecked Then
                If AppServices.RentData.HasRentalHistory(_currentStudent.StudentId, book.BookId) Then
                    Dim dlg = MessageBox.Show("התלמיד השאיל את הכותר הזה בעבר, האם להשאיל שוב?", "השאלה חוזרת", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                    If dlg = DialogResult.No Then
                        Me.TxtBook.Select()
                        Me.TxtBook.SelectAll()
                        Exit Sub
                    End If
                End If
            End If

            ' Brings the basket tab forward so the user sees the row being added.
            Me.TabControl1.SelectedTab = Me.TabPage1

            ' Counts the basket and the active rentals together. For example, 2 basket rows plus 1
            ' active rental gives 3, so a student with NumberOfMovies = 3 is refused a fourth
            ' title.
            Dim cnt As Integer = Me.DTGrid1.Rows.Count + Me.DTGrid2.Rows.Count

            If cnt >= CInt(_currentStudent.NumberOfMovies) Then
                Call UiHelpers.MSG("התלמיד הגיע להגבלת הכותרים המירבית.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' A title still out to someone can be returned on the spot. If that return succeeds,
            ' the active rentals are reloaded and the title goes on into the basket. Declining or
            ' cancelling stops the add.
            If book.IsInStore = False Then
                Dim dlg As DialogResult = MessageBox.Show("כותר זה מושאל, האם ברצונך לבצע החזרה של כותר זה?", "השאלה חוזרת", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                If dlg = DialogResult.Yes Then
                    If Not ReturnBookWithDecision(book.BookId) Then
                        Me.TxtBook.Select()
                        Me.TxtBook.SelectAll()
                        Exit Sub
                    End If
                    LoadStudentRentData()
                Else
                    Me.TxtBook.Select()
                    Me.TxtBook.SelectAll()
                    Exit Sub
                End If
            End If

            Dim found As Boolean = False

            ' Column 0 of the basket holds the book id and is compared as a string against
            ' book.BookId to block the same title twice.
            For Each row As DataGridViewRow In Me.DTGrid1.Rows
                If Convert.ToString(row.Cells.Item(0).Value) = book.BookId Then
                    found = True
                    Exit For
                End If
            Next

            If found = False Then
                ' Column order here must match the basket grid's designer columns.
                ' GetRentalBookIds reads the id back from column 0.
                Me.DTGrid1.Rows.Add(book.BookId, book.Name, book.RentalDays, book.Category, book.BookType)
                Me.TxtBook.Clear()
                Me.TxtBook.Select()
            Else
                MessageBox.Show("הכותר קיים ברשימה", "שים לב!", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Me.TxtBook.Select()
                Me.TxtBook.SelectAll()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & ControlChars.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally

        End Try
    End Sub

    Private Sub TxtBook_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBook.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both flags stop the Enter key from reaching the text box, so Enter acts only as the
            ' add command.
            e.SuppressKeyPress = True
            e.Handled = True
            Call BtnAdd_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TxtStudent_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtStudent.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the student box only moves focus on; the student is already loaded by
            ' TextChanged as each key is typed.
            Me.TxtBook.Select()
        End If
    End Sub

    Private Sub BtnStudent_Click(sender As Object, e As EventArgs) Handles BtnStudent.Click
        Try
            If _currentStudent Is Nothing Then
                Exit Sub
            End If

            ' Opens the student editor in edit mode for the loaded student; Using disposes the
            ' modal form once it closes.
            Using frm As New FrmAddEditStudents
                frm.StudentId = _currentStudent.StudentId
                frm.Edit_Student = 1
                frm.ShowDialog()
            End Using

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks before saving: a student is loaded, the basket has rows, and the subscription end
    ''' date is not before today. Then it rents all basket ids under the current user name with
    ''' today's date.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            If _currentStudent Is Nothing Then
                Call UiHelpers.MSG("נא לבחור תלמיד בבקשה.", MsgBoxStyle.Critical)
                Me.TxtStudent.Select()
                Exit Sub
            End If

            If Me.DTGrid1.Rows.Count = 0 Then
                Call UiHelpers.MSG("הרשימה בסל ריקה.", MsgBoxStyle.Critical)
                Me.TxtBook.Select()
                Exit Sub
            End If

            If _currentStudent.EndDate < Date.Today() Then
                Call UiHelpers.MSG("התלמיד סיים את תקופת המנוי.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim rent = GetRentalBookIds()

            AppServices.RentData.RentBooks(_currentStudent.StudentId, rent, AppServices.CurrentUser.UserName, Date.Today)

            ' Renting changes the data behind the main window's order notification, so it is
            ' refreshed right after the write.
            MDI.RefreshOrderNotification()

            If Not BookMessagePreferences.LoadSuppressRentSuccessMessage() Then
                Call UiHelpers.MSG("ההשאלה בוצעה בהצלחה.", MsgBoxStyle.Information)
            End If

            Me.DTGrid1.Rows.Clear()
            ' Clearing the student box raises TextChanged, which fails to parse an empty id and so
            ' calls ClearStudentDetails. That resets _currentStudent and unbinds DTGrid2 and
            ' DTGrid3.
            Me.TxtStudent.Clear()
            Me.TxtBook.Clear()
            Me.TextBox1.Clear()
            Me.TextBox2.Clear()
            Me.TextBox3.Clear()
            Me.TextBox4.Clear()
            Me.TextBox5.Clear()
            Me.TextBox6.Clear()
            Me.TxtStudent.Select()

        Catch ex As Exception
            Call UiHelpers.MSG(ex.Message & ControlChars.NewLine & "StackTrace:" & ControlChars.NewLine & ex.StackTrace, MsgBoxStyle.Critical)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Collects the basket's book ids from column 0, skipping the grid's placeholder new row so no
    ''' empty id is sent to RentBooks.
    ''' </summary>
    Private Function GetRentalBookIds() As List(Of String)
        Dim result As New List(Of String)

        For Each row As DataGridViewRow In Me.DTGrid1.Rows
            If row.IsNewRow Then
                Continue For
            End If

            result.Add(Convert.ToString(row.Cells.Item(0).Value))
        Next

        Return result
    End Function

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles BtnSearch.Click
        ' Frmname tells the search form which form opened it. Focus goes to the book box after the
        ' dialog closes.
        Dim frm As New FrmSearchStudent With {
            .Frmname = Me.Name
        }
        frm.ShowDialog()
        Me.TxtBook.Select()
    End Sub

    ''' <summary>
    ''' Returns the one rented title that is selected or current, but only for users with
    ''' CanReturnBooks and only after a yes/no confirmation. The return itself, with its late-charge
    ''' question, runs through ReturnBookWithDecision, and the grids are reloaded only if it
    ''' succeeds.
    ''' </summary>
    Private Sub ToolStripReturnBook_Click(sender As Object, e As EventArgs) Handles ToolStripReturnBook.Click
        Try
            If Me.DTGrid2.Rows.Count = 0 Then
                Exit Sub
            End If

            If Not AppServices.CurrentUser.CanReturnBooks Then
                Call UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim bookId As String = GetSelectedRentedBookId()

            If String.IsNullOrWhiteSpace(bookId) Then
                Exit Sub
            End If

            Dim result As DialogResult = MessageBox.Show(
                "האם לבצע החזרה של " & bookId,
                "החזרת כותר",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button1,
                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

            If result <> DialogResult.Yes Then
                Exit Sub
            End If

            If ReturnBookWithDecision(bookId) Then
                If Not BookMessagePreferences.LoadSuppressReturnSuccessMessage() Then
                    Call UiHelpers.MSG("הכותר הוחזר בהצלחה", MsgBoxStyle.Information)
                End If
                LoadStudentRentData()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & ControlChars.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Selects the rented row under the mouse before the menu shows. The menu is cancelled when the
    ''' grid is empty or no book id can be read from the selection.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If Me.DTGrid2.Rows.Count = 0 Then
            e.Cancel = True
            Exit Sub
        End If

        SelectRentedBookRowUnderCursor()
        e.Cancel = String.IsNullOrWhiteSpace(GetSelectedRentedBookId())
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Delete in a code box erases a character there. Only elsewhere does it reach the menus'
        ' Delete shortcut, which removes the current basket row.
        If keyData = Keys.Delete AndAlso TypeOf ActiveControl Is TextBox Then Return False
        ' Any other key, including Delete outside a text box, goes through normal shortcut
        ' handling.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub FrmRent_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S works as a shortcut for Save through PerformClick, so the same checks run as for
        ' a mouse click.
        If e.Control = True AndAlso e.KeyCode = Keys.S Then
            Me.BtnSave.PerformClick()
        End If
    End Sub

    Private Sub DTGrid2_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DTGrid2.CellMouseUp
        Try
            If Me.DTGrid2.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Header clicks have negative indexes and are ignored. A right click on a cell selects
            ' its row, so the return menu acts on the row that was clicked.
            If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

                Me.DTGrid2.ClearSelection()
                Me.DTGrid2.Rows.Item(e.RowIndex).Selected = True
                Me.DTGrid2.CurrentCell = Me.DTGrid2.Rows(e.RowIndex).Cells.Item(e.ColumnIndex)

                RowIndex2 = e.RowIndex

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SelectRentedBookRowUnderCursor()
        ' Cursor.Position is in screen coordinates, so it is converted to grid coordinates before
        ' the hit test. A hit outside any row leaves the selection as it is.
        Dim pos = Me.DTGrid2.PointToClient(Cursor.Position)
        Dim hit = Me.DTGrid2.HitTest(pos.X, pos.Y)

        If hit.RowIndex < 0 Then
            Exit Sub
        End If

        Me.DTGrid2.ClearSelection()
        Me.DTGrid2.Rows(hit.RowIndex).Selected = True
        Me.DTGrid2.CurrentCell = Me.DTGrid2.Rows(hit.RowIndex).Cells.Item(0)
        RowIndex2 = hit.RowIndex
    End Sub

    ''' <summary>
    ''' Prefers a single selected row and falls back to the current row. It returns an empty string
    ''' when there is neither or the row is the new-row placeholder, and callers treat that as
    ''' nothing to return.
    ''' </summary>
    Private Function GetSelectedRentedBookId() As String
        Dim row As DataGridViewRow = Nothing

        If Me.DTGrid2.SelectedRows.Count = 1 Then
            row = Me.DTGrid2.SelectedRows.Item(0)
        ElseIf Me.DTGrid2.CurrentRow IsNot Nothing Then
            row = Me.DTGrid2.CurrentRow
        End If

        If row Is Nothing OrElse row.IsNewRow Then
            Return String.Empty
        End If

        Return Convert.ToString(row.Cells(0).Value)
    End Function

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged
        Try
            If Me.TextBox6.Text <> "" Then
                ' CDate reads the date text written as dd/MM/yyyy, and a past end date turns the
                ' box red. Text that cannot be read throws and is swallowed, so the colour stays
                ' unchanged.
                If CDate(Me.TextBox6.Text) < Date.Today Then
                    Me.TextBox6.BackColor = Color.Red
                Else
                    Me.TextBox6.BackColor = Me.DefaultTextboxColor
                End If
            Else
                Me.TextBox6.BackColor = Me.DefaultTextboxColor
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a return request for every active rental before sending any of them. A cancelled
    ''' late-charge question, or a title that is no longer rented, exits before ReturnBooks, so
    ''' nothing is returned. The Finally block still restores the cursor and menu items.
    ''' </summary>
    Private Sub ToolStripReturnAllBooks_Click(sender As Object, e As EventArgs) Handles ToolStripReturnAllBooks.Click
        Try
            If Me.DTGrid2.Rows.Count = 0 Then
                Exit Sub
            End If

            If Not AppServices.CurrentUser.CanReturnBooks Then
                Call UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim result As DialogResult = MessageBox.Show(
            "האם לבצע החזרת כל הכותרים " & Me.DTGrid2.Rows.Count,
            "החזרת כותר",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Exclamation,
            MessageBoxDefaultButton.Button1,
            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

            If result <> DialogResult.Yes Then
                Exit Sub
            End If

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Me.ToolStripReturnAllBooks.Enabled = False
            Me.ToolStripReturnBook.Enabled = False
            ' Lets the wait cursor and the disabled menu items appear before the possibly long
            ' loop of prompts and the database call.
            Application.DoEvents()

            Dim returnRequests As New List(Of BookReturnRequest)

            For Each row As DataGridViewRow In Me.DTGrid2.Rows
                If row.IsNewRow Then
                    Continue For
                End If

                Dim request = CreateReturnRequest(Convert.ToString(row.Cells(0).Value))

                If request Is Nothing Then
                    Exit Sub
                End If

                returnRequests.Add(request)
            Next

            AppServices.RentData.ReturnBooks(returnRequests, AppServices.CurrentUser.UserName, Date.Today)
            MDI.RefreshOrderNotification()

            If Not BookMessagePreferences.LoadSuppressReturnSuccessMessage() Then
                Call UiHelpers.MSG("כל הכותרים הוחזרו בהצלחה", MsgBoxStyle.Information)
            End If

            LoadStudentRentData()

        Catch ex As Exception
            MessageBox.Show(ex.Message & ControlChars.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally
            Me.ToolStripReturnAllBooks.Enabled = True
            Me.ToolStripReturnBook.Enabled = True
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Returns one title through the same request path as return-all, as a single-item array. It
    ''' returns False when the request could not be built, and the caller then leaves its grids
    ''' unchanged.
    ''' </summary>
    Private Function ReturnBookWithDecision(bookId As String) As Boolean
        Dim request = CreateReturnRequest(bookId)

        If request Is Nothing Then
            Return False
        End If

        AppServices.RentData.ReturnBooks({request}, AppServices.CurrentUser.UserName, Date.Today)
        MDI.RefreshOrderNotification()
        Return True
    End Function

    ''' <summary>
    ''' Turns today's return info into a request. A title that is not rented gives an error and
    ''' Nothing. A late title under the Confirm setting asks yes/no/cancel: Yes charges the late
    ''' days, No does not, and Cancel gives Nothing. A late title under any other setting sets
    ''' UpdateBookName without charging. A title on time sets neither flag.
    ''' </summary>
    Private Function CreateReturnRequest(bookId As String) As BookReturnRequest
        Dim returnInfo = AppServices.RentData.GetReturnInfo(bookId, Date.Today)

        If returnInfo Is Nothing Then
            Call UiHelpers.MSG("כותר זה אינו מושאל.", MsgBoxStyle.Critical)
            Return Nothing
        End If

        Dim chargeLateDays As Boolean = False
        Dim updateBookName As Boolean = False

        If returnInfo.IsLate Then
            If AppServices.LibraryOptions.RentMessage = LibraryOptionsAdd.RentMessageBehavior.Confirm Then
                Dim dlg As DialogResult = MessageBox.Show(
                "התלמיד חרג מזמן ההשאלה ב־" & returnInfo.LateDays.ToString() & " ימים." & ControlChars.CrLf & "האם לחייב את התלמיד?",
                "חריגה",
                MessageBoxButtons.YesNoCancel,
                MessageBoxIcon.Question,
                MessageBoxDefaultButton.Button2,
                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                If dlg = DialogResult.Cancel Then
                    Return Nothing
                End If

                chargeLateDays = dlg = DialogResult.Yes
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

    Private Sub ChRepeatRent_CheckedChanged(sender As Object, e As EventArgs) Handles ChRepeatRent.CheckedChanged
        Try
            ' Saves the checkbox state to the settings file on every change, so the next load
            ' restores it.
            AppServices.SettingsIni.Write("Settings", "RepeatRent", Me.ChRepeatRent.Checked.ToString())
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtBook_TextChanged(sender As Object, e As EventArgs) Handles TxtBook.TextChanged

    End Sub

    Private Sub TxtBook_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBook.KeyPress
        ' Swallows the Enter character itself, which KeyDown already turned into the add command.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the basket row holding the current cell.
    ''' </summary>
    Private Sub DelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DelToolStripMenuItem.Click
        If Me.DTGrid1.RowCount = 0 Then
            Exit Sub
        End If

        Dim index = Me.DTGrid1.CurrentCell.RowIndex

        Me.DTGrid1.Rows.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Same removal as DelToolStripMenuItem_Click, taking the row from the current cell of the
    ''' basket.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        If Me.DTGrid1.RowCount = 0 Then
            Exit Sub
        End If

        Dim index = Me.DTGrid1.CurrentCell.RowIndex

        Me.DTGrid1.Rows.RemoveAt(index)
    End Sub
End Class
