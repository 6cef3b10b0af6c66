Imports System.IO

''' <summary>
''' Settings → "גיבוי ודחיסה": backup, JRO compaction and the DAO password change, as btnBackup does
''' them, on a database created from Alretix.sql.
''' </summary>
Public Class DatabaseMaintenanceTests

    Public Sub New()
        TestDatabase.Reset()
        AppServices.DatabaseMigrations.ApplyPendingMigrations()
    End Sub

    <Fact>
    Public Sub BackupCompactAndPasswordChangeLeaveTheDatabaseOpenWithTheProgramsPassword()
        ' One student is added so that, after compaction and the password change, the final read
        ' shows the data survived.
        DatabaseRepositoryTests.AddStudent(1, "כהן", "דנה")

        Using boxes As New MessageBoxes()
            Dim backupPath As String = AppServices.Backup.CreateBackup(AppConfiguration.DatabasePath, AppConfiguration.BackupDirectory)
            AppServices.DatabaseMaintenance.CompactDatabase()
            ' The password goes from empty to the program's own. Because the repository can still
            ' read student 1 afterwards, the database must open with that password.
            AppServices.DatabaseMaintenance.ChangePassword("", AppConfiguration.AccessDatabasePassword)

            Assert.Empty(boxes.Texts)
            Assert.True(File.Exists(backupPath))
            ' Compaction works through a Temp.mdb file, and none may be left behind.
            Assert.False(File.Exists(TestFolder.PathOf("Temp.mdb")))
        End Using
        Assert.Equal("דנה", AppServices.StudentData.GetById(1).FirstName)
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefusedAndChangesNothing()
        Using boxes As New MessageBoxes()
            ' With a wrong old password the only effect is this message. The database still opens
            ' as before, as the HasUsers call after the Using block shows.
            AppServices.DatabaseMaintenance.ChangePassword("wrong", "other")

            Assert.Equal("Not a valid password.", boxes.Last)
        End Using
        Assert.False(AppServices.UserData.HasUsers())
    End Sub

End Class
