' Drives a student list window. The search field, match mode and text feed LoadStudentList, which
' fetches a DataTable from AppServices.StudentData and binds it to DTGrid. RowMatchesCurrentSearch
' applies the same three inputs to one row at a time, so single and bulk edits can be patched into
' the grid without a reload. Add, edit, delete, rent, label printing and Crystal Reports output
' all take student ids from the grid; the single-student context items use RowIndex, which a
' right-click records. A private popup shows a running count during left-button drag selection,
' and the chosen search field is saved on closing and restored on load.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class FrmStudent1
    ''' <summary>
    ''' Grid row last right-clicked while exactly one row was selected. The rent, not-returned,
    ''' history and change-id actions read the student id from column 0 of this row. After a
    ''' right-click on a multi-row selection it keeps its earlier value, which is 0 if it was never
    ''' set.
    ''' </summary>
    Private RowIndex As Integer
    ''' <summary>
    ''' Borderless window that holds a single auto-sized label and takes no focus when shown. The
    ''' form creates one instance, moves and shows it during drag selection, and closes and disposes
    ''' it in FormClosed.
    ''' </summary>
    Private Class SelectionCountPopup
        Inherits Form

        Private ReadOnly textLabel As Label

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
            BackColor = SystemColors.Info
            Padding = New Padding(1)
            ' Painting everything in WM_PAINT with double buffering reduces flicker while the
            ' window is moved again and again during a drag.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)

            textLabel = New Label() With {
                .AutoSize = True,
                .BackColor = SystemColors.Info,
                .BorderStyle = BorderStyle.FixedSingle,
                .Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CType(177, Byte)),
                .ForeColor = Color.Black,
                .Padding = New Padding(8, 4, 8, 4),
                .RightToLeft = RightToLeft.Yes,
                .TextAlign = ContentAlignment.MiddleCenter
            }
            Controls.Add(textLabel)
            ' Setting an initial text gives the window a real size before its first show, because
            ' SetText is what sizes it.
            SetText("נבחרו 0 תלמידים")
        End Sub

        ''' <summary>
        ''' Returning True lets Show display the popup without activating it, so the grid keeps
        ''' receiving the mouse input of the drag in progress.
        ''' </summary>
        Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Sub SetText(value As String)
            ' When the text is unchanged, the method returns here and skips the relayout and
            ' resize below.
            If textLabel.Text = value Then
                Return
            End If

            textLabel.Text = value
            ' The label is pinned at the origin and sized to its preferred size. The client area
            ' is then set to exactly that size, so the window grows or shrinks to fit each new
            ' text.
            textLabel.Location = Point.Empty
            textLabel.Size = textLabel.PreferredSize
            ClientSize = textLabel.Size
        End Sub
    End Class

    ''' <summary>
    ''' Hover help window. It is created lazily, reused across hovers and recreated only after it
    ''' has been disposed; FormClosed disposes it and resets this field to Nothing.
    ''' </summary>
    Private helpForm As FrmHelpStu = Nothing
    Private ReadOnly selectionCountPopupWindow As New SelectionCountPopup()
    ''' <summary>
    ''' Set by a left mouse-down on a data row. Cleared on left release, when the pointer leaves the
    ''' grid, on a move without the left button, or when a double-click opens the editor. Every
    ''' popup update checks it first.
    ''' </summary>
    Private isSelectingRowsWithMouse As Boolean = False
    ''' <summary>
    ''' Last text and position applied to the popup. ShowSelectionCountPopup compares against them
    ''' to skip redundant updates, and HideSelectionCountPopup resets both so the next show applies
    ''' fresh values.
    ''' </summary>
    Private lastSelectionCountPopupText As String = String.Empty
    Private lastSelectionCountPopupLocation As Point = Point.Empty

    Private Sub FrmStudents_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            UiHelpers.EnableDoubleBuffering(Me.DTGrid)
            ' Under Mono the tool strip lays the search field out at width 0 (see FrmBooks1).
            TxtSearch.TextBox.MinimumSize = New Size(130, 0)
            ConfigureSelectionCountPopup()
            Cursor = Cursors.WaitCursor
            ' Field holds the database column name, which goes to the search layer and through
            ' GetGridColumnName; Display is the caption shown in the combo. A new searchable field
            ' needs a row here and a matching case in GetGridColumnName, or local edits will never
            ' be filtered by it.
            Dim searchFields As New DataTable()
            searchFields.Columns.Add("Field", GetType(String))
            searchFields.Columns.Add("Display", GetType(String))
            searchFields.Rows.Add("customer_id", "קוד תלמיד")
            searchFields.Rows.Add("sname", "שם משפחה")
            searchFields.Rows.Add("fname", "שם פרטי")
            searchFields.Rows.Add("id", "ת.ז.")
            searchFields.Rows.Add("Class", "כיתה")
            searchFields.Rows.Add("town", "ישוב")
            searchFields.Rows.Add("email", "מייל")
            searchFields.Rows.Add("phone", "טלפון")
            searchFields.Rows.Add("mobile", "נייד")
            searchFields.Rows.Add("number_of_movies", "הגבלה")
            searchFields.Rows.Add("nizol", "ניצול")
            searchFields.Rows.Add("pay", "תשלום")
            searchFields.Rows.Add("end_date", "תאריך סיום")
            searchFields.Rows.Add("date_in", "תאריך הצטרפות")
            searchFields.Rows.Add("memo", "הערות")

            With Cbo.ComboBox
                .DataSource = searchFields
                .DisplayMember = "Display"
                ' With ValueMember set, SelectedValue yields the Field string, which both
                ' LoadStudentList and RowMatchesCurrentSearch read.
                .ValueMember = "Field"
                .SelectedIndex = 0
            End With

            ' These item texts go verbatim to SearchStudents and are compared literally in
            ' RowMatchesCurrentSearch. Renaming one therefore changes both the server-side and the
            ' local matching.
            CboSearchType.Items.Clear()
            CboSearchType.Items.Add("חיפוש מורחב")
            CboSearchType.Items.Add("חיפוש מהתחלה")
            CboSearchType.Items.Add("חיפוש שווה")
            CboSearchType.SelectedIndex = 0

            ' The first load runs with index 0 selected; the index restored below only affects the
            ' next search.
            LoadStudentList()
            TxtSearch.TextBox.Select()

            ' The saved index is applied only when it parses and lies within the current item
            ' count. A missing key (default -1) or a stale value from a longer list leaves the
            ' first field selected.
            Dim lastIndex As Integer = -1
            Dim lastIndexText As String = AppServices.SettingsIni.Read("Settings", "StuCboIndex", "-1")
            If Integer.TryParse(lastIndexText, lastIndex) Then
                If lastIndex >= 0 AndAlso lastIndex < Cbo.Items.Count Then
                    Cbo.SelectedIndex = lastIndex
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("שגיאה בטעינת הטופס: " & ex.Message,
                            String.Empty,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Validates the search inputs, fetches the matching students and rebinds the grid, which
    ''' discards any rows patched in locally. The apply and remove methods fall back to this
    ''' whenever the grid is not bound to a DataTable.
    ''' </summary>
    Public Sub LoadStudentList()
        Try
            If Cbo.ComboBox.SelectedValue Is Nothing Then
                MessageBox.Show("יש לבחור עמודת חיפוש.",
                                String.Empty,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation,
                                MessageBoxDefaultButton.Button1,
                                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Return
            End If

            Dim searchFieldDatabase As String = Cbo.ComboBox.SelectedValue.ToString()
            Dim searchValue As String = TxtSearch.Text.Trim()
            Dim searchTypeText As String = String.Empty
            If CboSearchType.SelectedItem IsNot Nothing Then
                searchTypeText = CboSearchType.SelectedItem.ToString()
            End If
            ' Numeric columns reject text containing any non-digit before a query is made. With
            ' field customer_id, '12a' fails on 'a' and '-5' fails on '-', and each shows the
            ' warning. Empty text skips the check and searches with no value.
            Dim numericSearchFields() As String = {"customer_id", "number_of_movies", "nizol"}
            Dim numericFieldRequiresNumericValue As Boolean =
                Not String.IsNullOrEmpty(searchValue) AndAlso
                numericSearchFields.Contains(searchFieldDatabase.ToLower()) AndAlso
                Not searchValue.All(Function(character) Char.IsDigit(character))

            If numericFieldRequiresNumericValue Then
                MessageBox.Show(String.Format("השדה '{0}' דורש ערך מספרי חוקי.", Cbo.ComboBox.Text),
                                String.Empty,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation,
                                MessageBoxDefaultButton.Button1,
                                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Return
            End If

            ' Rebinding to the new table discards the previous rows, selection and scroll
            ' position.
            Dim dt As DataTable = AppServices.StudentData.SearchStudents(searchFieldDatabase, searchValue, searchTypeText)
            Me.DTGrid.DataSource = dt
            ' Widths are set by column name after every bind. If the returned table lacks one of
            ' these columns, the lookup fails and the general Catch below reports it.
            Me.DTGrid.Columns("מייל").Width = 150
            Me.DTGrid.Columns("הערות").Width = 200
            Me.DTGrid.Columns("הגבלה").Width = 70
            Me.DTGrid.Columns("ניצול").Width = 70
            Me.DTGrid.Columns("טלפון").Width = 120
            Me.DTGrid.Columns("נייד").Width = 120
            Me.DTGrid.Columns("תשלום").Width = 70
            UpdateStudentCount(dt)

        Catch ex As ArgumentException
            MessageBox.Show(ex.Message,
                            String.Empty,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Catch ex As Exception
            MessageBox.Show("אירעה שגיאה בטעינת הנתונים: " & ex.Message,
                            String.Empty,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the popup instance created with the form, so it starts hidden before any drag.
    ''' </summary>
    Private Sub ConfigureSelectionCountPopup()
        selectionCountPopupWindow.Hide()
    End Sub

    ''' <summary>
    ''' Patches one student's saved details into the bound table without a requery. It updates the
    ''' row with that id or builds a new one, then keeps, adds or drops it depending on the current
    ''' search, and selects it. A Nothing student is ignored; an unbound grid triggers a full
    ''' reload.
    ''' </summary>
    Public Sub ApplyStudentToGrid(student As StudentDetails)
        If student Is Nothing Then Return
        Dim table As DataTable = TryCast(DTGrid.DataSource, DataTable)
        If table Is Nothing Then
            LoadStudentList()
            Return
        End If

        Dim row As DataRow = FindStudentRow(table, student.StudentId)
        Dim isNewRow As Boolean = row Is Nothing

        If isNewRow Then
            row = table.NewRow()
        End If

        ' Values are written before the search check so that RowMatchesCurrentSearch tests the new
        ' data. A new row is still detached from the table at this point.
        SetStudentRowValues(row, student)

        ' A row that no longer matches is removed if it was in the table. A new row that does not
        ' match is simply never added, so the grid keeps showing only search results.
        If Not RowMatchesCurrentSearch(row) Then
            If Not isNewRow Then
                table.Rows.Remove(row)
            End If
            UpdateStudentCount(table)
            Return
        End If

        If isNewRow Then
            table.Rows.Add(row)
        End If

        ' AcceptChanges marks the row Unchanged, so the edit is not left pending in the table as a
        ' modification or an addition.
        row.AcceptChanges()
        UpdateStudentCount(table)
        SelectStudentRows({student.StudentId})
    End Sub

    ''' <summary>
    ''' Applies one set of bulk changes to several displayed rows. Duplicate ids are collapsed and
    ''' ids with no row are skipped. Each changed row is kept or removed by the same search test,
    ''' and no rows are ever added here.
    ''' </summary>
    Public Sub ApplyBulkStudentChangesToGrid(studentIds As IEnumerable(Of Integer), changes As StudentBulkUpdate)
        If studentIds Is Nothing OrElse changes Is Nothing Then Return

        Dim table As DataTable = TryCast(DTGrid.DataSource, DataTable)
        If table Is Nothing Then
            LoadStudentList()
            Return
        End If

        Dim updatedStudentIds As List(Of Integer) = studentIds.Distinct().ToList()
        For Each studentId As Integer In updatedStudentIds
            Dim row As DataRow = FindStudentRow(table, studentId)
            If row Is Nothing Then Continue For

            ' Each text change is optional: Nothing leaves the column untouched, unlike
            ' SetStudentValue, where Nothing writes DBNull. The end date is optional through
            ' HasValue instead.
            SetOptionalStudentValue(row, "ישוב", changes.Town)
            SetOptionalStudentValue(row, "הגבלה", changes.NumberOfMovies)
            SetOptionalStudentValue(row, "כיתה", changes.ClassName)
            SetOptionalStudentValue(row, "תשלום", changes.Payment)
            SetOptionalStudentValue(row, "הערות", changes.Memo)
            If changes.EndDate.HasValue Then
                SetStudentValue(row, "תאריך_סיום", changes.EndDate.Value)
            End If

            If Not RowMatchesCurrentSearch(row) Then
                table.Rows.Remove(row)
                Continue For
            End If

            row.AcceptChanges()
        Next

        UpdateStudentCount(table)
        ' Ids whose rows were removed above find no row in SelectStudentRows, so only the
        ' surviving rows end up selected.
        SelectStudentRows(updatedStudentIds)
    End Sub

    ''' <summary>
    ''' Linear scan that parses each row's student-id column as an integer and compares it with the
    ''' wanted id. Returns Nothing when no row matches.
    ''' </summary>
    Private Function FindStudentRow(table As DataTable, studentId As Integer) As DataRow
        For Each row As DataRow In table.Rows
            ' Deleted rows are skipped because reading their current values throws.
            If row.RowState = DataRowState.Deleted Then Continue For

            Dim rowStudentId As Integer
            ' A DBNull or non-numeric cell converts to text that fails TryParse, so that row
            ' counts as not matching instead of raising.
            If Integer.TryParse(Convert.ToString(row("קוד_תלמיד")), rowStudentId) AndAlso rowStudentId = studentId Then
                Return row
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Copies every StudentDetails field into its grid column; SetStudentValue skips any column the
    ''' current table lacks.
    ''' </summary>
    Private Sub SetStudentRowValues(row As DataRow, student As StudentDetails)
        SetStudentValue(row, "קוד_תלמיד", student.StudentId)
        SetStudentValue(row, "שם_משפחה", student.LastName)
        SetStudentValue(row, "שם_פרטי", student.FirstName)
        SetStudentValue(row, "ת_ז", student.IdentityNumber)
        SetStudentValue(row, "כיתה", student.ClassName)
        SetStudentValue(row, "ישוב", student.Town)
        SetStudentValue(row, "מייל", student.Email)
        SetStudentValue(row, "טלפון", student.Phone)
        SetStudentValue(row, "נייד", student.Mobile)
        SetStudentValue(row, "הגבלה", student.NumberOfMovies)
        SetStudentValue(row, "ניצול", student.Utilized)
        SetStudentValue(row, "תאריך_סיום", student.EndDate)
        SetStudentValue(row, "תאריך_הצטרפות", student.DateIn)
        SetStudentValue(row, "תשלום", student.Payment)
        SetStudentValue(row, "הערות", student.Memo)
    End Sub

    ''' <summary>
    ''' Used for bulk edits, where Nothing means the field was not changed.
    ''' </summary>
    Private Sub SetOptionalStudentValue(row As DataRow, columnName As String, value As String)
        If value Is Nothing Then Return
        SetStudentValue(row, columnName, value)
    End Sub

    ''' <summary>
    ''' Converts a value to the column's DataType before assigning it. Missing columns are ignored
    ''' and Nothing becomes DBNull. Strings and dates use Convert directly; other types go through
    ''' Convert.ChangeType with the current culture. For example, '5' into an Int32 column stores 5,
    ''' while text that cannot convert throws to the caller.
    ''' </summary>
    Private Sub SetStudentValue(row As DataRow, columnName As String, value As Object)
        If Not row.Table.Columns.Contains(columnName) Then Return

        If value Is Nothing Then
            row(columnName) = DBNull.Value
            Return
        End If

        Dim columnType As Type = row.Table.Columns(columnName).DataType
        If columnType Is GetType(String) Then
            row(columnName) = Convert.ToString(value)
        ElseIf columnType Is GetType(DateTime) Then
            row(columnName) = Convert.ToDateTime(value)
        Else
            row(columnName) = Convert.ChangeType(value, columnType, System.Globalization.CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the search for one row locally, so edited rows can be kept or dropped without a
    ''' requery. Empty search text, no selected field, an unmapped field or a column missing from
    ''' the table all count as a match.
    ''' </summary>
    Private Function RowMatchesCurrentSearch(row As DataRow) As Boolean
        Dim searchValue As String = TxtSearch.Text.Trim()
        If searchValue = String.Empty Then Return True
        If Cbo.ComboBox.SelectedValue Is Nothing Then Return True

        Dim columnName As String = GetGridColumnName(Cbo.ComboBox.SelectedValue.ToString())
        If columnName = String.Empty OrElse Not row.Table.Columns.Contains(columnName) Then
            Return True
        End If

        Dim cellValue As Object = row(columnName)
        Dim cellValueText As String
        ' DBNull becomes empty text and dates become dd/MM/yyyy, so a date search is compared
        ' against that form; everything else uses the current culture.
        If cellValue Is DBNull.Value Then
            cellValueText = String.Empty
        ElseIf TypeOf cellValue Is DateTime Then
            cellValueText = CType(cellValue, DateTime).ToString("dd/MM/yyyy")
        Else
            cellValueText = Convert.ToString(cellValue, System.Globalization.CultureInfo.CurrentCulture)
        End If

        Dim searchTypeText As String = Convert.ToString(CboSearchType.SelectedItem)
        ' The mode comes from the combo text, and every mode ignores case. The equal item needs
        ' the whole value to match and the extended item accepts the text anywhere; any other
        ' text, including the third item, means a prefix match. For cell 'abcd', search 'bc'
        ' matches only in extended mode, while 'ab' matches in extended and prefix modes.
        If searchTypeText = "חיפוש שווה" Then
            Return String.Equals(cellValueText, searchValue, StringComparison.CurrentCultureIgnoreCase)
        ElseIf searchTypeText = "חיפוש מורחב" Then
            Return cellValueText.IndexOf(searchValue, StringComparison.CurrentCultureIgnoreCase) >= 0
        Else
            Return cellValueText.StartsWith(searchValue, StringComparison.CurrentCultureIgnoreCase)
        End If
    End Function

    ''' <summary>
    ''' Maps the database field names used by the search combo to grid column names, ignoring case.
    ''' An unknown field returns an empty string, which RowMatchesCurrentSearch treats as matching
    ''' every row.
    ''' </summary>
    Private Function GetGridColumnName(databaseColumnName As String) As String
        Select Case databaseColumnName.ToLowerInvariant()
            Case "customer_id" : Return "קוד_תלמיד"
            Case "sname" : Return "שם_משפחה"
            Case "fname" : Return "שם_פרטי"
            Case "id" : Return "ת_ז"
            Case "class" : Return "כיתה"
            Case "town" : Return "ישוב"
            Case "email" : Return "מייל"
            Case "phone" : Return "טלפון"
            Case "mobile" : Return "נייד"
            Case "number_of_movies" : Return "הגבלה"
            Case "nizol" : Return "ניצול"
            Case "pay" : Return "תשלום"
            Case "end_date" : Return "תאריך_סיום"
            Case "date_in" : Return "תאריך_הצטרפות"
            Case "memo" : Return "הערות"
            Case Else : Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Writes the total and selected counts to the label. The total comes from the table's
    ''' DefaultView, which leaves out deleted rows, or from the grid rows when the source is not a
    ''' DataTable.
    ''' </summary>
    Private Sub UpdateStudentCount(Optional table As DataTable = Nothing)
        If table Is Nothing Then table = TryCast(DTGrid.DataSource, DataTable)
        Dim total As Integer = If(table Is Nothing, DTGrid.Rows.Count, table.DefaultView.Count)
        Dim selected As Integer = CountSelectedVisibleRows()
        LblCount.Text = "תלמידים: " + total.ToString + " | נבחרו: " + selected.ToString
    End Sub

    ''' <summary>
    ''' Counts rows that are both selected and visible, skipping the new-row placeholder. The count
    ''' label and the drag popup both use this number.
    ''' </summary>
    Private Function CountSelectedVisibleRows() As Integer
        Dim selectedCount As Integer = 0
        For Each gridRow As DataGridViewRow In DTGrid.Rows
            If Not gridRow.IsNewRow AndAlso gridRow.Visible AndAlso gridRow.Selected Then
                selectedCount += 1
            End If
        Next

        Return selectedCount
    End Function

    ''' <summary>
    ''' Selects the grid rows whose student id is in the given set and makes the first of them
    ''' current. When none is found, the selection is simply cleared.
    ''' </summary>
    Private Sub SelectStudentRows(studentIds As IEnumerable(Of Integer))
        Dim selectedIds As New HashSet(Of Integer)(studentIds)
        Dim rowsToSelect As New List(Of DataGridViewRow)()

        For Each gridRow As DataGridViewRow In DTGrid.Rows
            If gridRow.IsNewRow Then Continue For

            Dim studentId As Integer
            If Integer.TryParse(Convert.ToString(gridRow.Cells("קוד_תלמיד").Value), studentId) AndAlso selectedIds.Contains(studentId) Then
                rowsToSelect.Add(gridRow)
            End If
        Next

        DTGrid.ClearSelection()
        If rowsToSelect.Count = 0 Then Return

        ' The current cell is set before any row is marked, because moving it can change the
        ' selection. Marking afterwards keeps every matched row selected.
        DTGrid.CurrentCell = rowsToSelect(0).Cells("קוד_תלמיד")
        For Each gridRow As DataGridViewRow In rowsToSelect
            gridRow.Selected = True
        Next
    End Sub

    Private Sub Cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        ' Moves focus to the search box so the user can type right after picking a field; no
        ' search runs until Enter or the button.
        TxtSearch.Select()
    End Sub

    Private Sub TxtSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Chr(13) is Enter. After the search, the text is selected so the next keystrokes replace
        ' it.
        If e.KeyChar = Chr(13) Then
            LoadStudentList()
            TxtSearch.SelectAll()
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles BtnSearch.Click
        LoadStudentList()
    End Sub

    ''' <summary>
    ''' Display-only formatting: in the column at index 11, dates before today are drawn in red.
    ''' Values that are neither a DateTime nor parseable date text keep the default style.
    ''' </summary>
    Private Sub DTGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DTGrid.CellFormatting
        Try
            If e.ColumnIndex = 11 AndAlso e.Value IsNot Nothing Then
                If Not Convert.IsDBNull(e.Value) Then
                    Dim dateValue As DateTime
                    If TypeOf e.Value Is DateTime Then
                        dateValue = CType(e.Value, DateTime)
                    Else
                        If Not DateTime.TryParse(e.Value.ToString(), dateValue) Then
                            Return
                        End If
                    End If

                    ' Only the date part is compared, so a value dated today stays black whatever
                    ' its time.
                    If dateValue.Date < DateTime.Today Then
                        e.CellStyle.ForeColor = Color.Red
                    End If
                End If
            End If

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        Try
            If Not AppServices.CurrentUser.CanAddStudents Then
                UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Return
            End If

            ' The wait cursor goes on before the dialog is built, and StudentEditForm_Shown turns
            ' it off once the dialog appears. Finally turns it off again if construction throws,
            ' and after the dialog closes.
            SetStudentEditOpeningCursor(True)
            Using a As New FrmAddEditStudents()
                ' Edit_Student is 0 for adding; OpenSelectedStudentsForEdit sets 1 for a single
                ' edit and 2 for a multi-student edit.
                a.Edit_Student = 0
                AddHandler a.Shown, AddressOf StudentEditForm_Shown
                a.ShowDialog()
            End Using
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            SetStudentEditOpeningCursor(False)
        End Try
    End Sub

    Private Sub DTGrid_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DTGrid.MouseDoubleClick
        If e.Button = MouseButtons.Left Then
            ' Ends any drag tracking so the count popup does not stay over the grid while the
            ' editor is open.
            HideSelectionCountPopup()
            OpenSelectedStudentsForEdit(False)
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click
        DeleteSelectedStudents()
    End Sub

    ''' <summary>
    ''' With more than one selected row, returns each selected row's id in SelectedRows order.
    ''' Otherwise it returns only the current row's id, or an empty list when there is no current
    ''' row. Convert.ToInt32 throws on a DBNull or non-numeric id.
    ''' </summary>
    Private Function GetSelectedStudentIds() As List(Of Integer)
        Dim ids As New List(Of Integer)
        If DTGrid.SelectedRows.Count > 1 Then
            For Each selectedGridRow As DataGridViewRow In DTGrid.SelectedRows
                ids.Add(Convert.ToInt32(selectedGridRow.Cells("קוד_תלמיד").Value))
            Next
        ElseIf DTGrid.CurrentRow IsNot Nothing Then
            ids.Add(Convert.ToInt32(DTGrid.CurrentRow.Cells("קוד_תלמיד").Value))
        End If
        Return ids
    End Function

    ''' <summary>
    ''' Removes deleted students from the bound table locally, then selects a row near the old
    ''' position and scrolls back to the student who was at the top. The user keeps their place
    ''' without a reload.
    ''' </summary>
    Private Sub RemoveStudentsFromGrid(studentIds As IEnumerable(Of Integer), selectedRowIndex As Integer, firstDisplayedStudentId As Integer?)
        Dim table As DataTable = TryCast(DTGrid.DataSource, DataTable)
        If table Is Nothing Then
            LoadStudentList()
            Return
        End If

        Dim idsToRemove As New HashSet(Of Integer)(studentIds)
        ' Walks backwards so that RemoveAt does not shift the indices still to be visited.
        For index As Integer = table.Rows.Count - 1 To 0 Step -1
            Dim row As DataRow = table.Rows(index)
            Dim studentId As Integer
            If Integer.TryParse(Convert.ToString(row("קוד_תלמיד")), studentId) AndAlso idsToRemove.Contains(studentId) Then
                table.Rows.RemoveAt(index)
            End If
        Next

        UpdateStudentCount(table)

        If DTGrid.Rows.Count = 0 Then Return

        ' Clamps the old current index into the new row range. If the current row was 10 and only
        ' 8 rows remain, Math.Min(Math.Max(0, 10), 7) selects row 7.
        Dim rowIndexToSelect As Integer = Math.Min(Math.Max(0, selectedRowIndex), DTGrid.Rows.Count - 1)
        DTGrid.ClearSelection()
        DTGrid.CurrentCell = DTGrid.Rows(rowIndexToSelect).Cells("קוד_תלמיד")
        DTGrid.Rows(rowIndexToSelect).Selected = True
        ' Scrolling is restored by student id rather than by index, because removals above the top
        ' row shift the indices.
        RestoreStudentScrollPosition(firstDisplayedStudentId)
    End Sub

    ''' <summary>
    ''' Returns the student id of the top visible row. Returns Nothing when no row is displayed
    ''' (index -1) or the id cell is not an integer.
    ''' </summary>
    Private Function GetFirstDisplayedStudentId() As Integer?
        Dim firstRowIndex As Integer = DTGrid.FirstDisplayedScrollingRowIndex
        If firstRowIndex < 0 OrElse firstRowIndex >= DTGrid.Rows.Count Then Return Nothing

        Dim studentId As Integer
        If Integer.TryParse(Convert.ToString(DTGrid.Rows(firstRowIndex).Cells("קוד_תלמיד").Value), studentId) Then
            Return studentId
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' When the remembered student is gone, for example because it was itself deleted, no row
    ''' matches and the scroll stays where the grid left it.
    ''' </summary>
    Private Sub RestoreStudentScrollPosition(studentId As Integer?)
        If Not studentId.HasValue Then Return

        For Each gridRow As DataGridViewRow In DTGrid.Rows
            Dim rowStudentId As Integer
            If Integer.TryParse(Convert.ToString(gridRow.Cells("קוד_תלמיד").Value), rowStudentId) AndAlso rowStudentId = studentId.Value Then
                DTGrid.FirstDisplayedScrollingRowIndex = gridRow.Index
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The total is raised to at least 1, so with zero items the bar simply stays at 0 of 1.
    ''' </summary>
    Private Sub PrepareProgress(total As Integer)
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = Math.Max(1, total)
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Progress callback for StudentData operations that run synchronously on the UI thread.
    ''' Maximum is reset on each call because the reported total may differ from the one given to
    ''' PrepareProgress. Value is clamped because a progress bar rejects a Value above Maximum, and
    ''' DoEvents lets the bar repaint.
    ''' </summary>
    Private Sub UpdateProgress(completed As Integer, total As Integer)
        ProgressBar1.Maximum = Math.Max(1, total)
        ProgressBar1.Value = Math.Min(completed, ProgressBar1.Maximum)
        Application.DoEvents()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        OpenSelectedStudentsForEdit(True)
    End Sub

    ''' <summary>
    ''' Opens the add/edit dialog for the selection. Bulk mode is used only when allowMultiple is
    ''' True and more than one row is selected; otherwise the dialog gets the current row's id from
    ''' column 0. Double-click passes False, so it always edits the single current row.
    ''' </summary>
    Private Sub OpenSelectedStudentsForEdit(allowMultiple As Boolean)
        Try
            HideSelectionCountPopup()
            If DTGrid.Rows.Count = 0 OrElse DTGrid.CurrentRow Is Nothing OrElse DTGrid.SelectedRows.Count = 0 Then Exit Sub
            If Not AppServices.CurrentUser.CanEditStudents Then
                UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Using a As New FrmAddEditStudents()
                If allowMultiple AndAlso DTGrid.SelectedRows.Count > 1 Then
                    a.SelectedStudentIds = GetSelectedStudentIds()
                    a.Edit_Student = 2
                Else
                    a.StudentId = Convert.ToInt32(DTGrid.CurrentRow.Cells(0).Value)
                    a.Edit_Student = 1
                End If
                SetStudentEditOpeningCursor(True)
                AddHandler a.Shown, AddressOf StudentEditForm_Shown
                a.ShowDialog()
            End Using

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            SetStudentEditOpeningCursor(False)
        End Try
    End Sub

    Private Sub StudentEditForm_Shown(sender As Object, e As EventArgs)
        SetStudentEditOpeningCursor(False)
    End Sub

    ''' <summary>
    ''' Sets the application-wide, form-level and current cursor together, so the wait cursor shows
    ''' over any control under the pointer. DoEvents runs only when turning it on, so it appears
    ''' before the blocking dialog construction.
    ''' </summary>
    Private Sub SetStudentEditOpeningCursor(isOpening As Boolean)
        Application.UseWaitCursor = isOpening
        UseWaitCursor = isOpening
        Cursor = If(isOpening, Cursors.WaitCursor, Cursors.Default)
        System.Windows.Forms.Cursor.Current = If(isOpening, Cursors.WaitCursor, Cursors.Default)
        If isOpening Then Application.DoEvents()
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles BtnPrint.Click
        Try
            If DTGrid.Rows.Count = 0 Then Exit Sub
            Cursor = Cursors.WaitCursor
            ' The report is requeried from the current search inputs rather than built from the
            ' grid rows, so patched rows appear as the database holds them.
            Dim SearchField As String = Cbo.ComboBox.SelectedValue.ToString
            Dim SearchValue As String = TxtSearch.Text.Trim
            Dim SearchTybe As String = CboSearchType.Text
            Dim dt As DataTable = AppServices.StudentData.GetStudentsForReport(SearchField, SearchValue, SearchTybe)
            ShowReportFromTable(dt, "RptStudents")
            ' FrmPrint is shown without blocking, after ShowReportFromTable has handed it the
            ' report.
            FrmPrint.Show()
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnPrintCard_Click(sender As Object, e As EventArgs) Handles BtnPrintCard.Click
        Try
            ' Delegates to the context menu's label-printing item, so both paths share the same
            ' checks.
            ToolStripPrintCard.PerformClick()
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnPrintRent_Click(sender As Object, e As EventArgs) Handles BtnPrintRent.Click
        Try
            If DTGrid.Rows.Count = 0 Then Exit Sub
            Cursor = Cursors.WaitCursor
            ' The student id comes from column 0 of the first entry in SelectedRows. An empty
            ' result shows a message instead of a blank viewer.
            Dim studentId As Integer = Convert.ToInt32(DTGrid.SelectedRows(0).Cells(0).Value)
            Dim rentHistoryTable As DataTable = AppServices.StudentData.GetRentHistoryForReport(studentId)
            If rentHistoryTable.Rows.Count = 0 Then
                UiHelpers.MSG("אין נתונים להציג", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ShowReportFromTable(rentHistoryTable, "RptStudentRents")
            FrmPrint.Show()

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Hides the context menu when the grid has no rows.
    ''' </summary>
    Private Sub Menu1_Opening(sender As Object, e As CancelEventArgs) Handles Menu1.Opening
        Try
            If DTGrid.Rows.Count = 0 Then
                Menu1.Visible = False
            Else
                Menu1.Visible = True
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripSelectAll_Click(sender As Object, e As EventArgs) Handles ToolStripSelectAll.Click
        DTGrid.SelectAll()
    End Sub

    Private Sub ToolStripClearSelectAll_Click(sender As Object, e As EventArgs)
        DTGrid.ClearSelection()
    End Sub

    Private Sub ToolStripEdit_Click(sender As Object, e As EventArgs) Handles ToolStripEdit.Click
        OpenSelectedStudentsForEdit(True)
    End Sub

    Private Sub ToolStripDelete_Click(sender As Object, e As EventArgs) Handles ToolStripDelete.Click
        DeleteSelectedStudents()
    End Sub

    Private Sub ToolStripRent_Click(sender As Object, e As EventArgs) Handles ToolStripRent.Click
        Try
            If Not AppServices.CurrentUser.CanRentBooks Then
                UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim a As New FrmRent()
            ' The student id comes from RowIndex, set by the last single-row right-click.
            ' MDI.CloseAllFrm runs before the rent form is passed to MDI.ChilForm and maximized.
            a.TxtStudent.Text = DTGrid.Rows.Item(RowIndex).Cells(0).Value
            a.BtnStudent.Visible = True
            MDI.CloseAllFrm()
            MDI.ChilForm(a)
            a.WindowState = FormWindowState.Maximized

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripReport_Click(sender As Object, e As EventArgs) Handles ToolStripReport.Click
        If DTGrid.Rows.Count = 0 Then Exit Sub
        btnPrintRent_Click(sender, e)
    End Sub

    Private Sub DTGrid_DoubleClick(sender As Object, e As EventArgs)

        Try
            If DTGrid.Rows.Count = 0 Then
                Menu1.Visible = False
            Else
                Menu1.Visible = True
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A right-click with exactly one selected row moves the selection and current cell to the
    ''' clicked row and records RowIndex. It then enables the single-student items and labels edit
    ''' and delete with that student id. With several rows selected, those items are disabled, the
    ''' labels show counts, and RowIndex keeps its old value.
    ''' </summary>
    Private Sub DTGrid_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DTGrid.CellMouseUp
        Try
            If e.RowIndex < 0 Then Exit Sub
            If DTGrid.Rows.Count = 0 Then Exit Sub
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                If DTGrid.SelectedRows.Count = 1 Then
                    DTGrid.Rows(e.RowIndex).Selected = True
                    RowIndex = e.RowIndex
                    DTGrid.CurrentCell = DTGrid.Rows(e.RowIndex).Cells(0)
                    ToolStripRent.Enabled = True
                    ToolStripReport.Enabled = True
                    ToolStripBooksNotReturn.Enabled = True
                    ToolStripBooksHistory.Enabled = True
                    ToolStripChangeID.Enabled = True
                    ToolStripEdit.Text = "עריכת תלמיד מס' - " & DTGrid.Rows(e.RowIndex).Cells(0).Value
                    ToolStripDelete.Text = "מחיקת תלמיד מס' - " & DTGrid.Rows(e.RowIndex).Cells(0).Value
                    ToolStripPrintCard.Text = "הדפסת מדבקת תלמיד"
                    Menu1.Show(DTGrid, e.Location)
                    Menu1.Show(System.Windows.Forms.Cursor.Position)
                Else
                    ToolStripRent.Enabled = False
                    ToolStripReport.Enabled = False
                    ToolStripBooksNotReturn.Enabled = False
                    ToolStripBooksHistory.Enabled = False
                    ToolStripChangeID.Enabled = False
                    ToolStripEdit.Text = "עריכת " & DTGrid.SelectedRows.Count & " תלמידים"
                    ToolStripDelete.Text = "מחיקת " & DTGrid.SelectedRows.Count & " תלמידים"
                    ToolStripPrintCard.Text = "הדפסת - " & DTGrid.SelectedRows.Count & " מדבקות תלמידים"
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Function FormatSelectedStudentCount(count As Integer) As String
        If count = 1 Then
            Return "נבחר תלמיד אחד"
        End If

        Return "נבחרו " & count & " תלמידים"
    End Function

    ''' <summary>
    ''' Shows or moves the count popup during a left-button drag. It stays hidden while fewer than
    ''' two rows are selected, but tracking continues, so the popup appears as soon as the drag
    ''' covers a second row.
    ''' </summary>
    Private Sub ShowSelectionCountPopup(mouseLocation As Point)
        If Not isSelectingRowsWithMouse OrElse DTGrid.Rows.Count = 0 Then Return

        Dim selectedCount As Integer = CountSelectedVisibleRows()
        If selectedCount < 2 Then
            HideSelectionCountPopup(False)
            Return
        End If

        Dim popupText As String = FormatSelectedStudentCount(selectedCount)
        If popupText <> lastSelectionCountPopupText Then
            selectionCountPopupWindow.SetText(popupText)
            lastSelectionCountPopupText = popupText
        End If

        ' The popup sits 18 pixels below and right of the mouse, clamped inside the grid's screen
        ' bounds with a 4-pixel margin on the right and bottom. With a grid spanning x 0 to 500, a
        ' popup 120 wide and the mouse at x 450, the target 468 is capped at 500 - 120 - 4 = 376.
        Dim gridBounds As Rectangle = DTGrid.RectangleToScreen(DTGrid.ClientRectangle)
        Dim desiredX As Integer = gridBounds.Left + mouseLocation.X + 18
        Dim desiredY As Integer = gridBounds.Top + mouseLocation.Y + 18
        desiredX = Math.Max(gridBounds.Left, Math.Min(desiredX, gridBounds.Right - selectionCountPopupWindow.Width - 4))
        desiredY = Math.Max(gridBounds.Top, Math.Min(desiredY, gridBounds.Bottom - selectionCountPopupWindow.Height - 4))

        Dim desiredLocation As New Point(desiredX, desiredY)
        ' The window moves only when the target is more than 3 pixels away on either axis, which
        ' ignores small mouse jitter. From (100, 200), a target of (102, 201) stays put, while
        ' (105, 200) moves.
        If Math.Abs(desiredLocation.X - lastSelectionCountPopupLocation.X) > 3 OrElse
           Math.Abs(desiredLocation.Y - lastSelectionCountPopupLocation.Y) > 3 Then
            selectionCountPopupWindow.Location = desiredLocation
            lastSelectionCountPopupLocation = desiredLocation
        End If

        If Not selectionCountPopupWindow.Visible Then
            ' Showing with Me as the owner keeps the popup above this form.
            selectionCountPopupWindow.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Hides the popup and clears the cached text and location so the next show rewrites both.
    ''' Passing False keeps drag tracking alive, as when the selection drops below two rows
    ''' mid-drag.
    ''' </summary>
    Private Sub HideSelectionCountPopup(Optional stopTracking As Boolean = True)
        If stopTracking Then
            isSelectingRowsWithMouse = False
        End If
        lastSelectionCountPopupText = String.Empty
        lastSelectionCountPopupLocation = Point.Empty
        selectionCountPopupWindow.Hide()
    End Sub

    Private Sub DTGrid_MouseDown(sender As Object, e As MouseEventArgs) Handles DTGrid.MouseDown
        If e.Button <> MouseButtons.Left Then Return

        ' Tracking starts only for a left press on a data row, so clicks on headers or empty space
        ' (RowIndex -1) never show the popup.
        Dim hitTest As DataGridView.HitTestInfo = DTGrid.HitTest(e.X, e.Y)
        If hitTest.RowIndex < 0 Then Return

        isSelectingRowsWithMouse = True
        Dim mouseLocation As Point = e.Location
        ' The first popup update is posted with BeginInvoke so it runs after this mouse-down has
        ' been processed and reads the selection the click produced. It is skipped if tracking has
        ' already ended.
        BeginInvoke(New MethodInvoker(Sub()
                                          If isSelectingRowsWithMouse Then
                                              ShowSelectionCountPopup(mouseLocation)
                                          End If
                                      End Sub))
    End Sub

    Private Sub DTGrid_MouseMove(sender As Object, e As MouseEventArgs) Handles DTGrid.MouseMove
        If Not isSelectingRowsWithMouse Then Return

        ' A move without the left button means the release happened elsewhere, so tracking ends
        ' here.
        If (e.Button And MouseButtons.Left) <> MouseButtons.Left Then
            HideSelectionCountPopup()
            Return
        End If

        ShowSelectionCountPopup(e.Location)
    End Sub

    Private Sub DTGrid_SelectionChanged(sender As Object, e As EventArgs) Handles DTGrid.SelectionChanged
        ' The count label refreshes on every selection change; the popup updates only while a
        ' tracked drag still has the left button down.
        UpdateStudentCount()
        If Not isSelectingRowsWithMouse Then Return
        If (Control.MouseButtons And MouseButtons.Left) <> MouseButtons.Left Then Return

        ' Converts the screen cursor position to grid client coordinates, the same space as the
        ' mouse-event locations ShowSelectionCountPopup receives.
        ShowSelectionCountPopup(DTGrid.PointToClient(System.Windows.Forms.Cursor.Position))
    End Sub

    Private Sub DTGrid_MouseLeave(sender As Object, e As EventArgs) Handles DTGrid.MouseLeave
        If isSelectingRowsWithMouse Then
            HideSelectionCountPopup()
        End If
    End Sub

    Private Sub ToolStripCSV_Click(sender As Object, e As EventArgs) Handles ToolStripCSV.Click
        Try
            If DTGrid.Rows.Count = 0 Then Exit Sub
            AppServices.CsvExporter.Export(DTGrid, "רשימת תלמידים")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Cbo_DropDownClosed(sender As Object, e As EventArgs) Handles Cbo.DropDownClosed
        TxtSearch.TextBox.Select()
    End Sub

    Private Sub ToolStripBooksNotReturn_Click(sender As Object, e As EventArgs) Handles ToolStripBooksNotReturn.Click
        ' Builds the not-returned report inline so it can override a text object's caption, which
        ' ShowReportFromTable does not do. On failure the document is closed and disposed only if
        ' FrmPrint has not taken it; after SetReport, the print form owns it.
        Dim Rpt As ReportDocument = Nothing
        Dim ReportOwnedByPrintForm As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            ' The id comes from RowIndex and goes to GetActiveRents as text. An empty DataSet or
            ' empty first table shows a message instead of a report.
            Dim StudentId As String = DTGrid.Rows.Item(RowIndex).Cells(0).Value
            Dim ReportPath As String = IO.Path.Combine(AppConfiguration.ApplicationDirectory, "RptStudentRents.rpt")
            Dim Ds As DataSet = AppServices.StudentData.GetActiveRents(StudentId)

            If Ds.Tables.Count = 0 OrElse Ds.Tables(0).Rows.Count = 0 Then
                UiHelpers.MSG("אין נתונים להציג", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Rpt = New ReportDocument()
            Rpt.Load(ReportPath)
            Rpt.SetDataSource(Ds.Tables(0))
            Rpt.SetParameterValue("MYPINI", ProductInformation.ReportFooter)
            Rpt.SetParameterValue("MYLOGO", AppConfiguration.LogoFilePath)
            Dim Txt As TextObject = DirectCast(Rpt.ReportDefinition.Sections("Section2").ReportObjects("Text8"), TextObject)
            Txt.Text = "כותרים שלא הוחזרו."
            FrmPrint.SetReport(Rpt)
            FrmPrint.CrystalReportViewer1.Zoom(100)
            ReportOwnedByPrintForm = True
            FrmPrint.Show()

        Catch ex As Exception
            If Rpt IsNot Nothing AndAlso Not ReportOwnedByPrintForm Then
                Rpt.Close()
                Rpt.Dispose()
            End If

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ToolStripBooksHistory_Click(sender As Object, e As EventArgs) Handles ToolStripBooksHistory.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim studentId As Integer = Convert.ToInt32(DTGrid.Rows.Item(RowIndex).Cells(0).Value)
            Dim reportTable As DataTable = AppServices.StudentData.GetDelayedBooksForReport(studentId)
            If reportTable.Rows.Count = 0 Then
                UiHelpers.MSG("אין נתונים להציג", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ShowReportFromTable(reportTable, "RptDiley")
            FrmPrint.Show()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads the named .rpt file from the application directory, binds the table, sets two
    ''' parameters and hands the document to FrmPrint. There is no Catch, so failures reach the
    ''' caller after Finally closes and disposes the document, which it does only when the document
    ''' never reached the print form.
    ''' </summary>
    Private Sub ShowReportFromTable(table As DataTable, reportName As String)
        Dim reportDocument As ReportDocument = Nothing
        Dim showedByPrintForm As Boolean

        Try
            reportDocument = New ReportDocument()
            reportDocument.Load(IO.Path.Combine(AppConfiguration.ApplicationDirectory, reportName & ".rpt"))
            reportDocument.SetDataSource(table)
            reportDocument.SetParameterValue("MYPINI", ProductInformation.ReportFooter)
            reportDocument.SetParameterValue("MYLOGO", AppConfiguration.LogoFilePath)

            FrmPrint.SetReport(reportDocument)
            FrmPrint.CrystalReportViewer1.Zoom(100)
            showedByPrintForm = True
        Finally
            If reportDocument IsNot Nothing AndAlso Not showedByPrintForm Then
                reportDocument.Close()
                reportDocument.Dispose()
            End If
        End Try
    End Sub

    ' פונקציה למספור מחדש
    Private Sub RenumberCustomerIDs()
        ' Runs synchronously on the UI thread. The wait cursor is set on every layer and DoEvents
        ' paints it before the long call, while UpdateProgress keeps the bar repainting during it.
        Application.UseWaitCursor = True
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        Try
            ' The bar starts with a maximum of 3; each UpdateProgress call replaces that maximum
            ' with the total the data layer reports.
            PrepareProgress(3)
            AppServices.StudentData.RenumberStudentIds(AddressOf UpdateProgress)
            UiHelpers.MSG("המספור הושלם בהצלחה!", MsgBoxStyle.Information)
        Catch ex As Exception
            UiHelpers.MSG("שגיאה: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            ProgressBar1.Value = 0
            ProgressBar1.Visible = False
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Function GetSelectedStudentLabelItems() As List(Of StudentLabelItem)
        Dim items As New List(Of StudentLabelItem)()
        ' Walks SelectedRows in reverse enumeration order. Rows with an empty id cell are skipped,
        ' and a missing surname or first name leaves only the other part plus the space.
        For Each selectedGridRow As DataGridViewRow In DTGrid.SelectedRows.Cast(Of DataGridViewRow)().Reverse()
            If selectedGridRow.IsNewRow Then Continue For

            Dim studentId As String = selectedGridRow.Cells("קוד_תלמיד").Value?.ToString()
            If String.IsNullOrWhiteSpace(studentId) Then Continue For

            items.Add(New StudentLabelItem() With {
               .קוד_תלמיד = studentId,
               .שם_תלמיד = selectedGridRow.Cells("שם_משפחה").Value?.ToString() + " " + selectedGridRow.Cells("שם_פרטי").Value?.ToString(),
               .כיתה = selectedGridRow.Cells("כיתה").Value?.ToString(),
               .תעודת_זהות = "ת.ז: " + selectedGridRow.Cells("ת_ז").Value?.ToString(),
               .[תאריך_סיום] = selectedGridRow.Cells("תאריך_סיום").Value?.ToString()
           })
        Next
        Return items
    End Function

    Private Sub ToolStripPrintCard_Click(sender As Object, e As EventArgs) Handles ToolStripPrintCard.Click
        Try
            If DTGrid.Rows.Count = 0 Then Exit Sub

            ' When the grid has rows but none is selected, a warning is shown instead of an empty
            ' label dialog.
            If DTGrid.SelectedRows.Count = 0 Then
                MessageBox.Show("נא לבחור שורות להדפסה",
                                "שגיאה",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation,
                                MessageBoxDefaultButton.Button1,
                                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                Exit Sub
            End If

            Using f As New FrmStudentToPdf()
                f.StudentItems = GetSelectedStudentLabelItems()
                f.ShowDialog()
            End Using

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Refocuses the search box and selects its text after a mode is chosen, so typing replaces the
    ''' old term.
    ''' </summary>
    Private Sub CboSearchType_DropDownClosed(sender As Object, e As EventArgs) Handles CboSearchType.DropDownClosed
        TxtSearch.TextBox.Select()
        TxtSearch.TextBox.SelectAll()

    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for administrative bulk tasks, all ignored while the grid is empty.
    ''' Ctrl+Shift+T opens FrmMovePhones. F1 renumbers, PageUp and PageDown shift classes, S opens
    ''' FrmFamilyNames and N deletes history. Each requires RequireAdministrator, and the
    ''' data-changing ones first ask a Yes/No question.
    ''' </summary>
    Private Sub FrmStudent1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If DTGrid.Rows.Count = 0 Then Exit Sub

            If e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.T Then
                If Not AppServices.Authorization.RequireAdministrator() Then
                    Exit Sub
                End If

                Using dialog As New FrmMovePhones()
                    dialog.ShowDialog()
                End Using
                ' Marking the key handled and suppressing it stops it from also reaching the
                ' focused control.
                e.Handled = True
                e.SuppressKeyPress = True
                Exit Sub
            End If

            ' The wait cursor is set for any key that gets this far, not only the shortcuts;
            ' Finally resets it.
            Cursor = Cursors.WaitCursor
            If e.Control AndAlso e.Shift Then
                Select Case e.KeyCode
                    Case Keys.F1
                        If Not AppServices.Authorization.RequireAdministrator() Then Exit Sub
                        Dim result = MessageBox.Show("פעולה זו תמספר מחדש את כל התלמידים, האם להמשיך בפעולה?",
                                              "עדכון שדה ברקוד",
                                              MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Exclamation,
                                              MessageBoxDefaultButton.Button1,
                                              MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                        If result = DialogResult.Yes Then
                            ' קריאה לפונקציית המספור מחדש
                            RenumberCustomerIDs()
                            ' The list is reloaded because every id shown may have changed.
                            LoadStudentList()
                        End If
                    Case Keys.PageUp
                        If Not AppServices.Authorization.RequireAdministrator() Then Exit Sub
                        Dim result = MessageBox.Show("האם לבצע העלאת כיתה לכל התלמידים במערכת?",
                                                  "תוכנת מרים",
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Exclamation,
                                                  MessageBoxDefaultButton.Button1,
                                                  MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                        If result = DialogResult.Yes Then
                            ' UpgradeClasses and DowngradeClasses run synchronously under the wait
                            ' cursor set above, and each is followed by a reload so the grid shows
                            ' the new classes.
                            AppServices.StudentData.UpgradeClasses()
                            LoadStudentList()
                        End If
                    Case Keys.PageDown
                        If Not AppServices.Authorization.RequireAdministrator() Then Exit Sub
                        Dim result = MessageBox.Show("האם לבצע הורדת כיתה לכל התלמידים במערכת?",
                                                  "תוכנת מרים",
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Exclamation,
                                                  MessageBoxDefaultButton.Button1,
                                                  MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                        If result = DialogResult.Yes Then
                            AppServices.StudentData.DowngradeClasses()
                            LoadStudentList()
                        End If

                    Case Keys.S
                        If Not AppServices.Authorization.RequireAdministrator() Then Exit Sub
                        Using openFamilySurnamesForm As New FrmFamilyNames()
                            openFamilySurnamesForm.ShowDialog()
                        End Using

                    Case Keys.N
                        If Not AppServices.Authorization.RequireAdministrator() Then Exit Sub
                        Dim result = MessageBox.Show("האם למחוק את כל היסטוריית ההשאלות ל- " & DTGrid.SelectedRows.Count & " תלמידים?",
                                               "תוכנת מרים",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Exclamation,
                                               MessageBoxDefaultButton.Button1,
                                               MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                        If result = DialogResult.Yes Then
                            DeleteSelectedStudentHistories()
                        End If

                End Select
            End If

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rental history for the ids from GetSelectedStudentIds synchronously, reporting
    ''' through UpdateProgress, then reloads the list. Finally hides the bar and resets every cursor
    ''' layer whether or not the call succeeded.
    ''' </summary>
    Private Sub DeleteSelectedStudentHistories()

        Cursor = Cursors.WaitCursor
        Try
            Dim SelectedStudentIds As List(Of Integer) = GetSelectedStudentIds()
            PrepareProgress(SelectedStudentIds.Count)
            AppServices.StudentData.DeleteStudentHistories(SelectedStudentIds, AddressOf UpdateProgress)
            UiHelpers.MSG("מחיקת ההשאלות בוצעה בהצלחה.", MsgBoxStyle.Information)
            LoadStudentList()

        Catch ex As Exception
            UiHelpers.MSG("שגיאה: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            ProgressBar1.Value = 0
            ProgressBar1.Visible = False
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub DTGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles DTGrid.MouseUp
        Try
            ' Releasing the left button ends drag tracking and hides the popup. Releasing the
            ' right button only sets the menu's visibility by whether the grid has rows.
            If e.Button = MouseButtons.Left Then
                HideSelectionCountPopup()
                Return
            End If

            If e.Button = MouseButtons.Right Then
                If DTGrid.Rows.Count = 0 Then
                    Menu1.Visible = False
                Else
                    Menu1.Visible = True
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An Async Sub, so the delete runs on a worker thread while the form stays responsive. The
    ''' confirmation defaults to No. The ids, current index and top visible student are captured
    ''' before the await, so RemoveStudentsFromGrid can restore the user's position afterwards.
    ''' </summary>
    Private Async Sub DeleteSelectedStudents()
        Try
            If DTGrid.Rows.Count = 0 Then Exit Sub
            If Not AppServices.CurrentUser.CanEditStudents Then
                UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Dim multipleSelection As Boolean = DTGrid.SelectedRows.Count > 1
            Dim confirmationMessage As String
            If multipleSelection Then
                confirmationMessage = " האם למחוק " & DTGrid.SelectedRows.Count & " תלמידים לצמיתות? "
            Else
                ' The single-row confirmation names the student from columns 1 and 2 of the
                ' current row.
                confirmationMessage = " האם למחוק את" & vbNewLine &
                    DTGrid.CurrentRow.Cells(1).Value.ToString() & " " & DTGrid.CurrentRow.Cells(2).Value.ToString() & " ?"
            End If

            Dim response As DialogResult = MessageBox.Show(
                confirmationMessage,
                "מחיקת תלמידים",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button2,
                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading
            )

            If response = DialogResult.Yes Then
                Application.UseWaitCursor = True
                UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()
                Dim selectedStudentIds As List(Of Integer) = GetSelectedStudentIds()
                Dim selectedRowIndex As Integer = If(DTGrid.CurrentRow Is Nothing, 0, DTGrid.CurrentRow.Index)
                Dim firstDisplayedStudentId As Integer? = GetFirstDisplayedStudentId()
                PrepareProgress(selectedStudentIds.Count)
                ' Both delete entry points stay disabled until Finally re-enables them, so another
                ' delete cannot start during the await. The Delete key goes through
                ' BtnDelete.PerformClick, which does nothing while the button is disabled.
                BtnDelete.Enabled = False
                ToolStripDelete.Enabled = False

                ' Progress(Of Integer) is created on the UI thread, so its callback runs there
                ' even though reports come from the worker. The reported total is ignored; the
                ' captured id count is used instead.
                Dim progress As IProgress(Of Integer) = New Progress(Of Integer)(Sub(completed)
                                                                                    ProgressBar1.Maximum = Math.Max(1, selectedStudentIds.Count)
                                                                                    ProgressBar1.Value = Math.Min(completed, ProgressBar1.Maximum)
                                                                                End Sub)

                ' An exception thrown in DeleteStudents is rethrown at Await and handled by the
                ' Catch below, leaving the grid unchanged.
                Await Task.Run(Sub() AppServices.StudentData.DeleteStudents(selectedStudentIds, Sub(completed, total) progress.Report(completed)))
                ' Rows are removed locally rather than requeried, which keeps the selection and
                ' scroll position.
                RemoveStudentsFromGrid(selectedStudentIds, selectedRowIndex, firstDisplayedStudentId)
                Application.DoEvents()
                UiHelpers.MSG(If(multipleSelection, "התלמידים נמחקו בהצלחה.", "התלמיד נמחק בהצלחה."), MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)

        Finally
            ProgressBar1.Value = 0
            ProgressBar1.Visible = False
            BtnDelete.Enabled = True
            ToolStripDelete.Enabled = True
            Application.UseWaitCursor = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The Delete key routes through the button, so it gets the same permission check and
    ''' confirmation.
    ''' </summary>
    Private Sub DTGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles DTGrid.KeyDown
        If e.KeyCode = Keys.Delete Then
            BtnDelete.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The help window is created on first hover, or after it was disposed. It is placed 20 pixels
    ''' right of the label's bottom-left corner in screen coordinates, borderless and topmost; later
    ''' hovers reuse it at that position.
    ''' </summary>
    Private Sub LblHelp_MouseHover(sender As Object, e As EventArgs) Handles LblHelp.MouseHover
        If helpForm Is Nothing OrElse helpForm.IsDisposed Then
            helpForm = New FrmHelpStu()
            helpForm.FormBorderStyle = FormBorderStyle.None
            helpForm.StartPosition = FormStartPosition.Manual
            Dim formLocation As Point = LblHelp.PointToScreen(New Point(20, LblHelp.Height))
            helpForm.Location = formLocation
            helpForm.TopMost = True
        End If

        helpForm.Show()
    End Sub

    Private Sub LblHelp_MouseLeave(sender As Object, e As EventArgs) Handles LblHelp.MouseLeave
        If helpForm IsNot Nothing AndAlso Not helpForm.IsDisposed Then
            helpForm.Hide()
        End If
    End Sub

    ''' <summary>
    ''' The drag popup and the help window are separate top-level windows, so they are closed and
    ''' disposed explicitly here.
    ''' </summary>
    Private Sub FrmStudent1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not selectionCountPopupWindow.IsDisposed Then
            selectionCountPopupWindow.Close()
            selectionCountPopupWindow.Dispose()
        End If

        If helpForm Is Nothing Then Exit Sub

        If Not helpForm.IsDisposed Then
            helpForm.Close()
            helpForm.Dispose()
        End If

        helpForm = Nothing

    End Sub

    Private Sub ToolStripChangeID_Click(sender As Object, e As EventArgs) Handles ToolStripChangeID.Click
        If DTGrid.Rows.Count = 0 Then Exit Sub
        If Not AppServices.Authorization.RequireAdministrator() Then Exit Sub

        Dim f As New FrmChangeStudentID()
        ' The old id comes from RowIndex, like the other single-student menu items.
        f.OldStudentID = DTGrid.Rows.Item(RowIndex).Cells(0).Value
        f.ShowDialog()
    End Sub

    Private Sub FrmStudent1_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            ' Saves the search field index for FrmStudents_Load to restore. A write failure is
            ' swallowed so it does not interrupt closing.
            AppServices.SettingsIni.Write("Settings", "StuCboIndex", Cbo.SelectedIndex.ToString())
        Catch
        End Try
    End Sub
End Class
