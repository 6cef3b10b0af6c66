''' <summary>
''' Lets a user create a new account or edit an existing one, chosen by the public EDIT_USER and
''' USERID fields. Load fills the boxes from AppServices.UserData when editing. Save checks the
''' input and the name's uniqueness, builds a UserDetails from the boxes and checkboxes, and calls
''' UpdateUser or AddUser. On success it calls FrmSetting.List and closes. The admin checkbox forces
''' the six permission checkboxes on and locks them.
''' </summary>
Public Class FrmAddEditUsers
    ''' <summary>
    ''' Must be set before the form is shown, because Load reads it once and Save picks the update
    ''' or add path from it.
    ''' </summary>
    Public EDIT_USER As Boolean
    ''' <summary>
    ''' Used only when EDIT_USER is True, both to load the record and as the UserId written back on
    ''' update.
    ''' </summary>
    Public USERID As Integer

    Private Sub FrmAddEditUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If EDIT_USER = True Then
                ' If no record is found, the boxes stay empty and Save still takes the update path
                ' with this USERID.
                Dim user = AppServices.UserData.GetById(USERID)
                If user IsNot Nothing Then
                    TxtUserId.Text = user.UserId.ToString()
                    TxtUserName.Text = user.UserName
                    TxtUserPassword.Text = user.Password
                    ' Setting ChAdmin raises CheckedChanged, which checks and disables the
                    ' permission boxes. The lines that follow then reload each stored value while
                    ' those boxes stay disabled.
                    ChAdmin.Checked = user.IsAdmin
                    ChNewBooks.Checked = user.CanAddBooks
                    ChDelEditBooks.Checked = user.CanEditBooks
                    ChNewStudents.Checked = user.CanAddStudents
                    ChDelEditStudents.Checked = user.CanEditStudents
                    ChRentBooks.Checked = user.CanRentBooks
                    ChReturnBooks.Checked = user.CanReturnBooks
                End If
            End If
        Catch ex As Exception
            UiHelpers.MSG("שגיאה: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Whitespace-only input counts as empty, and the trimmed text is what gets saved, so "
            ' abc " is stored as "abc".
            If TxtUserName.Text.Trim() = "" Then
                UiHelpers.MSG("נא לרשום שם משתמש.", MsgBoxStyle.Critical)
                TxtUserName.Select()
                Exit Sub
            ElseIf TxtUserPassword.Text.Trim() = "" Then
                UiHelpers.MSG("נא לרשום סיסמה.", MsgBoxStyle.Critical)
                TxtUserPassword.Select()
                Exit Sub
            End If

            Dim userName = TxtUserName.Text.Trim()

            If EDIT_USER = True Then
                ' The duplicate check runs before the row is built, so a name clash stops the save
                ' and returns focus to the name box.
                If AppServices.UserData.UserNameExists(userName, USERID) Then
                    UiHelpers.MSG("שם המשתמש כבר קיים במערכת.", MsgBoxStyle.Critical)
                    TxtUserName.Select()
                    Exit Sub
                End If

                Dim row As New UserDetails With {
                    .UserId = USERID,
                    .UserName = userName,
                    .Password = TxtUserPassword.Text.Trim(),
                    .IsAdmin = ChAdmin.Checked,
                    .CanAddBooks = ChNewBooks.Checked,
                    .CanEditBooks = ChDelEditBooks.Checked,
                    .CanAddStudents = ChNewStudents.Checked,
                    .CanEditStudents = ChDelEditStudents.Checked,
                    .CanRentBooks = ChRentBooks.Checked,
                    .CanReturnBooks = ChReturnBooks.Checked
                }

                ' If UpdateUser returns False, no message is shown and the form stays open.
                If AppServices.UserData.UpdateUser(row) Then
                    UiHelpers.MSG("העדכון בוצע בהצלחה.", MsgBoxStyle.Information)
                    ' Called on the default FrmSetting form instance.
                    FrmSetting.List()
                    Me.Close()
                End If
            Else
                ' Unlike the edit path, this call passes -1 instead of a real user id.
                If AppServices.UserData.UserNameExists(userName, -1) Then
                    UiHelpers.MSG("שם המשתמש כבר קיים במערכת.", MsgBoxStyle.Critical)
                    TxtUserName.Select()
                    Exit Sub
                End If

                ' UserId is not set here, so it keeps Integer's default of 0 when passed to
                ' AddUser.
                Dim admin As New UserDetails With {
                    .UserName = userName,
                    .Password = TxtUserPassword.Text.Trim(),
                    .IsAdmin = ChAdmin.Checked,
                    .CanAddBooks = ChNewBooks.Checked,
                    .CanEditBooks = ChDelEditBooks.Checked,
                    .CanAddStudents = ChNewStudents.Checked,
                    .CanEditStudents = ChDelEditStudents.Checked,
                    .CanRentBooks = ChRentBooks.Checked,
                    .CanReturnBooks = ChReturnBooks.Checked
                }

                If AppServices.UserData.AddUser(admin) Then
                    UiHelpers.MSG("הוספת המשתמש בוצעה בהצלחה.", MsgBoxStyle.Information)
                    FrmSetting.List()
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ' Any exception from validation or the data calls ends up here and leaves the form
            ' open.
            UiHelpers.MSG("שגיאה: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub ChAdmin_CheckedChanged(sender As Object, e As EventArgs) Handles ChAdmin.CheckedChanged
        Try
            ' Checking admin sets all six permissions and disables their boxes, so an admin row is
            ' always saved with every permission True.
            If ChAdmin.Checked = True Then
                'Do everything
                ChNewBooks.Checked = True
                ChNewStudents.Checked = True
                ChDelEditBooks.Checked = True
                ChDelEditStudents.Checked = True
                ChRentBooks.Checked = True
                ChReturnBooks.Checked = True

                'dont let user change permissions
                ChNewBooks.Enabled = False
                ChNewStudents.Enabled = False
                ChDelEditBooks.Enabled = False
                ChDelEditStudents.Enabled = False
                ChRentBooks.Enabled = False
                ChReturnBooks.Enabled = False
            Else
                ' Unchecking admin clears all six permissions, including any chosen before admin
                ' was checked, and re-enables the boxes for manual selection.
                ChNewBooks.Checked = False
                ChNewStudents.Checked = False
                ChDelEditBooks.Checked = False
                ChDelEditStudents.Checked = False
                ChRentBooks.Checked = False
                ChReturnBooks.Checked = False
                ChNewBooks.Enabled = True
                ChNewStudents.Enabled = True
                ChDelEditBooks.Enabled = True
                ChDelEditStudents.Enabled = True
                ChRentBooks.Enabled = True
                ChReturnBooks.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
