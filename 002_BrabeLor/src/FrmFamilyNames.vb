''' <summary>
''' Splits students' combined name fields into a family name and a first name, keeping the
''' multi-word family names in a user-kept list whole. Student rows are loaded once into
''' allCustomers and copied into dt, optionally keeping only the longer names. dt is shown in DTGrid
''' and narrowed by a search filter on its default view. ComboField picks which column is examined
''' and must be chosen before the grid fills. The list box mirrors a UTF-8 text file with one name
''' per line, read at load and written only on Save, while BtnSeparate validates the choices and
''' then has SplitFullName rewrite the ticked rows, save them through StudentData and reload the
''' grid.
''' </summary>
Public Class FrmFamilyNames
    ''' <summary>
    ''' The exception list file sits in the application directory and is read and written whole as
    ''' UTF-8.
    ''' </summary>
    Private ReadOnly filePath As String = IO.Path.Combine(AppConfiguration.ApplicationDirectory, "שמות_משפחה_לא_להפרדה.txt")
    ''' <summary>
    ''' Set by ComboField: False for index 0, where שם_פרטי is counted, colored and searched, and
    ''' True for index 1, where שם_משפחה is used.
    ''' </summary>
    Dim firstlast As Boolean
    ''' <summary>
    ''' The table bound to DTGrid is rebuilt as a fresh copy on every reload, so the search filter
    ''' on its DefaultView and any ticks are dropped then.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Holds every student row, filled on first need and set to Nothing after a split so the next
    ''' load reads the updated names.
    ''' </summary>
    Dim allCustomers As DataTable

    Private Sub FrmFamilyNames_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An exception while reading the list is caught, so the form still opens, with the list
        ' box left empty.
        Try


            LoadFamilyNames()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub LoadFamilyNames()
        lstFamilyNames.Items.Clear()

        ' A missing file leaves the list empty; each line, blank ones included, becomes one item,
        ' and SplitFullName later skips blank items.
        If IO.File.Exists(filePath) Then
            Dim lines() As String = IO.File.ReadAllLines(filePath, System.Text.Encoding.UTF8)
            lstFamilyNames.Items.AddRange(lines)
        End If


    End Sub

    Private Sub LoadCustomers()
        allCustomers = New DataTable()
        allCustomers.Columns.Add("בחר", GetType(Boolean))
        allCustomers.Columns.Add("שם_משפחה", GetType(String))
        allCustomers.Columns.Add("שם_פרטי", GetType(String))
        allCustomers.Columns.Add("customer_id", GetType(Integer))

        ' DBNull values become 0 for the id and an empty string for the names, so later ToString
        ' and Split calls never meet DBNull; every row starts unticked.
        For Each row As DataRow In AppServices.StudentData.GetStudentNames().Rows
            Dim customerId = If(IsDBNull(row("customer_id")), 0, CInt(row("customer_id")))
            Dim lname = If(IsDBNull(row("sname")), "", row("sname").ToString())
            Dim fname = If(IsDBNull(row("fname")), "", row("fname").ToString())
            allCustomers.Rows.Add(False, lname, fname, customerId)
        Next
    End Sub

    Private Sub LoadExceptionFamilyNames(isFirstName As Boolean)
        If allCustomers Is Nothing Then LoadCustomers()

        ' Clone copies only the columns and ImportRow copies the values, so ticks set in the grid
        ' change dt and never allCustomers, and each reload starts with all rows unticked.
        dt = allCustomers.Clone()

        For Each row As DataRow In allCustomers.Rows
            Dim name As String = If(isFirstName, row("שם_משפחה").ToString(), row("שם_פרטי").ToString())
            ' Words are counted on single spaces with empty entries dropped, so "A  B " counts as
            ' 2.
            Dim wordCount As Integer = name.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Length

            ' With the checkbox on, only names with more words than NumericUpDown1 shows are kept:
            ' with 2, "A B C" stays and "A B" is skipped.
            If Me.chkShowLongNames.Checked AndAlso wordCount <= Convert.ToInt32(NumericUpDown1.Value) Then
                Continue For
            End If

            dt.ImportRow(row)
        Next

        With DTGrid
            .DataSource = dt
            .Columns("customer_id").Visible = False
            .Columns("שם_משפחה").ReadOnly = True
            .Columns("שם_פרטי").ReadOnly = True
            .Columns("בחר").ReadOnly = False
            .Columns("שם_פרטי").Width = 170
            .Columns("שם_משפחה").Width = 170
            .Columns("בחר").Width = 50

            .DefaultCellStyle.ForeColor = Color.Black

        End With

        ' Coloring runs after binding because the grid builds its rows from dt only once the new
        ' DataSource is set.
        ColorLongNameRows(isFirstName)
    End Sub

    ''' <summary>
    ''' Row styles are lost whenever the grid rebuilds its rows, on a new table or a new filter.
    ''' </summary>
    Private Sub ColorLongNameRows(isFirstName As Boolean)
        ' The red threshold is fixed at three words and does not follow NumericUpDown1.
        Dim badRowsColumn = If(isFirstName, "שם_משפחה", "שם_פרטי")
        For Each row As DataGridViewRow In DTGrid.Rows
            If row.IsNewRow Then Continue For

            Dim lastNameText As String = row.Cells(badRowsColumn).Value.ToString().Trim()
            Dim wordCount As Integer = lastNameText.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Length

            'צובע את השורות באדום אם יש 3 מילים או יותר
            row.DefaultCellStyle.BackColor = If(wordCount >= 3, Color.LightCoral, Color.White)
            row.Height = 30

        Next
    End Sub

    Private Sub chkShowLongNames_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLongNames.CheckedChanged
        ' Reloads from the cache, so every tick in the grid is lost.
        LoadExceptionFamilyNames(firstlast)
    End Sub


    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim newName As String = txtNewName.Text.Trim()
        ' The duplicate check is an exact match against existing items, and when a name is
        ' rejected its text stays in the box.
        If newName <> "" AndAlso Not lstFamilyNames.Items.Contains(newName) Then
            lstFamilyNames.Items.Add(newName)
            txtNewName.Clear()
        End If
    End Sub


    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If lstFamilyNames.SelectedItem IsNot Nothing Then
            lstFamilyNames.Items.Remove(lstFamilyNames.SelectedItem)
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Items are written one per line and replace the file. SplitFullName reads the list box
        ' itself, so unsaved additions and removals already take part in a split.
        Dim listToSave As New List(Of String)
        For Each item In lstFamilyNames.Items
            listToSave.Add(CStr(item))
        Next

        IO.File.WriteAllLines(filePath, listToSave, System.Text.Encoding.UTF8)
        MessageBox.Show("הרשימה נשמרה בהצלחה!", "שמור", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)

    End Sub


    Private Sub SplitFullName()


        Dim exceptionFamilyNames As New List(Of String)

        ' Null and blank items are skipped and the rest trimmed, so an exception name never
        ' carries spaces at its edges.
        For Each item In lstFamilyNames.Items
            Dim fam = item
            If fam IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(fam.ToString()) Then
                exceptionFamilyNames.Add(fam.ToString().Trim())
            End If
        Next


        ' BtnSeparate already rejects a state with neither radio checked, so the final Else only
        ' backs that up.
        Dim autoMode As String
        If RadioPrivateFirst.Checked Then
            autoMode = "FirstLast"
        ElseIf RadioFamilyFirst.Checked Then
            autoMode = "LastFirst"
        Else
            'Defult statement
            autoMode = "FirstLast"
        End If

        Dim updates As New List(Of StudentNameUpdate)

        ' Only rows in DTGrid.Rows are seen, and those follow the search filter, so ticked rows
        ' hidden by the filter are neither counted by BtnSeparate nor split.
        For Each row As DataGridViewRow In DTGrid.Rows
            If row.IsNewRow Then Continue For
            Dim isChecked As Boolean = If(row.Cells("בחר").Value IsNot Nothing, CBool(row.Cells("בחר").Value), False)
            If Not isChecked Then Continue For

            Dim customerId As Integer = 0
            ' An id of 0, stored by LoadCustomers for a missing id, passes this check.
            If row.Cells("customer_id").Value IsNot Nothing AndAlso IsNumeric(row.Cells("customer_id").Value) Then
                customerId = CInt(row.Cells("customer_id").Value)
            Else
                Continue For
            End If

            Dim fullName As String = ""
            ' The column is picked here by ComboField's text, while the other methods go by its
            ' index; any other text skips the row.
            If ComboField.Text = "שם משפחה" Then
                fullName = If(row.Cells("שם_משפחה").Value IsNot Nothing, row.Cells("שם_משפחה").Value.ToString().Trim(), "")
            ElseIf ComboField.Text = "שם פרטי" Then
                fullName = If(row.Cells("שם_פרטי").Value IsNot Nothing, row.Cells("שם_פרטי").Value.ToString().Trim(), "")
            Else
                Continue For
            End If

            Dim newLastName As String = ""
            Dim newFirstName As String = ""

            Dim nameParts() As String = fullName.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A one-word or empty name has nothing to split and produces no update.
            If nameParts.Length < 2 Then Continue For

            ' A two-word name that is itself an exception entry is left whole and gets no update,
            ' for example "A B" when the list holds "a b", since case is ignored.
            If nameParts.Length = 2 Then
                Dim phrase = nameParts(0) & " " & nameParts(1)
                If exceptionFamilyNames.Any(Function(fam) String.Equals(fam, phrase, StringComparison.OrdinalIgnoreCase)) Then
                    Continue For
                End If
            End If


            ' Entries are tried in list order and the first match wins, and for each entry a match
            ' at the start is tested before one at the end. With entry "A B", "A B C" gives family
            ' "A B" and first name "C", and so does "C A B".
            Dim found As Boolean = False
            For Each fam In exceptionFamilyNames
                Dim famParts = fam.Split(" "c)

                If nameParts.Length >= famParts.Length Then
                    'For case family first    בדיקה אם השם המשותף נמצא בתחילת השם הכפול 
                    Dim beginOfName As String = String.Join(" ", nameParts.Take(famParts.Length))
                    If String.Equals(beginOfName, fam, StringComparison.OrdinalIgnoreCase) Then
                        newLastName = fam
                        newFirstName = String.Join(" ", nameParts.Skip(famParts.Length))
                        found = True
                        Exit For
                    End If

                    'fo case private first    כן בדיקה אם השם המשותף  נמצא  בסופ השם הכפול . 
                    Dim endOfName As String = String.Join(" ", nameParts.Skip(nameParts.Length - famParts.Length))
                    If String.Equals(endOfName, fam, StringComparison.OrdinalIgnoreCase) Then
                        newLastName = fam
                        newFirstName = String.Join(" ", nameParts.Take(nameParts.Length - famParts.Length))
                        found = True
                        Exit For
                    End If
                End If

            Next
            ' Without a match the radio choice decides. For "X Y Z", FirstLast makes "Z" the
            ' family name and "X Y" the first name, while LastFirst makes "X" the family name and
            ' "Y Z" the first name.
            If Not found Then
                If autoMode = "FirstLast" Then
                    'Defult FirstLast case
                    newLastName = nameParts(nameParts.Length - 1)
                    newFirstName = String.Join(" ", nameParts, 0, nameParts.Length - 1)
                ElseIf autoMode = "LastFirst" Then
                    newLastName = nameParts(0)
                    newFirstName = String.Join(" ", nameParts, 1, nameParts.Length - 1)
                End If

            End If

            updates.Add(New StudentNameUpdate With {
                    .StudentId = customerId,
                    .LastName = newLastName,
                    .FirstName = newFirstName
                })

            ' The grid shows the new names at once; the stored data changes only through
            ' UpdateStudentNames below.
            row.Cells("שם_משפחה").Value = newLastName
            row.Cells("שם_פרטי").Value = newFirstName
        Next

        AppServices.StudentData.UpdateStudentNames(updates)

        ' Clearing the cache makes LoadExceptionFamilyNames read the names again through
        ' GetStudentNames, so the grid shows the saved values with all ticks cleared.
        allCustomers = Nothing
        LoadExceptionFamilyNames(firstlast)

        MessageBox.Show("העדכון בוצע בהצלחה", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)

    End Sub

    Private Sub BtnSeparate_Click(sender As Object, e As EventArgs) Handles BtnSeparate.Click

        Try
            ' Checks run in order: field chosen, name order chosen, at least one ticked row, then
            ' a Yes/No confirmation showing the tick count.
            If ComboField.SelectedIndex = -1 Then
                MessageBox.Show("נא לבחור שם פרטי או שם משפחה", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)
                ComboField.Focus()
                Return
            End If

            If RadioFamilyFirst.Checked = False AndAlso RadioPrivateFirst.Checked = False Then
                MessageBox.Show("נא לבחור האם שם משפחה ראשון או שם פרטי", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)
                Return
            End If

            Dim markRows As Integer = 0
            For Each row As DataGridViewRow In DTGrid.Rows
                If row.IsNewRow Then Continue For

                Dim selected As Boolean = False
                If row.Cells("בחר").Value IsNot Nothing Then
                    ' TryParse on the cell text leaves selected False for anything that does not
                    ' read as a Boolean.
                    Boolean.TryParse(row.Cells("בחר").Value.ToString(), selected)
                End If

                If selected Then
                    markRows += 1
                End If
            Next

            If markRows = 0 Then
                MessageBox.Show("אין שורות מסומנות.", "אזהרה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)
                Return
            End If

            Dim answer As DialogResult = MessageBox.Show("האם לבצע הפרדת שם משפחה ושם פרטי?" & vbNewLine & markRows & " תלמידים", "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)

            If answer = DialogResult.Yes Then
                ' The Finally block restores the cursor on every exit, including the early Returns
                ' and any exception, which is shown with its stack trace.
                Cursor = Cursors.WaitCursor
                SplitFullName()
                ' The student list is reloaded only after the split has finished and been saved.
                FrmStudent1.LoadStudentList()
            End If
        Catch ex As Exception
            UiHelpers.MSG(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub txtNewName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNewName.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnAdd.PerformClick()
        End If
    End Sub

    Private Sub ComboField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboField.SelectedIndexChanged

        ' Index -1 disables the long-name filter controls; index 0 or 1 sets firstlast and reloads
        ' the grid, which drops any ticks and the search filter.
        Select Case Me.ComboField.SelectedIndex
            Case Is = -1
                Me.chkShowLongNames.Enabled = False
                Me.NumericUpDown1.Enabled = False

            Case Is = 0
                firstlast = False
                LoadExceptionFamilyNames(firstlast)
                Me.chkShowLongNames.Enabled = True
                Me.NumericUpDown1.Enabled = True

            Case Is = 1
                firstlast = True
                LoadExceptionFamilyNames(firstlast)
                Me.chkShowLongNames.Enabled = True
                Me.NumericUpDown1.Enabled = True

        End Select

    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        ' Only rows that pass the current search filter are ticked.
        For Each row As DataGridViewRow In DTGrid.Rows
            If Not row.IsNewRow Then
                row.Cells("בחר").Value = True
            End If
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Ticks are cleared only on rows shown by the current search filter.
        For Each row As DataGridViewRow In DTGrid.Rows
            If Not row.IsNewRow Then
                row.Cells("בחר").Value = False
            End If
        Next
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        ' No reload happens before a field is chosen, so the grid is not filled before ComboField
        ' sets which column to count.
        If ComboField.SelectedIndex < 0 Then Return
        LoadExceptionFamilyNames(firstlast)
    End Sub


    Private Sub FilterDataGrid(searchText As String)
        Try
            searchText = searchText.Trim()
            ' Nothing is filtered on an empty table, which also keeps the filter off before the
            ' grid is first loaded.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub

            Dim dv As DataView = dt.DefaultView

            If String.IsNullOrWhiteSpace(searchText) Then
                dv.RowFilter = ""
            Else
                ' Doubling single quotes keeps the text inside the RowFilter literal, wildcard and
                ' bracket characters are wrapped in brackets so LIKE matches them as text, and the
                ' trailing % makes this a starts-with match.
                Dim searchPattern As String = System.Text.RegularExpressions.Regex.Replace(searchText.Replace("'", "''"), "[\[\]*%]", "[$0]")

                ' Index 0 searches שם_פרטי and index 1 searches שם_משפחה; with no field chosen the
                ' method returns before recoloring.
                Select Case ComboField.SelectedIndex
                    Case -1
                        Return

                    Case 0
                        dv.RowFilter = $"שם_פרטי LIKE '{searchPattern}%'"

                    Case 1
                        dv.RowFilter = $"שם_משפחה LIKE '{searchPattern}%'"

                End Select
            End If

            ColorLongNameRows(firstlast)
            DTGrid.ClearSelection()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtSearch_TextChanged(sender As Object, e As EventArgs) Handles TxtSearch.TextChanged
        FilterDataGrid(TxtSearch.Text)
    End Sub


    Private Sub TxtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter selects the first row shown and moves focus there, and SuppressKeyPress keeps
            ' the key from reaching the text box.
            If DTGrid.Rows.Count > 0 Then
                DTGrid.Select()
                DTGrid.CurrentCell = DTGrid.Rows(0).Cells(0)
                DTGrid.Rows(0).Selected = True
            End If
            e.SuppressKeyPress = True
        End If
    End Sub

End Class
