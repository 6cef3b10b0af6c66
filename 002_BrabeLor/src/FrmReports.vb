' Runs a reporting screen for book rentals. Five radio buttons choose a report kind. Each kind
' fills both search-field combo boxes with pairs: the Key is a database column expression and the
' Value is a Hebrew header. List then sends the selected keys, search texts and date range to
' AppServices.ReportData and binds the returned DataTable to DgReports. Printing reloads the data
' through separate ForPrint loaders and passes a Crystal ReportDocument to FrmPrint.
' ApplyStudentToGrid and ApplyBookFamilyToGrid patch the bound table after edits made elsewhere.
' In the late-books report, the selected row's mobile number drives a WhatsApp QR image and link.
Imports CrystalDecisions.CrystalReports.Engine
Imports QRCoder
Imports System.ComponentModel
Imports System.IO

Partial Public Class FrmReports

    ''' <summary>
    ''' Index of the row last targeted by a right-click or a double-click. The letter and
    ''' copy-to-clipboard menu actions read this value, while the edit actions read CurrentRow.
    ''' </summary>
    Private RowIndex As Integer = 0

    ' --- Load: DataGridView ---
    Private Sub FrmReports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any failure during setup is reported once in a message box, so a partly initialised form
        ' still opens.
        Try
            ' מפעיל DoubleBuffering מהיר במקום דגל Private
            UiHelpers.EnableDoubleBuffering(DgReports)

            PicWhatsup.Cursor = Cursors.Hand
            ToolTip1.SetToolTip(PicWhatsup, "לחיצה תפתח WhatsApp Web למספר הנייד. ניתן גם לסרוק את ה-QR בטלפון.")

            TxtSearchValue1.Select()

            ' Both date pickers start on today, so a date-based search covers only the current day
            ' until the user widens the range.
            DtFrom.Value = Date.Today
            DtTo.Value = Date.Today

            ' Calls the shared radio handler by hand to build the search fields and load the first
            ' report. The handler exits unless its sender is checked, so this only loads data when
            ' RbActiveRents is already checked at load time.
            RadioButton_CheckedChanged(RbActiveRents, EventArgs.Empty)

            LblReportCount.Text = DgReports.Rows.Count & " רשומות. "
            TxtSearchValue1.Focus()
        Catch ex As Exception
            UiHelpers.MSG("שגיאה בטעינת דוחות: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ' --- List the values in the DataGrid ---
    Sub List()
        ' Select Case True takes the first checked radio button. If none is checked, dt stays
        ' Nothing and the method exits, so the grid keeps whatever it showed before.
        Try
            Dim dt As DataTable = Nothing

            ' SelectedValue is the Key of the bound KeyValuePair, meaning the column expression
            ' rather than the Hebrew text shown in the box. An empty string stands for "no field
            ' chosen".
            Dim SearchField As String = If(CboSearchField1.SelectedValue IsNot Nothing, CStr(CboSearchField1.SelectedValue).Trim(), "")
            Dim SearchField2 = If(CboSearchField2.SelectedValue IsNot Nothing, CStr(CboSearchField2.SelectedValue).Trim(), "")

            Dim SearchValue = TxtSearchValue1.Text.Trim
            Dim SearchValue2 = TxtSearchValue2.Text.Trim

            Select Case True
                Case RbAllRents.Checked  ' All renst History
                    dt = AppServices.ReportData.LoadAllRents(SearchField, SearchValue, SearchField2, SearchValue2, DtFrom.Value.Date, DtTo.Value.Date)

                Case RbActiveRents.Checked ' Active Rents
                    dt = AppServices.ReportData.LoadActiveRents(SearchField, SearchValue, SearchField2, SearchValue2, DtFrom.Value.Date, DtTo.Value.Date)

                Case RbDelayHistory.Checked ' Delays History
                    dt = AppServices.ReportData.LoadDelayHistory(SearchField, SearchValue, SearchField2, SearchValue2, DtFrom.Value.Date, DtTo.Value.Date)

                Case RbLateBooks.Checked ' Late Books
                    dt = AppServices.ReportData.LoadLateBooks(SearchField, SearchValue, SearchField2, SearchValue2, DtFrom.Value.Date, DtTo.Value.Date)

                ' The ranking loader takes no date range, so the date pickers have no effect on
                ' this report.
                Case RbRentRanking.Checked
                    dt = AppServices.ReportData.LoadRentRanking(SearchField, SearchValue, SearchField2, SearchValue2)

            End Select

            If dt Is Nothing Then
                Exit Sub
            End If

            ' Rebinding replaces all previous columns. The width settings below only apply to
            ' columns that the chosen report actually returns.
            DgReports.DataSource = dt

            If DgReports.Columns.Contains("שם_התלמיד") Then DgReports.Columns("שם_התלמיד").Width = 200
            If DgReports.Columns.Contains("כותר") Then DgReports.Columns("כותר").Width = 300
            If DgReports.Columns.Contains("נייד") Then DgReports.Columns("נייד").Width = 120
            If DgReports.Columns.Contains("קוד_כותר") Then DgReports.Columns("קוד_כותר").Width = 150
            If DgReports.Columns.Contains("טלפון") Then DgReports.Columns("טלפון").Width = 120
            If DgReports.Columns.Contains("תאריך_השאלה") Then DgReports.Columns("תאריך_השאלה").Width = 130
            If DgReports.Columns.Contains("ימים_נשארו") Then DgReports.Columns("ימים_נשארו").Width = 120
            If DgReports.Columns.Contains("תאריך_החזרה") Then DgReports.Columns("תאריך_החזרה").Width = 130
            If DgReports.Columns.Contains("תאריך_חיוב") Then DgReports.Columns("תאריך_חיוב").Width = 130

            LblReportCount.Text = DgReports.Rows.Count & " רשומות."
        Catch ex As Exception
            UiHelpers.MSG("שגיאה: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Updates rows of the bound table after a student has been edited elsewhere. Only rows whose
    ''' קוד_תלמיד parses as an integer equal to student.StudentId are touched; non-numeric ids are
    ''' skipped. If the student no longer passes the current search texts, all of their rows are
    ''' removed. Otherwise the name, class, id and phone cells are rewritten, and a column the table
    ''' lacks is silently skipped. A Nothing student or a grid not bound to a DataTable leaves
    ''' everything unchanged.
    ''' </summary>
    Public Sub ApplyStudentToGrid(student As StudentDetails)
        If student Is Nothing Then Return

        Dim dt As DataTable = TryCast(DgReports.DataSource, DataTable)
        If dt Is Nothing OrElse Not dt.Columns.Contains("קוד_תלמיד") Then Return

        ' The loop runs backwards so that RemoveAt(i) only shifts rows that have already been
        ' visited.
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            Dim row = dt.Rows(i)
            Dim studentId As Integer

            If Not Integer.TryParse(Convert.ToString(row("קוד_תלמיד")), studentId) Then Continue For
            If studentId <> student.StudentId Then Continue For

            If Not StudentMatchesCurrentSearch(student) Then
                dt.Rows.RemoveAt(i)
            Else
                ' The name is built as last name, a space, then first name, trimmed. This matches
                ' the format that StudentMatchesSearch compares against.
                SetReportValue(row, "שם_התלמיד", (student.LastName & " " & student.FirstName).Trim())
                SetReportValue(row, "כיתה", student.ClassName)
                SetReportValue(row, "ת_ז", student.IdentityNumber)
                SetReportValue(row, "טלפון", student.Phone)
                SetReportValue(row, "נייד", student.Mobile)
            End If
        Next

        ' The row count may have shrunk, and the edited mobile number may change the QR code, so
        ' both are refreshed.
        UpdateReportCount()
        RefreshWhatsAppQrForCurrentRow()
    End Sub

    ''' <summary>
    ''' Applies edited details for a set of books to the bound table. Books with a Nothing reference
    ''' or a blank BookId are ignored. Ids are trimmed and keyed case-insensitively, and a later
    ''' duplicate id replaces an earlier one. A row is dropped when the book no longer passes the
    ''' search texts, or when UpdateLateBookValues reports that the book is no longer overdue. If no
    ''' usable ids remain, the grid is left alone.
    ''' </summary>
    Public Sub ApplyBookFamilyToGrid(books As IEnumerable(Of BookDetails))
        If books Is Nothing Then Return

        Dim dt As DataTable = TryCast(DgReports.DataSource, DataTable)
        If dt Is Nothing OrElse Not dt.Columns.Contains("קוד_כותר") Then Return

        Dim booksById As New Dictionary(Of String, BookDetails)(StringComparer.OrdinalIgnoreCase)
        For Each book As BookDetails In books
            If book IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(book.BookId) Then
                booksById(book.BookId.Trim()) = book
            End If
        Next

        If booksById.Count = 0 Then Return

        ' The loop runs backwards for the same reason as in ApplyStudentToGrid: removing row i
        ' must not skip the next row.
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            Dim row = dt.Rows(i)
            ' The row id is trimmed before lookup, so a cell holding " a12 " matches a book whose
            ' id is "A12".
            Dim bookId As String = Convert.ToString(row("קוד_כותר")).Trim()
            Dim book As BookDetails = Nothing

            If Not booksById.TryGetValue(bookId, book) Then Continue For

            If Not BookMatchesCurrentSearch(book) Then
                dt.Rows.RemoveAt(i)
            Else
                SetReportValue(row, "כותר", book.Name)
                SetReportValue(row, "זמן_השאלה", book.RentalDays)
                UpdateRemainingDays(row, book)

                ' A False result means that a new RentalDays value has moved the expected return
                ' date to today or later. The row therefore no longer belongs in a late-books
                ' report and is removed.
                If Not UpdateLateBookValues(row, book) Then
                    dt.Rows.RemoveAt(i)
                End If
            End If
        Next

        UpdateReportCount()
    End Sub

    ''' <summary>
    ''' Both search slots must pass. A slot with blank text passes automatically, so an empty search
    ''' keeps every row.
    ''' </summary>
    Private Function StudentMatchesCurrentSearch(student As StudentDetails) As Boolean
        Return StudentMatchesSearch(student, GetSelectedField(CboSearchField1), TxtSearchValue1.Text) AndAlso
               StudentMatchesSearch(student, GetSelectedField(CboSearchField2), TxtSearchValue2.Text)
    End Function

    ''' <summary>
    ''' fieldName is a Key string from the combo lists, including the table-qualified forms used by
    ''' the delay and late reports. A field that the student object cannot answer, such as a book or
    ''' date field, returns True. Such a field can never cause a row to be removed.
    ''' </summary>
    Private Function StudentMatchesSearch(student As StudentDetails, fieldName As String, searchValue As String) As Boolean
        If String.IsNullOrWhiteSpace(searchValue) Then Return True

        Dim value As String = Nothing

        Select Case fieldName
            Case "customer_id", "Customers.customer_id", "Rents.customer_id"
                value = student.StudentId.ToString()
            Case "sname & ' ' & fname", "Customers.sname & ' ' & Customers.fname"
                value = (student.LastName & " " & student.FirstName).Trim()
            Case "class", "Class"
                value = student.ClassName
            Case "id", "Customers.id"
                value = student.IdentityNumber
            Case "phone"
                value = student.Phone
            Case "mobile"
                value = student.Mobile
            Case Else
                Return True
        End Select

        Return ContainsSearchValue(value, searchValue)
    End Function

    Private Function BookMatchesCurrentSearch(book As BookDetails) As Boolean
        Return BookMatchesSearch(book, GetSelectedField(CboSearchField1), TxtSearchValue1.Text) AndAlso
               BookMatchesSearch(book, GetSelectedField(CboSearchField2), TxtSearchValue2.Text)
    End Function

    ''' <summary>
    ''' Only id and name fields are checked against the book. Any other field, including date and
    ''' student fields, passes, so it never removes a row here.
    ''' </summary>
    Private Function BookMatchesSearch(book As BookDetails, fieldName As String, searchValue As String) As Boolean
        If String.IsNullOrWhiteSpace(searchValue) Then Return True

        Select Case fieldName
            Case "movie_id", "Diley.movie_id", "Rents.movie_id"
                Return ContainsSearchValue(book.BookId, searchValue)
            Case "movie_name", "Movies.movie_name", "Rents.movie_name"
                Return ContainsSearchValue(book.Name, searchValue)
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Computes the days left as the rent date plus RentalDays, minus today. For example, a book
    ''' rented 10 days ago for 14 days gives 4. One rented 20 days ago for 14 days gives -6, which
    ''' DgReports_CellFormatting paints red. If either value fails to parse, the cell is cleared to
    ''' DBNull. If either column is missing, nothing is written.
    ''' </summary>
    Private Sub UpdateRemainingDays(row As DataRow, book As BookDetails)
        If Not row.Table.Columns.Contains("ימים_נשארו") OrElse Not row.Table.Columns.Contains("תאריך_השאלה") Then Return

        Dim rentDate As Date
        Dim rentalDays As Integer

        If Not Date.TryParse(Convert.ToString(row("תאריך_השאלה")), rentDate) OrElse
           Not Integer.TryParse(book.RentalDays, rentalDays) Then
            SetReportValue(row, "ימים_נשארו", Nothing)
            Return
        End If

        SetReportValue(row, "ימים_נשארו", DateDiff(DateInterval.Day, Date.Today, rentDate.AddDays(rentalDays)))
    End Sub

    ''' <summary>
    ''' Returns True to keep the row and False to drop it. Tables without both the expected-date and
    ''' rent-date columns are kept unchanged, and so are rows whose date or RentalDays cannot be
    ''' parsed. Example: a book rented 20 days ago for 14 days has an expected date 6 days ago. That
    ''' date is written to the row and ימי_איחור becomes 6. With 30 rental days the expected date
    ''' falls in the future, so the method returns False.
    ''' </summary>
    Private Function UpdateLateBookValues(row As DataRow, book As BookDetails) As Boolean
        If Not row.Table.Columns.Contains("תאריך_משוער") OrElse Not row.Table.Columns.Contains("תאריך_השאלה") Then Return True

        Dim rentDate As Date
        Dim rentalDays As Integer

        If Not Date.TryParse(Convert.ToString(row("תאריך_השאלה")), rentDate) OrElse
           Not Integer.TryParse(book.RentalDays, rentalDays) Then
            Return True
        End If

        Dim expectedDate As Date = rentDate.AddDays(rentalDays)
        ' An expected date of today still counts as on time, so the row is not late.
        If expectedDate >= Date.Today Then Return False

        SetReportValue(row, "תאריך_משוער", expectedDate)
        SetReportValue(row, "ימי_איחור", DateDiff(DateInterval.Day, expectedDate, Date.Today))
        Return True
    End Function

    ''' <summary>
    ''' Writes a value only when the table has that column, which lets one patch routine serve every
    ''' report layout. A Nothing value is stored as DBNull so the cell shows empty.
    ''' </summary>
    Private Sub SetReportValue(row As DataRow, columnName As String, value As Object)
        If row.Table.Columns.Contains(columnName) Then
            row(columnName) = If(value Is Nothing, DBNull.Value, value)
        End If
    End Sub

    ''' <summary>
    ''' Returns the selected Key trimmed, or an empty string when nothing is selected.
    ''' </summary>
    Private Function GetSelectedField(comboBox As ComboBox) As String
        If comboBox.SelectedValue Is Nothing Then Return String.Empty
        Return Convert.ToString(comboBox.SelectedValue).Trim()
    End Function

    ''' <summary>
    ''' Case-insensitive substring test under the current culture, with the search text trimmed. For
    ''' example, "abc" contains " B ".
    ''' </summary>
    Private Function ContainsSearchValue(value As String, searchValue As String) As Boolean
        Return Convert.ToString(value).IndexOf(searchValue.Trim(), StringComparison.CurrentCultureIgnoreCase) >= 0
    End Function

    Private Sub UpdateReportCount()
        LblReportCount.Text = DgReports.Rows.Count & " רשומות."
    End Sub

    ' --- Search Button --- 

    Private Sub BtnSearchReports_Click(sender As Object, e As EventArgs) Handles BtnSearchReports.Click
        ' The wait cursor is set at application, form and current level, and DoEvents lets it
        ' paint before the synchronous query runs. Finally restores the default cursor even when
        ' the search fails.
        Try
            Application.UseWaitCursor = True
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            List()

        Catch ex As Exception
            UiHelpers.MSG("שגיאה בחיפוש דוחות: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    'Search Reports by pressing ENTER key.
    '----------------------
    Private Sub TxtSearchValue1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchValue1.KeyDown
        ' Enter in either text box runs the same search as the button. The click handler does not
        ' read its null sender or arguments.
        If e.KeyCode = Keys.Enter Then
            BtnSearchReports_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TxtSearchValue2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchValue2.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnSearchReports_Click(Nothing, Nothing)
        End If
    End Sub

    '----------------------
    Private Sub CboSearchField1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSearchField1.SelectedIndexChanged
        ' Picking a date field disables and clears the matching text box, so focus and select-all
        ' only matter for text fields.
        UpdateDateSearchUI()

        TxtSearchValue1.Focus()
        TxtSearchValue1.SelectAll()

    End Sub

    Private Sub CboSearchField2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSearchField2.SelectedIndexChanged
        UpdateDateSearchUI()

        TxtSearchValue2.Focus()
        TxtSearchValue2.SelectAll()
    End Sub

    ''' <summary>
    ''' Compares the displayed Hebrew text, not the Key. If either combo shows a date field, both
    ''' date pickers are enabled. Each text box is disabled and cleared when its own combo shows a
    ''' date field. Example: field 1 on תאריך_השאלה and field 2 on כותר enables the pickers, empties
    ''' box 1 and keeps box 2 usable.
    ''' </summary>
    Private Sub UpdateDateSearchUI()
        Dim useDate1 As Boolean = (CboSearchField1.Text = "תאריך_השאלה" Or CboSearchField1.Text = "תאריך_החזרה" Or CboSearchField1.Text = "תאריך_חיוב")
        Dim useDate2 As Boolean = (CboSearchField2.Text = "תאריך_השאלה" Or CboSearchField2.Text = "תאריך_החזרה" Or CboSearchField2.Text = "תאריך_חיוב")

        DtFrom.Enabled = useDate1 Or useDate2
        DtTo.Enabled = useDate1 Or useDate2

        TxtSearchValue1.Enabled = Not useDate1
        TxtSearchValue2.Enabled = Not useDate2

        If Not TxtSearchValue1.Enabled Then TxtSearchValue1.Clear()
        If Not TxtSearchValue2.Enabled Then TxtSearchValue2.Clear()
    End Sub

    'Select Database ResultSet by Report Kind
    '-----------------------------------------
    Private Sub RadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles _
        RbAllRents.CheckedChanged, RbActiveRents.CheckedChanged, RbDelayHistory.CheckedChanged, RbLateBooks.CheckedChanged, RbRentRanking.CheckedChanged

        ' CheckedChanged fires for the button being unchecked as well as the one being checked.
        ' The early exit means each switch rebuilds the screen only once. There is no Catch block,
        ' so errors reach the caller; FrmReports_Load catches them during startup.
        Dim rb = CType(sender, RadioButton)
        If Not rb.Checked Then Exit Sub

        Try
            Application.UseWaitCursor = True
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' Any QR code and print option left over from the previous report are cleared before
            ' the new field lists are built.
            LblTo.Text = ""
            ClearWhatsAppQrImage()
            BtnPrintReport.Enabled = False

            ' The DataSource is detached before Items.Clear, because a ComboBox refuses direct
            ' changes to Items while it is data-bound.
            CboSearchField1.DataSource = Nothing
            CboSearchField1.Items.Clear()

            CboSearchField2.DataSource = Nothing
            CboSearchField2.Items.Clear()

            ' The Key is the column expression passed to ReportData and to the Match functions.
            ' The Value is the Hebrew header the user sees and that UpdateDateSearchUI tests.
            Dim SearchFields1 As New List(Of KeyValuePair(Of String, String))()
            Dim SearchFields2 As New List(Of KeyValuePair(Of String, String))()

            Select Case rb.Name
                Case "RbAllRents" ' "All Rents"
                    SearchFields1.AddRange(New KeyValuePair(Of String, String)() {
                    New KeyValuePair(Of String, String)("customer_id", "קוד_תלמיד"),
                    New KeyValuePair(Of String, String)("sname & ' ' & fname", "שם_התלמיד"),
                    New KeyValuePair(Of String, String)("class", "כיתה"),
                    New KeyValuePair(Of String, String)("id", "ת_ז"),
                    New KeyValuePair(Of String, String)("movie_id", "קוד_כותר"),
                    New KeyValuePair(Of String, String)("movie_name", "כותר"),
                    New KeyValuePair(Of String, String)("date_rent", "תאריך_השאלה"),
                    New KeyValuePair(Of String, String)("date_return", "תאריך_החזרה"),
                    New KeyValuePair(Of String, String)("executed_by", "הושאל_עי"),
                    New KeyValuePair(Of String, String)("returned_by", "הוחזר_עי")
                    })
                    ' The second list copies the same pairs. Each combo then gets its own list and
                    ' BindingSource, so choosing a field in one does not move the other.
                    SearchFields2.AddRange(SearchFields1)
                    BtnPrintReport.Enabled = True


                Case "RbActiveRents"  ' "Active rents"
                    SearchFields1.AddRange(New KeyValuePair(Of String, String)() {
                    New KeyValuePair(Of String, String)("customer_id", "קוד_תלמיד"),
                    New KeyValuePair(Of String, String)("sname & ' ' & fname", "שם_התלמיד"),
                    New KeyValuePair(Of String, String)("class", "כיתה"),
                    New KeyValuePair(Of String, String)("id", "ת_ז"),
                    New KeyValuePair(Of String, String)("movie_id", "קוד_כותר"),
                    New KeyValuePair(Of String, String)("movie_name", "כותר"),
                    New KeyValuePair(Of String, String)("date_rent", "תאריך_השאלה"),
                    New KeyValuePair(Of String, String)("executed_by", "הושאל_עי")
                    })
                    SearchFields2.AddRange(SearchFields1)
                    BtnPrintReport.Enabled = True


                ' Printing stays disabled here, and BtnPrintReport_Click has no branch for this
                ' report either.
                Case "RbDelayHistory" ' "Delay History"
                    SearchFields1.AddRange(New KeyValuePair(Of String, String)() {
                    New KeyValuePair(Of String, String)("Customers.customer_id", "קוד_תלמיד"),
                    New KeyValuePair(Of String, String)("Customers.sname & ' ' & Customers.fname", "שם_התלמיד"),
                    New KeyValuePair(Of String, String)("Customers.id", "ת_ז"),
                    New KeyValuePair(Of String, String)("class", "כיתה"),
                    New KeyValuePair(Of String, String)("Diley.movie_id", "קוד_כותר"),
                    New KeyValuePair(Of String, String)("Movies.movie_name", "כותר"),
                    New KeyValuePair(Of String, String)("Diley.date_diley", "תאריך_חיוב"),
                    New KeyValuePair(Of String, String)("Diley.diley_day", "מספר_ימי_חיוב")
                    })
                    SearchFields2.AddRange(SearchFields1)

                Case "RbLateBooks" ' "Late Books"
                    SearchFields1.AddRange(New KeyValuePair(Of String, String)() {
                    New KeyValuePair(Of String, String)("Rents.customer_id", "קוד_תלמיד"),
                    New KeyValuePair(Of String, String)("Customers.sname & ' ' & Customers.fname", "שם_התלמיד"),
                    New KeyValuePair(Of String, String)("Class", "כיתה"),
                    New KeyValuePair(Of String, String)("id", "ת_ז"),
                    New KeyValuePair(Of String, String)("Rents.movie_id", "קוד_כותר"),
                    New KeyValuePair(Of String, String)("Rents.movie_name", "כותר"),
                    New KeyValuePair(Of String, String)("phone", "טלפון"),
                    New KeyValuePair(Of String, String)("mobile", "נייד"),
                    New KeyValuePair(Of String, String)("date_rent", "תאריך_השאלה")
                    })
                    SearchFields2.AddRange(SearchFields1)
                    BtnPrintReport.Enabled = True


                ' The ranking report offers only book fields, so StudentMatchesSearch passes every
                ' row for it.
                Case "RbRentRanking"
                    SearchFields1.AddRange(New KeyValuePair(Of String, String)() {
                    New KeyValuePair(Of String, String)("movie_id", "קוד_כותר"),
                    New KeyValuePair(Of String, String)("movie_name", "כותר"),
                    New KeyValuePair(Of String, String)("Total", "מס_השאלות")
                    })
                    SearchFields2.AddRange(SearchFields1)

            End Select

            ' DisplayMember and ValueMember are set before DataSource, so the first binding
            ' already shows the Value text and returns the Key as SelectedValue.
            CboSearchField1.DisplayMember = "Value"
            CboSearchField1.ValueMember = "Key"
            CboSearchField1.DataSource = New BindingSource(SearchFields1, Nothing)

            CboSearchField2.DisplayMember = "Value"
            CboSearchField2.ValueMember = "Key"
            CboSearchField2.DataSource = New BindingSource(SearchFields2, Nothing)

            ' Setting SelectedIndex raises SelectedIndexChanged, which runs UpdateDateSearchUI.
            ' The date pickers and text boxes therefore match the first field before List queries
            ' the data.
            If CboSearchField1.Items.Count > 0 Then
                CboSearchField1.SelectedIndex = 0
            End If
            If CboSearchField2.Items.Count > 0 Then
                CboSearchField2.SelectedIndex = 0
            End If

            List()

        Finally
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ' Print Report

    Private Sub BtnPrintReport_Click(sender As Object, e As EventArgs) Handles BtnPrintReport.Click
        ' Prints nothing when the grid is empty. A primary search field is required. The data is
        ' reloaded through the ForPrint loaders rather than taken from the grid. All-rents and
        ' active-rents share the RptRents layout, and late books use RptDiley. Any other checked
        ' report falls through without printing.
        Try
            If DgReports.Rows.Count = 0 Then Exit Sub

            Application.UseWaitCursor = True
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' רכיבי הבחירה
            Dim SearchField As String = If(CboSearchField1.SelectedValue IsNot Nothing, CboSearchField1.SelectedValue.ToString(), "")
            Dim SearchField2 As String = If(CboSearchField2.SelectedValue IsNot Nothing, CboSearchField2.SelectedValue.ToString(), "")
            If SearchField = "" Then
                UiHelpers.MSG("בחר שדה חיפוש ראשי", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If RbAllRents.Checked Then
                Dim dt = AppServices.ReportData.LoadAllRentsForPrint(SearchField, TxtSearchValue1.Text.Trim(), SearchField2, TxtSearchValue2.Text.Trim(), DtFrom.Value.Date, DtTo.Value.Date)

                ReportFromTable(dt, "RptRents")
                ' FrmPrint is the form's default instance, and ReportFromTable has already handed
                ' it the report by this point.
                FrmPrint.Show()
                Exit Sub
            End If

            If RbActiveRents.Checked Then
                Dim dt = AppServices.ReportData.LoadActiveRentsForPrint(SearchField, TxtSearchValue1.Text.Trim(), SearchField2, TxtSearchValue2.Text.Trim(), DtFrom.Value.Date, DtTo.Value.Date)

                ReportFromTable(dt, "RptRents")
                FrmPrint.Show()
                Exit Sub
            End If

            If RbLateBooks.Checked Then
                Dim dt = AppServices.ReportData.LoadLateBooksForPrint(SearchField, TxtSearchValue1.Text.Trim(), SearchField2, TxtSearchValue2.Text.Trim(), DtFrom.Value.Date, DtTo.Value.Date)

                ReportFromTable(dt, "RptDiley")
                FrmPrint.Show()
                Exit Sub
            End If

        Catch ex As Exception
            UiHelpers.MSG("שגיאה בעת הפקת הדוח: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads "&lt;reportName&gt;.rpt" from the application directory, binds the table and sets the
    ''' MYPINI and MYLOGO parameters, then gives the document to FrmPrint. isReady becomes True only
    ''' after SetReport returns. A failure before that point closes and disposes the document here,
    ''' then rethrows it to the caller's message box.
    ''' </summary>
    Private Sub ReportFromTable(table As DataTable, reportName As String)
        Dim rpt As ReportDocument = Nothing
        Dim isReady = False
        Try
            rpt = New ReportDocument()
            rpt.Load(Path.Combine(AppConfiguration.ApplicationDirectory, reportName & ".rpt"))

            rpt.SetDataSource(table)

            rpt.SetParameterValue("MYPINI", ProductInformation.ReportFooter)
            rpt.SetParameterValue("MYLOGO", AppConfiguration.LogoFilePath)

            FrmPrint.SetReport(rpt)
            isReady = True
        Catch ex As Exception
            If rpt IsNot Nothing AndAlso Not isReady Then
                rpt.Close()
                rpt.Dispose()
            End If
            Throw
        End Try
    End Sub

    Private Sub ToolStripCsv_Click(sender As Object, e As EventArgs) Handles ToolStripCSV.Click
        Try
            Dim reportName As String = ""

            ' The export name is the text of the checked radio button. Case Else covers the state
            ' where no report is chosen.
            Select Case True
                Case RbAllRents.Checked : reportName = RbAllRents.Text
                Case RbActiveRents.Checked : reportName = RbActiveRents.Text
                Case RbDelayHistory.Checked : reportName = RbDelayHistory.Text
                Case RbLateBooks.Checked : reportName = RbLateBooks.Text
                Case RbRentRanking.Checked : reportName = RbRentRanking.Text
                Case Else
                    UiHelpers.MSG("נא לבחור דוח לייצוא.", MsgBoxStyle.Critical)
                    Exit Sub

            End Select

            If DgReports.Rows.Count = 0 Then
                UiHelpers.MSG("אין נתונים לייצוא.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            AppServices.CsvExporter.Export(DgReports, reportName)

        Catch ex As Exception
            UiHelpers.MSG("שגיאה: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ' ContextMenuStrip Items hide if the DataGrid is empty
    '------------------------------------------------------
    Private Sub MenuReports_Opening(sender As Object, e As CancelEventArgs) Handles MenuReports.Opening
        Try

            ' An empty grid hides the context menu, and any exception raised here is swallowed.
            If DgReports.Rows.Count = 0 Then
                MenuReports.Visible = False
            Else
                MenuReports.Visible = True
            End If

        Catch ex As Exception

        End Try
    End Sub

    ' --- Display ContextMenuStrip when in Right-click on cell---
    Private Sub DgReports_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DgReports.CellMouseUp
        ' On a right-click over a data row, the method selects the row, stores its index in
        ' RowIndex and makes the row's first cell current. This keeps CurrentRow, which the edit
        ' actions use, in step with RowIndex. The letter item is enabled only for late books.
        ' Student editing is disabled for the ranking report. Any mouse button on a data row
        ' refreshes the QR code.
        Try
            If DgReports.Rows.Count = 0 Then Exit Sub

            If e.RowIndex < 0 Then Exit Sub

            If e.Button = MouseButtons.Right Then

                DgReports.Rows(e.RowIndex).Selected = True

                RowIndex = e.RowIndex
                DgReports.CurrentCell = DgReports.Rows(e.RowIndex).Cells(0)
                MenuReports.Show(DgReports, e.Location)
                MenuReports.Show(Cursor.Position)

                'Enable only if  "Late Books" report is selected
                '-----------------------------------------------
                If RbLateBooks.Checked Then
                    ToolStripLetter.Enabled = True
                Else
                    ToolStripLetter.Enabled = False
                End If

                If RbRentRanking.Checked Then
                    ToolStripEditStudent.Enabled = False
                Else
                    ToolStripEditStudent.Enabled = True
                End If
            End If

            UpdateWhatsAppQrForRow(e.RowIndex)
        Catch ex As Exception
            ' Not Handled
        End Try
    End Sub

    Private Sub DgReports_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DgReports.CellFormatting
        ' Only cells of the ימים_נשארו column are styled. Header cells with negative indexes and
        ' every other column keep their default look.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not DgReports.Columns.Contains("ימים_נשארו") OrElse DgReports.Columns(e.ColumnIndex).Name <> "ימים_נשארו" Then
            Exit Sub
        End If

        Dim daysLeft As Integer
        ' A negative day count marks an overdue book in red. A non-numeric or empty value stays
        ' black.
        If Integer.TryParse(Convert.ToString(e.Value), daysLeft) AndAlso daysLeft < 0 Then
            e.CellStyle.ForeColor = Color.Red
        Else
            e.CellStyle.ForeColor = Color.Black
        End If

        ' White text is kept on the selection highlight whichever fore colour was chosen above.
        e.CellStyle.SelectionForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Double-clicking a title cell opens the book editor, and double-clicking a student-name cell
    ''' opens the student editor. The current cell is set first because both editors read
    ''' CurrentRow.
    ''' </summary>
    Private Sub DgReports_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgReports.CellDoubleClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If e.RowIndex >= DgReports.Rows.Count Then Exit Sub

        DgReports.Rows(e.RowIndex).Selected = True
        DgReports.CurrentCell = DgReports.Rows(e.RowIndex).Cells(e.ColumnIndex)
        RowIndex = e.RowIndex

        Select Case DgReports.Columns(e.ColumnIndex).Name
            Case "כותר"
                OpenSelectedBookForEdit()
            Case "שם_התלמיד"
                OpenSelectedStudentForEdit()
        End Select
    End Sub

    Private Sub DgReports_SelectionChanged(sender As Object, e As EventArgs) Handles DgReports.SelectionChanged
        RefreshWhatsAppQrForCurrentRow()
    End Sub

    ''' <summary>
    ''' With no current row, for example right after rebinding to an empty table, the QR code and
    ''' the number label are cleared.
    ''' </summary>
    Private Sub RefreshWhatsAppQrForCurrentRow()
        If DgReports.CurrentRow Is Nothing Then
            ClearWhatsAppQrState()
            Exit Sub
        End If

        UpdateWhatsAppQrForRow(DgReports.CurrentRow.Index)
    End Sub

    ''' <summary>
    ''' Shows a QR code only in the late-books report, for a valid row whose נייד cell is not blank;
    ''' every other case clears it. The number is normalised by StuPhone and wrapped in a wa.me URL.
    ''' The code uses error-correction level Q and forced UTF-8, with 20 pixels per module and a
    ''' quiet zone.
    ''' </summary>
    Private Sub UpdateWhatsAppQrForRow(rowIndex As Integer)
        If Not RbLateBooks.Checked Then
            ClearWhatsAppQrState()
            Exit Sub
        End If

        If rowIndex < 0 OrElse rowIndex >= DgReports.Rows.Count Then
            ClearWhatsAppQrState()
            Exit Sub
        End If

        If Not DgReports.Columns.Contains("נייד") Then
            ClearWhatsAppQrState()
            Exit Sub
        End If

        If DgReports.Rows(rowIndex).Cells("נייד").Value Is Nothing OrElse
           IsDBNull(DgReports.Rows(rowIndex).Cells("נייד").Value) OrElse
           DgReports.Rows(rowIndex).Cells("נייד").Value.ToString().Trim() = "" Then
            ClearWhatsAppQrState()
            Exit Sub
        End If

        Pic1.Visible = True  ' הצגת התמונה הקטנה
        Dim stuPhoneFormated As String = StuPhone(DgReports.Rows(rowIndex).Cells("נייד").Value.ToString())
        Dim whatsappUrl As String = "https://wa.me/" & stuPhoneFormated

        ' If the label already holds this number and an image exists, nothing is regenerated.
        ' Moving between two rows with the same mobile number reuses the bitmap.
        If LblTo.Text = stuPhoneFormated AndAlso PicWhatsup.Image IsNot Nothing Then
            Exit Sub
        End If

        LblTo.Text = stuPhoneFormated
        Dim qrGen As QRCodeGenerator = Nothing
        Dim qrCodeData As QRCodeData = Nothing
        Dim qrCode As QRCode = Nothing

        Dim bitMapNewPicture As Bitmap
        Try
            qrGen = New QRCodeGenerator()
            qrCodeData = qrGen.CreateQrCode(whatsappUrl, QRCodeGenerator.ECCLevel.Q, True)
            qrCode = New QRCode(qrCodeData)
            bitMapNewPicture = qrCode.GetGraphic(20, Color.Black, Color.White, True)
            ' The old bitmap is disposed only after the new one has been built, so a failed
            ' generation leaves the previous image in place.
            ClearWhatsAppQrImage()
            PicWhatsup.Image = bitMapNewPicture
        Finally
            ' QRCoder's objects are disposed whether or not generation succeeded. DisposeIfNeeded
            ' accepts Nothing, so an object that was never created is simply skipped.
            DisposeIfNeeded(qrCode)
            DisposeIfNeeded(qrCodeData)
            DisposeIfNeeded(qrGen)
        End Try

    End Sub

    Private Sub ClearWhatsAppQrState()
        LblTo.Text = ""
        Pic1.Visible = False
        ClearWhatsAppQrImage()
    End Sub

    ''' <summary>
    ''' The image reference is cleared before the bitmap is disposed, so the PictureBox never paints
    ''' a disposed image.
    ''' </summary>
    Private Sub ClearWhatsAppQrImage()
        If PicWhatsup.Image Is Nothing Then Exit Sub

        Dim oldImage = PicWhatsup.Image
        PicWhatsup.Image = Nothing   ' מנקה את ההפניה ל-PictureBox
        oldImage.Dispose()           ' משחרר את האובייקט עצמו מהזיכרון

    End Sub

    Private Sub PicWhatsup_Click(sender As Object, e As EventArgs) Handles PicWhatsup.Click
        ' Keeps only the digits from LblTo. The leading plus of "+972..." is dropped, as the
        ' WhatsApp Web phone parameter expects digits alone.
        Dim phoneNumber As String = New String(LblTo.Text.Where(Function(character As Char) Char.IsDigit(character)).ToArray())

        If String.IsNullOrWhiteSpace(phoneNumber) Then Exit Sub

        Try

            Dim webUrl As String = "https://web.whatsapp.com/send?phone=" & phoneNumber
            ' UseShellExecute hands the URL to the system's default browser rather than trying to
            ' run it as a program.
            Process.Start(New ProcessStartInfo(webUrl) With {.UseShellExecute = True})

        Catch ex As Exception
            UiHelpers.MSG("לא ניתן לפתוח את WhatsApp Web: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the last QR bitmap when the form closes.
    ''' </summary>
    Private Sub FrmReports_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ClearWhatsAppQrImage()
    End Sub

    ''' <summary>
    ''' Disposes the object only if it implements IDisposable, so Nothing and other objects are
    ''' ignored.
    ''' </summary>
    Private Sub DisposeIfNeeded(value As Object)
        Dim disposableValue = TryCast(value, IDisposable)
        If disposableValue IsNot Nothing Then
            disposableValue.Dispose()
        End If
    End Sub

    ' send letter
    '------------
    Private Sub ToolStripLetter_Click(sender As Object, e As EventArgs) Handles ToolStripLetter.Click
        Try

            ' The first two cells of the RowIndex row are passed as the student's id and name. The
            ' dialog is modal and is disposed by Using, and any error is swallowed.
            If DgReports.Rows.Count = 0 Then Exit Sub

            If RbLateBooks.Checked Then ' "Late Books"

                Using LetterForm As New FrmLetter With {
                    .Cus_Id = Me.DgReports.Rows(RowIndex).Cells(0).Value,
                    .StuName = Me.DgReports.Rows(RowIndex).Cells(1).Value}
                    LetterForm.ShowDialog()

                End Using

            End If

        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ' copy studdents name to the ClipBoard
    '-------------------------------------
    Private Sub ToolStripStuddentName_Click(sender As Object, e As EventArgs) Handles ToolStripStuddentName.Click
        ' Copies the name from the row stored in RowIndex. If the current report has no שם_התלמיד
        ' column, the lookup throws and nothing is copied.
        Try
            Dim stuName As String = Me.DgReports.Rows(RowIndex).Cells("שם_התלמיד").Value.ToString
            Clipboard.Clear()
            Clipboard.SetText(stuName)

        Catch ex As Exception
            ' Do nothing
        End Try
    End Sub

    ' copy Book name to the ClipBoard
    '-------------------------------------
    Private Sub ToolStripBookName_Click(sender As Object, e As EventArgs) Handles ToolStripBookName.Click
        Try
            Dim BookName As String = Me.DgReports.Rows(RowIndex).Cells("כותר").Value.ToString
            Clipboard.Clear()
            Clipboard.SetText(BookName)

        Catch ex As Exception
            ' Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes dashes, drops one leading zero and adds +972 unless that prefix is already present.
    ''' Example: "050-1112222" becomes "0501112222", then "501112222", then "+972501112222". A
    ''' number that already starts with "+972" only loses its dashes.
    ''' </summary>
    Private Function StuPhone(ByVal phoneNumber As String) As String
        phoneNumber = phoneNumber.Replace("-", "")
        If phoneNumber.StartsWith("0") Then
            phoneNumber = phoneNumber.Substring(1)
        End If

        If Not phoneNumber.StartsWith("+972") Then
            phoneNumber = "+972" & phoneNumber
        End If

        Return phoneNumber

    End Function

    'Edit selected Student on the row 
    '-------------------------------------
    Private Sub ToolStripEditStudent_Click(sender As Object, e As EventArgs) Handles ToolStripEditStudent.Click
        OpenSelectedStudentForEdit()
    End Sub

    ''' <summary>
    ''' Refuses users without CanEditStudents and reports that with a message. It needs a current
    ''' row and a קוד_תלמיד column, which the ranking report lacks, so it exits there. The wait
    ''' cursor stays on until EditDialog_Shown clears it when the modal editor appears. Finally
    ''' resets it again after the dialog closes. Any exception, including a failed Convert.ToInt32
    ''' on the id, is swallowed.
    ''' </summary>
    Private Sub OpenSelectedStudentForEdit()
        Try
            If DgReports.Rows.Count = 0 Then Exit Sub
            If Not AppServices.CurrentUser.CanEditStudents Then
                UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If DgReports.CurrentRow Is Nothing Then Exit Sub

            Application.UseWaitCursor = True
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            Dim studentId As Integer
            If DgReports.Columns.Contains("קוד_תלמיד") Then
                studentId = Convert.ToInt32(DgReports.CurrentRow.Cells("קוד_תלמיד").Value)
            Else
                Exit Sub
            End If

            Using editFrm As New FrmAddEditStudents
                editFrm.StudentId = studentId
                ' The editor receives the student id and an Edit_Student value of 1 before
                ' ShowDialog, so both are in place when the dialog loads.
                editFrm.Edit_Student = 1
                AddHandler editFrm.Shown, AddressOf EditDialog_Shown
                editFrm.ShowDialog()
            End Using

        Catch ex As Exception
            ' Do nothing
        Finally
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ' -----------------------------

    'Edit selected Book on the row 
    '-------------------------------------
    Private Sub ToolStripEditBook_Click(sender As Object, e As EventArgs) Handles ToolStripEditBook.Click
        OpenSelectedBookForEdit()
    End Sub

    ''' <summary>
    ''' Same flow as OpenSelectedStudentForEdit, but it requires CanEditBooks and passes the
    ''' קוד_כותר cell to FrmAddEditBooks as a string.
    ''' </summary>
    Private Sub OpenSelectedBookForEdit()
        Try
            If DgReports.Rows.Count = 0 Then Exit Sub
            If Not AppServices.CurrentUser.CanEditBooks Then
                UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If DgReports.CurrentRow Is Nothing Then Exit Sub

            Application.UseWaitCursor = True
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            Dim selectedBook As String
            If DgReports.Columns.Contains("קוד_כותר") Then
                selectedBook = Convert.ToString(DgReports.CurrentRow.Cells("קוד_כותר").Value)
            Else
                Exit Sub
            End If

            Using editFrm As New FrmAddEditBooks
                editFrm.BookId = selectedBook
                ' The book id and an EDIT_BOOK value of 1 are set before ShowDialog, so both are
                ' in place when the dialog loads.
                editFrm.EDIT_BOOK = 1
                AddHandler editFrm.Shown, AddressOf EditDialog_Shown
                editFrm.ShowDialog()
            End Using

        Catch ex As Exception
            ' Do nothing
        Finally
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Attached to each editor's Shown event, this resets the wait cursor as soon as the modal
    ''' dialog appears, instead of leaving it on until the dialog closes.
    ''' </summary>
    Private Sub EditDialog_Shown(sender As Object, e As EventArgs)
        ' מבטל את WaitCursor אחרי שהדיאלוג הופיע על המסך
        Application.UseWaitCursor = False
        UseWaitCursor = False
        Cursor = Cursors.Default
        Cursor.Current = Cursors.Default
    End Sub
    ' -----------------------------

End Class
