''' <summary>
''' Lets the user load a CSV file or an Excel sheet into a grid, map its columns onto book or
''' student fields, and send the rows to the import services. btnChooseFile_Click loads the file and
''' fills the sheet list, and Cbo_SelectedIndexChanged reloads the grid when another Excel sheet is
''' picked. Choosing a radio button swaps the field captions and refills the eleven mapping combos
''' Cmb1–Cmb11 with the grid's column headers. BtnImport_Click checks the required mappings, builds
''' one item per non-empty grid row and passes the whole list to the data service in one call.
''' _selectedFilePath and _selectedFileExtension remember the loaded file so sheet switching can
''' reopen it, and PostImportCleanup resets this state afterwards.
''' </summary>
Public Class FrmImportExcel

    Private _selectedFilePath As String = ""
    Private _selectedFileExtension As String = ""
    ''' <summary>
    ''' Set only while PopulateSourceList is filling Cbo, so the selection change it causes does not
    ''' load the first sheet a second time.
    ''' </summary>
    Private _updatingSourceList As Boolean

    Private Sub FrmImportExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UiHelpers.EnableDoubleBuffering(DTGrid)

    End Sub
#Region "FUNCTIONS"
    ''' <summary>
    ''' Each combo is looked up by the control name "Cmb" plus 1 to 11 inside GroupBox1, and a name
    ''' that is not found is skipped. The leading empty item lets a field stay unmapped, and
    ''' GetValue then returns its default for that field.
    ''' </summary>
    Private Sub Load_BooksCombo()
        Dim CmbItems As New List(Of String)
        For Each column As DataGridViewColumn In DTGrid.Columns
            CmbItems.Add(column.HeaderText)
        Next

        For i = 1 To 11
            Dim cmb As ComboBox = CType(GroupBox1.Controls("Cmb" + i.ToString), ComboBox)
            If cmb IsNot Nothing Then
                cmb.Items.Clear()
                cmb.Items.Add("")
                cmb.Items.AddRange(CmbItems.ToArray())
            End If
        Next
    End Sub
    ''' <summary>
    ''' Label2 to Label12 caption the combos Cmb1 to Cmb11 in order. An asterisk marks the mappings
    ''' that BtnImport_Click insists on: the first two for books and the first four for students. If
    ''' neither radio button is checked, the captions stay as they were.
    ''' </summary>
    Private Sub LBL()
        If RB_Books.Checked = True Then
            Label2.Text = "קוד כותר:*"
            Label3.Text = "שם הכותר:*"
            Label4.Text = "קטגורייה:"
            Label5.Text = "סוג:"
            Label6.Text = "סופר:"
            Label7.Text = "הוצאה:"
            Label8.Text = "מיקום:"
            Label9.Text = "ISBN:"
            Label10.Text = "שנת הוצאה:"
            Label11.Text = "תקציר:"
            Label12.Text = "מאייר:"
        ElseIf (RB_Student.Checked = True) Then
            Label2.Text = "קוד תלמיד:*"
            Label3.Text = "שם פרטי:*"
            Label4.Text = "שם משפחה:*"
            Label5.Text = "ת.ז:*"
            Label6.Text = "כיתה:"
            Label7.Text = "כתובת:"
            Label8.Text = "ישוב:"
            Label9.Text = "טלפון:"
            Label10.Text = "נייד:"
            Label11.Text = "מייל:"
            Label12.Text = "הערות:"
        End If
    End Sub

#Region "BOOK IMPORT"
    ''' <summary>
    ''' Every item is built and checked before the service is called, so one bad row stops the
    ''' import before anything is sent. The progress bar is only set to full once the call returns,
    ''' and the Finally block in BtnImport_Click sets it back to 0.
    ''' </summary>
    Private Function ImportBooks() As ImportResult
        Dim books = BuildBookImportItems()
        ProgressBar1.Maximum = books.Count
        Dim result = AppServices.BookData.ImportBooks(books, Ch1.Checked, AppServices.LibraryOptions.DefaultRentDays)
        ProgressBar1.Value = ProgressBar1.Maximum
        Return result
    End Function

    Private Function BuildBookImportItems() As List(Of BookImportItem)
        Dim result As New List(Of BookImportItem)
        ' Row numbers reported to the user are the grid index plus one, so the first data row is
        ' reported as row 1.
        For Each row As DataGridViewRow In DTGrid.Rows
            If row.IsNewRow Then Continue For
            If IsImportRowEmpty(row) Then Continue For

            ' The year stays 0 when its column is unmapped or the cell is blank. For example,
            ' "1998" becomes 1998, while "abc" throws and names the row.
            Dim publishYear As Integer = 0
            Dim publishYearRaw As String = GetValue(row, Cmb9.Text)
            If publishYearRaw <> "" AndAlso Not Integer.TryParse(publishYearRaw, publishYear) Then
                Throw New InvalidOperationException("שנת ההוצאה אינה תקינה בשורה " & (row.Index + 1).ToString & ".")
            End If

            result.Add(New BookImportItem With {
                .SourceRowNumber = row.Index + 1,
                .BookId = If(Ch1.Checked, Nothing, GetValue(row, Cmb1.Text)),
                .Name = GetValue(row, Cmb2.Text),
                .Category = GetValue(row, Cmb3.Text),
                .BookType = GetValue(row, Cmb4.Text),
                .Actor = GetValue(row, Cmb5.Text),
                .Author = GetValue(row, Cmb6.Text),
                .Location = GetValue(row, Cmb7.Text),
                .Isbn = GetValue(row, Cmb8.Text),
                .PublishYear = publishYear,
                .Summary = GetValue(row, Cmb10.Text),
                .Illustrator = GetValue(row, Cmb11.Text)
            })
        Next

        Return result
    End Function
#End Region

#Region "STUDENT IMPORT"
    Private Function ImportStudents() As ImportResult
        Dim students = BuildStudentImportItems()
        ProgressBar1.Maximum = students.Count
        Dim result = AppServices.StudentData.ImportStudents(students, Ch1.Checked)
        ProgressBar1.Value = ProgressBar1.Maximum
        Return result
    End Function

    Private Function BuildStudentImportItems() As List(Of StudentImportItem)
        Dim result As New List(Of StudentImportItem)
        For Each row As DataGridViewRow In DTGrid.Rows
            If row.IsNewRow Then Continue For
            If IsImportRowEmpty(row) Then Continue For

            ' The student ID must parse as an integer whenever Ch1 is unchecked. A blank cell also
            ' fails TryParse and stops the build with that row's number.
            Dim studentId As Integer? = Nothing
            If Not Ch1.Checked Then
                Dim studentText = GetValue(row, Cmb1.Text)
                Dim id As Integer
                If Not Integer.TryParse(studentText, id) Then
                    Throw New InvalidOperationException("קוד התלמיד אינו תקין בשורה " & (row.Index + 1).ToString & ".")
                End If
                studentId = id
            End If

            result.Add(New StudentImportItem With {
                .SourceRowNumber = row.Index + 1,
                .StudentId = studentId,
                .FirstName = GetValue(row, Cmb2.Text),
                .LastName = GetValue(row, Cmb3.Text),
                .IdentityNumber = GetValue(row, Cmb4.Text),
                .ClassName = GetValue(row, Cmb5.Text),
                .Street = GetValue(row, Cmb6.Text),
                .Town = GetValue(row, Cmb7.Text),
                .Phone = GetValue(row, Cmb8.Text),
                .Mobile = GetValue(row, Cmb9.Text),
                .Email = GetValue(row, Cmb10.Text),
                .Memo = GetValue(row, Cmb11.Text)
            })
        Next

        Return result
    End Function
#End Region

    ''' <summary>
    ''' A row counts as empty when every cell is Nothing, DBNull or only whitespace, and a row with
    ''' no cells also counts as empty. Blank trailing rows from a sheet are skipped this way instead
    ''' of becoming items with empty fields.
    ''' </summary>
    Private Function IsImportRowEmpty(ByVal row As DataGridViewRow) As Boolean
        For Each cell As DataGridViewCell In row.Cells
            If cell.Value Is Nothing OrElse cell.Value Is DBNull.Value Then Continue For
            If Not String.IsNullOrWhiteSpace(Convert.ToString(cell.Value)) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' The combo text is used as a column name on the row, and the value comes back trimmed. A
    ''' blank mapping or a Nothing cell returns defaultValue, except that the literal column name
    ''' "publish_date" returns "0". A DBNull cell is not Nothing, so it reaches ToString and comes
    ''' back as an empty string.
    ''' </summary>
    Private Function GetValue(ByVal row As DataGridViewRow, ByVal columnName As String, Optional ByVal defaultValue As String = "") As String
        If String.IsNullOrWhiteSpace(columnName) OrElse row.Cells(columnName).Value Is Nothing Then
            Return If(columnName = "publish_date", "0", defaultValue)
        End If

        Return row.Cells(columnName).Value.ToString().Trim()
    End Function

#End Region

    ''' <summary>
    ''' The body runs only when this button becomes checked, so clearing it in PostImportCleanup
    ''' changes nothing here.
    ''' </summary>
    Private Sub RB_Books_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Books.CheckedChanged
        If RB_Books.Checked = True Then

            LBL()
            Load_BooksCombo()
            GroupBox1.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' A checked Ch1 disables the ID mapping. The builders and BtnImport_Click also read Ch1 and
    ''' skip the ID in that case.
    ''' </summary>
    Private Sub Ch1_CheckedChanged(sender As Object, e As EventArgs) Handles Ch1.CheckedChanged
        If Ch1.Checked = True Then
            Cmb1.Enabled = False
        Else
            Cmb1.Enabled = True
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        If Cbo.ComboBox.Text = "" Then
            GroupBox2.Visible = False
            BtnImport.Visible = False
        Else
            GroupBox2.Visible = True
            BtnImport.Visible = True
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs)
        Try
            Close()
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, vbCritical)
        End Try
    End Sub

    Private Sub RB_Student_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Student.CheckedChanged

        If RB_Student.Checked = True Then
            LBL()
            Load_BooksCombo()
            GroupBox1.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Only the first Excel sheet is loaded here, and other sheets are loaded when they are chosen
    ''' in Cbo. A CSV file gets one list entry, its file name without the extension.
    ''' </summary>
    Private Sub btnChooseFile_Click(sender As Object, e As EventArgs) Handles btnChooseFile.Click
        Try
            OpenFileDialog1.Filter = "Excel or CSV|*.xls;*.xlsx;*.csv|Excel Files|*.xls;*.xlsx|CSV Files|*.csv"
            OpenFileDialog1.Title = "בחר קובץ Excel או CSV"
            Dim result = OpenFileDialog1.ShowDialog
            If result = Windows.Forms.DialogResult.Cancel Then Return

            Dim filePath = OpenFileDialog1.FileName
            Dim extension = System.IO.Path.GetExtension(filePath).ToLowerInvariant()

            If Not System.IO.File.Exists(filePath) Then
                UiHelpers.MSG("הקובץ לא נמצא", vbCritical)
                Return
            End If

            ' Any exception from the loaders, including the empty-sheet check, reaches the Catch
            ' block. In that case the stored path, extension and file label keep their previous
            ' values.
            Dim sheetTable As DataTable
            Dim sheetNames As New List(Of String)()

            If extension = ".csv" Then
                sheetTable = AppServices.ImportFiles.LoadCsv(filePath)
                sheetNames.Add(System.IO.Path.GetFileNameWithoutExtension(filePath))
            ElseIf extension = ".xls" OrElse extension = ".xlsx" Then
                sheetNames = AppServices.ImportFiles.GetExcelSheetNames(filePath)
                If sheetNames.Count = 0 Then
                    Throw New InvalidOperationException("לא נמצאו גיליונות בקובץ Excel.")
                End If

                sheetTable = AppServices.ImportFiles.LoadExcelSheet(filePath, sheetNames(0))
            Else
                UiHelpers.MSG("סוג הקובץ אינו נתמך", vbCritical)
                Return
            End If

            ' These are set only after a table has loaded, because Cbo_SelectedIndexChanged
            ' reopens _selectedFilePath when the sheet changes.
            _selectedFilePath = filePath
            _selectedFileExtension = extension
            LblFileName.Text = OpenFileDialog1.SafeFileName
            PopulateSourceList(sheetNames)
            DisplayImportData(sheetTable)

            ' If a target type was already chosen, the mapping combos are rebuilt from the new
            ' grid's columns.
            If RB_Books.Checked OrElse RB_Student.Checked Then
                LBL()
                Load_BooksCombo()
                GroupBox1.Visible = True
            End If

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, vbCritical)
        End Try
    End Sub

    Private Sub PopulateSourceList(ByVal sourceNames As IEnumerable(Of String))
        ' The flag is cleared in Finally, so an exception while filling the list cannot leave
        ' sheet loading switched off.
        _updatingSourceList = True
        Try
            ' The items are added by hand, so any earlier data binding is removed before Items is
            ' touched.
            Cbo.ComboBox.DataSource = Nothing
            Cbo.ComboBox.Items.Clear()
            Cbo.ComboBox.Items.AddRange(sourceNames.ToArray())
            If Cbo.ComboBox.Items.Count > 0 Then
                Cbo.ComboBox.SelectedIndex = 0
            End If
        Finally
            _updatingSourceList = False
        End Try
    End Sub

    Private Sub DisplayImportData(ByVal table As DataTable)
        DTGrid.DataSource = table
        LblCount.Text = " רשומות " + table.Rows.Count.ToString()
    End Sub

    Private Sub BtnImport_Click(sender As Object, e As EventArgs) Handles BtnImport.Click

        ' An empty file label means no file was loaded, or the last import already cleared it.
        If LblFileName.Text = "" Then
            GoTo SELECT_EXCEL_FILE
        End If

        Application.UseWaitCursor = True
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        ' The Exit Sub statements for missing mappings still run the Finally block, so the wait
        ' cursor and progress bar are reset on every path out.
        Try
            If RB_Books.Checked = True Then
                'check compulsory fields 
                If Ch1.CheckState <> CheckState.Checked Then
                    If String.IsNullOrWhiteSpace(Cmb1.Text) Then
                        UiHelpers.MSG("קוד כותר חסר.", vbCritical)
                        Exit Sub
                    End If
                End If
                If Cmb2.Text = "" Then
                    UiHelpers.MSG("שם כותר חסר.", vbCritical)
                    Exit Sub
                End If


                Dim r = ImportBooks()
                UiHelpers.MSG("ייבוא הקובץ בוצע בהצלחה." & vbCrLf & "יובאו " & r.ImportedCount.ToString("N0") & " כותרים.", vbInformation)
                PostImportCleanup()
                ' The refresh runs only after a successful import. An exception skips the cleanup
                ' and the refresh, so the grid and mappings stay in place for another try.
                AppServices.FormRefresh.RefreshOpenForms(True, True, True, True)


            ElseIf RB_Student.Checked = True Then
                If Ch1.CheckState <> CheckState.Checked Then
                    If String.IsNullOrWhiteSpace(Cmb1.Text) Then
                        UiHelpers.MSG("קוד תלמיד חסר.", vbCritical)
                        Exit Sub
                    End If
                End If

                If Cmb2.Text = "" Then
                    UiHelpers.MSG("שם פרטי חסר.", vbCritical)
                    Exit Sub
                End If
                If Cmb3.Text = "" Then
                    UiHelpers.MSG("שם משפחה חסר.", vbCritical)
                    Exit Sub
                End If
                If Cmb4.Text = "" Then
                    UiHelpers.MSG("ת.ז חסר.", vbCritical)
                    Exit Sub
                End If

                Dim r = ImportStudents()
                UiHelpers.MSG("ייבוא הקובץ בוצע בהצלחה." & vbCrLf & "יובאו " & r.ImportedCount.ToString("N0") & " תלמידים.", vbInformation)
                PostImportCleanup()
                AppServices.FormRefresh.RefreshOpenForms(True, True, True, True)

            End If
        Catch ex As Exception
            UiHelpers.MSG("שגיאה: " + ex.Message, vbCritical)
        Finally
            ProgressBar1.Value = 0
            Application.UseWaitCursor = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
        ' Without this statement, control would fall into the label below and show the no-file
        ' message after every import.
        Exit Sub


SELECT_EXCEL_FILE:
        UiHelpers.MSG("נא לבחור קובץ אקסל", vbCritical)
    End Sub

    ''' <summary>
    ''' All file state is cleared and both radio buttons are unchecked, so the next import must
    ''' start with a new file and a new target choice.
    ''' </summary>
    Private Sub PostImportCleanup()
        DTGrid.DataSource = Nothing
        GroupBox1.Visible = False
        LblFileName.Text = ""
        _selectedFilePath = ""
        _selectedFileExtension = ""
        Cbo.ComboBox.DataSource = Nothing
        Cbo.ComboBox.Items.Clear()
        RB_Books.Checked = False
        RB_Student.Checked = False
        LblCount.Text = "רשומות"
    End Sub


#Region "IMPORT EXCEL"
    ''' <summary>
    ''' The import controls are shown or hidden first, even while PopulateSourceList is filling the
    ''' list.
    ''' </summary>
    Private Sub Cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        Dim hasSelection = Cbo.ComboBox.Text <> ""
        If hasSelection Then
            GroupBox2.Visible = True
            BtnImport.Visible = True
        Else
            GroupBox2.Visible = False
            BtnImport.Visible = False
        End If

        ' The sheet is not reloaded while the list is being filled, when nothing is selected or
        ' when no file is stored. A CSV file is not reloaded either, because its single table was
        ' loaded when the file was chosen.
        If _updatingSourceList OrElse Not hasSelection OrElse _selectedFilePath = "" Then Return
        If _selectedFileExtension = ".csv" Then Return

        Application.UseWaitCursor = True
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Dim selectedSheetTable = AppServices.ImportFiles.LoadExcelSheet(_selectedFilePath, Cbo.ComboBox.Text)
            DisplayImportData(selectedSheetTable)

            If RB_Books.Checked OrElse RB_Student.Checked Then
                LBL()
                Load_BooksCombo()
                GroupBox1.Visible = True
            End If
        Catch ex As Exception
            DTGrid.DataSource = Nothing
            LblCount.Text = "רשומות"
            GroupBox1.Visible = False
            BtnImport.Visible = False
            UiHelpers.MSG("שגיאה בטעינת הגיליון: " + ex.Message, vbCritical)
        Finally
            Application.UseWaitCursor = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub


#End Region

    Private Sub BtnOpenFile_Click(sender As Object, e As EventArgs) Handles BtnOpenFile.Click
        Me.Close()
    End Sub


End Class
