Imports System.IO
Imports System.Reflection
Imports System.Text

''' <summary>
''' The servers stand-in (stubs/servers/start.sh) and plain SQL as MariaDB's root through its
''' socket: the tests' own rows need more rights than the program's accounts have.
''' </summary>
Public Module TestServers
    Private ReadOnly ProjectRoot As String = Path.GetFullPath(Path.Combine(AppConfiguration.ApplicationDirectory, "..", ".."))

    Public Sub Start()
        Run("bash", """" & Path.Combine(ProjectRoot, "stubs", "servers", "start.sh") & """")
    End Sub

    Public Function Sql(statement As String) As String
        Return Run("mysql", "-N -B -e """ & statement & """")
    End Function

    ''' <summary>
    ''' Empties a table of the stand-in for a test's own rows; PutBack gives it back the rows it
    ''' held, so that the program started after the tests sees what the server held before them.
    ''' </summary>
    Public Sub SetAside(table As String)
        Sql("CREATE TABLE IF NOT EXISTS " & table & "_kept AS SELECT * FROM " & table & "; DELETE FROM " & table)
    End Sub

    Public Sub PutBack(table As String)
        Sql("DELETE FROM " & table & "; INSERT INTO " & table & " SELECT * FROM " & table & "_kept; DROP TABLE " & table & "_kept")
    End Sub

    Public Function Run(file As String, arguments As String) As String
        Dim info As New ProcessStartInfo(file, arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Encoding.UTF8}
        Using process = System.Diagnostics.Process.Start(info)
            Dim output = process.StandardOutput.ReadToEnd()
            process.WaitForExit()
            Assert.True(process.ExitCode = 0, file & " " & arguments & " failed")
            Return output.Trim()
        End Using
    End Function
End Module

''' <summary>
''' FrmCheckUpdate as MDI opens it (ShowDialog), against tbl_software on the servers stand-in. The
''' installed version is what Application.ProductVersion gives in BrabeLor.exe, its informational
''' version: under the test runner it would be the runner's.
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    Private Const Checking As String = "בודק אם קיימת גרסה חדשה..."

    Public Sub New()
        TestServers.Start()
        GetType(ProductInformation).GetField("ProductVersion").SetValue(Nothing, GetType(MDI).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion)
        TestServers.SetAside("library_books.tbl_software")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestServers.PutBack("library_books.tbl_software")
    End Sub

    Private Class CheckWindow
        Public Installed, Available, Messages, Status As String
        Public CanUpdate As Boolean
    End Class

    ''' <summary>Opens the window and reads it once the check has ended, then closes it.</summary>
    Private Function ShowCheck() As CheckWindow
        Dim seen As New CheckWindow()
        Using form As New FrmCheckUpdate(), timer As New Timer() With {.Interval = 100}
            Dim ticks = 0
            AddHandler timer.Tick,
                Sub()
                    ticks += 1
                    If (form.LblStatus.Text = "" OrElse form.LblStatus.Text = Checking) AndAlso ticks < 300 Then Return
                    timer.Stop()
                    seen.Installed = form.LblCurrentVersion.Text
                    seen.Available = form.LblNewVersion.Text
                    seen.Messages = form.TxtMessages.Text
                    seen.Status = form.LblStatus.Text
                    seen.CanUpdate = form.BtnUpdate.Enabled
                    form.Close()
                End Sub
            timer.Start()
            form.ShowDialog()
        End Using
        Return seen
    End Function

    <Fact>
    Public Sub ANewerVersionIsShownWithItsMessagesAndCanBeInstalled()
        TestServers.Sql("INSERT INTO library_books.tbl_software (version, Messages, maintenance) VALUES ('1.2.0', 'תיקון בהדפסת מדבקות', 0)")

        Dim seen = ShowCheck()

        Assert.Equal("1.0.0", seen.Installed)
        Assert.Equal("1.2.0", seen.Available)
        Assert.Equal("תיקון בהדפסת מדבקות", seen.Messages)
        Assert.Equal("קיימת גרסה חדשה. לחץ על 'עדכן' כדי להתקין אותה.", seen.Status)
        Assert.True(seen.CanUpdate)
    End Sub

    <Fact>
    Public Sub NoUpdateIsOfferedForTheSameVersionInMaintenanceOrWithoutARow()
        TestServers.Sql("INSERT INTO library_books.tbl_software (version, Messages, maintenance) VALUES ('1.0.0', '', 0)")
        Dim seen = ShowCheck()
        Assert.Equal("התוכנה מעודכנת. אין גרסה חדשה.", seen.Status)
        Assert.False(seen.CanUpdate)

        TestServers.Sql("UPDATE library_books.tbl_software SET version = '2.0.0', maintenance = 1")
        seen = ShowCheck()
        Assert.Equal("שרת העדכונים נמצא בתחזוקה. נסה שוב מאוחר יותר.", seen.Status)
        Assert.False(seen.CanUpdate)

        TestServers.Sql("DELETE FROM library_books.tbl_software")
        seen = ShowCheck()
        Assert.Equal("לא נמצא מידע על גרסאות בשרת העדכונים.", seen.Status)
        Assert.False(seen.CanUpdate)
    End Sub

    ''' <summary>
    ''' The update button once the check has found a newer version: the updater beside the program
    ''' (copied there from the build output) downloads the zip and logs the two versions and the
    ''' store name it was given, and the program's windows close. The updater then waits on its success box,
    ''' and the test ends it.
    ''' </summary>
    <Fact>
    Public Sub UpdateHandsTheUpdaterItsFourArgumentsAndEndsTheProgram()
        TestServers.Sql("INSERT INTO library_books.tbl_software (version, Messages, maintenance) VALUES ('1.2.0', '', 0)")
        For Each file In {"AlretixUpdater.exe", "AlretixUpdater.exe.config"}
            IO.File.Copy(Path.Combine(AppConfiguration.ApplicationDirectory, "..", file), TestFolder.PathOf(file), True)
        Next
        TestServers.Run("python3", "-c ""import zipfile; z = zipfile.ZipFile('/srv/alretix-updates/latest.zip', 'w'); z.writestr('BrabeLor.exe', 'new'); z.close()""")
        Dim mark = Guid.NewGuid().ToString("N").Substring(0, 6)
        AppServices.LibraryOptions.StoreName = "ספריית גפן " & mark
        ' Application.Exit closes every open window; this one stands for MDI.
        Dim mainWindow As New Form()
        mainWindow.Show()
        Try
            Using form As New FrmCheckUpdate(), timer As New Timer() With {.Interval = 100}
                Dim ticks = 0
                AddHandler timer.Tick,
                    Sub()
                        ticks += 1
                        If Not form.BtnUpdate.Enabled AndAlso ticks < 300 Then Return
                        timer.Stop()
                        If form.BtnUpdate.Enabled Then form.BtnUpdate.PerformClick() Else form.Close()
                    End Sub
                timer.Start()
                form.ShowDialog()
            End Using
            Dim logged = ""
            For i = 1 To 120
                Application.DoEvents()
                logged = TestServers.Sql("SELECT old_version, new_version, status FROM update_db.tbl_update_log WHERE store_name = 'ספריית גפן " & mark & "'")
                If mainWindow.IsDisposed AndAlso logged <> "" Then Exit For
                Threading.Thread.Sleep(250)
            Next

            Assert.True(mainWindow.IsDisposed, "BrabeLor did not end")
            Assert.Equal("1.0.0" & vbTab & "1.2.0" & vbTab & "הצליח", logged)
        Finally
            mainWindow.Dispose()
            For Each folder In Directory.GetDirectories("/proc")
                Dim commandLine = Path.Combine(folder, "cmdline")
                If IO.File.Exists(commandLine) AndAlso IO.File.ReadAllText(commandLine).Contains(mark) Then
                    System.Diagnostics.Process.GetProcessById(CInt(Path.GetFileName(folder))).Kill()
                End If
            Next
            Directory.Delete(TestFolder.PathOf("C:\Alretix"), True)
            TestServers.Sql("DELETE FROM update_db.tbl_update_log WHERE store_name = 'ספריית גפן " & mark & "'")
            IO.File.Delete("/srv/alretix-updates/latest.zip")
        End Try
    End Sub

    <Fact>
    Public Sub AnUnreachableServerIsReported()
        TestServers.Sql("INSERT INTO library_books.tbl_software (version, Messages, maintenance) VALUES ('1.2.0', '', 0)")
        TestServers.Run("mysqladmin", "shutdown")
        Try
            Dim seen = ShowCheck()
            Assert.Equal("לא ניתן להתחבר לשרת העדכונים.", seen.Status)
            Assert.False(seen.CanUpdate)
        Finally
            TestServers.Start()
        End Try
    End Sub
End Class
