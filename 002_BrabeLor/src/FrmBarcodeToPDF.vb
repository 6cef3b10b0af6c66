''' <summary>
''' Lets the user turn book labels into a PDF, either from the shared barcode queue exposed through
''' PrintItems or from a caller-supplied SelectedItems list. Load restores the saved copy count,
''' border, offset and highlight colour into the controls and binds the grid to the queue. Both
''' create buttons build options from the current control values through CreateBookLabelPdfOptions,
''' then pass them to GenerateBookLabelPdfUsingService, which calls the PDF service and opens the
''' result. The remove and clear buttons change the queue, then rebind the grid and refresh the
''' counters. The selectedColor field is shared by the colour picker, the PDF options and the
''' settings saved on closing.
''' </summary>
Public Class FrmBarcodeToPDF

    ''' <summary>
    ''' Starts as white until Load replaces it with the stored colour; the picker changes it only
    ''' when the dialog returns OK.
    ''' </summary>
    Private selectedColor As Color = Color.White 'Global Var.

    ''' <summary>
    ''' Printed by BtnCreatPdf; if a caller leaves it Nothing or empty, that button does nothing.
    ''' </summary>
    Public Property SelectedItems As List(Of LabelItem) = New List(Of LabelItem)
    ''' <summary>
    ''' Read from the queue service on every access, so the grid, the counters and the print path
    ''' all use the queue's current list.
    ''' </summary>
    Private ReadOnly Property PrintItems As List(Of LabelItem)
        Get
            Return AppServices.BarcodeQueue.Items
        End Get
    End Property

    '--------------------------------------------
    '   Load  Form
    '--------------------------------------------
    Private Sub FrmBarcodeToPDF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Called before the risky steps, so the count labels are filled even if a later step
            ' throws into the Catch.
            UpdateCounters()

            ' A stored copy count outside Minimum..Maximum is clamped into the range, so the
            ' saved settings and the grid binding below still load.
            NumericUpDownCopies.Value = Math.Max(NumericUpDownCopies.Minimum, Math.Min(NumericUpDownCopies.Maximum, CDec(AppServices.LibraryOptions.StickerCopies)))

            ' The stored offset is checked against the control's range below and falls back to
            ' Minimum, because assigning an out-of-range Value to a NumericUpDown throws.
            Dim settings = AppServices.PdfSettings.LoadBookSettings(NumericUpDown1.Minimum)
            selectedColor = settings.HighlightColor
            btnPickColor.BackColor = settings.HighlightColor
            CheckBox1.Checked = settings.DrawBorder
            If settings.VerticalOffset >= NumericUpDown1.Minimum AndAlso settings.VerticalOffset <= NumericUpDown1.Maximum Then
                NumericUpDown1.Value = settings.VerticalOffset
            Else
                NumericUpDown1.Value = NumericUpDown1.Minimum
            End If

            ' Load the LabelItem list into the grid
            If PrintItems IsNot Nothing AndAlso PrintItems.Count > 0 Then
                BindGrid(PrintItems)
            End If

            ' Bind the model/list like this:
            DataGridView1.AutoGenerateColumns = True
            ' DataSource is cleared and assigned again after AutoGenerateColumns is set to True, so
            ' the columns are generated even when BindGrid above left it False.
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = PrintItems                ' your List(Of LabelItem)
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            DataGridView1.ReadOnly = True
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DataGridView1.MultiSelect = False
            DataGridView1.DefaultCellStyle.ForeColor = Color.Black


            ' Called again after the final binding so the labels match the list the grid now
            ' shows.
            UpdateCounters()
        Catch ex As Exception
            ' On any load failure the form still opens, keeping whatever values were set before
            ' the exception.
            MessageBox.Show("שגיאה בטעינת הטופס: " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub


    Private Sub btnPickColor_Click(sender As Object, e As EventArgs) Handles btnPickColor.Click
        Try
            ' The dialog does not start from selectedColor, and Cancel leaves the current colour
            ' unchanged.
            Dim colorDialog As New ColorDialog()
            If colorDialog.ShowDialog() = DialogResult.OK Then
                Dim newColor As Color = colorDialog.Color

                selectedColor = newColor    'Global Var.

                btnPickColor.BackColor = newColor ' הצגת הצבע לצד הכפתור
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Function CreateBookLabelPdfOptions() As BookLabelPdfOptions
        ' Values are read when the button is clicked; CInt rounds halves to even, so 2.5 copies
        ' would become 2. A Nothing store name becomes an empty string, and the relative file name
        ' resolves against the process working directory.
        Dim options As New BookLabelPdfOptions() With {
            .CopiesPerLabel = CInt(NumericUpDownCopies.Value),
            .SkipLabelsFirstPage = CInt(nudSkip.Value),
            .VerticalOffset = NumericUpDown1.Value,
            .DrawBorder = CheckBox1.Checked,
            .HighlightColor = selectedColor,
            .StoreName = If(AppServices.LibraryOptions.StoreName, String.Empty),
            .OutputFilePath = "מדבקות_כותרים.pdf"
        }
        Return options
    End Function
    Private Sub GenerateBookLabelPdfUsingService(items As List(Of LabelItem), options As BookLabelPdfOptions)
        Try
            Try
                ' The wait cursor is set at four levels, and DoEvents lets it repaint before the
                ' blocking generation; the Finally block resets all four, even on error.
                Application.UseWaitCursor = True
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()


                AppServices.BookLabelPdf.Generate(items, options)
                ' Runs only when Generate returns without throwing, so only a newly written file
                ' is opened.
                Process.Start(options.OutputFilePath)
            Catch ex As IO.IOException
                ' A locked output file is recognised by English or Hebrew message text or by one
                ' specific HResult, so a PDF left open in a viewer gets a "close and retry"
                ' message instead of the stack trace.
                If ex.Message.ToLower().Contains("because it is being used") OrElse
   ex.Message.ToLower().Contains("נמצא בשימוש") OrElse
   ex.HResult = -2147024864 Then

                    MessageBox.Show("הקובץ פתוח, נא לסגור אותו ולנסות שוב.",
                    "הקובץ בשימוש",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation,
                    MessageBoxDefaultButton.Button1,
                    MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Else
                    MessageBox.Show("שגיאת קלט/פלט: " & ex.Message & vbCrLf & "StackTrace:" & vbCrLf & ex.StackTrace,
                        "שגיאת IO",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error,
                        MessageBoxDefaultButton.Button1,
                        MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                End If
            Catch ex As Exception
                ' Non-IO failures, including failures from Process.Start, land here and show only
                ' the message text.
                MessageBox.Show("שגיאה כללית: " & ex.Message,
                    "שגיאה",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error,
                    MessageBoxDefaultButton.Button1,
                    MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            End Try
        Finally
            Application.UseWaitCursor = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub BtnCreatPdf_Click(sender As Object, e As EventArgs) Handles BtnCreatPdf.Click
        Try

            If SelectedItems Is Nothing OrElse SelectedItems.Count = 0 Then
                Return ' Nothing to do
            End If
            Dim options As BookLabelPdfOptions = CreateBookLabelPdfOptions()
            GenerateBookLabelPdfUsingService(SelectedItems, options)
        Catch ex As Exception
            MessageBox.Show("שגיאה ביצירת טופס: " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    ''' <summary>
    ''' Only border, offset and colour are saved here; the copy count and skip count are not, and a
    ''' failed save is ignored so the form still closes.
    ''' </summary>
    Private Sub FrmBarcodeToPDF_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            AppServices.PdfSettings.SaveBookSettings(New PdfUserSettings With {
                .DrawBorder = CheckBox1.Checked,
                .VerticalOffset = NumericUpDown1.Value,
                .HighlightColor = selectedColor
                })
        Catch ex As Exception
        End Try
    End Sub


    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Close()
    End Sub


    ''' <summary>
    ''' Prints the whole queue regardless of grid selection; exceptions reaching this level are
    ''' ignored.
    ''' </summary>
    Private Sub BtnCreatPdfFromList_Click(sender As Object, e As EventArgs) Handles BtnCreatPdfFromList.Click
        Try
            If PrintItems.Count = 0 Then
                Return ' Nothing to print
            End If

            Dim options As BookLabelPdfOptions = CreateBookLabelPdfOptions()

            GenerateBookLabelPdfUsingService(PrintItems, options)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BindGrid(items As List(Of LabelItem))
        ' Clearing first makes the grid rebind even when the same list instance is assigned again.
        DataGridView1.DataSource = Nothing          ' Reset
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = items
        UpdateCounters()
    End Sub

    Private Function FormatBookCount(count As Integer) As String
        ' Only a count of exactly 1 uses the singular phrase; 0 gives "0 כותרים" and 3 gives "3
        ' כותרים".
        Return If(count = 1, "כותר אחד", CStr(count) & " כותרים")
    End Function

    Private Sub UpdateCounters()
        ' A Nothing list counts as zero, so the labels can be updated before either list exists.
        Dim itemsSelectFromAllItems = If(SelectedItems Is Nothing, 0, SelectedItems.Count)
        Dim allitems = If(PrintItems Is Nothing, 0, PrintItems.Count)

        LblSelectedCount.Text = "נבחרו להדפסה: " & FormatBookCount(itemsSelectFromAllItems)
        LblCount.Text = FormatBookCount(allitems)
    End Sub


    Private Sub BtnRemoveSelected_Click(sender As Object, e As EventArgs) Handles BtnRemoveSelected.Click
        Try
            ' MultiSelect is False, so the loop handles at most one row.
            If DataGridView1.SelectedRows.Count = 0 Then Return

            ' Remove by Barcode id  the  mapped LabelItem  from the service
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                Dim itemref = TryCast(row.DataBoundItem, LabelItem)
                If itemref IsNot Nothing Then
                    ' The queue removes by the item's קוד_כותר value, so the service decides which
                    ' entries match that code.
                    AppServices.BarcodeQueue.Remove(itemref.קוד_כותר)
                End If
            Next

            ' A plain List raises no change notifications, so the grid is rebound to stop it
            ' showing removed rows.
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = PrintItems
            UpdateCounters()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnClearQueue_Click(sender As Object, e As EventArgs) Handles BtnClearQueue.Click
        Try
            If PrintItems.Count = 0 Then Return
            ' The grid is rebound afterwards for the same reason as in the remove handler, which
            ' brings both count labels back to zero.
            AppServices.BarcodeQueue.Clear()
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = PrintItems
            UpdateCounters()
        Catch ex As Exception

        End Try
    End Sub

End Class
