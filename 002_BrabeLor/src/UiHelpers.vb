''' <summary>
''' Shared WinForms helpers that turn on double buffering, give clickable tool strip and menu items
''' a hand cursor with an orange hover color, end the program from a modal window, and show
''' right-to-left message boxes. ApplyHandCursorToToolStripItems walks a control tree and hooks
''' MouseEnter and MouseLeave on each clickable item. Those two handlers share the
''' OriginalToolStripBackColors dictionary, so leaving an item restores the color saved on its first
''' hover. MSG first passes its text to the lock-error logger, which writes to a file only for
''' database lock messages, and then shows the box.
''' </summary>
Public Module UiHelpers
    Private ReadOnly ToolStripHoverBackColor As Color = Color.FromArgb(255, 192, 128)
    ''' <summary>
    ''' The first hover stores the item's own color here, and later hovers never overwrite it, so
    ''' the hover color is never taken for the original.
    ''' </summary>
    Private ReadOnly OriginalToolStripBackColors As New Dictionary(Of ToolStripItem, Color)

    Public Sub EnableDoubleBuffering(control As Control)
        Dim dgvType = control.GetType()
        ' DoubleBuffered is protected on Control, so reflection with NonPublic binding is the way
        ' to set it from outside the control.
        Dim pi As Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pi.SetValue(control, True, Nothing)
    End Sub

    ''' <summary>
    ''' Depth-first walk over the root's context menu, then the root's own items when it is a
    ''' ToolStrip, then the same steps for every child control; a Nothing root ends that branch.
    ''' </summary>
    Public Sub ApplyHandCursorToToolStripItems(rootControl As Control)
        If rootControl Is Nothing Then Return

        ApplyHandCursorToContextMenu(rootControl.ContextMenuStrip)

        Dim toolStrip = TryCast(rootControl, ToolStrip)
        If toolStrip IsNot Nothing Then ApplyHandCursorToToolStrip(toolStrip)

        For Each ctrl As Control In rootControl.Controls
            ApplyHandCursorToToolStripItems(ctrl)
        Next
    End Sub

    Private Sub ApplyHandCursorToContextMenu(contextMenu As ContextMenuStrip)
        If contextMenu Is Nothing Then Return
        ApplyHandCursorToToolStrip(contextMenu)
    End Sub

    Private Sub ApplyHandCursorToToolStrip(toolStrip As ToolStrip)
        If toolStrip Is Nothing Then Return

        For Each toolStripItem As ToolStripItem In toolStrip.Items
            ApplyHandCursorToToolStripItem(toolStripItem)
        Next
    End Sub

    Private Sub ApplyHandCursorToToolStripItem(item As ToolStripItem)
        If item Is Nothing Then Return

        If IsClickableToolStripItem(item) Then
            ' Removing before adding keeps one handler per event even when the walk runs again
            ' over the same items, because RemoveHandler does nothing when no handler is attached.
            RemoveHandler item.MouseEnter, AddressOf ToolStripItem_MouseEnter
            RemoveHandler item.MouseLeave, AddressOf ToolStripItem_MouseLeave
            AddHandler item.MouseEnter, AddressOf ToolStripItem_MouseEnter
            AddHandler item.MouseLeave, AddressOf ToolStripItem_MouseLeave
        End If

        Dim dropDownItem = TryCast(item, ToolStripDropDownItem)
        If dropDownItem Is Nothing Then Return

        For Each childItem As ToolStripItem In dropDownItem.DropDownItems
            ApplyHandCursorToToolStripItem(childItem)
        Next
    End Sub

    Private Function IsClickableToolStripItem(item As ToolStripItem) As Boolean
        Return TypeOf item Is ToolStripButton OrElse TypeOf item Is ToolStripMenuItem OrElse TypeOf item Is ToolStripDropDownButton OrElse TypeOf item Is ToolStripSplitButton
    End Function

    Private Sub ToolStripItem_MouseEnter(sender As Object, e As EventArgs)
        Dim item = TryCast(sender, ToolStripItem)
        If item IsNot Nothing AndAlso item.Owner IsNot Nothing AndAlso item.Enabled Then
            ' ToolStripItem has no Cursor of its own, so the cursor is set on the owning strip;
            ' disabled items get neither the cursor nor the hover color.
            item.Owner.Cursor = Cursors.Hand

            If Not OriginalToolStripBackColors.ContainsKey(item) Then
                OriginalToolStripBackColors(item) = item.BackColor
            End If

            item.BackColor = ToolStripHoverBackColor
        End If
    End Sub

    Private Sub ToolStripItem_MouseLeave(sender As Object, e As EventArgs)
        Dim item = TryCast(sender, ToolStripItem)
        If item IsNot Nothing AndAlso item.Owner IsNot Nothing Then
            ' There is no Enabled check here, so the cursor resets even on a disabled item. An
            ' item never hovered while enabled has no saved color and gets Color.Empty, which
            ' returns it to the default color.
            item.Owner.Cursor = Cursors.Default

            If OriginalToolStripBackColors.ContainsKey(item) Then
                item.BackColor = OriginalToolStripBackColors(item)
            Else
                item.BackColor = Color.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends the program from a modal window. Under Mono, Application.Exit inside the window's modal
    ''' loop ends only that loop, and BrabeLor would go on running with no window: the window closes
    ''' first, and the exit runs from a timer tick once the main loop is back.
    ''' </summary>
    Public Sub CloseAndExitApplication(window As Form)
        ' The tick handler stops the timer before calling Exit, so Exit runs only once.
        Dim exitTimer As New System.Windows.Forms.Timer() With {.Interval = 1}
        AddHandler exitTimer.Tick,
            Sub()
                exitTimer.Stop()
                Application.Exit()
            End Sub
        window.Close()
        exitTimer.Start()
    End Sub

    Public Sub MSG(text As String, Optional iconType As MsgBoxStyle = MsgBoxStyle.Critical)
        WriteDatabaseLockErrorLog(text)

        Dim icon As MessageBoxIcon
        ' The mask keeps only the Critical, Question and Information bits, so button bits drop
        ' out. Exclamation is 48, which is Critical (16) and Question (32) together, so it
        ' survives the mask and matches its own case; OkOnly (0), or a mix such as Critical plus
        ' Information (80), gets no icon.
        Select Case (iconType And (MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.Information))
            Case MsgBoxStyle.Critical
                icon = MessageBoxIcon.Error
            Case MsgBoxStyle.Question
                icon = MessageBoxIcon.Question
            Case MsgBoxStyle.Exclamation
                icon = MessageBoxIcon.Exclamation
            Case MsgBoxStyle.Information
                icon = MessageBoxIcon.Information
            Case Else
                icon = MessageBoxIcon.None
        End Select

        MessageBox.Show(
            text,
            "תוכנת מרים",
            MessageBoxButtons.OK,
            icon,
            MessageBoxDefaultButton.Button1,
            MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
    End Sub

    Private Sub WriteDatabaseLockErrorLog(text As String)
        ' Only text that contains either lock marker, matched case-insensitively, is logged;
        ' Nothing, empty or other text returns at once.
        If String.IsNullOrEmpty(text) Then Return

        Dim isLockError = text.IndexOf("MaxLocksPerFile", StringComparison.OrdinalIgnoreCase) >= 0 _
                       OrElse text.IndexOf("מגבלת נעילה", StringComparison.OrdinalIgnoreCase) >= 0
        If Not isLockError Then Return

        Try
            Dim logPath As String = System.IO.Path.Combine(Application.StartupPath, "DatabaseLockError.log")
            ' Each entry holds a timestamp, the message, the current stack trace (which shows who
            ' called MSG) and a 60-dash separator line.
            Dim logEntry As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                     ControlChars.NewLine &
                                     text &
                                     ControlChars.NewLine &
                                     Environment.StackTrace &
                                     ControlChars.NewLine &
                                     New String("-"c, 60) &
                                     ControlChars.NewLine

            ' The entry is appended in UTF-8 to a file beside the executable; any write failure is
            ' swallowed, so the message box still shows.
            System.IO.File.AppendAllText(logPath, logEntry, System.Text.Encoding.UTF8)
        Catch
        End Try
    End Sub


End Module
