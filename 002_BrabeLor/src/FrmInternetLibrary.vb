' Lets the user load an online book catalog into a grid, filter it, pick books into a temporary
' import list, give each a location, and then insert them into the local book database with
' barcode labels queued. LoadData fills catalogTable and builds the smart-search index. FilterData
' either applies a LIKE filter through a DataView or hands off to StartSmartSearch, which runs in
' the background; the search box, Enter, the search button and a debounce timer all lead there.
' Double-click or Ctrl+Enter sends a catalog row through AddBookFromDTGrid into importTable, and
' BtnImportAll_Click drains that table into the database. smartSearchVersion and
' smartSearchCancellation together make sure only the newest smart search can write to the grid.
Imports System.Text.RegularExpressions
Imports System.Threading
Imports BrabeLor.AppServices

Public Class FrmInternetLibrary

    ''' <summary>
    ''' Replaced whenever LoadData succeeds. Until then it is an empty table with no rows, which
    ''' FilterData takes as "not loaded yet" and answers by calling LoadData.
    ''' </summary>
    Private catalogTable As New DataTable
    ''' <summary>
    ''' Taken from InternetLibraryImport.Items rather than created here, so rows added in an earlier
    ''' opening of this form are still present. InitImportTable adds the columns only when the table
    ''' has none.
    ''' </summary>
    Private ReadOnly importTable As DataTable = InternetLibraryImport.Items
    ''' <summary>
    ''' Seeded from BookData.GetLocations on load and grown by DGImportList_CellValidated. It is
    ''' attached only to the editor of the mikom column.
    ''' </summary>
    Private ReadOnly locationAutoComplete As New AutoCompleteStringCollection()
    ''' <summary>
    ''' Debounce for live smart search. Each keystroke restarts it, so typing "abc" quickly runs one
    ''' search 350 ms after the last key rather than three.
    ''' </summary>
    Private WithEvents searchDelayTimer As New System.Windows.Forms.Timer With {.Interval = 350}
    ''' <summary>
    ''' Built from catalogTable in LoadData. StartSmartSearch rebuilds it if it is still Nothing.
    ''' </summary>
    Private smartSearchIndex As HebrewSmartSearchIndex
    ''' <summary>
    ''' Token source of the smart search currently running, or Nothing. Only the search that created
    ''' it clears it.
    ''' </summary>
    Private smartSearchCancellation As CancellationTokenSource
    ''' <summary>
    ''' Bumped on every cancel and every start. A running search keeps the value it started with and
    ''' drops its results if the field has moved on.
    ''' </summary>
    Private smartSearchVersion As Integer

    Private Sub FrmInternetLibrary_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Cursor = Cursors.WaitCursor
            UiHelpers.EnableDoubleBuffering(DTGrid)
            KeyPreview = True

            ' Initialize combo boxes
            Cmb1.Items.Add(New ComboItem("חיפוש חכם", "smart"))
            Cmb1.Items.Add(New ComboItem("כותר וגם ISBN", "all"))
            Cmb1.Items.Add(New ComboItem("כותר", "book_name"))
            Cmb1.Items.Add(New ComboItem("סופר", "actor"))
            Cmb1.Items.Add(New ComboItem("הוצאה", "publisher"))
            Cmb1.Items.Add(New ComboItem("קטגורייה", "category"))
            Cmb1.Items.Add(New ComboItem("סוג", "stype"))
            Cmb1.Items.Add(New ComboItem("שנת_הוצאה", "date_published"))
            Cmb1.Items.Add(New ComboItem("ISBN", "isbn"))

            ' Each item's Value is matched against the saved field. If nothing matches, for
            ' example on a first run, the index stays 0, the first item.
            Dim savedSearchField As String = My.Settings.InternetLibrarySearchField
            Dim selectedIndex As Integer = 0
            For i As Integer = 0 To Cmb1.Items.Count - 1
                Dim item = TryCast(Cmb1.Items(i), ComboItem)
                If item IsNot Nothing AndAlso item.Value.ToString() = savedSearchField Then
                    selectedIndex = i
                    Exit For
                End If
            Next
            ' Setting the index raises Cmb1_SelectedIndexChanged, which writes the setting back
            ' and enables or disables CmbSearchType to match the field.
            Cmb1.SelectedIndex = selectedIndex
            ' FilterData reads CmbSearchType.SelectedItem for non-smart searches, so a selection
            ' must exist before the first search.
            CmbSearchType.SelectedIndex = 0

            ' Set up DataGridView
            DTGrid.DefaultCellStyle.Font = New Font("Segoe UI", 10)
            DTGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Regular)
            DTGrid.RowTemplate.Height = 25
            DTGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.Orange

            ' Initialize Import DataGrid
            InitImportTable()
            ' Suggestions are loaded once here. Locations typed later are added by
            ' DGImportList_CellValidated.
            LoadLocationAutoComplete()
            UpdateImportCount()

            ' Initialize split layout
            InitSplitLayout()

            ' Set 50/50 split for both grids
            SplitBooks.SplitterDistance = CInt(SplitBooks.Height * 0.5)
        Catch ex As Exception
            ' Any failure during setup is reported with its stack trace, and the form still opens.
            MessageBox.Show("שגיאה: " & ex.Message & vbCrLf & ex.StackTrace, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click
        Try
            Cursor = Cursors.WaitCursor
            ' The catalog is not fetched on load, only here or lazily from FilterData.
            LoadData()
            TxtSearch.Select()
        Catch ex As InternetLibraryUnavailableException
            MessageBox.Show(ex.Message & vbCrLf & "StackTrace:" & vbCrLf & ex.StackTrace, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles BtnSearch.Click
        Try
            ' Stopping the timer first keeps a pending tick from running the same filter again
            ' right after this one.
            searchDelayTimer.Stop()
            FilterData()
            TxtSearch.Select()
            TxtSearch.SelectAll()
        Catch ex As Exception
            ' Handle errors gracefully
        End Try
    End Sub

    Private Sub TxtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearch.KeyDown
        ' Enter filters at once, even when live filtering (ChFilter) is off, and cancels any
        ' pending debounced search.
        If e.KeyCode = Keys.Enter Then
            searchDelayTimer.Stop()
            FilterData()
            TxtSearch.Focus()
            TxtSearch.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' KeyPreview, set in Load, lets the form see keys before the focused control, so Ctrl+Enter
    ''' works from the search box as well as from the grid.
    ''' </summary>
    Private Sub FrmInternetLibrary_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Handle Ctrl+Enter for adding selected book to import list
            If e.Control AndAlso e.KeyCode = Keys.Enter Then
                If DTGrid.CurrentRow IsNot Nothing Then
                    AddBookFromDTGrid(DTGrid.CurrentRow.Index)
                End If
                ' The key is marked handled even when no row is current, so Ctrl+Enter never falls
                ' through to other handlers.
                e.Handled = True
                e.SuppressKeyPress = True ' Prevent the beep sound on Enter key press
                Return
            End If

        Catch ex As Exception
            MessageBox.Show("שגיאה בהוספת כותר: " & ex.Message, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one row of the catalog grid into importTable. The row comes from whatever the grid
    ''' currently shows: the full table, a filtered view or smart-search results. Values are trimmed
    ''' and cut to length. The method stops if the title is blank, or if the user declines to re-add
    ''' a title that already exists locally, or if the same title and ISBN pair is already in the
    ''' list.
    ''' </summary>
    Private Sub AddBookFromDTGrid(rowIndex As Integer)
        Try
            If rowIndex < 0 OrElse rowIndex >= DTGrid.Rows.Count Then Return
            Dim row As DataGridViewRow = DTGrid.Rows(rowIndex)
            If row Is Nothing OrElse row.IsNewRow Then Return
            Dim bookName As String = SafeCellValue(row, "book_name", 200)
            If String.IsNullOrWhiteSpace(bookName) Then
                MessageBox.Show("שם הכותר לא תקין.", "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Return
            End If

            Dim actor As String = SafeCellValue(row, "actor", 50)
            Dim publisher As String = SafeCellValue(row, "publisher", 50)
            Dim category As String = SafeCellValue(row, "category", 50)
            Dim stype As String = SafeCellValue(row, "stype", 50)
            Dim isbn As String = SafeCellValue(row, "isbn", 50)
            ' A blank or non-numeric year becomes 0.
            Dim yearVal As Integer = SafeIntValue(row, "date_published")
            Dim sourceBookId As Integer = 0

            ' The id is read only when the grid has an id column. Otherwise, or if it does not
            ' parse, it stays 0, and BtnImportAll_Click skips a 0 when it collects ids for
            ' UpdateBookCounters.
            If DTGrid.Columns.Contains("id") AndAlso row.Cells("id").Value IsNot Nothing Then
                Integer.TryParse(row.Cells("id").Value.ToString, sourceBookId)
            End If

            ' Ask before adding a book that already exists in the local database
            If BookData.ExistsByName(bookName) Then
                Dim result = MessageBox.Show("כותר זה קיים במערכת. האם להוסיף אותו שוב לטבלה הזמנית?", "אישור הוספה כפולה", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                If result = DialogResult.No Then Return
            End If

            ' Check for duplicates in Import list using DataTable (by bookName and ISBN)
            For Each r As DataRow In importTable.Rows
                ' Reading a field of a Deleted row throws, so such rows are skipped.
                If r.RowState = DataRowState.Deleted Then Continue For
                ' Both values must match exactly. The same title with a different ISBN is accepted
                ' as a separate entry.
                If r("book_name").ToString = bookName AndAlso r("isbn").ToString = isbn Then
                    MessageBox.Show("הכותר כבר נמצא בטבלה הזמנית.", "שים לב", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                    Return
                End If
            Next

            ' Add row to ImportTable
            Dim newRow As DataRow = importTable.NewRow
            newRow("book_name") = bookName
            newRow("actor") = actor
            newRow("publisher") = publisher
            newRow("category") = category
            newRow("stype") = stype
            newRow("isbn") = isbn
            newRow("date_published") = yearVal
            newRow("source_book_id") = sourceBookId
            ' The location starts empty and is filled in by the user in the import grid before
            ' importing.
            newRow("mikom") = String.Empty
            importTable.Rows.Add(newRow)
            DGImportList.Refresh()
            TxtSearch.SelectAll()
            TxtSearch.Focus()
            UpdateImportCount()
        Catch ex As Exception
            MessageBox.Show($"שגיאה: {ex.Message}", "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a cell as trimmed text capped at maxLen characters. A null value gives an empty
    ''' string. For example, a 230-character title with maxLen 200 keeps its first 200 characters.
    ''' Cells(colName) throws if the grid has no such column.
    ''' </summary>
    Private Function SafeCellValue(row As DataGridViewRow, colName As String, maxLen As Integer) As String
        Dim val = row.Cells(colName).Value
        If val Is Nothing Then Return String.Empty
        Dim s As String = val.ToString.Trim
        If s.Length > maxLen Then Return s.Substring(0, maxLen)
        Return s
    End Function

    ''' <summary>
    ''' Null and DBNull both convert to an empty string, which fails to parse, so missing values
    ''' give 0. "2015" gives 2015, while "2015-01" gives 0.
    ''' </summary>
    Private Function SafeIntValue(row As DataGridViewRow, colName As String) As Integer
        Dim val = row.Cells(colName).Value
        Dim num As Integer
        If Integer.TryParse(Convert.ToString(val), num) Then Return num
        Return 0
    End Function

    Private Sub LoadData()
        Cursor = Cursors.WaitCursor
        Try
            Dim searchTerm As String = ""
            ' The catalog is requested with an empty term.
            Dim catalogResult = InternetLibraryData.LoadCatalog(searchTerm)
            catalogTable = catalogResult.Books
            ' Any smart search still running was working on the old table, so it is cancelled
            ' before the index is replaced.
            CancelSmartSearch()
            smartSearchIndex = HebrewSmartSearch.BuildIndex(catalogTable)
            DTGrid.DataSource = catalogTable
            ' Hide unused columns
            DTGrid.Columns("id").Visible = False
            DTGrid.Columns("counter").Visible = False
            DTGrid.Columns("book_name").HeaderText = "כותר"
            DTGrid.Columns("actor").HeaderText = "סופר"
            DTGrid.Columns("publisher").HeaderText = "הוצאה"
            DTGrid.Columns("category").HeaderText = "קטגורייה"
            DTGrid.Columns("stype").HeaderText = "סוג"
            DTGrid.Columns("date_published").HeaderText = "שנה"
            DTGrid.Columns("isbn").HeaderText = "ISBN"
            DTGrid.Columns("book_name").Width = 350
            DTGrid.Columns("actor").Width = 130
            DTGrid.Columns("publisher").Width = 130
            DTGrid.Columns("category").Width = 130
            DTGrid.Columns("stype").Width = 130
            DTGrid.Columns("date_published").Width = 80
            DTGrid.Columns("isbn").Width = 140
            LblCount.Text = DTGrid.Rows.Count.ToString("N0") & " כותרים"
            ' This count comes from the loader itself, not from the grid, so later filtering does
            ' not change it.
            LblCountISBN.Text = catalogResult.BooksWithIsbnCount.ToString("N0") & " כותרים במאגר כוללים ISBN / דאנאקוד"
        Catch ex As InternetLibraryUnavailableException
            MessageBox.Show("שגיאה בהתחברות: " & ex.Message, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FilterData()
        Try
            ' Ensure data is loaded
            If catalogTable Is Nothing OrElse catalogTable.Rows.Count = 0 Then
                LoadData()
            End If

            Dim searchTerm As String = TxtSearch.Text.Trim()
            ' An empty term shows the whole catalog again and cancels any smart search, so late
            ' results cannot replace it.
            If String.IsNullOrWhiteSpace(searchTerm) Then
                CancelSmartSearch()
                DTGrid.DataSource = catalogTable
                LblCount.Text = catalogTable.Rows.Count.ToString("N0") & " כותרים"
                Return
            End If

            Dim currentField As ComboItem = TryCast(Cmb1.SelectedItem, ComboItem)
            If currentField Is Nothing Then Return
            Dim fieldName As String = currentField.Value.ToString()

            ' The smart branch returns at once. The grid is updated later, when the background
            ' search finishes.
            If fieldName = "smart" Then
                StartSmartSearch(searchTerm)
                Return
            End If

            ' A LIKE filter must also cancel smart search, or an older smart result could
            ' overwrite this view when it arrives.
            CancelSmartSearch()

            ' The term is placed inside single quotes in the RowFilter expression, so quotes are
            ' doubled: O'Brien becomes O''Brien.
            searchTerm = searchTerm.Replace("'", "''")
            ' Wildcard and bracket characters are wrapped in brackets so LIKE matches them as text.
            searchTerm = Regex.Replace(searchTerm, "[\[\]*%]", "[$0]")
            ' If nothing is selected this throws, and the error is shown by the catch below.
            Dim searchType As String = CmbSearchType.SelectedItem.ToString()
            ' The default is a contains match: "abc" gives "%abc%". The prefix option gives
            ' "abc%".
            Dim searchFilter As String = $"%{searchTerm}%"
            If searchType = "מהתחלה" Then
                searchFilter = $"{searchTerm}%"
            End If

            ' A new view over the same catalogTable is made each time. The table itself is never
            ' filtered or changed.
            Dim filteredView As New DataView(catalogTable)

            ' Special case for 'all' - search both book_name and ISBN
            If fieldName = "all" Then
                filteredView.RowFilter = $"book_name LIKE '{searchFilter}' OR ISBN LIKE '{searchFilter}'"
            Else
                ' fieldName is the selected item's Value, which here is a catalog column name,
                ' inserted directly into the expression.
                filteredView.RowFilter = $"{fieldName} LIKE '{searchFilter}'"
            End If

            DTGrid.DataSource = filteredView
            LblCount.Text = filteredView.Count.ToString("N0") & " כותרים"
        Catch ex As Exception
            MessageBox.Show("שגיאה בסינון: " & ex.Message, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    ''' <summary>
    ''' Works only while ChFilter is checked. Non-smart fields and an emptied box filter at once
    ''' because a DataView filter is quick. Smart search waits for the debounce timer.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(sender As Object, e As EventArgs) Handles TxtSearch.TextChanged
        If Not ChFilter.Checked Then Return
        If Not IsSmartSearchSelected() OrElse String.IsNullOrWhiteSpace(TxtSearch.Text) Then
            searchDelayTimer.Stop()
            FilterData()
        Else
            searchDelayTimer.Stop()
            searchDelayTimer.Start()
        End If
    End Sub

    Private Sub SearchDelayTimer_Tick(sender As Object, e As EventArgs) Handles searchDelayTimer.Tick
        ' Stopped first so each burst of typing produces one search.
        searchDelayTimer.Stop()
        FilterData()
    End Sub

    Private Function IsSmartSearchSelected() As Boolean
        Dim selectedField As ComboItem = TryCast(Cmb1.SelectedItem, ComboItem)
        Return selectedField IsNot Nothing AndAlso selectedField.Value.ToString() = "smart"
    End Function

    ''' <summary>
    ''' Bumping the version alone is enough to make any running search drop its results. Cancel also
    ''' signals its token so the search can stop early. Disposal is left to the search's own Finally
    ''' block.
    ''' </summary>
    Private Sub CancelSmartSearch()
        smartSearchVersion += 1
        If smartSearchCancellation IsNot Nothing Then
            smartSearchCancellation.Cancel()
        End If
    End Sub

    ''' <summary>
    ''' Async Sub, so the caller returns before results arrive. Several calls can overlap, and the
    ''' version check decides which one writes to the grid.
    ''' </summary>
    Private Async Sub StartSmartSearch(searchTerm As String)
        CancelSmartSearch()
        If smartSearchIndex Is Nothing Then
            smartSearchIndex = HebrewSmartSearch.BuildIndex(catalogTable)
        End If
        ' Captured locally so that a LoadData replacing the index mid-search does not affect the
        ' running search.
        Dim searchIndex As HebrewSmartSearchIndex = smartSearchIndex
        ' This second increment follows the one inside CancelSmartSearch. The captured value is
        ' what this search later compares against.
        smartSearchVersion += 1
        Dim searchVersion As Integer = smartSearchVersion
        Dim cancellation As New CancellationTokenSource()
        smartSearchCancellation = cancellation

        Try
            ' Run the search in the background
            Dim results As DataTable = Await Task.Run(Function() HebrewSmartSearch.Search(searchIndex, searchTerm, cancellation.Token))

            ' Ignore results of a search that was replaced or a form that was closed
            If cancellation.IsCancellationRequested OrElse searchVersion <> smartSearchVersion OrElse IsDisposed OrElse Disposing Then Return

            ' The results table replaces the grid source. catalogTable is left intact for later
            ' searches.
            DTGrid.DataSource = results
            LblCount.Text = results.Rows.Count.ToString("N0") & " כותרים"
        Catch ex As OperationCanceledException
            ' The search was replaced by a newer one
        Catch ex As Exception
            If Not IsDisposed AndAlso Not Disposing Then
                MessageBox.Show("שגיאה בחיפוש החכם: " & ex.Message, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            End If
        Finally
            ' A newer search may already have stored its own source here. The field is cleared
            ' only if it still holds this one, so the newer search stays cancellable.
            If ReferenceEquals(smartSearchCancellation, cancellation) Then
                smartSearchCancellation = Nothing
            End If
            cancellation.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Changing the field cancels any smart search and saves the choice for the next Load, but it
    ''' does not refilter. CmbSearchType is disabled for smart search because that branch of
    ''' FilterData never reads it.
    ''' </summary>
    Private Sub Cmb1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cmb1.SelectedIndexChanged
        Try
            CancelSmartSearch()
            Dim selectedField As ComboItem = TryCast(Cmb1.SelectedItem, ComboItem)
            CmbSearchType.Enabled = selectedField Is Nothing OrElse selectedField.Value.ToString() <> "smart"
            If selectedField IsNot Nothing Then
                My.Settings.InternetLibrarySearchField = selectedField.Value.ToString()
                My.Settings.Save()
            End If
            TxtSearch.Select()
            TxtSearch.SelectAll()
        Catch ex As Exception
            ' Handle errors gracefully
        End Try
    End Sub

    Private Sub CmbSearchType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSearchType.SelectedIndexChanged
        Try
            TxtSearch.Select()
            TxtSearch.SelectAll()
        Catch ex As Exception
            ' Handle errors gracefully
        End Try
    End Sub

    ''' <summary>
    ''' Stopping the timer prevents a tick after close, and cancelling prevents results from being
    ''' written. StartSmartSearch also checks IsDisposed.
    ''' </summary>
    Private Sub FrmInternetLibrary_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        searchDelayTimer.Stop()
        searchDelayTimer.Dispose()
        CancelSmartSearch()
    End Sub

    Private Sub InitImportTable()
        ' ImportTable is shared state, kept after the form closes
        If importTable.Columns.Count = 0 Then
            importTable.Columns.Add("book_name", GetType(String))
            importTable.Columns.Add("actor", GetType(String))
            importTable.Columns.Add("publisher", GetType(String))
            importTable.Columns.Add("category", GetType(String))
            importTable.Columns.Add("stype", GetType(String))
            importTable.Columns.Add("isbn", GetType(String))
            importTable.Columns.Add("date_published", GetType(Integer))
            importTable.Columns.Add("source_book_id", GetType(Integer))
        End If
        ' mikom is checked on its own so that it is also added to a table whose other columns
        ' already exist.
        If Not importTable.Columns.Contains("mikom") Then
            importTable.Columns.Add("mikom", GetType(String))
        End If
        DGImportList.DataSource = importTable
        With DGImportList
            .RightToLeft = RightToLeft.Yes
            .Dock = DockStyle.Fill
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToAddRows = False
            .ReadOnly = False
            .RowTemplate.ReadOnly = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
        End With

        ' Set all columns to read-only except mikom
        For Each col As DataGridViewColumn In DGImportList.Columns
            col.ReadOnly = True
        Next
        ' Rows carried over from an earlier session are bound now. Their row-level ReadOnly is
        ' cleared so the column setting alone decides what is editable.
        For Each row As DataGridViewRow In DGImportList.Rows
            row.ReadOnly = False
        Next
        DGImportList.Columns("mikom").ReadOnly = False

        DGImportList.Columns("book_name").HeaderText = "כותר"
        DGImportList.Columns("actor").HeaderText = "סופר"
        DGImportList.Columns("publisher").HeaderText = "הוצאה"
        DGImportList.Columns("category").HeaderText = "קטגורייה"
        DGImportList.Columns("stype").HeaderText = "סוג"
        DGImportList.Columns("isbn").HeaderText = "ISBN"
        DGImportList.Columns("date_published").HeaderText = "שנה"
        DGImportList.Columns("mikom").HeaderText = "מיקום"

        ' Make the location column stand out: highlighted bold header with tooltip.
        DGImportList.Columns("mikom").HeaderCell.ToolTipText = "עמודת מיקום ניתנת לעריכה"
        DGImportList.Columns("mikom").HeaderCell.Style.BackColor = Color.LightGoldenrodYellow
        DGImportList.Columns("mikom").HeaderCell.Style.ForeColor = Color.Black
        DGImportList.Columns("mikom").HeaderCell.Style.SelectionBackColor = Color.LightGoldenrodYellow
        DGImportList.Columns("mikom").HeaderCell.Style.SelectionForeColor = Color.Black
        DGImportList.Columns("mikom").HeaderCell.Style.Font = New Font(DGImportList.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)

        DGImportList.Columns("book_name").Width = 350
        DGImportList.Columns("actor").Width = 100
        DGImportList.Columns("publisher").Width = 100
        DGImportList.Columns("category").Width = 100
        DGImportList.Columns("stype").Width = 100
        DGImportList.Columns("isbn").Width = 120
        DGImportList.Columns("date_published").Width = 70
        DGImportList.Columns("mikom").Width = 120

        ' The source id is kept only for counter updates after import, so it is hidden.
        DGImportList.Columns("source_book_id").Visible = False

        ' Display order differs from column order. Location is shown fifth, next to the
        ' descriptive fields, and ISBN last.
        DGImportList.Columns("book_name").DisplayIndex = 0
        DGImportList.Columns("actor").DisplayIndex = 1
        DGImportList.Columns("publisher").DisplayIndex = 2
        DGImportList.Columns("category").DisplayIndex = 3
        DGImportList.Columns("stype").DisplayIndex = 4
        DGImportList.Columns("mikom").DisplayIndex = 5
        DGImportList.Columns("date_published").DisplayIndex = 6
        DGImportList.Columns("isbn").DisplayIndex = 7
    End Sub

    Private Sub LoadLocationAutoComplete()
        ' Cleared first so that reloading does not duplicate entries.
        locationAutoComplete.Clear()

        Dim locations As List(Of String) = BookData.GetLocations()

        locationAutoComplete.AddRange(locations.ToArray())
    End Sub

    ''' <summary>
    ''' DataGridView reuses one text editing control across columns. Autocomplete is therefore
    ''' switched on for the mikom column and explicitly reset for every other column, or the
    ''' location suggestions would follow into them.
    ''' </summary>
    Private Sub DGImportList_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DGImportList.EditingControlShowing
        Dim editBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        If editBox Is Nothing Then Return

        If DGImportList.CurrentCell IsNot Nothing AndAlso DGImportList.CurrentCell.OwningColumn.Name = "mikom" Then
            editBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            editBox.AutoCompleteSource = AutoCompleteSource.CustomSource
            editBox.AutoCompleteCustomSource = locationAutoComplete
        Else
            editBox.AutoCompleteMode = AutoCompleteMode.None
            editBox.AutoCompleteSource = AutoCompleteSource.None
            editBox.AutoCompleteCustomSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A newly typed location becomes a suggestion for later rows in this session. It is only added
    ''' to the in-memory list here, not stored.
    ''' </summary>
    Private Sub DGImportList_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DGImportList.CellValidated
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        If DGImportList.Columns(e.ColumnIndex).Name <> "mikom" Then Return

        Dim locationValue As String = Convert.ToString(DGImportList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value).Trim()
        ' Contains is an exact match. Typing the same location on two rows adds it once, while a
        ' different spelling adds a second entry.
        If locationValue <> String.Empty AndAlso Not locationAutoComplete.Contains(locationValue) Then
            locationAutoComplete.Add(locationValue)
        End If
    End Sub

    Private Sub BtnImportAll_Click(sender As Object, e As EventArgs) Handles BtnImportAll.Click
        Try
            If importTable Is Nothing OrElse importTable.Rows.Count = 0 Then
                MessageBox.Show("אין כותרים בטבלה הזמנית לייבוא.", "ייבוא כותרים", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Return
            End If

            Dim importedCount As Integer = 0
            Dim skippedCount As Integer = 0
            Dim importedSourceIds As New List(Of Integer)()

            Cursor = Cursors.WaitCursor

            ' Commits a location still being edited, so a value typed but not yet left is included
            ' in the import.
            DGImportList.EndEdit()

            ' Loop through all rows in the import table
            For Each row As DataRow In importTable.Rows.Cast(Of DataRow)().ToList()

                ' Get values from the data source directly
                Dim bookName As String = row("book_name").ToString().Trim()

                ' A blank title is counted as skipped and its row stays in the table until the
                ' Clear below.
                If String.IsNullOrWhiteSpace(bookName) Then
                    skippedCount += 1
                    Continue For
                End If

                Dim actor As String = row("actor").ToString()
                Dim publisher As String = row("publisher").ToString()
                Dim category As String = row("category").ToString()
                Dim stype As String = row("stype").ToString()
                Dim isbn As String = row("isbn").ToString()
                Dim bookLocation As String = Convert.ToString(row("mikom")).Trim()
                Dim yearPub As Integer = 0
                If row("date_published") IsNot DBNull.Value Then Integer.TryParse(row("date_published").ToString(), yearPub)

                Dim sourceBookId As Integer = 0
                If row("source_book_id") IsNot DBNull.Value Then Integer.TryParse(row("source_book_id").ToString(), sourceBookId)

                ' Get next available book ID
                Dim newId As String = BookData.GetNextAvailableId(1000).ToString()

                ' Insert into local database
                BookData.Insert(newId, bookName, category, stype, publisher, actor,
                                LibraryOptions.DefaultRentDays, yearPub, isbn, bookLocation, Date.Today)

                ' Add to barcode print queue
                Dim barcodeLabel As New LabelItem With {
                    .קוד_כותר = newId,
                    .כותר = bookName,
                    .סופר = actor,
                    .מיקום = bookLocation
                }
                BarcodeQueue.Add(barcodeLabel)
                ' The row is removed only after its insert and label have both succeeded.
                importTable.Rows.Remove(row)

                ' Only ids above 0 are collected. Books added without a catalog id do not touch
                ' the counters.
                If sourceBookId > 0 Then
                    importedSourceIds.Add(sourceBookId)
                End If

                importedCount += 1
            Next

            ' This is called once, after every row has been inserted. If an insert throws, the
            ' loop stops and rows already inserted stay in the database. Counters are then not
            ' updated and only the rows not yet inserted remain in the list.
            InternetLibraryData.UpdateBookCounters(importedSourceIds)

            ' Clear import table
            importTable.Clear()

            If DGImportList IsNot Nothing Then
                DGImportList.Refresh()
            End If

            ' Show summary
            Dim summary As String = "הייבוא הסתיים בהצלחה" & vbCrLf &
                                   "יובאו: " & importedCount.ToString("N0") & " כותרים" & vbCrLf &
                                   "הכותרים שנוספו הועברו לרשימת הדפסת ברקוד בטופס כותרים"

            If skippedCount > 0 Then
                summary &= vbCrLf & "דולגו: " & skippedCount.ToString("N0") & " כותרים"
            End If

            UiHelpers.MSG(summary, MsgBoxStyle.Information)
            TxtSearch.Clear()
            TxtSearch.SelectAll()
            TxtSearch.Focus()

            ' Update counts
            UpdateImportCount()

        Catch ex As Exception
            MessageBox.Show($"שגיאה בייבוא: {ex.Message}", "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub UpdateImportCount()
        LblImportCount.Text = importTable.Rows.Count.ToString("N0") & " כותרים בטבלה"
    End Sub

    ''' <summary>
    ''' Stacks the catalog grid above the import grid. Each panel keeps a minimum height: 180 for
    ''' the catalog panel and 120 for the import panel.
    ''' </summary>
    Private Sub InitSplitLayout()
        With SplitBooks
            .Orientation = Orientation.Horizontal
            .Dock = DockStyle.Fill
            .RightToLeft = RightToLeft.Yes
            .SplitterWidth = 5
            .Panel1MinSize = 180
            .Panel2MinSize = 120
            .Panel2.AutoScroll = True
            .Panel1.Padding = New Padding(5, 5, 5, 5)
            .Panel2.Padding = New Padding(5, 5, 5, 5)
        End With
        DTGrid.Dock = DockStyle.Fill
        DGImportList.Dock = DockStyle.Fill
        ' Set 50/50 split now that the container has real dimensions
        If SplitBooks.Height > 0 Then
            SplitBooks.SplitterDistance = CInt(SplitBooks.Height * 0.5)
        End If
    End Sub

    Private Sub DTGrid_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DTGrid.CellMouseDoubleClick
        ' A double-click on the header row (index -1) is ignored.
        If e.RowIndex < 0 Then Return
        AddBookFromDTGrid(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Right-clicking selects the row under the pointer, so the context menu's delete acts on that
    ''' row and not on an earlier selection.
    ''' </summary>
    Private Sub DGImportList_MouseDown(sender As Object, e As MouseEventArgs) Handles DGImportList.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim hit = DGImportList.HitTest(e.X, e.Y)
            If hit.RowIndex >= 0 Then
                DGImportList.ClearSelection()
                DGImportList.Rows(hit.RowIndex).Selected = True
            End If
        End If
    End Sub

    Private Sub ImportListMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ImportListMenu.Opening
        ' The menu does not open on an empty list.
        e.Cancel = (DGImportList.Rows.Count = 0)
    End Sub

    ''' <summary>
    ''' The grid is bound to importTable, so the DataRowView branch is the one normally taken. The
    ''' row is removed from the table directly, so no Deleted row is left behind. The BindingSource
    ''' and unbound branches cover other kinds of source.
    ''' </summary>
    Private Sub DelLine_Click(sender As Object, e As EventArgs) Handles DelLine.Click
        If DGImportList.SelectedRows.Count = 0 Then Return
        Dim row As DataGridViewRow = DGImportList.SelectedRows(0)
        If row Is Nothing OrElse row.IsNewRow Then Return
        Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
        If rowView IsNot Nothing Then
            rowView.Row.Table.Rows.Remove(rowView.Row)
            UpdateImportCount()
            Return
        End If

        Dim rowIndex As Integer = row.Index
        If rowIndex < 0 OrElse rowIndex >= DGImportList.Rows.Count Then Return

        Dim currentBindingSource As BindingSource = TryCast(DGImportList.DataSource, BindingSource)
        If currentBindingSource IsNot Nothing Then
            If rowIndex < currentBindingSource.Count Then
                currentBindingSource.RemoveAt(rowIndex)
                UpdateImportCount()
            End If
        Else
            DGImportList.Rows.RemoveAt(rowIndex)
            UpdateImportCount()
        End If
    End Sub

    ''' <summary>
    ''' The import grid's DataSource is set to importTable, so the DataTable branch runs and empties
    ''' the shared table itself. The other branches handle a view, a BindingSource or an unbound
    ''' grid.
    ''' </summary>
    Private Sub DelAllList_Click(sender As Object, e As EventArgs) Handles DelAllList.Click
        If DGImportList.Rows.Count = 0 Then Return
        Dim dv As DataView = TryCast(DGImportList.DataSource, DataView)
        If dv IsNot Nothing Then
            dv.Table.Rows.Clear()
            UpdateImportCount()
            Return
        End If
        Dim dt As DataTable = TryCast(DGImportList.DataSource, DataTable)
        If dt IsNot Nothing Then
            dt.Rows.Clear()
            UpdateImportCount()
            Return
        End If
        Dim bs As BindingSource = TryCast(DGImportList.DataSource, BindingSource)
        If bs IsNot Nothing Then
            bs.Clear()
            UpdateImportCount()
            Return
        End If
        DGImportList.Rows.Clear()
        UpdateImportCount()
    End Sub

End Class
