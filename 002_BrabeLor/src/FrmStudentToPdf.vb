''' <summary>
''' Collects label settings from the form's controls and produces a student-label PDF from the list
''' in StudentItems. Load restores the saved vertical offset into NumericUpDown1. The create button
''' turns the current control values into a StudentLabelPdfOptions, passes it with the students to
''' AppServices.StudentLabelPdf.Generate, then opens the written file. Errors are shown in
''' right-to-left message boxes instead of being thrown.
''' </summary>
Public Class FrmStudentToPdf
    Private selectedColor As iTextSharp.text.BaseColor = iTextSharp.text.BaseColor.WHITE

    ' רשימת תלמידים שתועבר מהטופס המקור
    Public Property StudentItems As New List(Of StudentLabelItem)

    Private Sub FrmStudentToPdf_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim savedOffset As Decimal = AppServices.PdfSettings.LoadVerticalOffset(NumericUpDown1.Minimum)
            ' Setting Value outside Minimum..Maximum throws, so a saved offset out of range falls
            ' back to the minimum. Any failure while loading is swallowed and leaves the designer
            ' value.
            If savedOffset >= NumericUpDown1.Minimum AndAlso savedOffset <= NumericUpDown1.Maximum Then
                NumericUpDown1.Value = savedOffset
            Else
                NumericUpDown1.Value = NumericUpDown1.Minimum
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnPickColor_Click(sender As Object, e As EventArgs) Handles btnPickColor.Click
        Try
            Dim cd As New ColorDialog()
            If cd.ShowDialog() = DialogResult.OK Then
                Dim wfColor = cd.Color
                ' המרה ל-iTextSharp.text.BaseColor
                selectedColor = New iTextSharp.text.BaseColor(CInt(wfColor.R), CInt(wfColor.G), CInt(wfColor.B))
                btnPickColor.BackColor = wfColor
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the controls fresh on each call, so edits made after loading apply on the next click.
    ''' A Nothing store name becomes an empty string. The output path is a fixed relative name, so
    ''' every run writes the same file in the process's current directory.
    ''' </summary>
    Private Function CreatePdfOptions() As StudentLabelPdfOptions
        Return New StudentLabelPdfOptions() With {
            .CopiesPerLabel = CInt(NumericUpDownCopies.Value),
            .SkipLabelsFirstPage = CInt(nudSkip.Value),
            .VerticalOffset = NumericUpDown1.Value,
            .DrawBorder = CheckBox1.Checked,
            .ShowClass = CheckBox2.Checked,
            .ShowIdentityNumber = CheckBox3.Checked,
            .StoreName = If(AppServices.LibraryOptions.StoreName, String.Empty),
            .OutputFilePath = "מדבקות_תלמידים.pdf"
        }
    End Function

    ''' <summary>
    ''' Generates the student label PDF through the application's label PDF service and opens it.
    ''' </summary>
    Private Sub GenerateStudentLabelPdfUsingService(students As List(Of StudentLabelItem), options As StudentLabelPdfOptions)
        Try
            ' Sets the wait cursor at application, form and current level, then pumps messages so
            ' the cursor appears before Generate blocks the UI thread.
            Application.UseWaitCursor = True
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            AppServices.StudentLabelPdf.Generate(students, options)

            ' Runs only if Generate returned without throwing, and opens the PDF with the
            ' application associated with its extension.
            System.Diagnostics.Process.Start(options.OutputFilePath)

        Catch ioEx As System.IO.IOException
            ' Handle file-in-use errors with a user-friendly message
            If ioEx.Message.ToLower().Contains("because it is being used") OrElse
               ioEx.Message.ToLower().Contains("נמצא בשימוש") OrElse
               ioEx.HResult = -2147024864 Then ' Common HResult for "file in use" errors

                MessageBox.Show("הקובץ פתוח, נא לסגור אותו ולנסות שוב.",
                              "הקובץ בשימוש",
                              MessageBoxButtons.OK,
                              MessageBoxIcon.Exclamation,
                              MessageBoxDefaultButton.Button1,
                              MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            Else
                ' Other IO errors
                MessageBox.Show("שגיאת קלט/פלט: " & ioEx.Message & vbCrLf & "StackTrace:" & vbCrLf & ioEx.StackTrace,
                              "שגיאת IO",
                              MessageBoxButtons.OK,
                              MessageBoxIcon.Error,
                              MessageBoxDefaultButton.Button1,
                              MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            End If
        Catch ex As Exception
            ' Catches non-IO failures from either Generate or Process.Start.
            MessageBox.Show("שגיאה כללית: " & ex.Message,
                          "שגיאה",
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Error,
                          MessageBoxDefaultButton.Button1,
                          MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        Finally
            ' Runs on success and on every caught error, so the cursors never stay in the waiting
            ' state.
            Application.UseWaitCursor = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub BtnCreatPdf_Click(sender As Object, e As EventArgs) Handles BtnCreatPdf.Click
        Try
            ' An empty or Nothing list returns silently, with no message and no file written.
            If StudentItems Is Nothing OrElse StudentItems.Count = 0 Then
                Return
            End If

            ' Create options
            Dim options As StudentLabelPdfOptions = CreatePdfOptions()

            GenerateStudentLabelPdfUsingService(StudentItems, options)

        Catch ex As Exception
            ' Catches anything thrown outside the generation method, such as while building the
            ' options, since that method handles its own errors.
            MessageBox.Show(ex.Message & vbCrLf & "StackTrace:" & vbCrLf & ex.StackTrace,
                String.Empty,
                MessageBoxButtons.OK,
                MessageBoxIcon.None,
                MessageBoxDefaultButton.Button1,
                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the dialog form.
    ''' </summary>
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
