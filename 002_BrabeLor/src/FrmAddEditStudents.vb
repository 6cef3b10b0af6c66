Public Class FrmAddEditStudents
    ''' <summary>
    ''' Mode switch: 0 registers a new student, 1 edits StudentId, 2 edits SelectedStudentIds at
    ''' once. Any other value skips all mode setup, and Save does nothing.
    ''' </summary>
    Public Edit_Student As Byte

    Public Property StudentId As Integer
    Public Property SelectedStudentIds As List(Of Integer)

    Private ReadOnly DisabledFieldColor As Color = Color.FromArgb(224, 224, 224)

    Private Sub FrmAddEditStudents_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Auto number checkbox state, kept in the settings file like the books form's
            ' "AutoBookNumber". Called directly because setting Checked to its current value raises
            ' no CheckedChanged. The mode loaders must run after this, since edit and multi edit
            ' overwrite TxtStudentID.
            ChAutoNumber.Checked = Boolean.Parse(AppServices.SettingsIni.Read("Settings", "AutoStudentNumber", "False"))
            ChAutoNumber_CheckedChanged(Nothing, Nothing)

            ' Load mode
            Select Case Edit_Student
                Case 0 'add student
                    LoadAddMode()

                Case 1 'edit student
                    LoadEditMode()

                Case 2 'multi edit
                    LoadMultiEditMode()
            End Select

            ' Load autocomplete
            LoadAllAutocompleteFields()

        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


#Region " Form Loading Methods "

    ''' <summary>
    ''' The defaults are the ones the Excel import gives a new student (StudentRepository
    ''' ImportStudents): joined today, ending a year later, 3 books, nothing used, status
    ''' "מנוי חדש"; the payment is the library's own from the settings.
    ''' </summary>
    Private Sub LoadAddMode()
        Lbl.Text = "רישום תלמיד חדש"
        DtDateIn.Value = Date.Today
        DtEndDate.Value = Date.Today.AddDays(365)
        TxtNumberOfMovies.Text = "3"
        TxtUtilized.Text = "0"
        TxtStatus.Text = "מנוי חדש"
        TxtPay.Text = PaymentValueService.FormatForStorage(AppServices.LibraryOptions.Payment)
        ChClose.Visible = True
    End Sub

    ''' <summary>
    ''' The code is shown but never saved from here: a student's code is changed only in
    ''' FrmChangeStudentID, which moves the loans and history with it.
    ''' </summary>
    Private Sub LoadEditMode()
        Lbl.Text = "עריכת פרטי תלמיד "
        ChClose.Visible = False
        ChAutoNumber.Enabled = False
        TxtStudentID.ReadOnly = True
        TxtStudentID.BackColor = DisabledFieldColor

        ' Load from DB. GetById throws when the join or end date is missing.
        Dim student As StudentDetails
        Try
            student = AppServices.StudentData.GetById(StudentId)
        Catch ex As DataException
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
            Me.Close()
            Return
        End Try

        If student Is Nothing Then
            UiHelpers.MSG("תלמיד לא נמצא במערכת.", MsgBoxStyle.Critical)
            Me.Close()
            Return
        End If

        'Fill fields
        With student
            TxtStudentID.Text = .StudentId.ToString()
            TxtFirstName.Text = .FirstName
            TxtLastName.Text = .LastName
            TxtIdentity.Text = .IdentityNumber
            TxtClass.Text = .ClassName
            TxtStreet.Text = .Street
            TxtTown.Text = .Town
            TxtEmail.Text = .Email
            TxtPhone.Text = .Phone
            TxtMobile.Text = .Mobile
            DtDateIn.Value = .DateIn
            DtEndDate.Value = .EndDate
            TxtNumberOfMovies.Text = .NumberOfMovies
            TxtUtilized.Text = .Utilized
            TxtStatus.Text = .Status
            TxtPay.Text = .Payment
            TxtMemo.Text = .Memo
            TxtFirstName.Select()
        End With
    End Sub

    ''' <summary>
    ''' Only the StudentBulkUpdate fields stay open. The end date gets a check box: unchecked means
    ''' no change, as a blank text field does.
    ''' </summary>
    Private Sub LoadMultiEditMode()
        Lbl.Text = "עריכת תלמידים מרובה "
        LblBulkEditHint.Visible = True
        ChClose.Visible = False
        ChAutoNumber.Enabled = False
        TxtStudentID.Text = ""

        For Each box As TextBox In {TxtStudentID, TxtFirstName, TxtLastName, TxtIdentity, TxtEmail, TxtPhone, TxtMobile, TxtUtilized, TxtStatus}
            box.Enabled = False
            box.BackColor = DisabledFieldColor
        Next
        DtDateIn.Enabled = False
        DtEndDate.ShowCheckBox = True
        DtEndDate.Checked = False
        TxtClass.Select()
    End Sub

    ''' <summary>
    ''' The values are field names passed to GetAutocompleteValues; only these two are allowed
    ''' there.
    ''' </summary>
    Private Sub LoadAllAutocompleteFields()
        ' Mapping: TextBox → DB Field
        Dim autocompleteFields As New Dictionary(Of TextBox, String) From {
            {TxtClass, "class"},
            {TxtTown, "town"}
        }

        For Each kvp In autocompleteFields
            LoadAutocompleteToTextBoxSafe(kvp.Key, kvp.Value)
        Next
    End Sub

    Private Sub LoadAutocompleteToTextBoxSafe(targetBox As TextBox, fieldName As String)
        ' One background query per field. The list is built off the UI thread, and only the
        ' assignment to the text box is marshalled back through Invoke.
        Task.Run(Sub()
                     Dim autoCompleteList As New AutoCompleteStringCollection()
                     Try
                         Dim values As List(Of String) = AppServices.StudentData.GetAutocompleteValues(fieldName)

                         For Each value As String In values
                             autoCompleteList.Add(value)
                         Next
                         If targetBox.InvokeRequired Then
                             targetBox.Invoke(Sub()
                                                  targetBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                                                  targetBox.AutoCompleteSource = AutoCompleteSource.CustomSource
                                                  targetBox.AutoCompleteCustomSource = autoCompleteList
                                              End Sub)
                         Else
                             targetBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                             targetBox.AutoCompleteSource = AutoCompleteSource.CustomSource
                             targetBox.AutoCompleteCustomSource = autoCompleteList
                         End If
                     Catch ex As Exception
                         ' Ignore autocomplete failures (UI should not crash)
                     End Try
                 End Sub)
    End Sub

#End Region

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub TxtFirstName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtFirstName.KeyDown, TxtLastName.KeyDown, TxtIdentity.KeyDown, TxtClass.KeyDown, TxtStreet.KeyDown, TxtTown.KeyDown, TxtEmail.KeyDown, TxtPhone.KeyDown, TxtMobile.KeyDown, TxtNumberOfMovies.KeyDown, TxtStatus.KeyDown, TxtPay.KeyDown, TxtStudentID.KeyDown, DtDateIn.KeyDown, DtEndDate.KeyDown
        ' Pressing Enter moves to the next control (like Tab)
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB }")
    End Sub

    Private Sub ShowStudentSuccessMessage(message As String)
        ' Suppress informational popups if the user chose to disable them in Options.
        If StudentMessagePreferences.LoadSuppressSuccessMessages() Then Return
        UiHelpers.MSG(message, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Blank or whitespace text maps to Nothing, which UpdateMany and the grid both read as leave
    ''' this field unchanged. These fields cannot be cleared in bulk.
    ''' </summary>
    Private Function GetOptionalBulkTextValue(value As String) As String
        Dim normalized As String = If(value, String.Empty).Trim()
        If normalized = String.Empty Then Return Nothing
        Return normalized
    End Function

    ''' <summary>
    ''' Shared by add and edit. Stops at the first problem, focuses that field and returns Nothing.
    ''' Every text field is given a value (never Nothing), since Add and Update trim them, and the
    ''' numbers are whole numbers, since Add binds them as Integer. A blank payment is 0.00.
    ''' </summary>
    Private Function ReadStudentFields(id As Integer) As StudentDetails
        Dim numberOfMovies As Integer
        Dim utilized As Integer
        Dim payment As Decimal

        If String.IsNullOrWhiteSpace(TxtFirstName.Text) Then
            UiHelpers.MSG("נא לרשום שם פרטי.", MsgBoxStyle.Exclamation)
            TxtFirstName.Select()
        ElseIf String.IsNullOrWhiteSpace(TxtLastName.Text) Then
            UiHelpers.MSG("נא לרשום שם משפחה.", MsgBoxStyle.Exclamation)
            TxtLastName.Select()
        ElseIf String.IsNullOrWhiteSpace(TxtIdentity.Text) Then
            UiHelpers.MSG("נא לרשום תעודת זהות.", MsgBoxStyle.Exclamation)
            TxtIdentity.Select()
        ElseIf Not Integer.TryParse(TxtNumberOfMovies.Text.Trim(), numberOfMovies) Then
            UiHelpers.MSG("מספר הספרים חייב להיות מספר שלם.", MsgBoxStyle.Exclamation)
            TxtNumberOfMovies.Select()
        ElseIf Not PaymentValueService.TryParse(TxtPay.Text, payment) Then
            UiHelpers.MSG("סכום התשלום אינו תקין.", MsgBoxStyle.Exclamation)
            TxtPay.Select()
        Else
            ' Utilized is kept by the loans and returns, so the box is read-only; an empty value
            ' (a NULL in the database) is saved as 0.
            Integer.TryParse(TxtUtilized.Text.Trim(), utilized)

            Return New StudentDetails With {
                .StudentId = id,
                .FirstName = TxtFirstName.Text.Trim(),
                .LastName = TxtLastName.Text.Trim(),
                .IdentityNumber = TxtIdentity.Text.Trim(),
                .Street = TxtStreet.Text.Trim(),
                .Town = TxtTown.Text.Trim(),
                .Email = TxtEmail.Text.Trim(),
                .Phone = TxtPhone.Text.Trim(),
                .Mobile = TxtMobile.Text.Trim(),
                .DateIn = DtDateIn.Value.Date,
                .EndDate = DtEndDate.Value.Date,
                .NumberOfMovies = numberOfMovies.ToString(),
                .Status = TxtStatus.Text.Trim(),
                .Utilized = utilized.ToString(),
                .ClassName = TxtClass.Text.Trim(),
                .Payment = PaymentValueService.FormatForStorage(payment),
                .Memo = TxtMemo.Text.Trim()
            }
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Only one page is hosted in MDI's Panel2 at a time; whichever of the three shows students
    ''' takes the saved values. The hosted FrmRent may not be the default instance (FrmStudent1
    ''' opens a new one), so the panel is scanned rather than the default instances used.
    ''' </summary>
    Private Sub ApplyStudentToOpenForms(student As StudentDetails)
        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            If TypeOf ctrl Is FrmStudent1 Then
                CType(ctrl, FrmStudent1).ApplyStudentToGrid(student)
            ElseIf TypeOf ctrl Is FrmReports Then
                CType(ctrl, FrmReports).ApplyStudentToGrid(student)
            ElseIf TypeOf ctrl Is FrmRent Then
                CType(ctrl, FrmRent).ApplyStudentDetails(student)
            End If
        Next
    End Sub

    Private Sub ApplyBulkChangesToOpenGrid(studentIds As IEnumerable(Of Integer), changes As StudentBulkUpdate)
        For Each ctrl As Control In My.Forms.MDI.Panel2.Controls
            Dim frm As FrmStudent1 = TryCast(ctrl, FrmStudent1)
            If frm IsNot Nothing Then
                frm.ApplyBulkStudentChangesToGrid(studentIds, changes)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Typed keys only; the save paths still parse these fields with TryParse.
    ''' </summary>
    Private Sub TxtStudentID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtStudentID.KeyPress, TxtNumberOfMovies.KeyPress
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmAddEditStudents_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+S - Save
        If e.Control AndAlso e.KeyCode = Keys.S Then
            BtnSave.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Also runs from Load. Every toggle writes the choice back to the settings file. Student
    ''' codes are numbered from 1, as FrmChangeStudentID does.
    ''' </summary>
    Private Sub ChAutoNumber_CheckedChanged(sender As Object, e As EventArgs) Handles ChAutoNumber.CheckedChanged
        Try
            If ChAutoNumber.Checked = True Then
                TxtStudentID.ReadOnly = True
                TxtStudentID.BackColor = DisabledFieldColor
                TxtStudentID.Text = AppServices.StudentData.GetNextAvailableId(1).ToString()
                TxtFirstName.Select()
            Else
                TxtStudentID.ReadOnly = False
                TxtStudentID.BackColor = Color.White
                TxtStudentID.Clear()
                TxtStudentID.Select()
            End If
            AppServices.SettingsIni.Write("Settings", "AutoStudentNumber", ChAutoNumber.Checked.ToString())
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Select Case Edit_Student

                Case 0 'add
                    HandleNewStudent()

                Case 1 'edit
                    HandleEditStudent()

                Case 2  'multi edit
                    HandleMultiEdit()
            End Select
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub HandleNewStudent()
        Dim newStudentId As Integer

        If TxtStudentID.Text.Trim() = "" Then
            UiHelpers.MSG("נא לרשום קוד תלמיד.", MsgBoxStyle.Exclamation)
            TxtStudentID.Select()
            Return
        End If

        ' Customers.customer_id is a long integer, so the code must fit an Integer.
        If Not Integer.TryParse(TxtStudentID.Text.Trim(), newStudentId) Then
            UiHelpers.MSG("קוד התלמיד אינו מספר תקין.", MsgBoxStyle.Exclamation)
            TxtStudentID.Select()
            Return
        End If

        Dim newStudent As StudentDetails = ReadStudentFields(newStudentId)
        If newStudent Is Nothing Then Return

        If AppServices.StudentData.ExistsById(newStudentId.ToString()) Then
            UiHelpers.MSG("קוד תלמיד זה קיים במערכת.", MsgBoxStyle.Critical)
            TxtStudentID.Select()
            Return
        End If

        If Not AppServices.StudentData.Add(newStudent) Then
            UiHelpers.MSG("קיימת בעיה ברישום התלמיד.", MsgBoxStyle.Critical)
            Return
        End If

        ' If the reload returns nothing, the open pages get the values as entered.
        Dim savedStudent As StudentDetails = If(AppServices.StudentData.GetById(newStudentId), newStudent)
        ApplyStudentToOpenForms(savedStudent)

        If ChClose.Checked = True Then
            ShowStudentSuccessMessage("רישום התלמיד בוצע בהצלחה")
            Me.Close()
        Else
            ' Ready for the next student of the same class and address: only the personal fields
            ' are cleared.
            If ChAutoNumber.Checked Then
                TxtStudentID.Text = AppServices.StudentData.GetNextAvailableId(1).ToString()
            Else
                TxtStudentID.Clear()
            End If
            For Each box As TextBox In {TxtFirstName, TxtLastName, TxtIdentity, TxtEmail, TxtPhone, TxtMobile, TxtMemo}
                box.Clear()
            Next
            If ChAutoNumber.Checked Then TxtFirstName.Select() Else TxtStudentID.Select()
        End If
    End Sub

    Private Sub HandleEditStudent()
        ' The key is the StudentId the dialog was opened with, not the text of TxtStudentID.
        Dim studentToSave As StudentDetails = ReadStudentFields(StudentId)
        If studentToSave Is Nothing Then Return

        If Not AppServices.StudentData.Update(studentToSave) Then
            UiHelpers.MSG("קיימת בעיה בעדכון הנתונים.", MsgBoxStyle.Critical)
            Return
        End If

        ApplyStudentToOpenForms(If(AppServices.StudentData.GetById(StudentId), studentToSave))
        ShowStudentSuccessMessage("העדכון בוצע בהצלחה.")
        ' Edit mode always closes after success; ChClose is hidden here.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Blank fields and an unchecked end date stay as they are on every student. A number of
    ''' books or a payment that does not parse aborts before any write.
    ''' </summary>
    Private Sub HandleMultiEdit()
        Dim studentIds As List(Of Integer) = If(SelectedStudentIds, New List(Of Integer)).Distinct().ToList()

        If studentIds.Count = 0 Then
            UiHelpers.MSG("לא נבחרו תלמידים לעדכון.", MsgBoxStyle.Information)
            Return
        End If

        Dim numberOfMovies As String = GetOptionalBulkTextValue(TxtNumberOfMovies.Text)
        Dim parsedNumber As Integer
        If numberOfMovies IsNot Nothing AndAlso Not Integer.TryParse(numberOfMovies, parsedNumber) Then
            UiHelpers.MSG("מספר הספרים חייב להיות מספר שלם.", MsgBoxStyle.Exclamation)
            TxtNumberOfMovies.Select()
            Return
        End If

        Dim payment As String = GetOptionalBulkTextValue(TxtPay.Text)
        If payment IsNot Nothing Then
            Dim amount As Decimal
            If Not PaymentValueService.TryParse(payment, amount) Then
                UiHelpers.MSG("סכום התשלום אינו תקין.", MsgBoxStyle.Exclamation)
                TxtPay.Select()
                Return
            End If
            payment = PaymentValueService.FormatForStorage(amount)
        End If

        Dim changes As New StudentBulkUpdate With {
            .Street = GetOptionalBulkTextValue(TxtStreet.Text),
            .Town = GetOptionalBulkTextValue(TxtTown.Text),
            .NumberOfMovies = numberOfMovies,
            .ClassName = GetOptionalBulkTextValue(TxtClass.Text),
            .Payment = payment,
            .EndDate = If(DtEndDate.Checked, DtEndDate.Value.Date, New Date?()),
            .Memo = GetOptionalBulkTextValue(TxtMemo.Text)
        }

        AppServices.StudentData.UpdateMany(studentIds, changes)
        ApplyBulkChangesToOpenGrid(studentIds, changes)
        ShowStudentSuccessMessage("העדכון בוצע בהצלחה.")
        Me.Close()
    End Sub

End Class
