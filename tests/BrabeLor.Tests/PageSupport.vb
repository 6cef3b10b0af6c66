Imports System.IO
Imports System.Reflection

''' <summary>
''' What the page tests share: a fresh database with the rows a job needs, added through the
''' program's own repositories, and the main window MDI with a page opened from it as a user
''' opens it.
''' </summary>
Public MustInherit Class PageTestBase
    Implements IDisposable

    ''' <summary>Each test ends as a user leaves a page: MDI closes and disposes it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MDIHost.CloseAllFrm()
    End Sub

    ''' <summary>
    ''' A new database and an administrator signed in, as after FrmLogin. The program's default
    ''' options are read again, as MDI_Load does.
    ''' </summary>
    Protected Shared Sub FreshStart(Optional admin As Boolean = True)
        MDIHost.CloseAllFrm()
        TestDatabase.Reset()
        AppServices.DatabaseMigrations.ApplyPendingMigrations()
        AppServices.LibraryOptions.Load()
        SignIn(admin, admin, admin)
        For Each key In {"SuppressRentSuccessMessage", "SuppressReturnSuccessMessage", "SuppressSuccessMessages"}
            AppServices.SettingsIni.Write("Books", key, "0")
        Next
        AppServices.SettingsIni.Write("Students", "SuppressSuccessMessages", "0")
        AppServices.SettingsIni.Write("Settings", "RepeatRent", "False")
    End Sub

    Protected Shared Sub SignIn(admin As Boolean, canRent As Boolean, canReturn As Boolean)
        AppServices.CurrentUser.SetCurrentUser(New UserDetails With {
            .UserId = 0, .UserName = "מנהלת", .Password = "1", .IsAdmin = admin,
            .CanAddBooks = admin, .CanEditBooks = admin, .CanAddStudents = admin,
            .CanEditStudents = admin, .CanRentBooks = canRent, .CanReturnBooks = canReturn})
    End Sub

    Protected Shared Sub AddStudent(id As Integer, fname As String, sname As String,
                          Optional className As String = "ג2", Optional limit As Integer = 3,
                          Optional phone As String = "", Optional mobile As String = "",
                          Optional endDate As Date? = Nothing)
        Assert.True(AppServices.StudentData.Add(New StudentDetails With {
            .StudentId = id, .FirstName = fname, .LastName = sname, .IdentityNumber = "12345678" & id Mod 10,
            .Street = "", .Town = "חיפה", .Email = "", .Phone = phone, .Mobile = mobile,
            .DateIn = Date.Today.AddYears(-1), .EndDate = If(endDate, Date.Today.AddYears(1)),
            .NumberOfMovies = limit.ToString(), .Status = "מנוי חדש", .Utilized = "0",
            .ClassName = className, .Payment = "0.00", .Memo = ""}))
    End Sub

    Protected Shared Sub AddBook(id As String, name As String, Optional rentDays As Integer = 14)
        Assert.True(AppServices.BookData.Add(New BookDetails With {
            .BookId = id, .Name = name, .Category = "קריאה", .BookType = "ספר", .Author = "כתר",
            .Actor = "סופרת", .RentalDays = rentDays.ToString(), .IsInStore = True, .Location = "מדף 1",
            .Isbn = "", .PublishYear = 2010, .RegisterDate = Date.Today, .Summary = "", .Illustrator = ""}))
    End Sub

    ''' <summary>A loan made <paramref name="daysAgo"/> days ago, through the program's lending call.</summary>
    Protected Shared Sub Lend(studentId As Integer, bookId As String, Optional daysAgo As Integer = 0)
        AppServices.RentData.RentBooks(studentId, {bookId}, "מנהלת", Date.Today.AddDays(-daysAgo))
    End Sub

    ''' <summary>The main window, shown once; pages are opened in its Panel2 as the program does.</summary>
    Protected Shared ReadOnly Property MDIHost As MDI
        Get
            If Not Global.BrabeLor.My.MyProject.Forms.MDI.Visible Then
                Using New MessageBoxes()
                    Global.BrabeLor.My.MyProject.Forms.MDI.Show()
                    Application.DoEvents()
                End Using
            End If
            Return Global.BrabeLor.My.MyProject.Forms.MDI
        End Get
    End Property

    ''' <summary>The page MDI's Panel2 holds now.</summary>
    Protected Shared Function HostedPage() As Form
        Return MDIHost.Panel2.Controls.OfType(Of Form)().FirstOrDefault()
    End Function

    ''' <summary>Runs the page's own Load by opening it from the given MDI button or menu item.</summary>
    Protected Shared Function OpenPage(Of T As Form)(opener As Action(Of MDI)) As T
        Dim host = MDIHost
        opener(host)
        Application.DoEvents()
        Return DirectCast(HostedPage(), T)
    End Function

    ''' <summary>Lets posted work (Async Subs, BeginInvoke) finish, up to the given time.</summary>
    Protected Shared Sub Pump(Optional milliseconds As Integer = 300, Optional until As Func(Of Boolean) = Nothing)
        Dim stopAt = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            If until IsNot Nothing AndAlso until() Then Exit Do
            Threading.Thread.Sleep(10)
        Loop While Date.Now < stopAt
    End Sub

    ''' <summary>
    ''' Runs Mono's finalizers now, as its finalizer thread would some time later: a dialog left to
    ''' them undisposed lays itself out again with a font already freed, and the process ends.
    ''' </summary>
    Protected Shared Sub CollectClosedDialogs()
        FinalizersBeforeEachTestAttribute.RunFinalizers()
        Application.DoEvents()
    End Sub

    ''' <summary>Calls a form's private event handler, as its control's event would.</summary>
    Protected Shared Sub Raise(target As Object, handler As String, e As EventArgs)
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, {target, e})
    End Sub

    ''' <summary>A right-click on a grid row, as DataGridView raises it.</summary>
    Protected Shared Function RightClick(row As Integer) As DataGridViewCellMouseEventArgs
        Return New DataGridViewCellMouseEventArgs(0, row, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
    End Function


    ''' <summary>
    ''' Acts on a modal window the code opens: once a visible form of type T is open, the action runs
    ''' on it (from a WinForms timer, inside the window's own modal loop). The action closes it, or
    ''' the code does.
    ''' </summary>
    Protected NotInheritable Class WhenShown(Of T As Form)
        Implements IDisposable

        Private ReadOnly _timer As New Timer() With {.Interval = 60}
        Private _shown As T
        Public Ran As Boolean

        Public Sub New(action As Action(Of T))
            AddHandler _timer.Tick,
                Sub()
                    Dim open = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                    If open Is Nothing Then Return
                    _timer.Stop()
                    Ran = True
                    _shown = open
                    action(open)
                End Sub
            _timer.Start()
        End Sub

        ''' <summary>The window the action ran on, to see whether the code disposed it.</summary>
        Public ReadOnly Property Shown As T
            Get
                Return _shown
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
            ' The code closes the dialogs it shows but does not always dispose them; a Form left to
            ' Mono's finalizer can throw on the finalizer thread and end the run.
            If _shown IsNot Nothing AndAlso Not _shown.IsDisposed Then _shown.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Answers the next Open or Save file dialog with a path, as a user typing it and pressing the
    ''' dialog's button (Mono's FileDialog is a form of its own, reached through its DialogForm).
    ''' </summary>
    Protected NotInheritable Class FileDialogAnswer
        Implements IDisposable

        Private ReadOnly _timer As New Timer() With {.Interval = 60}

        Public Sub New(path As String)
            AddHandler _timer.Tick,
                Sub()
                    Dim dialogForm = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                    If dialogForm Is Nothing Then Return
                    _timer.Stop()
                    Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
                    Dim dialog = DirectCast(dialogForm.GetType().GetField("owner", flags).GetValue(dialogForm), FileDialog)
                    DirectCast(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = path
                    GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(dialog, {Nothing, EventArgs.Empty})
                End Sub
            _timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub
    End Class
End Class
