''' <summary>
''' The main form and the only place a user is signed in. It serves three callers: the start
''' (shows MDI and only hides itself, since closing the main form ends the program), "החלפת
''' משתמש" in MDI (FormOpen is True; closing without signing in keeps the old session) and the
''' end of a database restore in FrmSetting (btnClose disabled, BtnEnd shown; MDI is already open,
''' so the restored database's options are loaded again).
''' </summary>
Public Class FrmLogin
    Public FormOpen As Boolean

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtUser.Select()
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        Try
            Dim user As UserDetails

            If AppServices.UserData.HasUsers() Then
                user = AppServices.UserData.Authenticate(TxtUser.Text, TxtPass.Text)

                If user Is Nothing Then
                    UiHelpers.MSG("שם משתמש או סיסמה שגויים.", MsgBoxStyle.Exclamation)
                    TxtPass.Clear()
                    TxtPass.Select()
                    Exit Sub
                End If
            Else
                ' Users are created only in the settings, which need an administrator, so a
                ' database without any user opens an administrator session whatever is typed.
                user = New UserDetails With {
                    .UserName = "מנהל מערכת",
                    .IsAdmin = True,
                    .CanAddBooks = True,
                    .CanEditBooks = True,
                    .CanAddStudents = True,
                    .CanEditStudents = True,
                    .CanRentBooks = True,
                    .CanReturnBooks = True
                }
            End If

            AppServices.CurrentUser.SetCurrentUser(user)
            MDI.LblUser.Text = user.UserName

            If FormOpen Then
                Me.Close()
            ElseIf MDI.Visible Then
                ' After a restore MDI is already open, and its options came from the database
                ' that was replaced.
                AppServices.LibraryOptions.Load()
                Me.Close()
            Else
                MDI.Show()
                Me.Hide()
            End If

        Catch ex As Exception
            UiHelpers.MSG("שגיאה בכניסה למערכת: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles BtnEnd.Click
        UiHelpers.CloseAndExitApplication(Me)
    End Sub
End Class
