Imports System.IO
Imports System.Drawing

''' <summary>
''' FrmSetting as MDI opens it ("הגדרות ופרטי הספרייה"): library details and options, users
''' (FrmAddEditUsers), backup and compaction, restore, classes up and down, and the logo.
''' </summary>
Public Class PageSettingsTests
    Inherits PageTestBase

    ''' <summary>The page, on the tab a user clicks (a button on a hidden tab does not click).</summary>
    Private Function OpenSettings(Optional tab As Func(Of FrmSetting, TabPage) = Nothing) As FrmSetting
        Dim page = OpenPage(Of FrmSetting)(Sub(m) m.HomeStripMenu.PerformClick())
        ' A button on a hidden tab does not click, so the chosen tab is selected first.
        If tab IsNot Nothing Then page.TabControl1.SelectedTab = tab(page)
        ' Lets the tab change be processed before the test presses that tab's buttons.
        Application.DoEvents()
        Return page
    End Function

    <Fact>
    Public Sub SavesTheLibraryDetailsAndOptions()
        FreshStart()
        Dim page = OpenSettings()
        page.TxtLibName.Text = "ספריית אורט"
        page.TxtLibPhone.Text = "04-8123456"
        page.TxtDayNumber.Text = "21"
        page.ChRentMsg.Checked = True
        ' An empty sticker count is saved as 1, as the assertion below shows.
        page.TxtNumberOfStikers.Text = ""
        page.ChSuppressBookRentSuccessMsg.Checked = True

        Using boxes As New MessageBoxes()
            ' A malformed amount stops the save before anything is written.
            page.TxtPay.Text = "1.2.3"
            page.btnLibSave.PerformClick()
            Assert.Equal("סכום התשלום אינו תקין.", boxes.Last)
            page.TxtPay.Text = "12.50"
            page.btnLibSave.PerformClick()
            Assert.Equal("פרטי הספרייה וההגדרות נשמרו בהצלחה.", boxes.Last)
        End Using

        Dim saved = AppServices.SettingsData.Load()
        ' 12.50 is stored as 12.5, and the checked late-message switch is stored as RentMessage 1.
        Assert.Equal(("ספריית אורט", "04-8123456", 21, 1, 1, 12.5D),
                     (saved.StoreName, saved.Phone, saved.DefaultRentDays, saved.RentMessage, saved.StickerCopies, saved.Payment))
        ' The options held in memory follow the save as well as the database.
        Assert.Equal(21, AppServices.LibraryOptions.DefaultRentDays)
        Assert.True(BookMessagePreferences.LoadSuppressRentSuccessMessage())
    End Sub

    <Fact>
    Public Sub AddsEditsAndDeletesUsers()
        FreshStart()
        Dim page = OpenSettings(Function(p) p.TabPage2)

        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmAddEditUsers)(
                  Sub(f)
                      f.TxtUserName.Text = "רותי"
                      ' The first save has no password and is refused; the dialog stays open for
                      ' the second save.
                      f.btnSave.PerformClick()
                      f.TxtUserPassword.Text = "1234"
                      f.ChRentBooks.Checked = True
                      f.btnSave.PerformClick()
                  End Sub)
            page.btnAddUser.PerformClick()
            Assert.Equal({"נא לרשום סיסמה.", "הוספת המשתמש בוצעה בהצלחה."}, boxes.Texts)
            ' A successful save closes and disposes the dialog.
            Assert.True(dialog.Shown.IsDisposed)
        End Using
        CollectClosedDialogs()
        Dim ruti = AppServices.UserData.Authenticate("רותי", "1234")
        Assert.True(ruti.CanRentBooks)
        ' Only the lending permission was checked.
        Assert.False(ruti.CanReturnBooks)
        Assert.Equal(1, page.DTGrid1.Rows.Count)

        ' A second user may not take the name; then Ruti becomes an administrator.
        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmAddEditUsers)(
                  Sub(f)
                      f.TxtUserName.Text = "רותי"
                      f.TxtUserPassword.Text = "1"
                      f.btnSave.PerformClick()
                      ' The refused save leaves the dialog open, so the test closes it.
                      f.Close()
                  End Sub)
            page.btnAddUser.PerformClick()
            Assert.Equal("שם המשתמש כבר קיים במערכת.", boxes.Last)
            Assert.True(dialog.Shown.IsDisposed)
        End Using
        CollectClosedDialogs()
        ' The current row sets the user that Edit opens.
        page.DTGrid1.CurrentCell = page.DTGrid1.Rows(0).Cells(1)
        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmAddEditUsers)(
                  Sub(f)
                      Assert.Equal("רותי", f.TxtUserName.Text)
                      ' The edit dialog shows the stored password masked.
                      Assert.Equal("*"c, f.TxtUserPassword.PasswordChar)
                      f.ChAdmin.Checked = True
                      f.btnSave.PerformClick()
                  End Sub)
            page.btnEditUser.PerformClick()
            Assert.Equal("העדכון בוצע בהצלחה.", boxes.Last)
            Assert.True(dialog.Shown.IsDisposed)
        End Using
        CollectClosedDialogs()
        ' Making Ruti an administrator also gives her the return permission.
        Assert.True(AppServices.UserData.Authenticate("רותי", "1234").CanReturnBooks)

        ' Yes confirms deleting the one user, which leaves no users.
        Using boxes As New MessageBoxes(DialogResult.Yes)
            page.DTGrid1.CurrentCell = page.DTGrid1.Rows(0).Cells(1)
            page.btnDeleteUser.PerformClick()
        End Using
        Assert.False(AppServices.UserData.HasUsers())
        Assert.Equal(0, page.DTGrid1.Rows.Count)
    End Sub

    <Fact>
    Public Sub BacksUpCompactsAndRestoresTheDatabase()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        ' Removing old backups leaves exactly one file for Single() to find.
        If Directory.Exists(AppConfiguration.BackupDirectory) Then Directory.Delete(AppConfiguration.BackupDirectory, True)
        Dim page = OpenSettings(Function(p) p.TabPage4)

        Using boxes As New MessageBoxes()
            page.btnBackup.PerformClick()
            Assert.Equal("גיבוי בסיס הנתונים בוצע בהצלחה", boxes.Last)
        End Using
        Dim backup = Directory.GetFiles(AppConfiguration.BackupDirectory, "*.mdb").Single()
        Assert.NotNull(AppServices.StudentData.GetById(101))

        ' A student added after the backup is gone once the backup is restored.
        AddStudent(102, "דן", "כהן")
        ' The first OK confirms the restore and the second closes the success box; the file dialog
        ' answers with the backup made above.
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.OK),
              answer As New FileDialogAnswer(backup),
              login As New WhenShown(Of FrmLogin)(
                  Sub(f)
                      Assert.True(f.BtnEnd.Visible)
                      ' After the restore the login is shown again, with its end button visible;
                      ' logging in returns to the program.
                      f.btnLogin.PerformClick()
                  End Sub)
            page.btnRestore.PerformClick()
            Assert.True(login.Ran)
            Assert.Equal({"האם לשחזר את בסיס הנתונים?", "שחזור בסיס הנתונים בוצע בהצלחה."}, boxes.Texts)
            Assert.True(login.Shown.IsDisposed)
        End Using
        CollectClosedDialogs()
        Assert.NotNull(AppServices.StudentData.GetById(101))
        ' 102 was added after the backup, so it is gone after the restore.
        Assert.Null(AppServices.StudentData.GetById(102))
    End Sub

    ''' <summary>
    ''' "סיום" on the login that ends a restore ends the program: the program's main loop
    ''' (Application.Run) returns. A guard ends that loop after 20 s if the exit never reaches it.
    ''' </summary>
    <Fact>
    Public Sub EndOnTheLoginAfterARestoreEndsTheProgram()
        FreshStart()
        If Directory.Exists(AppConfiguration.BackupDirectory) Then Directory.Delete(AppConfiguration.BackupDirectory, True)
        Dim page = OpenSettings(Function(p) p.TabPage4)
        Using boxes As New MessageBoxes()
            page.btnBackup.PerformClick()
        End Using
        Dim backup = Directory.GetFiles(AppConfiguration.BackupDirectory, "*.mdb").Single()

        ' Kept before the loop runs so that its disposal can be checked once the loop returns.
        Dim main = MDIHost
        Dim guarded = False
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.OK),
              answer As New FileDialogAnswer(backup),
              login As New WhenShown(Of FrmLogin)(Sub(f) f.BtnEnd.PerformClick()),
              start As New Timer() With {.Interval = 100},
              guard As New Timer() With {.Interval = 20000}
            ' The restore starts 100 ms after Application.Run begins, inside the message loop, so
            ' the end button can end that loop.
            AddHandler start.Tick, Sub()
                                       start.Stop()
                                       page.btnRestore.PerformClick()
                                   End Sub
            ' The flag tells the assertion below that the loop was stopped by the guard and not by
            ' the program.
            AddHandler guard.Tick, Sub()
                                       guarded = True
                                       Application.ExitThread()
                                   End Sub
            start.Start()
            guard.Start()
            ' Blocks until the end button's exit or the guard's ExitThread stops the loop.
            Application.Run()
            Assert.True(login.Ran)
        End Using
        Assert.False(guarded, "the program went on running")
        ' Ending from the login disposed the main window.
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub MovesAllClassesUpAndDown()
        FreshStart()
        AddStudent(101, "נועה", "לוי", className:="ג2")
        AddStudent(102, "דן", "כהן", className:="יב1")
        Dim page = OpenSettings(Function(p) p.TabPage5)

        Using boxes As New MessageBoxes(DialogResult.Yes)
            page.BtnUpdateClass.PerformClick()
            Assert.Equal("העלאת התלמידים כיתה בוצעה בהצלחה.", boxes.Last)
        End Using
        Assert.Equal("ד2", AppServices.StudentData.GetById(101).ClassName)
        Using boxes As New MessageBoxes(DialogResult.Yes)
            page.btnDownClass.PerformClick()
            Assert.Equal("הורדת התלמידים כיתה בוצעה בהצלחה.", boxes.Last)
        End Using
        Assert.Equal("ג2", AppServices.StudentData.GetById(101).ClassName)
    End Sub

    <Fact>
    Public Sub ChoosesAndDeletesTheReportLogo()
        FreshStart()
        Dim source = Path.Combine(Path.GetTempPath(), "logo-" & Guid.NewGuid().ToString("N") & ".bmp")
        ' A small BMP, which the page has to store as a PNG.
        Using bmp As New Bitmap(20, 10)
            bmp.Save(source, Imaging.ImageFormat.Bmp)
        End Using
        Dim page = OpenSettings(Function(p) p.TabPage6)

        Using answer As New FileDialogAnswer(source)
            page.BtnOpenLogo.PerformClick()
        End Using
        ' The source file is deleted right after it is chosen, so the stored logo must be a
        ' separate copy.
        File.Delete(source)
        Dim stored = Path.Combine(AppConfiguration.LogoDirectory, "LOGO.png")
        Using png = Image.FromFile(stored)
            Assert.Equal(Imaging.ImageFormat.Png, png.RawFormat)
        End Using
        Assert.NotNull(page.PicLogo.Image)

        Using boxes As New MessageBoxes()
            page.BtnDeleteLogo.PerformClick()
            ' The second delete finds no logo; the first shows no box, since this is the only
            ' text.
            page.BtnDeleteLogo.PerformClick()
            Assert.Equal({"לא נמצא לוגו למחיקה."}, boxes.Texts)
        End Using
        Assert.False(File.Exists(stored))
        Assert.Null(page.PicLogo.Image)
    End Sub

    ''' <summary>
    ''' The Crystal runtime installer is handed over from the program's folder; it is not shipped
    ''' here, so the button ends in its own error box rather than in an exception.
    ''' </summary>
    <Fact>
    Public Sub CrystalInstallerButtonReportsAMissingInstaller()
        FreshStart()
        Dim page = OpenSettings(Function(p) p.TabPage3)
        Using boxes As New MessageBoxes()
            ' Without the installer beside the program, the button shows its own error box.
            page.btnInstallCrystalReport.PerformClick()
            Assert.StartsWith("שגיאה בהפעלת הקובץ מחולל הדוחות", boxes.Last)
        End Using
    End Sub
End Class
