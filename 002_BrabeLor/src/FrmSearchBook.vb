Public Class FrmSearchBook
    ''' <summary>
    ''' Opened by FrmOrders only. An order reserves a title that is out on loan, so only titles
    ''' not in the library are listed (SearchUnavailableBooks).
    ''' </summary>
    Private Sub FrmSearchBook_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            UiHelpers.EnableDoubleBuffering(DTGrid)
            ' Item 0 searches by title code, item 1 by name. Setting it raises
            ' SelectedIndexChanged, which lists every lent title while the text is empty.
            CboSearch.SelectedIndex = 0
            TxtSearch.Select()
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub LoadBooks()
        Try
            DTGrid.DataSource = AppServices.BookData.SearchUnavailableBooks(CboSearch.SelectedIndex = 0, TxtSearch.Text)
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub TxtSearch_TextChanged(sender As Object, e As EventArgs) Handles TxtSearch.TextChanged
        LoadBooks()
    End Sub

    Private Sub CboSearch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSearch.SelectedIndexChanged
        LoadBooks()
        TxtSearch.Select()
    End Sub

    ''' <summary>
    ''' Enter in the search box takes the current row (the first one after a search); Down moves
    ''' into the list.
    ''' </summary>
    Private Sub TxtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            PickBook()
        ElseIf e.KeyCode = Keys.Down Then
            DTGrid.Select()
        End If
    End Sub

    Private Sub DTGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles DTGrid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Without this the grid would move to the next row before the pick reads it.
            e.Handled = True
            PickBook()
        End If
    End Sub

    Private Sub DTGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DTGrid.CellDoubleClick
        If e.RowIndex >= 0 Then PickBook()
    End Sub

    Private Sub FrmSearchBook_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the code into the TxtBook of the FrmOrders hosted in MDI's Panel2 (its box is
    ''' disabled and filled only from here) and closes. With no row nothing happens.
    ''' </summary>
    Private Sub PickBook()
        If DTGrid.CurrentRow Is Nothing Then Return

        Dim bookId As String = Convert.ToString(DTGrid.CurrentRow.Cells("קוד_כותר").Value)

        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            Dim orders As FrmOrders = TryCast(ctrl, FrmOrders)
            If orders IsNot Nothing Then
                orders.TxtBook.Text = bookId
                Exit For
            End If
        Next

        Me.Close()
    End Sub

End Class
