''' <summary>
''' The start: signing in through FrmLogin as the program does (the main form, MDI's
''' "החלפת משתמש" and the end of a restore), the rights the session then gives MDI's pages, the
''' About box, and the students page's keys for a user who is not an administrator.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Runs the steps on a modal form of type T once it is up, one a tick, while trigger (which
    ''' opens it with ShowDialog) waits. A step may show a message box; later ticks wait for it.
    ''' </summary>
    Private Shared Sub WhileModal(Of T As Form)(trigger As Action, ParamArray steps As Action(Of T)())
        Dim pending As New Queue(Of Action(Of T))(steps)
        Dim busy As Boolean
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    If busy OrElse pending.Count = 0 Then Return
                    Dim shown = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                    If shown Is Nothing Then Return
                    busy = True
                    Try
                        pending.Dequeue()(shown)
                    Finally
                        busy = False
                    End Try
                End Sub
            timer.Start()
            trigger()
        End Using
        Assert.Empty(pending)
    End Sub

    ''' <summary>The program's MDI, the default instance FrmLogin shows.</summary>
    Private Shared ReadOnly Property Main As MDI
        Get
            Return Global.BrabeLor.My.MyProject.Forms.MDI
        End Get
    End Property

    Private Shared Sub SignIn(login As FrmLogin, userName As String, password As String)
        login.TxtUser.Text = userName
        login.TxtPass.Text = password
        login.btnLogin.PerformClick()
    End Sub

    Private Shared Function Librarian() As UserDetails
        Return New UserDetails With {.UserName = "רותי", .Password = "1234", .CanRentBooks = True, .CanAddStudents = True}
    End Function

    <Fact>
    Public Sub FirstSignInOpensMdiAsAdministratorThenChangeUserGivesExactlyTheUsersRights()
        TestDatabase.Reset()
        Main.Hide()
        Using boxes As New MessageBoxes()
            Dim login As New FrmLogin()
            login.Show()
            SignIn(login, "", "")

            Assert.True(AppServices.CurrentUser.IsAdmin)
            Assert.True(AppServices.CurrentUser.CanReturnBooks)
            Assert.True(Main.Visible)
            Assert.False(login.Visible)

            Assert.True(AppServices.UserData.AddUser(Librarian()))

            WhileModal(Of FrmLogin)(
                Sub() Main.ChangUserMenu.PerformClick(),
                Sub(f) SignIn(f, "רותי", "4321"),
                Sub(f)
                    Assert.True(f.Visible)
                    Assert.True(AppServices.CurrentUser.IsAdmin)
                    SignIn(f, "רותי", "1234")
                End Sub)

            Assert.Equal("שם משתמש או סיסמה שגויים.", boxes.Texts.Single())
            Assert.Equal("רותי", Main.LblUser.Text)
            Dim session = AppServices.CurrentUser
            Assert.Equal({False, False, False, True, False, True, False},
                         {session.IsAdmin, session.CanAddBooks, session.CanEditBooks, session.CanAddStudents,
                          session.CanEditStudents, session.CanRentBooks, session.CanReturnBooks})

            Main.btnReturn.PerformClick()
            Assert.Equal("למשתמש זה אין הרשאה לביצוע פעולה זו.", boxes.Last)
            login.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ClosingChangeUserKeepsTheSessionAndSignInAfterRestoreReloadsTheOptions()
        TestDatabase.Reset()
        AppServices.UserData.AddUser(Librarian())
        AppServices.CurrentUser.SetCurrentUser(New UserDetails With {.UserName = "מנהלת", .IsAdmin = True})
        Main.Show()

        Using boxes As New MessageBoxes()
            WhileModal(Of FrmLogin)(
                Sub() Main.ChangUserMenu.PerformClick(),
                Sub(f) f.btnClose.PerformClick())
            Assert.Equal("מנהלת", AppServices.CurrentUser.UserName)
            Assert.True(AppServices.CurrentUser.IsAdmin)

            ' As FrmSetting's restore does it; the options in memory are those of the replaced file.
            AppServices.LibraryOptions.StoreName = "לפני השחזור"
            Using login As New FrmLogin()
                login.btnClose.Enabled = False
                login.BtnEnd.Visible = True
                WhileModal(Of FrmLogin)(
                    Sub() login.ShowDialog(),
                    Sub(f) SignIn(f, "רותי", "1234"))
            End Using

            Assert.Empty(boxes.Texts)
            Assert.Equal("רותי", AppServices.CurrentUser.UserName)
            Assert.Equal(AppServices.SettingsData.Load().StoreName, AppServices.LibraryOptions.StoreName)
            Assert.True(Main.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Dim version As String = Nothing
        WhileModal(Of FrmAbout)(
            Sub() Main.AboutMenu.PerformClick(),
            Sub(f)
                version = f.LblVersion.Text
                f.Close()
            End Sub)
        Assert.Contains(ProductInformation.ProductVersion, version)
    End Sub

    ''' <summary>Presses keys on the students page as KeyPreview hands them to the form.</summary>
    Private Class StudentsPage
        Inherits FrmStudent1
        Public Sub Press(keys As Keys)
            OnKeyDown(New KeyEventArgs(keys))
        End Sub
    End Class

    <Fact>
    Public Sub NonAdministratorTypesInTheStudentsPageButItsAdministratorKeysAreRefused()
        AppServices.CurrentUser.SetCurrentUser(Librarian())
        Using page As New StudentsPage(), boxes As New MessageBoxes()
            page.DTGrid.Columns.Add("id", "id")
            page.DTGrid.Rows.Add("1")

            page.Press(Keys.A)
            page.Press(Keys.Shift Or Keys.B)
            Assert.Empty(boxes.Texts)

            page.Press(Keys.Control Or Keys.Shift Or Keys.PageUp)
            Assert.Equal("למשתמש זה אין הרשאה לביצוע פעולה זו.", boxes.Texts.Single())
        End Using
    End Sub
End Class
