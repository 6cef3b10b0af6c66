''' <summary>
''' Windows Forms screen that lists orders in a grid, saves a new order from the student and book
''' text boxes, and offers a right-click menu to turn the chosen order into a rental or delete it.
''' The shared RowIndex field links the parts: DTGrid_CellMouseUp and Menu1_Opening set it to the
''' row under the mouse, and the rent and delete handlers act on that row. Each successful save,
''' rental or delete calls MDI.RefreshOrderNotification and then List, which reloads the whole grid
''' from OrderData.GetAll.
''' </summary>
Public Class FrmOrders


    Private Sub FrmOrders_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            UiHelpers.EnableDoubleBuffering(DTGrid)
            List()
        Catch ex As Exception
            ' Load errors show the message and stack trace in a right-aligned, right-to-left
            ' message box with an empty caption.
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to the full result of GetAll on every call. The widths are set by column
    ''' position (2 and 6), so they depend on the column order GetAll returns. Any exception, such
    ''' as fewer than seven columns, is swallowed and leaves the grid as bound.
    ''' </summary>
    Public Sub List()
        Try
            DTGrid.DataSource = AppServices.OrderData.GetAll()
            DTGrid.Columns(2).Width = 200
            DTGrid.Columns(6).Width = 200

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Row the context menu acts on, with -1 meaning none. It is set by Menu1_Opening and
    ''' DTGrid_CellMouseUp. The rent and delete handlers recheck its range because List may have
    ''' reloaded the grid with fewer rows.
    ''' </summary>
    Dim RowIndex As Integer = -1


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Try

                ' The student is checked before the book. Each failure moves focus to the matching
                ' search button and stops before anything is saved.
                If TxtStudent.Text = "" Then
                    UiHelpers.MSG("נא לבחור תלמיד.", MsgBoxStyle.Critical)
                    btnSearchStudent.Select()
                    Exit Sub
                End If

                If TxtBook.Text = "" Then
                    UiHelpers.MSG("נא לבחור כותר.", MsgBoxStyle.Critical)
                    btnSearchBook.Select()
                    Exit Sub
                End If

                ' TxtStudent must parse as Int32. Non-numeric text throws FormatException, which
                ' the inner Catch shows as a message. When Save returns False the boxes are not
                ' cleared, so the user can retry.
                If AppServices.OrderData.Save(Convert.ToInt32(TxtStudent.Text), TxtBook.Text, Date.Today) Then
                    UiHelpers.MSG("ההזמנה נשמרה בהצלחה", MsgBoxStyle.Information)

                    TxtStudent.Clear()
                    TxtBook.Clear()
                    MDI.RefreshOrderNotification()
                    List()
                Else
                    UiHelpers.MSG("קיימת בעיה בשמירת ההזמנה", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
            End Try

        Finally
        End Try

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnSearchStudent_Click(sender As Object, e As EventArgs) Handles btnSearchStudent.Click
        With New FrmSearchStudent
            .Frmname = Me.Name
            .ShowDialog()
        End With
    End Sub

    Private Sub btnSearchBook_Click(sender As Object, e As EventArgs) Handles btnSearchBook.Click
        Using sc As New FrmSearchBook
            sc.ShowDialog()
        End Using
    End Sub


    ''' <summary>
    ''' Column 8 holds a status string. Cells whose text matches this value get a green background,
    ''' and the selection colours are set too, so a selected row keeps the green.
    ''' </summary>
    Private Sub DTGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DTGrid.CellFormatting
        Try
            If e.ColumnIndex = 8 Then
                If e.Value = "חזר לספרייה" Then
                    e.CellStyle.BackColor = Color.FromArgb(141, 219, 69)
                    e.CellStyle.SelectionBackColor = Color.FromArgb(141, 219, 69)
                    e.CellStyle.SelectionForeColor = Color.Black
                End If
            End If
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Menu1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Menu1.Opening
        Try

            ' The mouse position is converted to grid coordinates to find the row under the
            ' cursor. Over a header or empty space RowIndex is negative, so the menu is cancelled
            ' and RowIndex is reset to -1.
            Dim ms = DTGrid.PointToClient(MousePosition)
            Dim hti = DTGrid.HitTest(ms.X, ms.Y)

            If hti.RowIndex < 0 OrElse hti.RowIndex >= DTGrid.Rows.Count Then
                RowIndex = -1
                e.Cancel = True
                Exit Sub
            End If

            RowIndex = hti.RowIndex
            DTGrid.ClearSelection()
            DTGrid.Rows(RowIndex).Selected = True

            ' Rent is disabled only when the column 8 status equals this string. Convert.ToString
            ' turns Nothing or DBNull into an empty string, so such rows keep Rent enabled.
            ToolStripRent.Enabled = Convert.ToString(DTGrid.Rows(RowIndex).Cells(8).Value) <> "עדיין מושאל"

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub




    Private Sub ToolStripRent_Click(sender As Object, e As EventArgs) Handles ToolStripRent.Click
        Try

            If DTGrid.Rows.Count = 0 Then Exit Sub
            If RowIndex < 0 OrElse RowIndex >= DTGrid.Rows.Count Then Exit Sub

            ' Cells are read by column name, so GetAll must supply these names. A Nothing title
            ' makes ToString throw, and the Catch below reports it as an error.
            Dim title As String = DTGrid.Rows(RowIndex).Cells("כותר").Value.ToString()
            Dim studentId As Integer = CInt(DTGrid.Rows(RowIndex).Cells("קוד_תלמיד").Value)
            Dim bookId As String = Convert.ToString(DTGrid.Rows(RowIndex).Cells("קוד_כותר").Value)

            Dim result = MessageBox.Show("האם לבצע השאלת כותר" + vbCrLf + title + " ?", "השאלה",
                                         MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2,
                                         MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

            ' Button2 (No) is the default button, so pressing Enter cancels the rental.
            If result <> Windows.Forms.DialogResult.Yes Then Exit Sub

            ' The student is looked up again before any write, and a missing student aborts the
            ' rental.
            Dim studentCheck = AppServices.StudentData.GetById(studentId)
            If studentCheck Is Nothing Then
                UiHelpers.MSG("התלמיד לא נמצא.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' RentBooks takes an array, so the single book is wrapped in one. This handler does
            ' not delete the order itself; the List call below shows whatever state the data layer
            ' leaves.
            AppServices.RentData.RentBooks(studentId, New String() {bookId}, AppServices.CurrentUser.UserName, Date.Today)

            MDI.RefreshOrderNotification()

            ' When the preference suppresses the success message, the notification refresh and
            ' grid reload still run.
            If Not BookMessagePreferences.LoadSuppressRentSuccessMessage() Then
                UiHelpers.MSG("ההשאלה בוצעה בהצלחה.", MsgBoxStyle.Information)
            End If

            List()

        Catch ex As Exception
            UiHelpers.MSG("שגיאה: " + ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub


    Private Sub ToolStripDelete_Click(sender As Object, e As EventArgs) Handles ToolStripDelete.Click

        Try
            Try

                If DTGrid.Rows.Count = 0 Then Exit Sub

                If RowIndex < 0 OrElse RowIndex >= DTGrid.Rows.Count Then Exit Sub

                ' The title is joined with &, so a Nothing value gives an empty title instead of
                ' an error.
                Dim result As DialogResult = MessageBox.Show(" האם למחוק את ההזמנה עבור הכותר" & vbCrLf & DTGrid.Rows(RowIndex).Cells("כותר").Value & " ?", "מחיקה",
                                                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                If result = DialogResult.Yes Then
                    ' The order id is read only after the user confirms.
                    Dim orderId As Integer = Convert.ToInt32(DTGrid.Rows(RowIndex).Cells("קוד_הזמנה").Value)
                    AppServices.OrderData.Delete(orderId)
                    MDI.RefreshOrderNotification()
                    UiHelpers.MSG("ההזמנה נמחקה בהצלחה.", MsgBoxStyle.Information)
                    List()
                Else
                    Exit Sub
                End If

            Catch ex As Exception
                UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
            End Try
        Finally
        End Try

    End Sub


    Private Sub FrmOrders_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.S Then
            ' Ctrl+S reuses the save handler, passing Nothing arguments, which btnSave_Click never
            ' reads.
            btnSave_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub DTGrid_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DTGrid.CellMouseUp
        Try
            If DTGrid.Rows.Count = 0 Then Exit Sub
            ' Only a right-click on a data row (index 0 or above) records the row. It selects the
            ' row and recomputes Rent's enabled state the same way Menu1_Opening does.
            If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then

                RowIndex = e.RowIndex

                DTGrid.ClearSelection()

                DTGrid.Rows(e.RowIndex).Selected = True

                ToolStripRent.Enabled = Convert.ToString(DTGrid.Rows(RowIndex).Cells(8).Value) <> "עדיין מושאל"
            End If

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub DTGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DTGrid.CellContentClick

    End Sub
End Class
