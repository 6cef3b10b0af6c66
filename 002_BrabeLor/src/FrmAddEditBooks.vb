''' <summary>
''' Windows Forms dialog that registers a new book, edits one book, or applies the same changes to
''' many books, chosen by EDIT_BOOK (0, 1 or 2). EDIT_BOOK must be set before the form loads. Load
''' sets up the controls for that mode and fills autocomplete lists on background tasks.
''' BtnSave_Click checks the same value and awaits one of three handlers. Each handler validates the
''' text boxes, runs the data calls inside Task.Run and then pushes the results into any open
''' FrmBooks1 and FrmReports grids and the barcode queue. _saveStage is shared by all save steps so
''' the catch in BtnSave_Click can log and report where a failure happened, and SetSaveInProgress
''' brackets every background call.
''' </summary>
Public Class FrmAddEditBooks
    ''' <summary>
    ''' Mode selector read at load and again at save: 0 adds, 1 edits the book named by BookId, 2
    ''' bulk-edits; any other value sets up no mode and makes Save do nothing.
    ''' </summary>
    Public EDIT_BOOK As Byte

    ''' <summary>
    ''' Id passed to GetById in edit mode; it is not read in the other modes.
    ''' </summary>
    Public Property BookId As String
    ''' <summary>
    ''' Optional ids for bulk edit; when it holds any entry it replaces the rows selected in the
    ''' books grid.
    ''' </summary>
    Public Property SelectedBookIds As List(Of String)

    ''' <summary>
    ''' Id as loaded from the database in edit mode; Update, GetBookFamily and the grid refresh all
    ''' key on it rather than on the text box.
    ''' </summary>
    Private _originalBookId As String
    ''' <summary>
    ''' Label of the current save step; every step that may throw sets it first so the log and error
    ''' message name that step.
    ''' </summary>
    Private _saveStage As String = "התחלת פעולת השמירה"

    Private Sub FrmAddEditBooks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Auto number checkbox state
            ChAutoNumber.Checked = Boolean.Parse(AppServices.SettingsIni.Read("Settings", "AutoBookNumber", "False"))
            ' Called directly because assigning Checked raises CheckedChanged only when the value
            ' differs from the designer default, and the ID box state must be applied either way.
            ChAutoNumber_CheckedChanged(Nothing, Nothing)

            ' Load mode
            Select Case EDIT_BOOK
                Case 0 'add book
                    ' Mode setup runs after the auto-number handler so edit and bulk modes can
                    ' overwrite or clear any ID it filled in.
                    LoadAddMode()

                Case 1 'edit book
                    LoadEditMode()

                Case 2 'multi edit
                    LoadMultiEditMode()
            End Select

            ' Load autocomplete
            LoadAllAutocompleteFields()

        Catch ex As Exception
            ' Covers a stored AutoBookNumber that Boolean.Parse rejects, as well as failures in
            ' the mode setup; the message is shown and the form stays open.
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


#Region " Form Loading Methods "

    ''' <summary>
    ''' Defaults the register date to today in dd/MM/yyyy and the rent days to the library default;
    ''' ChClose is shown only here and decides after a successful add whether the form closes or
    ''' stays open for the next entry.
    ''' </summary>
    Private Sub LoadAddMode()
        Lbl.Text = "רישום כותר חדש"
        TxtRegisterDate.Text = Date.Today.ToString("dd/MM/yyyy")
        TxtRentTime.Text = AppServices.LibraryOptions.DefaultRentDays.ToString()
        ChClose.Visible = True
    End Sub

    Private Sub LoadEditMode()
        Lbl.Text = "עריכת פרטי כותר "
        ChClose.Visible = False
        ' Auto-number is locked so toggling it cannot replace the loaded ID.
        ChAutoNumber.Enabled = False
        TxtMovieID.ReadOnly = True
        TxtMovieID.BackColor = Color.FromArgb(224, 224, 224)


        ' Load from DB
        Dim book As BookDetails = AppServices.BookData.GetById(BookId)

        ' A missing record closes the form, and Return stops the field filling from reading a null
        ' record.
        If book Is Nothing Then
            UiHelpers.MSG("כותר לא נמצא במערכת.", MsgBoxStyle.Critical)
            Me.Close()
            Return
        End If

        'Fill fields
        _originalBookId = book.BookId

        With book
            TxtMovieID.Text = .BookId
            TxtMovieName.Text = .Name
            TxtISBN.Text = .Isbn
            TxtCategory.Text = .Category
            TxtStype.Text = .BookType
            TxtActor.Text = .Actor
            TxtAuthor.Text = .Author
            TxtIllustrator.Text = .Illustrator
            TxtPublishDate.Text = .PublishYear.ToString()
            ' Written in the add-mode format; on save it is read back with DateTime.TryParse, with
            ' today as the fallback.
            TxtRegisterDate.Text = .RegisterDate.ToString("dd/MM/yyyy")
            TxtRentTime.Text = .RentalDays
            TxtMikom.Text = .Location
            TxtTakzir.Text = .Summary
            TxtMovieName.Select()
        End With
    End Sub

    ''' <summary>
    ''' Name and ID are disabled because the BookBulkUpdate built in HandleMultiEditAsync carries
    ''' neither; boxes left empty mean leave that field unchanged.
    ''' </summary>
    Private Sub LoadMultiEditMode()
        Lbl.Text = "עריכת כותרים מרובה "
        LblBulkEditHint.Visible = True
        TxtMovieName.Enabled = False
        TxtMovieName.BackColor = Color.FromArgb(224, 224, 224)
        ChClose.Visible = False
        ChAutoNumber.Enabled = False
        TxtMovieID.ReadOnly = True
        TxtMovieID.Enabled = False
        ' Clears any number the auto-number handler wrote during Load.
        TxtMovieID.Text = ""
        TxtMovieID.BackColor = Color.FromArgb(224, 224, 224)
        TxtActor.Select()
    End Sub

    ''' <summary>
    ''' Maps each text box to the field name passed to GetAutocompleteValues; each entry loads
    ''' independently, so one failing field does not stop the others.
    ''' </summary>
    Private Sub LoadAllAutocompleteFields()
        ' Mapping: TextBox → DB Field
        Dim autocompleteFields As New Dictionary(Of TextBox, String) From {
            {TxtCategory, "category"},
            {TxtAuthor, "author"},
            {TxtStype, "stype"},
            {TxtActor, "actor"},
            {TxtIllustrator, "illustrator"},
            {TxtMikom, "Mikom"}
        }

        For Each kvp In autocompleteFields
            ' Starts a separate background task and returns at once, so Load does not wait for any
            ' of the queries.
            LoadAutocompleteToTextBoxSafe(kvp.Key, kvp.Value)
        Next
    End Sub

    ''' <summary>
    ''' Builds the suggestion collection on a thread-pool thread and then assigns it to the box; any
    ''' exception is swallowed, which leaves that box with no suggestions.
    ''' </summary>
    Private Sub LoadAutocompleteToTextBoxSafe(targetBox As TextBox, fieldName As String)
        Task.Run(Sub()
                     Dim autoCompleteList As New AutoCompleteStringCollection()
                     Try
                         Dim values As List(Of String) = AppServices.BookData.GetAutocompleteValues(fieldName)

                         For Each value As String In values
                             autoCompleteList.Add(value)
                         Next
                         ' Inside Task.Run this is normally true, so the three properties are set
                         ' through Invoke on the thread that owns the control.
                         If targetBox.InvokeRequired Then
                             targetBox.Invoke(Sub()
                                                  targetBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                                                  targetBox.AutoCompleteSource = AutoCompleteSource.CustomSource
                                                  targetBox.AutoCompleteCustomSource = autoCompleteList
                                              End Sub)
                         Else
                             targetBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                             targetBox.AutoCompleteSource = AutoCompleteSource.CustomSource
                             targetBox.AutoCompleteCustomSource = autoCompleteList
                         End If
                     Catch ex As Exception
                         ' Ignore autocomplete failures (UI should not crash)
                     End Try
                 End Sub)
    End Sub

#End Region

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' One KeyDown handler for all entry boxes, the summary box included; Enter sends a Tab so
    ''' focus follows the tab order.
    ''' </summary>
    Private Sub TxtMovieName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMovieName.KeyDown, TxtAuthor.KeyDown, TxtStype.KeyDown, TxtActor.KeyDown, TxtCategory.KeyDown, TxtIllustrator.KeyDown, TxtRentTime.KeyDown, TxtMovieID.KeyDown, TxtPublishDate.KeyDown, TxtMikom.KeyDown, TxtTakzir.KeyDown, TxtISBN.KeyDown
        ' Pressing Enter moves to the next control (like Tab)
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB }")
    End Sub

    ''' <summary>
    ''' Tests every character with Char.IsWhiteSpace, so tabs and other Unicode spaces count as well
    ''' as ' '; Nothing gives False. It is applied to the untrimmed ID, so " 1234" is rejected even
    ''' though its trimmed form is "1234".
    ''' </summary>
    Private Function ContainsWhiteSpace(value As String) As Boolean
        If value Is Nothing Then Return False

        For Each ch As Char In value
            If Char.IsWhiteSpace(ch) Then Return True
        Next

        Return False
    End Function

    Private Sub ShowBookSuccessMessage(message As String)
        ' Suppress informational popups if the user chose to disable them in Options.
        If BookMessagePreferences.LoadSuppressSuccessMessages() Then Return
        UiHelpers.MSG(message, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Prefers SelectedBookIds when it has entries, dropping null or empty ones and
    ''' case-insensitive duplicates, so {"A1","a1","",Nothing} gives {"A1"}. If every entry was
    ''' empty the result is empty and the grid is not consulted. Otherwise it reads the first cell
    ''' of each selected grid row.
    ''' </summary>
    Private Function GetBookIdsForMultiEdit(grid As DataGridView) As List(Of String)
        If SelectedBookIds IsNot Nothing AndAlso SelectedBookIds.Count > 0 Then
            Return SelectedBookIds _
            .Where(Function(selectedId) Not String.IsNullOrEmpty(selectedId)) _
            .Distinct(StringComparer.OrdinalIgnoreCase) _
            .ToList()
        End If

        Dim ids As New List(Of String)
        ' Collect selected book IDs
        For i As Integer = 0 To grid.SelectedRows.Count - 1
            ' Rows with a null first cell are skipped, and empty strings are skipped below.
            If grid.SelectedRows(i).Cells(0).Value Is Nothing Then
                Continue For
            End If
            Dim id As String = grid.SelectedRows(i).Cells(0).Value.ToString()
            If id <> "" Then
                ids.Add(id)
            End If
        Next
        ' LINQ Distinct keeps the first occurrence of each ID, ignoring case, so the selection
        ' order is preserved.
        Return ids.Distinct(StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    ''' <summary>
    ''' Returns Nothing for empty or whitespace input, which the bulk update treats as no change;
    ''' otherwise it returns the trimmed text. Fields read through this can be set but never
    ''' cleared.
    ''' </summary>
    Private Function GetOptionalBulkTextValue(value As String) As String
        Dim normalized As String = If(value, String.Empty).Trim()
        If normalized = String.Empty Then Return Nothing
        Return normalized
    End Function

    Private Function GetClearableBulkTextValue(value As String) As String
        Dim normalized As String = If(value, String.Empty).Trim()
        If normalized = String.Empty Then Return Nothing
        If normalized = "@" Then Return String.Empty
        Return normalized
    End Function

    ''' <summary>
    ''' Lists the labels of the four clearable fields whose value is an empty string. With none it
    ''' returns True without prompting. Otherwise it shows a right-to-left Yes/No dialog with No as
    ''' the default, and only Yes lets the update go on.
    ''' </summary>
    Private Function ConfirmBulkFieldClears(changes As BookBulkUpdate, selectedBookCount As Integer) As Boolean
        Dim clearedFields As New List(Of String)

        If IsBulkClearValue(changes.Location) Then clearedFields.Add("מיקום")
        If IsBulkClearValue(changes.BookType) Then clearedFields.Add("סוג")
        If IsBulkClearValue(changes.Category) Then clearedFields.Add("קטגוריה")
        If IsBulkClearValue(changes.Author) Then clearedFields.Add("הוצאה")

        If clearedFields.Count = 0 Then Return True

        ' Picks the singular or plural label from the number of cleared fields.
        Dim fieldsLabel As String = If(clearedFields.Count = 1, "השדה שיימחק: ", "השדות שיימחקו: ")
        Dim message As String =
            "שים לב: הוזן הסימן @, שמשמעותו מחיקת נתונים." & vbCrLf & vbCrLf &
            fieldsLabel & String.Join(", ", clearedFields) & vbCrLf &
            "מספר הכותרים שיושפעו: " & selectedBookCount.ToString() & vbCrLf & vbCrLf &
            "לחיצה על ""כן"" תמחק את הערך הקיים מכל הכותרים שנבחרו." & vbCrLf &
            "האם לבצע את המחיקה?"

        Return MessageBox.Show(
            message,
            "אישור מחיקת נתונים",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Exclamation,
            MessageBoxDefaultButton.Button2,
            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading) = DialogResult.Yes
    End Function

    Private Function IsBulkClearValue(value As String) As Boolean
        ' Tells String.Empty (clear) apart from Nothing (unchanged).
        Return value IsNot Nothing AndAlso value.Length = 0
    End Function

    ''' <summary>
    ''' Reports the completed count out of the requested count and the failing ID. The wording for
    ''' the failing book depends on whether the result flags a partial update, and the report states
    ''' that later books were not updated.
    ''' </summary>
    Private Sub ShowPartialBulkUpdateFailure(result As BookBulkUpdateResult, requestedBookCount As Integer)
        Dim message As String =
            "העדכון נעצר עקב תקלה." & vbCrLf & vbCrLf &
            "כותרים שהעדכון שלהם הושלם: " & result.CompletedBookCount.ToString() & " מתוך " & requestedBookCount.ToString() & vbCrLf &
            "קוד הכותר שבו אירעה התקלה: " & result.FailedBookId & vbCrLf & vbCrLf &
            If(result.FailedBookWasPartiallyUpdated,
               "ייתכן שהכותר שבו אירעה התקלה עודכן באופן חלקי.",
               "הכותר שבו אירעה התקלה לא עודכן.") & vbCrLf &
            "הכותרים שאחריו לא עודכנו." & vbCrLf &
            "פרטי התקלה: " & result.FailureMessage

        MessageBox.Show(
            message,
            "העדכון המרובה נעצר",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error,
            MessageBoxDefaultButton.Button1,
            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
    End Sub

    ''' <summary>
    ''' BtnSave_Click calls this for every mode. It appends a timestamp, the stage, the full
    ''' exception text and a 60-dash separator as UTF-8 to a file in the application directory. A
    ''' logging failure is swallowed.
    ''' </summary>
    Private Sub WriteBookEditErrorLog(stage As String, ex As Exception)
        Try
            Dim logPath As String = IO.Path.Combine(AppConfiguration.ApplicationDirectory, "BookBulkUpdateError.log")
            Dim line As String =
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbCrLf &
                "Stage: " & stage & vbCrLf &
                ex.ToString() & vbCrLf &
                New String("-"c, 60) & vbCrLf
            IO.File.AppendAllText(logPath, line, System.Text.Encoding.UTF8)
        Catch
            ' Do not block the user flow if logging fails.
        End Try
    End Sub

    ''' <summary>
    ''' Disables Save and Close while a background call runs, so a second save cannot start and the
    ''' form cannot be closed mid-call. It also sets the wait cursor at application, form and
    ''' current-cursor level.
    ''' </summary>
    Private Sub SetSaveInProgress(isInProgress As Boolean)
        BtnSave.Enabled = Not isInProgress
        BtnClose.Enabled = Not isInProgress

        Application.UseWaitCursor = isInProgress
        Me.UseWaitCursor = isInProgress
        Me.Cursor = If(isInProgress, Cursors.WaitCursor, Cursors.Default)
        Cursor.Current = If(isInProgress, Cursors.WaitCursor, Cursors.Default)

        If isInProgress Then
            ' Pumps pending messages only when entering the busy state, so the disabled buttons
            ' and the cursor repaint before the await starts.
            Application.DoEvents()
        End If
    End Sub

    Private Sub ApplyBookToOpenGrid(book As BookDetails)
        ' Searches the MDI Panel2 children for the first FrmBooks1 and stops there; with no books
        ' form open, nothing happens.
        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            Dim frm As FrmBooks1 = TryCast(ctrl, FrmBooks1)
            If frm IsNot Nothing Then
                frm.ApplyBookToGrid(book, True, Nothing, True)
                Exit For
            End If
        Next
    End Sub

    Private Sub ApplyBookFamilyToOpenGrid(books As IEnumerable(Of BookDetails), selectedBookId As String)
        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            Dim frm As FrmBooks1 = TryCast(ctrl, FrmBooks1)
            If frm IsNot Nothing Then
                ' Passes the whole book family plus the ID to select, so related rows refresh
                ' together.
                frm.ApplyBookFamilyToGrid(books, selectedBookId)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Has no Exit For, so every open FrmReports receives the books.
    ''' </summary>
    Private Sub ApplyBookFamilyToOpenReports(books As IEnumerable(Of BookDetails))
        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            Dim frm As FrmReports = TryCast(ctrl, FrmReports)
            If frm IsNot Nothing Then
                frm.ApplyBookFamilyToGrid(books)
            End If
        Next
    End Sub

    Private Sub ApplyBulkChangesToOpenGrid(bookIds As IEnumerable(Of String), changes As BookBulkUpdate)
        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            Dim frm As FrmBooks1 = TryCast(ctrl, FrmBooks1)
            If frm IsNot Nothing Then
                ' Receives the same ids and change set that were sent to UpdateMany, so the grid
                ' mirrors the database without a reload.
                frm.ApplyBulkBookChangesToGrid(bookIds, changes)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Backspace passes; any other character outside codes 48 to 57 ('0' to '9') is swallowed, so
    ''' the year and rent boxes accept only ASCII digits from typing.
    ''' </summary>
    Private Sub TxtPublishDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPublishDate.KeyPress, TxtRentTime.KeyPress

        ' Allow control characters such as Backspace
        If e.KeyChar = vbBack Then
            Exit Sub
        End If

        ' Allow only digits (numbers)
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmAddEditBooks_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+S - Save
        If e.Control AndAlso e.KeyCode = Keys.S Then
            ' Goes through PerformClick so Ctrl+S follows the same path as clicking Save.
            BtnSave.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' When checked, it locks the ID box and fills it from GetNextAvailableId(1000); when
    ''' unchecked, it unlocks and empties the box. The state is written to the INI each time,
    ''' including the direct call from Load, so the next opening restores it.
    ''' </summary>
    Private Sub ChAutoNumber_CheckedChanged(sender As Object, e As EventArgs) Handles ChAutoNumber.CheckedChanged
        Try
            If ChAutoNumber.Checked = True Then
                TxtMovieID.ReadOnly = True
                TxtMovieID.BackColor = Color.FromArgb(224, 224, 224)
                TxtMovieID.Text = AppServices.BookData.GetNextAvailableId(1000).ToString()
                TxtMovieName.Select()
            Else
                TxtMovieID.ReadOnly = False
                TxtMovieID.BackColor = Color.White
                TxtMovieID.Clear()
                TxtMovieID.Select()
            End If
            AppServices.SettingsIni.Write("Settings", "AutoBookNumber", ChAutoNumber.Checked.ToString())
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub TxtMovieID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMovieID.KeyPress
        ' Control characters pass so Backspace and shortcuts still work; Char.IsDigit also admits
        ' non-ASCII Unicode digits.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Async Sub event handler. Exceptions from the awaited handler surface here and are logged and
    ''' shown with the last _saveStage. The Finally resets the books progress bar and the cursors
    ''' even on early validation exits, while each handler's own Finally re-enables the buttons.
    ''' </summary>
    Private Async Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            _saveStage = "בחירת סוג פעולת השמירה"

            Select Case EDIT_BOOK

                Case 0 'add
                    Await HandleNewBookAsync()

                Case 1 'edit
                    Await HandleEditBookAsync()

                Case 2  'multi edit
                    Await HandleMultiEditAsync()
            End Select
        Catch ex As Exception
            WriteBookEditErrorLog(_saveStage, ex)
            UiHelpers.MSG("השגיאה התרחשה בשלב: " & _saveStage & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            My.Forms.FrmBooks1.ProgressBar1.Value = 0
            Application.UseWaitCursor = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks in order for an empty ID, whitespace in the raw ID, an empty name and empty rent
    ''' days. The first failure shows a message and focuses that box, and nothing is saved.
    ''' </summary>
    Private Async Function HandleNewBookAsync() As Task
        Dim exists As Boolean
        Dim newBook As BookDetails
        Dim addSucceeded As Boolean
        Dim savedBook As BookDetails

        Dim rawBookId As String = TxtMovieID.Text
        Dim newBookId As String = rawBookId.Trim()
        Dim bookName As String = TxtMovieName.Text.Trim()
        Dim rentDays As String = TxtRentTime.Text.Trim()

        If String.IsNullOrWhiteSpace(newBookId) Then
            UiHelpers.MSG("נא לרשום קוד כותר.", MsgBoxStyle.Exclamation)
            TxtMovieID.Select()
        ElseIf ContainsWhiteSpace(rawBookId) Then
            UiHelpers.MSG("קוד כותר חדש לא יכול להכיל רווחים.", MsgBoxStyle.Exclamation)
            TxtMovieID.Select()
        ElseIf String.IsNullOrWhiteSpace(bookName) Then
            UiHelpers.MSG("נא לרשום את שם הכותר.", MsgBoxStyle.Exclamation)
            TxtMovieName.Select()
        ElseIf String.IsNullOrWhiteSpace(rentDays) Then
            UiHelpers.MSG("נא לרשום זמן השאלה.", MsgBoxStyle.Exclamation)
            TxtRentTime.Select()
        Else

            Dim publishYear As Integer = 0
            ' Empty or non-numeric years leave publishYear at 0, because TryParse writes 0 on
            ' failure.
            Integer.TryParse(TxtPublishDate.Text.Trim(), publishYear)

            ' Parse register date from text
            Dim registerDate As DateTime
            ' An unparseable register date falls back to today rather than blocking the save.
            If Not DateTime.TryParse(TxtRegisterDate.Text.Trim(), registerDate) Then
                registerDate = Date.Today
            End If

            newBook = New BookDetails With {
                .BookId = newBookId,
                .Name = bookName,
                .Isbn = TxtISBN.Text.Trim(),
                .Category = TxtCategory.Text.Trim(),
                .BookType = TxtStype.Text.Trim(),
                .Actor = TxtActor.Text.Trim(),
                .Author = TxtAuthor.Text.Trim(),
                .Illustrator = TxtIllustrator.Text.Trim(),
                .PublishYear = publishYear,
                .RegisterDate = registerDate,
                .RentalDays = rentDays,
                .Location = TxtMikom.Text.Trim(),
                .Summary = TxtTakzir.Text.Trim(),
                .IsInStore = True
            }

            savedBook = Nothing
            SetSaveInProgress(True)

            Try
                ' Checks existence, then adds, then reloads the stored row, all on one background
                ' thread. The results come back through captured locals read after the await, and
                ' an existing ID skips Add entirely.
                Await Task.Run(Sub()
                                   exists = AppServices.BookData.ExistsById(newBook.BookId)
                                   If exists Then Return
                                   addSucceeded = AppServices.BookData.Add(newBook)
                                   If addSucceeded Then
                                       savedBook = AppServices.BookData.GetById(newBook.BookId)
                                   End If
                               End Sub)
            Finally
                SetSaveInProgress(False)
            End Try

            If exists Then
                UiHelpers.MSG("קוד כותר זה קיים במערכת.", MsgBoxStyle.Critical)
            ElseIf Not addSucceeded Then
                UiHelpers.MSG("קיימת בעיה ברישום הכותר.", MsgBoxStyle.Critical)
            Else
                ' If the reload returned nothing, the in-memory record is used so the grid and
                ' reports still update.
                If savedBook Is Nothing Then
                    savedBook = newBook
                End If

                ApplyBookToOpenGrid(savedBook)
                ApplyBookFamilyToOpenReports(New List(Of BookDetails) From {savedBook})
                AppServices.FormRefresh.RefreshOpenForms(True, False, False, True)

                ' With ChClose checked it shows the success message and closes. Otherwise it
                ' fetches the next available ID even if auto-number is off, and clears only the
                ' name, so the other fields carry over to the next entry.
                If ChClose.Checked = True Then
                    ShowBookSuccessMessage("רישום הכותר בוצע בהצלחה")
                    Me.Close()
                Else
                    ' Prepare next book ID
                    SetSaveInProgress(True)
                    Try
                        Dim nextId As Integer = Await Task.Run(Function() AppServices.BookData.GetNextAvailableId(1000))
                        TxtMovieID.Text = nextId.ToString()
                    Finally
                        SetSaveInProgress(False)
                    End Try
                    TxtMovieName.Clear()
                    TxtMovieName.Select()
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Same checks as adding, minus the whitespace test, because the ID box is read-only here. On
    ''' success it reloads the whole book family by the original ID and sends each member to the
    ''' grid, the reports and the barcode queue before closing.
    ''' </summary>
    Private Async Function HandleEditBookAsync() As Task
        Dim updateSucceeded As Boolean
        Dim bookToSave As BookDetails
        Dim updatedBooks As List(Of BookDetails)

        Dim editedBookId As String = TxtMovieID.Text.Trim
        Dim bookName As String = TxtMovieName.Text.Trim
        Dim rentDays As String = TxtRentTime.Text.Trim

        If String.IsNullOrWhiteSpace(editedBookId) Then
            UiHelpers.MSG("נא לרשום קוד כותר.", MsgBoxStyle.Exclamation)
            TxtMovieID.Select()
        ElseIf String.IsNullOrWhiteSpace(bookName) Then
            UiHelpers.MSG("נא לרשום את שם הכותר.", MsgBoxStyle.Exclamation)
            TxtMovieName.Select()
        ElseIf String.IsNullOrWhiteSpace(rentDays) Then
            UiHelpers.MSG("נא לרשום זמן השאלה.", MsgBoxStyle.Exclamation)
            TxtRentTime.Select()
        Else
            Dim publishYear As Integer = 0
            Integer.TryParse(TxtPublishDate.Text.Trim(), publishYear)

            Dim registerDate As DateTime = Date.Today
            ' TryParse overwrites the preset value with DateTime.MinValue on failure, so the
            ' fallback restores today.
            If Not DateTime.TryParse(TxtRegisterDate.Text.Trim(), registerDate) Then
                registerDate = Date.Today
            End If

            bookToSave = New BookDetails With {
                .BookId = editedBookId,
                .Name = bookName,
                .Isbn = TxtISBN.Text.Trim(),
                .Category = TxtCategory.Text.Trim(),
                .BookType = TxtStype.Text.Trim(),
                .Actor = TxtActor.Text.Trim(),
                .Author = TxtAuthor.Text.Trim(),
                .Illustrator = TxtIllustrator.Text.Trim(),
                .PublishYear = publishYear,
                .RegisterDate = registerDate,
                .RentalDays = rentDays,
                .Location = TxtMikom.Text.Trim(),
                .Summary = TxtTakzir.Text.Trim()
            }

            updatedBooks = Nothing
            SetSaveInProgress(True)
            Try
                Await Task.Run(Sub()
                                   updateSucceeded = AppServices.BookData.Update(bookToSave, _originalBookId)
                                   If updateSucceeded Then
                                       updatedBooks = AppServices.BookData.GetBookFamily(_originalBookId)
                                   End If
                               End Sub)
            Finally
                SetSaveInProgress(False)
            End Try

            If Not updateSucceeded Then
                UiHelpers.MSG("קיימת בעיה בעדכון הנתונים.", MsgBoxStyle.Critical)
            Else
                ' An empty or missing family skips the grid and queue updates, but the form still
                ' refreshes open forms and closes.
                If updatedBooks IsNot Nothing AndAlso updatedBooks.Count > 0 Then
                    ApplyBookFamilyToOpenGrid(updatedBooks, _originalBookId)
                    ApplyBookFamilyToOpenReports(updatedBooks)
                    For Each updatedBook As BookDetails In updatedBooks
                        AppServices.BarcodeQueue.UpdateBook(updatedBook)
                    Next
                End If
                AppServices.FormRefresh.RefreshOpenForms(True, False, False, True)
                ShowBookSuccessMessage("העדכון בוצע בהצלחה.")
                Me.Close()
            End If
        End If

    End Function

    ''' <summary>
    ''' Collects the target ids, validates the year, builds the change set, confirms any clears,
    ''' then runs UpdateMany in the background. On success it patches the grid and queue with the
    ''' same ids and closes. On a partial failure it realigns the queue, reloads the list and keeps
    ''' the form open.
    ''' </summary>
    Private Async Function HandleMultiEditAsync() As Task
        Dim updateResult As BookBulkUpdateResult
        Dim bookIds As List(Of String)
        Dim changes As BookBulkUpdate

        _saveStage = "אימות נתוני העריכה המרובה"

        ' Validate and load vars before change books
        Dim grid As DataGridView = My.Forms.FrmBooks1.DTGrid
        bookIds = GetBookIdsForMultiEdit(grid)

        If bookIds.Count = 0 Then
            UiHelpers.MSG("לא נבחרו פריטים לעדכון.", MsgBoxStyle.Information)
            Exit Function
        End If

        My.Forms.FrmBooks1.ProgressBar1.Value = 0
        ' One progress step per ID; it is set to Maximum on success and reset to 0 by
        ' BtnSave_Click's Finally.
        My.Forms.FrmBooks1.ProgressBar1.Maximum = bookIds.Count

        ' Parse optional year field
        Dim publishYear As Integer? = Nothing
        ' An empty year leaves PublishYear Nothing, meaning unchanged. Non-numeric input such as
        ' "19a5" aborts before any write, unlike single edit, where it becomes 0.
        If TxtPublishDate.Text.Trim() <> "" Then
            Dim parsedYear As Integer
            If Not Integer.TryParse(TxtPublishDate.Text.Trim(), parsedYear) Then
                UiHelpers.MSG("שנת הוצאה אינה תקינה.", MsgBoxStyle.Exclamation)
                Exit Function
            End If
            publishYear = parsedYear
        End If

        ' Category, BookType, Author and Location accept "@" to clear; the other fields can only
        ' be set or left unchanged.
        changes = New BookBulkUpdate With {
            .Isbn = GetOptionalBulkTextValue(TxtISBN.Text),
            .Category = GetClearableBulkTextValue(TxtCategory.Text),
            .BookType = GetClearableBulkTextValue(TxtStype.Text),
            .Actor = GetOptionalBulkTextValue(TxtActor.Text),
            .Author = GetClearableBulkTextValue(TxtAuthor.Text),
            .Illustrator = GetOptionalBulkTextValue(TxtIllustrator.Text),
            .RentalDays = GetOptionalBulkTextValue(TxtRentTime.Text),
            .Location = GetClearableBulkTextValue(TxtMikom.Text),
            .Summary = GetOptionalBulkTextValue(TxtTakzir.Text),
            .PublishYear = publishYear
        }

        ' Declining the clear prompt exits before anything is written.
        If ConfirmBulkFieldClears(changes, bookIds.Count) = False Then
            Exit Function
        End If

        updateResult = Nothing
        Dim failedResult As BookBulkUpdateResult = Nothing

        Dim showSuccessMessage As Boolean

        _saveStage = "עדכון מסד הנתונים"
        SetSaveInProgress(True)
        Try
            Await Task.Run(Sub() updateResult = AppServices.BookData.UpdateMany(bookIds, changes))

            If updateResult Is Nothing Then
                ' A null result is turned into an exception so the catch logs it under the
                ' database stage.
                Throw New InvalidOperationException("לא התקבלה תוצאה מפעולת העדכון.")
            End If

            _saveStage = "בדיקת תוצאת העדכון"
            ' Keep badge queue aligned with db changed records even if stopped before the end
            If updateResult.Succeeded = False Then
                _saveStage = "עדכון תור המדבקות לאחר תקלה חלקית"
                AppServices.BarcodeQueue.ApplyBulkChanges(updateResult.UpdatedBookIds, changes)
                _saveStage = "רענון רשימת הכותרים לאחר תקלה חלקית"
                My.Forms.FrmBooks1.LoadMovieList()
                failedResult = updateResult
            Else
                ' Success fills the progress bar, then applies the same ids and changes to the
                ' grid and the queue.
                My.Forms.FrmBooks1.ProgressBar1.Value = My.Forms.FrmBooks1.ProgressBar1.Maximum

                ' Keep queue and open books grid aligned with db changed records after success
                _saveStage = "עדכון רשימת הכותרים במסך"
                ApplyBulkChangesToOpenGrid(bookIds, changes)
                _saveStage = "עדכון תור המדבקות"
                AppServices.BarcodeQueue.ApplyBulkChanges(bookIds, changes)
                showSuccessMessage = True
            End If
        Finally
            SetSaveInProgress(False)
        End Try

        ' A partial failure shows the report and keeps the form open with the entered values;
        ' otherwise the success message, unless suppressed, precedes closing.
        If failedResult IsNot Nothing Then
            _saveStage = "הצגת הודעת התקלה החלקית"
            ShowPartialBulkUpdateFailure(failedResult, bookIds.Count)
        Else
            If showSuccessMessage = True Then
                _saveStage = "הצגת הודעת ההצלחה"
                ShowBookSuccessMessage("העדכון בוצע בהצלחה.")
            End If
            _saveStage = "סגירת טופס העריכה"
            Me.Close()
        End If

    End Function


End Class
