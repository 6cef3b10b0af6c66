''' <summary>
''' Settings window that shows and saves the library's details, loans, payment, sticker and message
''' preferences, lists the system users for adding, editing and deleting, and runs database backup,
''' restore, and whole-school class promotion or demotion. On load, stored settings are read, pushed
''' into AppServices.LibraryOptions and copied into the controls; saving rebuilds a LibrarySettings
''' from the controls and persists it. The three LibraryOptions flags with no control on this form
''' are carried over from LibraryOptions, so Load must apply settings before any save. The logo is
''' always shown as an in-memory Bitmap copy, so LOGO.png stays unlocked and can be overwritten or
''' deleted, and ReleaseLogoImage disposes whatever the picture box held before.
''' </summary>
Public Class FrmSetting

    Private Sub FrmSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim logoDirectory As String = AppConfiguration.LogoDirectory
        Dim logoPath As String = System.IO.Path.Combine(logoDirectory, "LOGO.png")

        Try
            UiHelpers.EnableDoubleBuffering(Me)
            ' Moves the form right by half the width difference with MDI, e.g. MDI 1200 wide and
            ' form 800 wide adds 200 to Left.
            Me.Left += (MDI.Width - Me.Width) \ 2
            Dim settings As LibrarySettings = AppServices.SettingsData.Load()
            ' Applying here makes LibraryOptions match the stored values, which btnLibSave later
            ' reads back for BackupEnabled and the two AutoCode flags.
            AppServices.LibraryOptions.Apply(settings)

            TxtLibName.Text = settings.StoreName
            TxtLibAddres.Text = settings.Address
            TxtLibPhone.Text = settings.Phone
            TxtLibFax.Text = settings.Fax
            ' The stored integer maps straight onto the CheckState enum (0 Unchecked, 1 Checked, 2
            ' Indeterminate), and btnLibSave writes it back with CInt, so all three states
            ' round-trip.
            ChRentMsg.CheckState = CType(settings.RentMessage, CheckState)

            TxtDayNumber.Text = settings.DefaultRentDays.ToString()
            ' Always two decimals, e.g. 5 shows as "5.00".
            TxtPay.Text = settings.Payment.ToString("0.00")
            TxtNumberOfStikers.Text = settings.StickerCopies.ToString()
            NumUpdateCheckHours.Value = UpdateCheckPreferences.LoadIntervalHours()
            ChSuppressStudentSuccessMsg.Checked = StudentMessagePreferences.LoadSuppressSuccessMessages()
            ChSuppressBookSuccessMsg.Checked = BookMessagePreferences.LoadSuppressSuccessMessages()
            ChSuppressBookRentSuccessMsg.Checked = BookMessagePreferences.LoadSuppressRentSuccessMessage()
            ChSuppressBookReturnSuccessMsg.Checked = BookMessagePreferences.LoadSuppressReturnSuccessMessage()

            List()
            ' Any image already in the picture box is disposed before a new one is assigned, so
            ' repeated loads do not leak GDI handles.
            ReleaseLogoImage()
            If System.IO.File.Exists(logoPath) Then
                Using logoStream As System.Drawing.Image = System.Drawing.Image.FromFile(logoPath)
                    PicLogo.Image = New System.Drawing.Bitmap(logoStream) ' Create a copy to avoid locking the original file
                End Using
            End If

            ' Bytes are divided by 1000 and rounded by the format, e.g. 2,456,789 bytes shows as
            ' "2,457KB"; btnBackup refreshes this label the same way after compacting.
            LblDatabase.Text = Format(FileLen(AppConfiguration.DatabasePath) / 1000, "###,###,###") & "KB"
            LblDbLocation.Text = AppConfiguration.DatabasePath

        Catch ex As Exception
            ' Any failure above skips the remaining steps, so later fields, the logo or the
            ' database size may stay unfilled.
            UiHelpers.MSG(ex.Message, vbCritical)
        Finally
        End Try

    End Sub

    Private Sub FrmSetting_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Frees the logo bitmap's GDI resources when the window closes.
        ReleaseLogoImage()
    End Sub


    ''' <summary>
    ''' Rebinds the grid to the full user list. Cells(0) holds the user id used by edit and delete,
    ''' Cells(1) the name shown in the delete prompt, and the grid must have at least three columns
    ''' for the width lines.
    ''' </summary>
    Sub List()
        DTGrid1.DataSource = AppServices.UserData.GetAll()
        DTGrid1.Refresh()
        DTGrid1.Columns(1).Width = 150
        DTGrid1.Columns(2).Width = 150
    End Sub

    Private Sub btnLibSave_Click(sender As Object, e As EventArgs) Handles btnLibSave.Click
        Try
            ' Only the exact texts "" and "0" are replaced, so at least one sticker copy is saved
            ' in those cases.
            If TxtNumberOfStikers.Text = "" Or TxtNumberOfStikers.Text = "0" Then
                TxtNumberOfStikers.Text = "1"
            End If
            Dim paymentValue As Decimal
            ' An invalid payment aborts the whole save with the bad text selected for retyping;
            ' nothing is persisted.
            If Not PaymentValueService.TryParse(TxtPay.Text, paymentValue) Then
                UiHelpers.MSG("סכום התשלום אינו תקין.", vbExclamation)
                TxtPay.Select()
                TxtPay.SelectAll()
                Exit Sub
            End If

            ' Val keeps the leading digits and yields 0 for empty text, e.g. "" gives 0 rent days.
            Dim settings As LibrarySettings = New LibrarySettings() With {
                .StoreName = TxtLibName.Text.Trim(),
                .Address = TxtLibAddres.Text.Trim(),
                .Phone = TxtLibPhone.Text.Trim(),
                .Fax = TxtLibFax.Text.Trim(),
                .RentMessage = CInt(ChRentMsg.CheckState),
                .BackupEnabled = AppServices.LibraryOptions.BackupEnabled,
                .AutoCodeForStudent = AppServices.LibraryOptions.AutoCodeForStudent,
                .AutoCodeForBook = AppServices.LibraryOptions.AutoCodeForBook,
                .DefaultRentDays = Val(TxtDayNumber.Text.Trim()),
                .Payment = paymentValue,
                .StickerCopies = Val(TxtNumberOfStikers.Text.Trim())
            }
            ' Persisting before Apply keeps the in-memory options equal to what was stored; if
            ' Save throws, Apply and the preference saves below are skipped too.
            AppServices.SettingsData.Save(settings)
            AppServices.LibraryOptions.Apply(settings)
            ' The numeric control holds a Decimal, converted to whole hours here.
            UpdateCheckPreferences.SaveIntervalHours(Decimal.ToInt32(NumUpdateCheckHours.Value))
            StudentMessagePreferences.SaveSuppressSuccessMessages(ChSuppressStudentSuccessMsg.Checked)
            BookMessagePreferences.SaveSuppressSuccessMessages(ChSuppressBookSuccessMsg.Checked)
            BookMessagePreferences.SaveSuppressRentSuccessMessage(ChSuppressBookRentSuccessMsg.Checked)
            BookMessagePreferences.SaveSuppressReturnSuccessMessage(ChSuppressBookReturnSuccessMsg.Checked)
            UiHelpers.MSG("פרטי הספרייה וההגדרות נשמרו בהצלחה.", vbInformation)
        Catch ex As Exception
            UiHelpers.MSG("שגיאה בשמירת פרטים והגדרות מערכת: " & ex.Message & vbNewLine & ex.StackTrace, vbCritical)
        End Try
    End Sub

    Private Sub btnAddUser_Click(sender As Object, e As EventArgs) Handles btnAddUser.Click
        Using FrmAdd As New FrmAddEditUsers() With {.EDIT_USER = False}
            FrmAdd.Lbl.Text = "משתמש חדש"
            FrmAdd.ShowDialog()
        End Using
    End Sub

    Private Sub btnEditUser_Click(sender As Object, e As EventArgs) Handles btnEditUser.Click
        ' Blocks editing the logged-in user by comparing that user's id with column 0 of the
        ' selected row.
        If AppServices.CurrentUser.UserId = DTGrid1.CurrentRow.Cells(0).Value Then
            UiHelpers.MSG("לא ניתן לערוך את המשתמש הנוכחי.", vbCritical)
            Exit Sub
        End If
        ' The edit dialog receives the selected row's id through USERID before it is shown.
        Using FrmAdd As New FrmAddEditUsers() With {.EDIT_USER = True}
            FrmAdd.Lbl.Text = "עריכת משתמש"
            FrmAdd.USERID = DTGrid1.CurrentRow.Cells(0).Value
            FrmAdd.ShowDialog()
        End Using
    End Sub

    Private Sub btnDeleteUser_Click(sender As Object, e As EventArgs) Handles btnDeleteUser.Click
        Try
            ' Exits early on an empty grid, before CurrentRow is read.
            If DTGrid1.Rows.Count = 0 Then Exit Sub
            If AppServices.CurrentUser.UserId = DTGrid1.CurrentRow.Cells(0).Value Then
                UiHelpers.MSG("לא ניתן למחוק את המשתמש הנוכחי.", vbCritical)
                Exit Sub
            End If
            Dim RWbtn As DialogResult
            ' Button1 (Yes) is the default, and the RTL options lay the prompt out right to left.
            RWbtn = MessageBox.Show("האם למחוק את " & DTGrid1.CurrentRow.Cells(1).Value & " ? ",
                                      "תוכנת מרים", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation,
                                      MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            If RWbtn = DialogResult.Yes Then
                Dim code As Integer = Convert.ToInt32(DTGrid1.CurrentRow.Cells(0).Value)
                ' The grid is reloaded only when DeleteUser returns True; otherwise the list stays
                ' as it was.
                If AppServices.UserData.DeleteUser(code) Then
                    List()
                End If
            End If
        Catch ex As Exception
            UiHelpers.MSG("שגיאה במחיקת משתמש: " & ex.Message, vbCritical)
        End Try
    End Sub

    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim sourcePath As String = AppConfiguration.DatabasePath
            Dim backupDir As String = AppConfiguration.BackupDirectory
            ' The copy is taken first, before compacting and the password change alter the live
            ' file.
            AppServices.Backup.CreateBackup(sourcePath, backupDir)
            AppServices.DatabaseMaintenance.CompactDatabase()
            AppServices.DatabaseMaintenance.ChangePassword("", "YOUR_DB_PASSWORD")
            ' Compacting can shrink the file, so the size label is recomputed from disk.
            LblDatabase.Text = Format(FileLen(AppConfiguration.DatabasePath) / 1000, "###,###,###") & "KB"
            UiHelpers.MSG("גיבוי בסיס הנתונים בוצע בהצלחה", vbInformation)
        Catch ex As Exception
            UiHelpers.MSG(ex.Message & vbNewLine & ex.StackTrace, vbCritical)
        Finally
            ' Restores the cursor whether the backup succeeded or threw.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click
        Try
            Dim DBPath As String = AppConfiguration.DatabasePath
            Dim BackupDic As String = AppConfiguration.BackupDirectory
            With OpenFileDialog1
                ' Only .mdb files are offered, starting in the backup directory and with no
                ' preselected name.
                .Filter = "Access Database (*.mdb)|*.mdb"
                .InitialDirectory = BackupDic
                .FileName = ""
            End With
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                If Not System.IO.File.Exists(OpenFileDialog1.FileName) Then
                    UiHelpers.MSG("קובץ השחזור לא נמצא.", vbCritical)
                    Return
                End If
                Dim RWbtn As DialogResult
                Dim msg As String = "האם לשחזר את בסיס הנתונים?"
                ' Button2 (Cancel) is the default, so pressing Enter does not overwrite the
                ' database.
                RWbtn = MessageBox.Show(msg, "שחזור",
                                       MessageBoxButtons.OKCancel,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button2,
                                       MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                If RWbtn = DialogResult.OK Then
                    ' Overwrite is True, so the live database file is replaced outright by the
                    ' chosen file.
                    System.IO.File.Copy(OpenFileDialog1.FileName, DBPath, True)
                    UiHelpers.MSG("שחזור בסיס הנתונים בוצע בהצלחה.", vbInformation)
                    ' Migrations run on the restored file before anyone logs in again.
                    AppServices.DatabaseMigrations.ApplyPendingMigrations()
                    Using FrmLogin As New FrmLogin()
                        ' With btnClose disabled and BtnEnd shown, the login dialog can be left
                        ' only by logging in or through BtnEnd.
                        FrmLogin.btnClose.Enabled = False
                        FrmLogin.BtnEnd.Visible = True
                        FrmLogin.ShowDialog()
                    End Using
                End If
            End If
        Catch ex As Exception
            UiHelpers.MSG(" שגיאה במהלך שחזור בסיס הנתונים של המערכת: " & ex.Message & vbNewLine & ex.StackTrace, vbCritical)
        End Try
    End Sub

    Private Sub DTGrid1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DTGrid1.MouseDoubleClick
        If e.Button = MouseButtons.Left Then
            ' A left double-click reuses the edit handler, including its guard against editing the
            ' current user.
            btnEditUser_Click(sender, e)
        End If
    End Sub

    Private Sub Txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDayNumber.KeyPress
        ' Chr(8) is Backspace; it and the digits 0-9 (codes 48-57) are the only keys let through,
        ' every other typed key is swallowed via e.Handled.
        If e.KeyChar = Chr(8) Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtPay_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPay.KeyPress
        If e.KeyChar = Chr(8) Then Exit Sub
        ' A dot is allowed as the decimal point; more than one can be typed, which
        ' PaymentValueService.TryParse rejects on save.
        If e.KeyChar = "." Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub TxtNumberOfStikers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNumberOfStikers.KeyPress
        ' Same digits-plus-Backspace filter as the rent-days box.
        If e.KeyChar = Chr(8) Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnInstallCrystalReport_Click(sender As Object, e As EventArgs) Handles btnInstallCrystalReport.Click
        ' The installer is looked up beside the application, and Process.Start opens it through
        ' the shell's association for .msi files; any launch error is reported instead of thrown.
        Dim installerPath As String = System.IO.Path.Combine(AppConfiguration.ApplicationDirectory, "CR13SP26MSI32_0-10010309.msi")
        Try
            Process.Start(installerPath)
        Catch ex As Exception
            UiHelpers.MSG("שגיאה בהפעלת הקובץ מחולל הדוחות: " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical)
        End Try

    End Sub

    Private Sub BtnUpdateClass_Click(sender As Object, e As EventArgs) Handles BtnUpdateClass.Click
        Try
            Dim ans As DialogResult = MessageBox.Show("האם לבצע העלאת כיתה לכל התלמידים במערכת?",
                                                  "תוכנת מרים",
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Exclamation,
                                                  MessageBoxDefaultButton.Button1,
                                                  MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            If ans = DialogResult.Yes Then
                ' The wait cursor is set on the application, the form and the current cursor, and
                ' DoEvents lets it paint before the possibly long UpgradeClasses call blocks the
                ' UI thread.
                Application.UseWaitCursor = True
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()
                If AppServices.StudentData.UpgradeClasses() Then
                    UiHelpers.MSG("העלאת התלמידים כיתה בוצעה בהצלחה.", vbInformation)
                Else
                    UiHelpers.MSG("לא בוצעה העלאת כיתה לתלמידים.", vbCritical)
                End If
                ' Reloads the user grid once the operation has run, whatever its outcome.
                List()
            End If
        Catch ex As Exception
            UiHelpers.MSG(ex.Message & vbNewLine & ex.StackTrace, vbCritical)
        Finally
            ' Every cursor setting made above is reverted here, even when UpgradeClasses throws.
            Application.UseWaitCursor = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub BtnOpenLogo_Click(sender As Object, e As EventArgs) Handles BtnOpenLogo.Click
        Dim logoDirectory As String = AppConfiguration.LogoDirectory
        Dim logoPath As String = System.IO.Path.Combine(logoDirectory, "LOGO.png")
        Dim openFileDialog As New OpenFileDialog With {
            .Title = "בחר תמונת לוגו",
            .Filter = "קבצי תמונה|*.jpg;*.jpeg;*.png;*.bmp;*.gif",
            .Multiselect = False
        }
        If openFileDialog.ShowDialog() = DialogResult.OK Then
            Try
                ' The chosen image is re-encoded as PNG under the fixed name LOGO.png, whatever
                ' its source format, replacing any earlier logo.
                Using loadedImage As System.Drawing.Image = System.Drawing.Image.FromFile(openFileDialog.FileName)
                    ' CreateDirectory makes the logo folder on first use.
                    If Not System.IO.Directory.Exists(logoDirectory) Then
                        System.IO.Directory.CreateDirectory(logoDirectory)
                    End If

                    Dim savePath As String = System.IO.Path.Combine(logoDirectory, "LOGO.png")
                    loadedImage.Save(savePath, System.Drawing.Imaging.ImageFormat.Png)

                    If System.IO.File.Exists(logoPath) Then
                        ' The saved file is read back and copied into a Bitmap so the picture box
                        ' never holds a lock on LOGO.png.
                        Using logoStream As System.Drawing.Image = System.Drawing.Image.FromFile(logoPath)
                            Dim logoImage As New System.Drawing.Bitmap(logoStream)
                            ' The old image is released only after the new copy exists, so a
                            ' failed load leaves the previous logo displayed.
                            ReleaseLogoImage()
                            PicLogo.Image = logoImage
                        End Using
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("שגיאה בשמירת הלוגו: " & ex.Message & vbNewLine & ex.StackTrace, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            End Try
        End If
    End Sub

    Private Sub BtnDeleteLogo_Click(sender As Object, e As EventArgs) Handles BtnDeleteLogo.Click
        Dim logoDirectory As String = AppConfiguration.LogoDirectory
        Dim logoPath As String = System.IO.Path.Combine(logoDirectory, "LOGO.png")
        If System.IO.File.Exists(logoPath) Then
            Try
                ' Deleting works while the logo is displayed because the picture box holds a copy,
                ' not the file.
                System.IO.File.Delete(logoPath)
                ReleaseLogoImage()
            Catch ex As Exception
                MessageBox.Show("שגיאה במחיקת הלוגו: " & ex.Message & vbNewLine & ex.StackTrace, "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            End Try
        Else
            MessageBox.Show("לא נמצא לוגו למחיקה.", "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End If
    End Sub

    ''' <summary>
    ''' Detaches the image before disposing it, so the picture box never paints a disposed image;
    ''' does nothing when no image is set.
    ''' </summary>
    Private Sub ReleaseLogoImage()
        If PicLogo.Image Is Nothing Then Exit Sub
        Dim previousImage As System.Drawing.Image = PicLogo.Image
        PicLogo.Image = Nothing
        previousImage.Dispose()
    End Sub

    Private Sub btnDownClass_Click(sender As Object, e As EventArgs) Handles btnDownClass.Click
        Try
            ' Mirrors BtnUpdateClass_Click but calls DowngradeClasses, with the same cursor
            ' handling and reset in Finally.
            Dim ans As DialogResult = MessageBox.Show("האם לבצע הורדת כיתה לכל התלמידים במערכת?", "תוכנת מרים", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
            If ans = DialogResult.Yes Then
                Application.UseWaitCursor = True
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()
                If AppServices.StudentData.DowngradeClasses() Then
                    UiHelpers.MSG("הורדת התלמידים כיתה בוצעה בהצלחה.", vbInformation)
                Else
                    UiHelpers.MSG("לא בוצעה הורדת כיתה לתלמידים.", vbCritical)
                End If
                List()
            End If
        Catch ex As Exception
            UiHelpers.MSG(ex.Message & vbNewLine & ex.StackTrace, vbCritical)
        Finally
            Application.UseWaitCursor = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
