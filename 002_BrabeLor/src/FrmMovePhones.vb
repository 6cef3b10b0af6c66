''' <summary>
''' A dialog for moving student phone numbers, with two radio buttons choosing whether only empty
''' mobile fields are filled or existing ones are overwritten. RefreshCandidateCount asks
''' AppServices.StudentData for counts in the chosen mode and caches them in the two fields. The
''' move button checks those cached counts before calling MovePhoneNumbers with the same mode flag.
''' After a successful move, open forms are refreshed and the counts are taken again.
''' </summary>
Public Class FrmMovePhones
    ''' <summary>
    ''' Zeroed when counting fails, so a failed count also blocks the move.
    ''' </summary>
    Private _candidateCount As Integer
    Private _normalizationCandidateCount As Integer

    Private Sub FrmMovePhones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RefreshCandidateCount()
    End Sub

    Private Sub TransferMode_CheckedChanged(sender As Object, e As EventArgs) Handles RbOnlyEmptyMobile.CheckedChanged, RbOverwriteMobile.CheckedChanged
        ' Switching modes raises CheckedChanged on both buttons, so testing Checked gives one
        ' recount per switch.
        If DirectCast(sender, RadioButton).Checked Then
            RefreshCandidateCount()
        End If
    End Sub

    Private Sub RefreshCandidateCount()
        Try
            ' Overwrite mode is passed simply as False.
            Dim transferCounts As PhoneTransferCounts = AppServices.StudentData.GetPhoneTransferCounts(RbOnlyEmptyMobile.Checked)
            _candidateCount = transferCounts.TransferCount
            _normalizationCandidateCount = transferCounts.NormalizationCount
            ' Only the transfer count is shown, even though the normalization count also decides
            ' whether a move runs.
            LblCandidateCount.Text = _candidateCount.ToString("N0")
        Catch ex As Exception
            _candidateCount = 0
            _normalizationCandidateCount = 0
            LblCandidateCount.Text = "-"
            MessageBox.Show("שגיאה בספירת הרשומות:" & vbCrLf & ex.Message,
                            "העברת מספרי טלפון",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    Private Sub BtnMove_Click(sender As Object, e As EventArgs) Handles BtnMove.Click
        ' The move is refused only when both counts are zero; with transfer 0 and normalization 5
        ' it still runs.
        If _candidateCount = 0 AndAlso _normalizationCandidateCount = 0 Then
            MessageBox.Show("אין מספרי טלפון מתאימים להעברה.",
                            "העברת מספרי טלפון",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            Return
        End If

        Cursor = Cursors.WaitCursor
        Dim movedCount As Integer

        Try
            movedCount = AppServices.StudentData.MovePhoneNumbers(RbOnlyEmptyMobile.Checked)
        Catch ex As Exception
            MessageBox.Show("שגיאה בהעברת מספרי הטלפון:" & vbCrLf & ex.Message,
                            "העברת מספרי טלפון",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            ' Finally still restores the cursor, and the form refresh and recount are skipped.
            Return
        Finally
            Cursor = Cursors.Default
        End Try

        AppServices.FormRefresh.RefreshOpenForms(True, True, True, True)

        MessageBox.Show("הועברו " & movedCount.ToString("N0") & " מספרים בהצלחה.",
                        "העברת מספרי טלפון",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information,
                        MessageBoxDefaultButton.Button1,
                        MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

        ' Recounting lets the guard stop a repeat click once nothing is left to move.
        RefreshCandidateCount()
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Close()
    End Sub
End Class
