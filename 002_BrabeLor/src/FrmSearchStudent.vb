Public Class FrmSearchStudent
    ''' <summary>
    ''' Name of the calling page (FrmRent or FrmOrders pass Me.Name). The chosen code goes into the
    ''' TxtStudent of the page of that name hosted in MDI's Panel2, which may not be the default
    ''' instance (FrmStudent1 opens FrmRent as a new one).
    ''' </summary>
    Public Frmname As String

    Private Sub FrmSearchStudent_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            UiHelpers.EnableDoubleBuffering(DTGrid)
            ' The item index is SearchStudentPicker's mode: 0 name, 1 student code, 2 ת.ז. Setting
            ' it raises SelectedIndexChanged, which lists every student while the text is empty.
            CboSearch.SelectedIndex = 0
            TxtSearch.Select()
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub LoadStudents()
        Try
            DTGrid.DataSource = AppServices.StudentData.SearchStudentPicker(CboSearch.SelectedIndex, TxtSearch.Text)
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub TxtSearch_TextChanged(sender As Object, e As EventArgs) Handles TxtSearch.TextChanged
        LoadStudents()
    End Sub

    Private Sub CboSearch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSearch.SelectedIndexChanged
        LoadStudents()
        TxtSearch.Select()
    End Sub

    ''' <summary>
    ''' Enter in the search box takes the current row (the first one after a search), so a student
    ''' can be picked without leaving the keyboard; Down moves into the list.
    ''' </summary>
    Private Sub TxtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            PickStudent()
        ElseIf e.KeyCode = Keys.Down Then
            DTGrid.Select()
        End If
    End Sub

    Private Sub DTGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles DTGrid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Without this the grid would move to the next row before the pick reads it.
            e.Handled = True
            PickStudent()
        End If
    End Sub

    Private Sub DTGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DTGrid.CellDoubleClick
        If e.RowIndex >= 0 Then PickStudent()
    End Sub

    Private Sub FrmSearchStudent_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the code into the caller's TxtStudent and closes. FrmRent loads the student from its
    ''' TextChanged; FrmOrders' box is disabled and filled only from here. With no row nothing
    ''' happens.
    ''' </summary>
    Private Sub PickStudent()
        If DTGrid.CurrentRow Is Nothing Then Return

        Dim studentId As String = Convert.ToString(DTGrid.CurrentRow.Cells("קוד_תלמיד").Value)

        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            If ctrl.Name = Frmname Then
                Dim studentBox As TextBox = TryCast(ctrl.Controls.Find("TxtStudent", True).FirstOrDefault(), TextBox)
                If studentBox IsNot Nothing Then studentBox.Text = studentId
                Exit For
            End If
        Next

        Me.Close()
    End Sub

End Class
