Imports System.IO
''' <summary>
''' Dialog for renaming one student's ID. The caller sets OldStudentID before the form is shown.
''' Saving validates the new ID, asks StudentData to change it, appends a line to a text log and
''' refreshes the open forms.
''' </summary>
Public Class FrmChangeStudentID
    ''' <summary>
    ''' Load shows this value unchanged, and save parses it as an Integer. A non-numeric value
    ''' therefore fails only when the user clicks save.
    ''' </summary>
    Public Property OldStudentID As String

    Private Sub FrmChangeStudentID_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = "שינוי קוד תלמיד"
        LblSelectedId.Text = OldStudentID
        TxtId.Select()
    End Sub

    ''' <summary>
    ''' The checks run in this order: empty, non-numeric new ID, non-numeric old ID, then duplicate.
    ''' Each failure returns early, so ChangeId gets two parsed integers and an unused new ID. If
    ''' ChangeId returns False, no message appears and the form stays open.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            If TxtId.Text.Trim = "" Then
                UiHelpers.MSG("נא לרשום קוד תלמיד.", MsgBoxStyle.Exclamation)
                TxtId.Select()
                Exit Sub
            End If

            Dim newStudentId As Integer
            Dim oldStudentId As Integer

            ' TryParse also rejects digit strings beyond Integer range, such as "99999999999", so
            ' these get the invalid-number message too.
            If Not Integer.TryParse(TxtId.Text.Trim(), newStudentId) Then
                UiHelpers.MSG("קוד התלמיד החדש אינו מספר תקין.", MsgBoxStyle.Exclamation)
                TxtId.SelectAll()
                Exit Sub
            End If

            ' Throwing sends this case to the Catch below, which shows the general error box.
            If Not Integer.TryParse(Me.OldStudentID, oldStudentId) Then
                Throw New InvalidOperationException("קוד התלמיד הישן אינו מספר תקין.")
            End If

            ' The parsed value is turned back into a string, which drops leading zeros. For
            ' example, "007" is checked as "7".
            If AppServices.StudentData.ExistsById(newStudentId.ToString()) Then
                MessageBox.Show("קוד תלמיד זה קיים במערכת, נא לבחור קוד אחר בבקשה.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                TxtId.Select()
                Exit Sub
            End If

            If AppServices.StudentData.ChangeId(oldStudentId, newStudentId) Then
                ' Runs only after a successful change. WriteChangeLog catches its own errors, so a
                ' logging failure never reaches the outer error box.
                WriteChangeLog(oldStudentId, newStudentId)
                MessageBox.Show("שינוי קוד התלמיד בוצע בהצלחה", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                AppServices.FormRefresh.RefreshOpenForms(True, True, True, True)
                Me.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("שגיאה בשינוי קוד תלמיד:" & vbCrLf & ex.Message, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    Private Sub WriteChangeLog(ByVal oldStudentId As Integer, ByVal newStudentId As Integer)
        Try
            ' True opens the file in append mode and creates it if it is missing, so each change
            ' adds one line.
            Using writer As New StreamWriter(Path.Combine(AppConfiguration.ApplicationDirectory, "שינוי_קוד_תלמיד.txt"), True)
                writer.WriteLine(String.Format("{0}: {1} השתנה ל- {2}", DateTime.Now, oldStudentId, newStudentId))
            End Using
        Catch ex As Exception
            MessageBox.Show("קוד התלמיד שונה, אך לא ניתן היה לכתוב לקובץ היומן:" & vbCrLf & ex.Message, "אזהרה",
                MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1,
                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub


    Private Sub TxtId_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtId.KeyPress
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True ' מונע מהמשתמש להקליד תווים אחרים חוץ ממספרים ולחיצת[Back]
        End If
    End Sub

    ''' <summary>
    ''' Example: for "12a3" with the caret at index 3, two digits come before the caret. After
    ''' stripping, the text is "123" and the caret goes back to index 2.
    ''' </summary>
    Private Sub TxtId_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtId.TextChanged
        ' מחיקת כל מה שלא מספרים אם בהעתקה ע"י קליק ימני 
        Dim cursorPos As Integer = TxtId.Text.Take(TxtId.SelectionStart).Count(Function(c) Char.IsDigit(c))
        TxtId.Text = New String(TxtId.Text.Where(Function(c) Char.IsDigit(c)).ToArray())
        TxtId.SelectionStart = cursorPos ' מחזיר את המיקום האחרון של המקשה
    End Sub


    ''' <summary>
    ''' If the lookup fails, the Catch unchecks the box. That runs this handler again through the
    ''' Else branch, which unlocks and clears the field.
    ''' </summary>
    Private Sub ChAutoNumber_CheckedChanged(sender As Object, e As EventArgs) Handles ChAutoNumber.CheckedChanged
        Try
            If ChAutoNumber.Checked Then
                TxtId.ReadOnly = True
                TxtId.Text = AppServices.StudentData.GetNextAvailableId(1).ToString()
            Else
                TxtId.ReadOnly = False
                TxtId.Clear()
                TxtId.Select()

            End If
        Catch ex As Exception
            MessageBox.Show("שגיאה בקבלת קוד תלמיד פנוי:" & vbCrLf & ex.Message, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            ChAutoNumber.Checked = False
        End Try
    End Sub

End Class
