' Runs the main window: navigation buttons and menu items each swap one child form into Panel2,
' and the matching button is highlighted until the child closes or a screen without a button
' opens. Most screen handlers follow the same order: CloseAllFrm empties the panel,
' SetActiveNavigationButton marks the button, and ChilForm embeds and shows the form. Timer1
' blinks an order label while returned ordered books exist. A separate update timer and a shared
' cancellation source drive silent update checks that show a popup placed over the window. Closing
' the window stops the timer, cancels pending checks, disposes the popup and exits the
' application.
Imports System.Drawing.Drawing2D
Imports System.Threading

Public Class MDI
    ''' <summary>
    ''' Fixed in the constructor; SetActiveNavigationButton resets every button in this array before
    ''' it highlights one.
    ''' </summary>
    Private ReadOnly navigationButtons As Button()
    ''' <summary>
    ''' Nothing when the current screen has no navigation button.
    ''' </summary>
    Private activeNavigationButton As Button
    Private ReadOnly updateNotification As UpdateNotificationPopup
    ''' <summary>
    ''' Shared by the startup delay and every update request, so cancelling it on close ends
    ''' whichever wait is pending.
    ''' </summary>
    Private ReadOnly updateCheckCancellation As New CancellationTokenSource()
    Private WithEvents updateCheckTimer As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' True while a silent check awaits the server, so a second call returns at once instead of
    ''' sending another request.
    ''' </summary>
    Private updateCheckInProgress As Boolean
    ''' <summary>
    ''' Also used as the active button's hover colour, so hovering over the selected button does not
    ''' change its look.
    ''' </summary>
    Private ReadOnly activeNavigationColor As Color = Color.FromArgb(255, 192, 128)
    Private ReadOnly navigationHoverColor As Color = Color.FromArgb(127, 15, 217)

    Public Sub New()
        InitializeComponent()
        navigationButtons = New Button() {
            btnHome, btnInfo, btnSearch, btnReturn,
            btnRent, btnBooks, BtnStudents
        }
        updateNotification = New UpdateNotificationPopup()
        AddHandler updateNotification.UpdateRequested, AddressOf UpdateNotification_UpdateRequested
        ' Converts the stored hour count to timer milliseconds, e.g. 24 hours gives 86,400,000;
        ' CInt throws OverflowException above about 596 hours, past Int32's millisecond range.
        updateCheckTimer.Interval = CInt(TimeSpan.FromHours(UpdateCheckPreferences.LoadIntervalHours()).TotalMilliseconds)
        ' Does nothing until the window handle exists; MDI_Resize and the update check place the
        ' popup again later.
        PositionUpdateNotification()
    End Sub

    Private Sub SetActiveNavigationButton(ByVal button As Button)
        ' Kept so the old button can be repainted after its colours are reset.
        Dim previousButton = activeNavigationButton

        For Each navigationButton In navigationButtons
            navigationButton.BackColor = Color.Transparent
            navigationButton.FlatAppearance.MouseOverBackColor = navigationHoverColor
        Next

        activeNavigationButton = button

        If activeNavigationButton IsNot Nothing Then
            activeNavigationButton.BackColor = activeNavigationColor
            activeNavigationButton.FlatAppearance.MouseOverBackColor = activeNavigationColor
        End If

        If previousButton IsNot Nothing Then
            ' Invalidate followed by Update repaints at once rather than on a later paint message.
            previousButton.Invalidate()
            previousButton.Update()
        End If

        ' Skips a second repaint when the same button is selected again.
        If activeNavigationButton IsNot Nothing AndAlso
           Not activeNavigationButton Is previousButton Then
            activeNavigationButton.Invalidate()
            activeNavigationButton.Update()
        End If
    End Sub

    Private Sub ClearActiveNavigationButton()
        SetActiveNavigationButton(Nothing)
    End Sub

    Sub ChilForm(ByVal panel As Form)
        ' Suspending layout lets the clear, dock and add steps be laid out in one pass.
        Panel2.SuspendLayout()
        Try
            Panel2.Controls.Clear()
            ' A form must stop being top-level before it can be added as a child control.
            panel.TopLevel = False
            panel.Dock = DockStyle.Fill
            Panel2.Controls.Add(panel)
            Call UiHelpers.ApplyHandCursorToToolStripItems(panel)
            ' Removing first keeps the handler attached only once when the same form instance is
            ' embedded again.
            RemoveHandler panel.FormClosed, AddressOf ChildFormClosed
            AddHandler panel.FormClosed, AddressOf ChildFormClosed
            panel.Visible = True
            Panel2.Show()
        Finally
            ' Runs even if embedding throws, so the panel never stays with layout suspended.
            Panel2.ResumeLayout()
        End Try
    End Sub

    Private Sub ChildFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ClearActiveNavigationButton()
    End Sub

    Sub CloseAllFrm()
        ' Casts every control in the panel to Form, so the panel must hold only forms.
        For Each Frm As Form In Panel2.Controls
            Frm.Close()
            Frm.Dispose()
        Next
    End Sub

    Private Sub MDI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A failure in any step shows its message and skips the remaining steps, e.g. a failed
        ' migration leaves the labels and options unloaded.
        Try
            PanelTop.Invalidate()
            Call UiHelpers.EnableDoubleBuffering(Me)
            Call UiHelpers.EnableDoubleBuffering(Panel2)
            Call UiHelpers.ApplyHandCursorToToolStripItems(Me)
            ' Runs before the options load and the order query, which both read the database.
            AppServices.DatabaseMigrations.ApplyPendingMigrations()
            LblNorbetia.Text = "נבנה ע'י ישראל כהן © כל הזכויות שמורות"
            LblDate.Text = CStr(Date.Today)
            LblVer.Text = "גירסה: DOT NET " & ProductInformation.ProductVersion
            AppServices.LibraryOptions.Load()
            RefreshOrderNotification()


        Catch ex As Exception
            MessageBox.Show(ex.Message, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
        End Try
    End Sub

    Private Sub PanelTop_Paint(sender As Object, e As PaintEventArgs) Handles PanelTop.Paint
        Dim bounds = PanelTop.ClientRectangle

        ' A zero-sized client area, e.g. while minimized, would make the gradient brush
        ' constructor throw.
        If bounds.Width = 0 OrElse bounds.Height = 0 Then Return

        Using gradient As New LinearGradientBrush(
            bounds,
            Color.FromArgb(90, 0, 255),
            Color.FromArgb(210, 40, 255),
            LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(gradient, bounds)
        End Using
    End Sub

    Private Sub BtnStudents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStudents.Click
        Try

            ' The button is highlighted before the form is embedded, so if embedding throws, the
            ' Catch clears the highlight again.
            CloseAllFrm()
            SetActiveNavigationButton(BtnStudents)
            ChilForm(FrmStudent1)
            FrmStudent1.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            ClearActiveNavigationButton()
            MSG(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.Click
        CloseAllFrm()
        ClearActiveNavigationButton()

    End Sub

    Private Sub btnBooks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBooks.Click

        Try

            CloseAllFrm()
            SetActiveNavigationButton(btnBooks)
            ChilForm(FrmBooks1)
            FrmBooks1.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            ClearActiveNavigationButton()
            MSG(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub btnRent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRent.Click

        Try
            If Not AppServices.CurrentUser.CanRentBooks Then
                MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            CloseAllFrm()
            SetActiveNavigationButton(btnRent)
            ChilForm(FrmRent)
            FrmRent.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            ClearActiveNavigationButton()
            MSG(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click


        Try
            If Not AppServices.CurrentUser.CanReturnBooks Then
                MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            CloseAllFrm()
            SetActiveNavigationButton(btnReturn)
            ChilForm(FrmReturnBooks)
            ' Undoes the fill docking set by ChilForm so the form keeps its own size, then centres
            ' it horizontally: a 1000-pixel panel and a 600-pixel form give Left = 200.
            FrmReturnBooks.Dock = DockStyle.None
            FrmReturnBooks.WindowState = FormWindowState.Normal
            FrmReturnBooks.StartPosition = FormStartPosition.Manual
            FrmReturnBooks.Left = (Panel2.Width - FrmReturnBooks.Width) \ 2
            FrmReturnBooks.Top = 0


        Catch ex As Exception
            ClearActiveNavigationButton()
            MSG(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        CloseAllFrm()
        SetActiveNavigationButton(btnSearch)
        ChilForm(FrmReports)
        FrmReports.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click

        CloseAllFrm()
        SetActiveNavigationButton(btnInfo)
        ChilForm(FrmDashboard)
        FrmDashboard.WindowState = FormWindowState.Maximized

    End Sub

    Private Sub HomeStripMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeStripMenu.Click

        ' A False result aborts before any open screen is closed.
        If Not AppServices.Authorization.RequireAdministrator() Then
            Exit Sub
        End If

        CloseAllFrm()
        ChilForm(FrmSetting)
        FrmSetting.Dock = DockStyle.None
        FrmSetting.WindowState = FormWindowState.Normal
        FrmSetting.StartPosition = FormStartPosition.Manual
        FrmSetting.Left = (Panel2.Width - FrmSetting.Width) \ 2
        FrmSetting.Top = 0
        ' Menu screens have no navigation button, so the highlight is cleared.
        ClearActiveNavigationButton()

    End Sub

    Private Sub UsersMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsersMenu.Click

        If Not AppServices.Authorization.RequireAdministrator() Then
            Exit Sub
        End If

        CloseAllFrm()
        ChilForm(FrmSetting)
        FrmSetting.Dock = DockStyle.None
        FrmSetting.WindowState = FormWindowState.Normal
        FrmSetting.StartPosition = FormStartPosition.Manual
        FrmSetting.Left = (Panel2.Width - FrmSetting.Width) \ 2
        FrmSetting.Top = 0
        ' Opens the same settings screen as the home menu, but on its second tab.
        FrmSetting.TabControl1.SelectedIndex = 1
        ClearActiveNavigationButton()
    End Sub

    Private Sub OrdersStripMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdersStripMenu.Click

        If Not AppServices.Authorization.RequireAdministrator() Then
            Exit Sub
        End If

        CloseAllFrm()
        ChilForm(FrmOrders)
        FrmOrders.WindowState = FormWindowState.Maximized
        ClearActiveNavigationButton()

    End Sub

    Private Sub AnyDeskMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnyDeskMenu.Click
        ' Launches an executable bundled in the application directory; a missing file or a failed
        ' start is reported as a message.
        Dim AnyDesk As String = IO.Path.Combine(AppConfiguration.ApplicationDirectory, "AnyDesk.exe")

        Try
            Process.Start(AnyDesk)

        Catch ex As Exception
            MSG("שגיאה בהפעלת תוכנת חיבור מרחוק: " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        Me.Close()
    End Sub

    Private Sub AboutMenu_Click(sender As Object, e As EventArgs) Handles AboutMenu.Click
        Using About As New FrmAbout
            About.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ChangUserMenu_Click(sender As Object, e As EventArgs) Handles ChangUserMenu.Click
        ' Embedded screens are closed before the login dialog is shown modally over this window.
        CloseAllFrm()
        ClearActiveNavigationButton()
        Using Login As New FrmLogin
            Login.FormOpen = True
            Login.ShowDialog(Me)
        End Using

    End Sub

    Private Sub ExcelMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelMenu.Click

        If Not AppServices.Authorization.RequireAdministrator() Then
            Exit Sub
        End If

        CloseAllFrm()
        ChilForm(FrmImportExcel)
        FrmImportExcel.WindowState = FormWindowState.Maximized
        ClearActiveNavigationButton()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Blink cycle: the text stays visible for 2000 ms and blank for 1000 ms, each interval
        ' being set for the next tick.
        If LblOrder.Text = "" Then
            Timer1.Interval = 2000
            LblOrder.Text = "כותר בהזמנה חזר לספרייה"
        Else
            Timer1.Interval = 1000
            LblOrder.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Public so other screens can re-check orders; a query failure turns blinking off instead of
    ''' raising an error.
    ''' </summary>
    Public Sub RefreshOrderNotification()
        Try
            Dim HasReturnedOrderedBooks = AppServices.OrderData.HasReturnedOrderedBooks()
            Timer1.Enabled = HasReturnedOrderedBooks
            ' Clears the label when blinking stops so it does not stay visible mid-cycle.
            If Not HasReturnedOrderedBooks Then LblOrder.Text = ""
        Catch
            Timer1.Enabled = False
            LblOrder.Text = ""
        End Try

    End Sub

    Private Sub PositionUpdateNotification()
        If updateNotification Is Nothing Then Exit Sub
        If Not IsHandleCreated Then Exit Sub
        ' Client-space top: at least 12 pixels below PanelTop, or else 18 pixels above Panel3;
        ' with PanelTop.Bottom 80, Panel3.Top 600 and popup height 120, Max(92, 462) gives 462.
        Dim Top = Math.Max(PanelTop.Bottom + 12, Panel3.Top - updateNotification.Height - 18)
        ' The smaller screen X of the client's left and right edges is the window's left side on
        ' screen, even if client coordinates are mirrored.
        Dim mainWindowScreenLeft As Integer = Math.Min(Me.PointToScreen(Point.Empty).X, Me.PointToScreen(New Point(ClientSize.Width, 0)).X)
        Dim topLocation As Integer = Me.PointToScreen(New Point(0, Top)).Y
        updateNotification.Location = New Point(mainWindowScreenLeft + 18, topLocation)
    End Sub

    Private Sub MDI_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        PositionUpdateNotification()
    End Sub

    Private Sub UpdateNotification_UpdateRequested(sender As Object, e As EventArgs)
        updateNotification.HideNotification()

        Using updateForm As New FrmCheckUpdate()
            updateForm.ShowDialog(Me)
        End Using
    End Sub

    Private Async Sub MDI_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Waits five seconds after first showing; closing the window cancels the wait, and the
            ' resulting OperationCanceledException is swallowed below.
            Await Task.Delay(TimeSpan.FromSeconds(5), updateCheckCancellation.Token)
            Await CheckForUpdateSilentlyAsync()
        Catch ex As OperationCanceledException
        Finally
            ' The periodic timer starts whether the first check ran or was cancelled, but not on a
            ' form that is being or has been disposed.
            If Not IsDisposed AndAlso Not Disposing Then updateCheckTimer.Start()
        End Try
    End Sub

    Private Async Sub UpdateCheckTimer_Tick(sender As Object, e As EventArgs) Handles updateCheckTimer.Tick
        ' Stopping during the check makes the next interval count from the end of this check, so
        ' ticks cannot pile up behind a slow request.
        updateCheckTimer.Stop()

        Try
            Await CheckForUpdateSilentlyAsync()
        Finally
            If Not IsDisposed AndAlso Not Disposing Then updateCheckTimer.Start()
        End Try
    End Sub

    Private Async Function CheckForUpdateSilentlyAsync() As Task
        If updateCheckInProgress Then Exit Function
        updateCheckInProgress = True

        Try
            Dim updateInfo = Await AppServices.SoftwareUpdates.GetInfoAsync(updateCheckCancellation.Token)

            ' A missing response or maintenance flag 1 leaves the popup as it is.
            If updateInfo Is Nothing OrElse updateInfo.Maintenance = 1 Then
                Exit Function
            End If

            Dim currentVersion As Version = Nothing
            Dim availableVersion As Version = Nothing

            ' Both strings must parse. Version compares numerically, so "1.2.10" is newer than
            ' "1.2.3".
            If Not Version.TryParse(ProductInformation.ProductVersion, currentVersion) OrElse
               Not Version.TryParse(updateInfo.Version, availableVersion) Then
                Exit Function
            End If

            If availableVersion > currentVersion Then
                PositionUpdateNotification()
                updateNotification.ShowUpdate(Me, updateInfo.Version)
            Else
                ' Hides a popup shown by an earlier check once the server no longer reports a
                ' newer version.
                updateNotification.HideNotification()
            End If
        Catch ex As OperationCanceledException
        Catch ex As UpdateServerUnavailableException
        Catch ex As Exception
        Finally
            ' Cleared on every exit path, including early returns, so later checks can run.
            updateCheckInProgress = False
        End Try
    End Function

    Private Sub LblOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblOrder.Click
        ' Dismisses the blinking notice until RefreshOrderNotification turns it on again.
        Timer1.Enabled = False
        LblOrder.Text = ""
    End Sub

    Private Sub MDI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The timer stops before disposal, and the token is cancelled before its source is
        ' disposed, so pending waits end first.
        updateCheckTimer.Stop()
        updateCheckTimer.Dispose()
        updateCheckCancellation.Cancel()
        updateCheckCancellation.Dispose()
        updateNotification.Dispose()
        ' Ends the message loop, closing any other open forms of the application.
        Application.Exit()
    End Sub

    Private Sub InternetLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InternetLibrary.Click
        ' Checked before closing anything, so a refused user keeps the current screen.
        If Not AppServices.CurrentUser.CanAddBooks Then
            MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        CloseAllFrm()
        ChilForm(FrmInternetLibrary)
        FrmInternetLibrary.WindowState = FormWindowState.Maximized
        ClearActiveNavigationButton()
    End Sub

    Private Sub CheckUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdate.Click
        ' Opens the update dialog on demand, whatever the silent check last found.
        Using updateForm As New FrmCheckUpdate()
            updateForm.ShowDialog(Me)
        End Using
    End Sub
End Class
