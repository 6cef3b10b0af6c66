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
    Private Const Checking As String = "בודק אם קיימת גרסה חדשה..."

    Public Sub New()
        TestServers.Start()
        GetType(ProductInformation).GetField("ProductVersion").SetValue(Nothing, GetType(MDI).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion)
        TestServers.Sql("DELETE FROM library_books.tbl_software")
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
